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
        ' The tests serve today's list with a 23:59 tune that has not started yet, so each waits
        ' out the day's last two minutes; the clock then stays on one day until the test ends.
        Dim toMidnight As TimeSpan = Date.Today.AddDays(1) - Date.Now
        If toMidnight < TimeSpan.FromMinutes(2) Then Threading.Thread.Sleep(toMidnight + TimeSpan.FromSeconds(1))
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
        ' The forms are never closed here. At exit Mono's finalizers would dispose them off the UI
        ' thread, where unhooking an owned form (the find form) lays the parent out and fails.
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() Application.OpenForms.Cast(Of Form).ToList().ForEach(AddressOf GC.SuppressFinalize)
        sParent.Show()
        Application.DoEvents()
        Return sParent
    End Function

    ''' <summary>
    ''' Runs action and answers each modal box it opens (MessageBox or dialog form) with result,
    ''' after fill, when given, has set up the program's dialog (its text box, calendar or list).
    ''' A timer on the UI thread does it. Returns "caption:text" of each box (text is empty but
    ''' for message boxes).
    ''' </summary>
    Public Function AnswerDialogs(ByVal result As DialogResult, ByVal action As Action, Optional ByVal fill As Action(Of Form) = Nothing) As List(Of String)
        Return AnswerDialogs({result}, action, fill)
    End Function

    ''' <summary>As above, but the boxes get the given answers in turn (the last one for any more).</summary>
    Public Function AnswerDialogs(ByVal results As DialogResult(), ByVal action As Action, Optional ByVal fill As Action(Of Form) = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim seen As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                    If f.Modal AndAlso seen.Add(f) Then
                                        If fill IsNot Nothing Then fill(f)
                                        ' Mono's MessageBox paints its text, which it keeps in a private field.
                                        Dim msg As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                        texts.Add(f.Text & ":" & If(msg IsNot Nothing, CStr(msg.GetValue(f)), ""))
                                        f.DialogResult = results(Math.Min(texts.Count, results.Length) - 1)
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

    ''' <summary>
    ''' Opens the station's playlist window on the given Japan time as the program does when a date
    ''' is asked for: the date rides on the tree node's Tag into OpenChildForm, whose Shown handler
    ''' calls CNChildForm.SetPlayList(cf, date, True) and so CNOpe.SetPlayList. Waits for the list.
    ''' </summary>
    Public Function OpenStationDay(ByVal dispName As String, ByVal dTimeJpn As Date) As CNChildForm
        Dim pf As CNParentForm = StartProgram()
        Dim node As TreeNode = pf.eTvw_Stations.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = dispName)
        node.Tag = dTimeJpn
        CallPrivate(pf, "OpenChildForm", node)
        Dim cf As CNChildForm = pf.MdiChildren.OfType(Of CNChildForm).First(Function(f) f.Ope.Station.DispName = dispName)
        WaitFor(Function() cf.Ope.PlayListDTimeJpn <> Date.MinValue, 20)
        Return cf
    End Function

    ''' <summary>Pumps the UI thread's messages until cond holds or seconds have passed.</summary>
    Public Sub WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal seconds As Integer = 10)
        Dim until As Date = Date.Now.AddSeconds(seconds)
        Do Until cond() OrElse Date.Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>The parent's record catalogue (its private eDom), which FormClosed saves to RecCatalog.xml.</summary>
    Public Function RecCatalog(ByVal pf As CNParentForm) As Xml.XmlDocument
        Return CType(GetType(CNParentForm).GetField("eDom", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(pf), Xml.XmlDocument)
    End Function

    ''' <summary>Calls a private member of the program, as its own event handlers do.</summary>
    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args As Object()) As Object
        Dim t As Type = If(TypeOf target Is Type, CType(target, Type), target.GetType())
        Dim m As MethodInfo = t.GetMethod(name, BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
        Return m.Invoke(If(TypeOf target Is Type, Nothing, target), args)
    End Function
End Module
