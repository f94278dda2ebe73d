''' <summary>
''' The start: the station tree of the main window after SetInit, GetStationInstances and New
''' CNParentForm, with the three plug-in DLLs in the station folder and one TSV station in
''' PlCatalog.xml.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StationTreeHoldsDllAndTsvStations()
        Dim pf As CNParentForm = TestEnv.StartProgram()
        Dim dll As TreeNode = pf.eTvw_Stations.Nodes(0)
        Dim tsv As TreeNode = pf.eTvw_Stations.Nodes(1)
        Assert.Equal("番組表(DLL)", dll.Text.Trim())
        Assert.Equal("番組表(TSV)", tsv.Text.Trim())
        Dim dllNames As List(Of String) = dll.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(s) s).ToList()
        Assert.Equal(New String() {"BartokRadio", "France Vivace", "WQXR"}, dllNames)
        Assert.Equal(TestEnv.TsvName, tsv.Nodes(0).Text)
    End Sub
End Class
