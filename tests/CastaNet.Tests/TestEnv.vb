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
        File.WriteAllText(Path.Combine(Application.StartupPath, "PlCatalog.xml"),
                          "<playlists><playlist name=""" & TsvName & """><url>" & WebServer.BaseUrl & "tsv/</url></playlist></playlists>")
        CNOpe.SetInit()
        CNOpe.GetStationInstances()
        sParent = New CNParentForm()
        sParent.Show()
        Application.DoEvents()
        Return sParent
    End Function

    ''' <summary>Calls a private member of the program, as its own event handlers do.</summary>
    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args As Object()) As Object
        Dim t As Type = If(TypeOf target Is Type, CType(target, Type), target.GetType())
        Dim m As MethodInfo = t.GetMethod(name, BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
        Return m.Invoke(If(TypeOf target Is Type, Nothing, target), args)
    End Function
End Module
