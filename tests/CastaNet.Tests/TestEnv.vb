Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program's own classes once for the whole run, in the order My.MyApplication uses:
''' CNOpe.SetInit, CNOpe.GetStationInstances, then New CNParentForm. CastaNet.ini and PlCatalog.xml
''' are written beside the runner (Application.StartupPath) first, and the working directory, where
''' the station ini files go, is a fresh temporary folder.
''' </summary>
Public Module TestEnv
    Public ReadOnly WorkDir As String = Path.Combine(Path.GetTempPath(), "castanet-tests-" & Process.GetCurrentProcess().Id)
    Public ReadOnly CacheDir As String = Path.Combine(WorkDir, "cache")
    Public ReadOnly AudioDir As String = Path.Combine(WorkDir, "audio")
    Public ReadOnly DataDir As String = Path.Combine(Application.StartupPath, "data")
    Public Const TsvName As String = "LocalTsv"
    Private sParent As CNParentForm

    Public Function StartProgram() As CNParentForm
        If sParent IsNot Nothing Then Return sParent
        Directory.CreateDirectory(CacheDir)
        Directory.CreateDirectory(AudioDir)
        Directory.SetCurrentDirectory(WorkDir)
        File.WriteAllText(Path.Combine(Application.StartupPath, "CastaNet.ini"),
                          "[Radio]" & vbCrLf & "PlayListCacheFolder=" & CacheDir & vbCrLf &
                          "[Rec]" & vbCrLf & "AudioFileFolder=" & AudioDir & vbCrLf & "ReadTimeout=3000" & vbCrLf)
        ' The stations' playlist pages are served from the tests' data folder.
        File.WriteAllText("BartokRadio.ini", "[Ope]" & vbCrLf & "PlayListUrlPart=" & WebServer.BaseUrl & "bartok/@yyyy/MM/dd/yyMMdd@-b.htm" & vbCrLf)
        File.WriteAllText("Wqxr.ini", "[Ope]" & vbCrLf & "PlayListUrlPart=" & WebServer.BaseUrl & "wqxr/@yyyyMMdd@.html" & vbCrLf)
        File.WriteAllText("FranceVivace.ini", "[Ope]" & vbCrLf & "PlayListUrlPart=" & WebServer.BaseUrl & "francevivace/index.php?time=@TimeStamp@" & vbCrLf)
        File.WriteAllText(Path.Combine(Application.StartupPath, "PlCatalog.xml"),
                          "<playlists><playlist name=""" & TsvName & """><url>" & WebServer.BaseUrl & "tsv/</url></playlist></playlists>")
        CNOpe.SetInit()
        CNOpe.GetStationInstances()
        sParent = New CNParentForm()
        sParent.Show()
        Application.DoEvents()
        Return sParent
    End Function

    ''' <summary>
    ''' Answers the modal boxes (MessageBox or dialog forms) that the program opens while action
    ''' runs: a timer on the UI thread closes each new one with the given result. Returns the
    ''' caption and control texts of each.
    ''' </summary>
    Public Function AnswerDialogs(ByVal result As DialogResult, ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim before As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                    If Not before.Contains(f) AndAlso f.Modal Then
                                        ' Mono's MessageBox paints its text, which it keeps in a private field.
                                        Dim msg As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                        texts.Add(f.Text & ":" & If(msg IsNot Nothing, CStr(msg.GetValue(f)), String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text))))
                                        before.Add(f)
                                        f.DialogResult = result
                                    End If
                                Next
                            End Sub
        tm.Start()
        Try
            action()
        Finally
            tm.Stop()
        End Try
        Return texts
    End Function

    ''' <summary>Calls a private member of the program, as its own event handlers do.</summary>
    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args As Object()) As Object
        Dim t As Type = If(TypeOf target Is Type, CType(target, Type), target.GetType())
        Dim m As MethodInfo = t.GetMethod(name, BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
        Return m.Invoke(If(TypeOf target Is Type, Nothing, target), args)
    End Function
End Module
