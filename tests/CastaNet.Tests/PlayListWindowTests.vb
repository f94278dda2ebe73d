Imports System.IO
Imports System.Reflection
Imports System.Xml

''' <summary>
''' The playlist window and the jobs around it (listen, TSV registration, reservations list, find),
''' driven through the main window's tree and menus. They use the TSV station LocalTsv, whose days
''' are written under data/tsv while a test runs, with time difference 0 in their first line.
''' </summary>
Public Class PlayListWindowTests
    Private Const Stream As String = "@http://127.0.0.1:9/live.mp3"
    Private ReadOnly pf As CNParentForm = TestEnv.StartProgram()
    Private ReadOnly served As New List(Of String)

    ''' <summary>Serves NAME_yyyyMMdd.txt: the header line (stream, time difference, info), then the rows.</summary>
    Private Sub Serve(ByVal name As String, ByVal day As Date, ByVal header As String, ParamArray rows As String())
        Directory.CreateDirectory(Path.Combine(TestEnv.DataDir, "tsv"))
        Dim file As String = Path.Combine(TestEnv.DataDir, "tsv", name & "_" & day.ToString("yyyyMMdd") & ".txt")
        IO.File.WriteAllText(file, header & vbLf & String.Join(vbLf, rows.Select(Function(r) r.Replace("|", vbTab))) & vbLf)
        served.Add(file)
    End Sub

    Private Sub Serve(ByVal day As Date, ParamArray rows As String())
        Serve(TestEnv.TsvName, day, Stream & vbTab & "0" & vbTab & "Local", rows)
    End Sub

    ''' <summary>Removes what the test left: served days, caches, the station ini, open windows.</summary>
    Private Sub CleanUp(ByVal name As String)
        For Each f As Form In pf.MdiChildren : f.Close() : Next
        Application.DoEvents()
        For Each f As String In served.Concat(Directory.GetFiles(TestEnv.CacheDir, name & "_*.txt"))
            File.Delete(f)
        Next
        File.Delete(Path.Combine(TestEnv.WorkDir, name & ".ini"))
    End Sub

    Private Function Node(ByVal name As String) As TreeNode
        Return pf.eTvw_Stations.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).FirstOrDefault(Function(n) n.Text = name)
    End Function

    ''' <summary>Clicks the station in the tree and waits for its window's list.</summary>
    Private Function OpenByTree(ByVal name As String) As CNChildForm
        pf.eTvw_Stations.SelectedNode = Node(name)
        Dim cf As CNChildForm = pf.MdiChildren.OfType(Of CNChildForm).First(Function(f) f.Text = name)
        TestEnv.WaitFor(Function() cf.Ope.PlayListDTimeJpn <> Date.MinValue)
        Return cf
    End Function

    ''' <summary>Right-clicks the station in the tree and clicks an item of the menu that opens.</summary>
    Private Sub TreeMenu(ByVal name As String, ByVal item As ToolStripMenuItem)
        Dim b As Rectangle = Node(name).Bounds
        TestEnv.CallPrivate(pf, "eTvw_Stations_MouseUp", pf.eTvw_Stations, New MouseEventArgs(MouseButtons.Right, 1, b.X + 2, b.Y + 2, 0))
        item.PerformClick()
        pf.eCms_Tvw_Stations.Close()
        Application.DoEvents()
    End Sub

    Private Shared Function Column(ByVal cf As CNChildForm, ByVal col As String) As String()
        Return cf.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(col).Value)).ToArray()
    End Function

    ' Job 1: the day's list from the station, the days around it, the cache file and reading it back.
    <Fact>
    Public Sub PlayListWindowShowsAndCachesTheDays()
        Dim today As Date = Date.Today
        Serve(today, "00:00|Bach|Air|P1", "23:59|Mozart|Rondo|P2")
        Serve(today.AddDays(-1), "12:00|Haydn|Surprise|P3")
        Try
            Dim cf As CNChildForm = OpenByTree(TestEnv.TsvName)
            Assert.Equal({"Bach", "Mozart"}, Column(cf, "作曲"))
            cf.eTsMi_Stn_PlayList_Prev.PerformClick()
            Assert.Equal({"Haydn"}, Column(cf, "作曲"))
            ' The next day comes back from memory, not from the station.
            File.Delete(served(0))
            cf.eTsMi_Stn_PlayList_Next.PerformClick()
            Assert.Equal({"Bach", "Mozart"}, Column(cf, "作曲"))
            TestEnv.AnswerDialogs(DialogResult.OK, Sub() cf.eTsMi_Stn_PlayList_Calendar.PerformClick(),
                   Sub(f) CType(f, CNPlayListCalendarForm).MonthCalendar1.SelectionStart = today.AddDays(-1))
            Assert.Equal({"Haydn"}, Column(cf, "作曲"))
            cf.eTsMi_Stn_PlayList_Today.PerformClick()
            Assert.Equal(today, cf.Ope.PlayListDTimeJpn.Date)
            ' 最新の情報に更新 asks the station again.
            Serve(today, "00:00|Brahms|Lied|P4")
            cf.eTsMi_Stn_PlayList_Refresh.PerformClick()
            Assert.Equal({"Brahms"}, Column(cf, "作曲"))
            cf.Close()
            Application.DoEvents()
            Dim cache As String = Path.Combine(TestEnv.CacheDir, TestEnv.TsvName & "_" & today.ToString("yyyyMMdd") & ".txt")
            Assert.StartsWith(Stream & vbTab & "0" & vbTab & "Local" & Environment.NewLine & "00:00" & vbTab & "Brahms", File.ReadAllText(cache))
            ' Opened again, the day is read from the cache file though the station no longer has it.
            File.Delete(served.Last())
            cf = OpenByTree(TestEnv.TsvName)
            Assert.Equal({"Brahms"}, Column(cf, "作曲"))
        Finally
            CleanUp(TestEnv.TsvName)
        End Try
    End Sub

    ' Job 1: the playing row follows the clock, long cells wrap, and コピー copies one tune.
    <Fact>
    Public Sub PlayingRowFollowsTheClockAndRowsWrapAndCopy()
        Serve(Date.Today, "00:00|Bach|Air|P1", "23:59|Mozart|Rondo|P2")
        Try
            Dim cf As CNChildForm = OpenByTree(TestEnv.TsvName)
            Dim rows As DataGridViewRow() = cf.DataGridView1.Rows.Cast(Of DataGridViewRow).ToArray()
            Assert.Equal(CNInit.Disp_PlayListPlyColorB, rows(0).DefaultCellStyle.BackColor)
            ' Mozart's start time passes: at the next minute's tick his row is the playing one.
            cf.DataTable1.Rows(1)("日本時間") = Date.Now.AddMinutes(-1)
            Dim repainted As New List(Of Rectangle)
            AddHandler cf.DataGridView1.Invalidated, Sub(s, e) repainted.Add(e.InvalidRect)
            cf.Minute = -1
            TestEnv.WaitFor(Function() rows(1).DefaultCellStyle.BackColor = CNInit.Disp_PlayListPlyColorB)
            Assert.Equal(CNInit.Disp_PlayListPlyColorB, rows(1).DefaultCellStyle.BackColor)
            Assert.NotEqual(CNInit.Disp_PlayListPlyColorB, rows(0).DefaultCellStyle.BackColor)
            ' ... and both rows are painted again.
            For Each r As DataGridViewRow In rows
                Assert.Contains(repainted, Function(rc) rc.Contains(cf.DataGridView1.GetRowDisplayRectangle(r.Index, False)))
            Next

            cf.eTsMi_Disp_Wrap.PerformClick()
            Assert.Equal(DataGridViewTriState.True, cf.DataGridView1.DefaultCellStyle.WrapMode)
            Assert.True(cf.eTspBtn_Disp_Wrap.Checked)
            cf.eTsMi_Disp_Wrap.PerformClick()
            Assert.Equal(DataGridViewTriState.False, cf.DataGridView1.DefaultCellStyle.WrapMode)

            rows(0).Selected = True
            cf.eTsMi_Copy.PerformClick()
            Assert.Equal("Bach／Air／" & Environment.NewLine & "P1", Clipboard.GetText())
        Finally
            CleanUp(TestEnv.TsvName)
        End Try
    End Sub

    ' Job 2: 聴く in the playlist and in the tree hands the stream to the player and marks the station.
    <Fact>
    Public Sub ListenGivesTheStreamAndMarksTheStation()
        Serve(Date.Today, "00:00|Bach|Air|P1", "23:59|Mozart|Rondo|P2")
        Try
            Dim cf As CNChildForm = OpenByTree(TestEnv.TsvName)
            cf.eTsMi_Stn_Listen.PerformClick()
            Assert.Equal("http://127.0.0.1:9/live.mp3", pf.AxWindowsMediaPlayer1.URL)
            Assert.StartsWith("CastaNet －《LocalTsv》Bach／Air", pf.Text)
            Assert.Equal(CNConst.ListenBtnBackColor, cf.StartPlayBtn.BackColor)
            Assert.Equal(0, Node(TestEnv.TsvName).ImageIndex)

            ' The tree's 聴く on a station without a window plays its stream and moves the marks.
            Dim bartok As ICNStation = CNOpe.StationInstances.Keys.First(Function(s) s.DispName = "BartokRadio")
            TreeMenu("BartokRadio", pf.eTsMi_Tvw_Stations_Listen)
            Assert.Equal(bartok.StreamUrl, pf.AxWindowsMediaPlayer1.URL)
            Assert.StartsWith("CastaNet －《BartokRadio》", pf.Text)
            Assert.Equal(0, Node("BartokRadio").ImageIndex)
            Assert.Equal(9, Node(TestEnv.TsvName).ImageIndex)
            Assert.Equal(SystemColors.Control, cf.StartPlayBtn.BackColor)

            cf.Close()
            Application.DoEvents()
            TreeMenu(TestEnv.TsvName, pf.eTsMi_Tvw_Stations_Listen)
            Assert.Equal("http://127.0.0.1:9/live.mp3", pf.AxWindowsMediaPlayer1.URL)
            Assert.StartsWith("CastaNet －《LocalTsv》", pf.Text)
        Finally
            CleanUp(TestEnv.TsvName)
        End Try
    End Sub

    ' Job 3: a TSV station registered from its URL, shown on that date, then deleted from the tree.
    ' WQXR's window is opened and closed first: the new station takes none of its settings.
    <Fact>
    Public Sub RegisteredTsvStationOpensOnItsDateAndIsDeleted()
        Const name As String = "RegTsv"
        Serve(name, New Date(2024, 1, 5), "@http://127.0.0.1:9/reg.mp3" & vbTab & "2" & vbTab & "Reg info", "10:00|Elgar|Enigma|P1")
        Dim url As String = WebServer.BaseUrl & "tsv/" & name & "_20240105.txt"
        Try
            TestEnv.OpenStationDay("WQXR", #3/5/2014 8:00:00 PM#).Close()
            File.Delete(Path.Combine(TestEnv.CacheDir, "Wqxr_20140305.txt"))
            TestEnv.AnswerDialogs(DialogResult.OK, Sub() pf.eTsMi_Stn_Reg.PerformClick(), Sub(f) CType(f, CNRegPlayListForm).eTbx_PlayListUrl.Text = url)
            Assert.Contains(name, pf.eTvw_Stations.Nodes(1).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
            Dim entry As XmlElement = CType(CNOpe.XmlDoc.DocumentElement.SelectSingleNode("playlist[@name='" & name & "']"), XmlElement)
            Assert.Equal(WebServer.BaseUrl & "tsv/", entry("url").InnerText)
            Dim cf As CNChildForm = pf.MdiChildren.OfType(Of CNChildForm).Single(Function(f) f.Text = name)
            TestEnv.WaitFor(Function() cf.Ope.PlayListDTimeJpn <> Date.MinValue)
            Assert.Equal(New Date(2024, 1, 5), cf.Ope.PlayListDTimeJpn)
            Assert.Equal({"Elgar"}, Column(cf, "作曲"))
            Assert.Equal("@http://127.0.0.1:9/reg.mp3", cf.Ope.Station.StreamUrl)
            Assert.Equal(2, cf.Ope.Station.TimeDiff)
            Assert.StartsWith("Reg info", cf.Ope.Station.DispInfo)

            Assert.Equal({"CastaNet:削除してよろしいですか？"}, TestEnv.AnswerDialogs(DialogResult.Yes, Sub() TreeMenu(name, pf.eTsMi_Tvw_Stations_Del)))
            Assert.Null(Node(name))
            Assert.DoesNotContain(cf, pf.MdiChildren)
            Assert.Null(CNOpe.XmlDoc.DocumentElement.SelectSingleNode("playlist[@name='" & name & "']"))
        Finally
            CleanUp(name)
            For Each s As ICNStation In CNOpe.StationInstances.Keys.Where(Function(k) k.DispName = name).ToList()
                CNOpe.StationInstances.Remove(s)
            Next
        End Try
    End Sub

    ' Job 4: ticked future tunes are listed in 予約一覧, and unticking one there reaches the caches.
    <Fact>
    Public Sub ReservationsListShowsAndClearsReservedTunes()
        Dim today As Date = Date.Today
        ' Bach's reservation is in the past and is not listed.
        Serve(today, "00:00|Bach|Air|P1|||True|False")
        Serve(today.AddDays(1), "10:00|Elgar|Enigma|P2", "11:00|Holst|Planets|P3")
        Try
            Dim cf As CNChildForm = OpenByTree(TestEnv.TsvName)
            cf.eTsMi_Stn_PlayList_Next.PerformClick()
            Dim rsv As Integer = cf.DataGridView1.Columns("予約").Index
            For r As Integer = 0 To 1
                cf.DataGridView1(rsv, r).Value = True
                TestEnv.CallPrivate(cf, "DataGridView1_CellContentClick", cf.DataGridView1, New DataGridViewCellEventArgs(rsv, r))
            Next
            Dim listed As New List(Of String)
            TestEnv.AnswerDialogs(DialogResult.OK, Sub() pf.eTsMi_Rsv_List.PerformClick(),
                   Sub(f)
                       Dim grid As DataGridView = CType(f, CNRsvListForm).DataGridView1
                       For Each row As DataGridViewRow In grid.Rows
                           listed.Add(row.Cells("放送局").Value & " " & row.Cells("作曲").Value)
                           If listed.Last() = "LocalTsv Elgar" Then row.Cells("予約").Value = False
                       Next
                   End Sub)
            Assert.Equal({"LocalTsv Elgar", "LocalTsv Holst"}, listed)
            Assert.Equal({"False", "True"}, Column(cf, "予約"))
            cf.Close()
            Application.DoEvents()
            Dim cache As String() = File.ReadAllLines(Path.Combine(TestEnv.CacheDir, TestEnv.TsvName & "_" & today.AddDays(1).ToString("yyyyMMdd") & ".txt"))
            Assert.Equal({"False", "True"}, cache.Skip(1).Select(Function(l) l.Split(CChar(vbTab))(6)))
        Finally
            CleanUp(TestEnv.TsvName)
        End Try
    End Sub

    ''' <summary>Types into the find form, clicks 次を検索 and returns the selected row or the box shown.</summary>
    Private Function Find(ByVal text As String, Optional ByVal upward As Boolean = False, Optional ByVal regex As Boolean = False, Optional ByVal distinguish As Boolean = False) As String
        Dim ff As CNFindForm = Application.OpenForms.OfType(Of CNFindForm).Single()
        ' Text set from code would pick a history entry that differs only in case; typing does not.
        ff.eCmb_FindStr.Items.Clear()
        ff.eCmb_FindStr.Text = text
        ff.eRdo_Upward.Checked = upward
        ff.eRdo_Downward.Checked = Not upward
        ff.eChk_UseRegex.Checked = regex
        ff.eChk_DistBigAndSmall.Checked = distinguish
        ff.eChk_DistHanAndZen.Checked = distinguish
        Dim cf As CNChildForm = CType(pf.ActiveMdiChild, CNChildForm)
        Dim boxes As List(Of String) = TestEnv.AnswerDialogs(DialogResult.OK, Sub() ff.eBtn_Find.PerformClick())
        Return If(boxes.Count > 0, boxes(0), CStr(cf.DataGridView1.SelectedRows(0).Cells("曲名").Value))
    End Function

    ' Job 5: 編集 > 検索 finds down and up with wrap-around, ignoring case and width; Ｍｏｚａｒｔ's row
    ' has no CD cells, which are DBNull.
    <Fact>
    Public Sub FindMovesThroughTheListBothWays()
        Serve(Date.Today, "00:00|Bach|Air|P1|CD1|http://cd/1", "01:00|Ｍｏｚａｒｔ|Rondo|P2", "02:00|mozart|Sonata|P3|CD3|http://cd/3", "03:00|Haydn|Surprise|P4|CD4|http://cd/4")
        Try
            OpenByTree(TestEnv.TsvName)
            pf.eTsMi_Edit_Find.PerformClick()
            Assert.Equal("Rondo", Find("MOZART"))
            Assert.Equal("Sonata", Find("MOZART"))
            Assert.Equal("Rondo", Find("MOZART"))
            Assert.Equal("Sonata", Find("MOZART", upward:=True))
        Finally
            For Each ff As CNFindForm In Application.OpenForms.OfType(Of CNFindForm).ToList() : ff.eBtn_Close.PerformClick() : Next
            CleanUp(TestEnv.TsvName)
        End Try
    End Sub

    ' Find's other branches: exact text when both boxes are ticked, a regular expression, the
    ' not-found box and the box for a bad pattern.
    <Fact>
    Public Sub FindTakesExactTextOrAPatternAndReportsFailures()
        Serve(Date.Today, "00:00|Bach|Air|P1|CD1|http://cd/1", "01:00|Ｍｏｚａｒｔ|Rondo|P2", "02:00|mozart|Sonata|P3|CD3|http://cd/3", "03:00|Haydn|Surprise|P4|CD4|http://cd/4")
        Try
            OpenByTree(TestEnv.TsvName)
            pf.eTsMi_Edit_Find.PerformClick()
            Assert.Equal("検索:検索文字列 「MOZART」 が見つかりませんでした。", Find("MOZART", distinguish:=True))
            Assert.Equal("Sonata", Find("mozart", distinguish:=True))
            Assert.Equal("Surprise", Find("^H.ydn$", regex:=True))
            Assert.StartsWith("検索:正規表現エラー", Find("(", regex:=True))
        Finally
            For Each ff As CNFindForm In Application.OpenForms.OfType(Of CNFindForm).ToList() : ff.eBtn_Close.PerformClick() : Next
            CleanUp(TestEnv.TsvName)
        End Try
    End Sub

    ' 編集 > 検索 shows the find box again after 閉じる and after Esc, and find still works.
    <Fact>
    Public Sub FindBoxShowsAgainAfterItIsClosed()
        Serve(Date.Today, "00:00|Bach|Air|P1|CD1|http://cd/1", "02:00|mozart|Sonata|P3|CD3|http://cd/3")
        Try
            OpenByTree(TestEnv.TsvName)
            pf.eTsMi_Edit_Find.PerformClick()
            Dim ff As CNFindForm = Application.OpenForms.OfType(Of CNFindForm).Single()
            ff.eBtn_Close.PerformClick()
            pf.eTsMi_Edit_Find.PerformClick()
            Assert.Equal("IsViewable", MapState(ff))
            TestEnv.CallPrivate(ff, "CNFindForm_KeyDown", ff, New KeyEventArgs(Keys.Escape))
            pf.eTsMi_Edit_Find.PerformClick()
            Assert.Equal("IsViewable", MapState(ff))
            Assert.Equal("Sonata", Find("mozart"))
            ' An application exit is not held up by the box.
            Dim e As New FormClosingEventArgs(CloseReason.ApplicationExitCall, False)
            TestEnv.CallPrivate(ff, "OnFormClosing", e)
            Assert.False(e.Cancel)
        Finally
            For Each ff As CNFindForm In Application.OpenForms.OfType(Of CNFindForm).ToList() : ff.eBtn_Close.PerformClick() : Next
            CleanUp(TestEnv.TsvName)
        End Try
    End Sub

    ''' <summary>
    ''' The X map state of the form's window, read through Mono's X11 driver: IsViewable only when it
    ''' and every window above it are mapped, that is, when it is on the screen. Form.Visible is True
    ''' either way.
    ''' </summary>
    Private Shared Function MapState(ByVal f As Form) As String
        Dim swf As Assembly = GetType(Form).Assembly
        Dim x11 As Type = swf.GetType("System.Windows.Forms.XplatUIX11")
        Dim hwnd As Object = swf.GetType("System.Windows.Forms.Hwnd").GetMethod("ObjectFromHandle").Invoke(Nothing, {f.Handle})
        Dim win As Object = hwnd.GetType().GetField("whole_window", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(hwnd)
        Dim args As Object() = {x11.GetField("DisplayHandle", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), win, Activator.CreateInstance(swf.GetType("System.Windows.Forms.XWindowAttributes"))}
        x11.GetMethod("XGetWindowAttributes", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, args)
        Return args(2).GetType().GetField("map_state", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(args(2)).ToString()
    End Function

    ' Registration refuses a URL without "_" and a date, and adds nothing.
    <Fact>
    Public Sub RegistrationRefusesAUrlWithoutADate()
        Dim before As Integer = pf.eTvw_Stations.Nodes(1).Nodes.Count
        Dim boxes As List(Of String) = TestEnv.AnswerDialogs(DialogResult.OK, Sub() pf.eTsMi_Stn_Reg.PerformClick(),
                                              Sub(f) If TypeOf f Is CNRegPlayListForm Then CType(f, CNRegPlayListForm).eTbx_PlayListUrl.Text = WebServer.BaseUrl & "tsv/plain.txt")
        Assert.Equal({"番組表登録:", "エラー:URLが不正です。"}, boxes)
        Assert.Equal(before, pf.eTvw_Stations.Nodes(1).Nodes.Count)
    End Sub
End Class
