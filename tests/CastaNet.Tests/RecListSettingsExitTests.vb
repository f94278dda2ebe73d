Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports Bradanex.Com.Net
Imports Bradanex.Util

''' <summary>
''' The record list, the settings forms, the station-info popup, the CD column, the version box,
''' the window menu and the exit, driven through the main window's menus as a user would. The exit
''' is CNParentForm.CloseOpe (what FormClosed runs before it kills the process) and the FormClosing
''' handler. Settings written to CastaNet.ini are put back afterwards, in the file and in memory.
''' </summary>
Public Class RecListSettingsExitTests
    Private ReadOnly pf As CNParentForm = TestEnv.StartProgram()
    Private ReadOnly iniPath As String = Path.Combine(Application.StartupPath, "CastaNet.ini")
    Private Const Notes As String = "内容 (編集できます)"

#Region "Helpers"
    ''' <summary>
    ''' Runs action and returns the exceptions that reached the message loop: Mono drops them
    ''' silently when no handler is attached.
    ''' </summary>
    Private Shared Function Thrown(ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim onEx As Threading.ThreadExceptionEventHandler = Sub(o, e) texts.Add(e.Exception.ToString())
        AddHandler Application.ThreadException, onEx
        Try
            action()
            Application.DoEvents()
        Finally
            RemoveHandler Application.ThreadException, onEx
        End Try
        Return texts
    End Function

    ''' <summary>Fills Mono's save dialog: types the name and presses Save. Other boxes are left as they are.</summary>
    Private Shared Function SaveAs(ByVal file As String) As Action(Of Form)
        Return Sub(f)
                   Dim name As ComboBox = f.Controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                   If name Is Nothing Then Return
                   name.Text = file
                   f.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
               End Sub
    End Function

    ''' <summary>A finished recording as the recorder hands it on: a small file and its catalogue entry.</summary>
    Private Function AddRec(ByVal station As String, ByVal contents As String, Optional ByVal minutesAgo As Integer = 30) As String
        Dim name As String = "rlse" & Guid.NewGuid().ToString("N") & ".mp3"
        File.WriteAllBytes(Path.Combine(TestEnv.AudioDir, name), {1, 2, 3})
        Dim fi As New AFMFileInfo With {.RecDateTime = Date.Now.AddMinutes(-minutesAgo), .StationName = station, .RecType = "MP3",
            .PlayTime = 30000000, .BitRate = 32, .FileSize = 3, .Contents = contents, .FileName = name}
        TestEnv.CallPrivate(pf, "AddAvFiToRecCatalogDom", fi)
        Return name
    End Function

    Private Function Rec(ByVal fileName As String) As XmlElement
        Return CType(TestEnv.RecCatalog(pf).DocumentElement.SelectSingleNode("rec[filename='" & fileName & "']"), XmlElement)
    End Function

    Private Function OpenRecList() As CNRecListForm
        pf.eTsMi_Rec_RecList.PerformClick()
        Application.DoEvents()
        Return pf.MdiChildren.OfType(Of CNRecListForm).Single()
    End Function

    Private Shared Function Row(ByVal rl As CNRecListForm, ByVal fileName As String) As DataGridViewRow
        Return rl.DataGridView1.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CStr(r.Cells("ファイル名").Value) = fileName)
    End Function

    ''' <summary>A click on the row: it becomes the current and only selected row.</summary>
    Private Shared Sub Pick(ByVal rl As CNRecListForm, ByVal fileName As String)
        rl.DataGridView1.CurrentCell = Row(rl, fileName).Cells(0)
    End Sub

    Private Shared Function Station(ByVal dispName As String) As ICNStation
        Return CNOpe.StationInstances.Keys.First(Function(s) s.DispName = dispName)
    End Function

    ''' <summary>
    ''' Opens WQXR from the tree on today's list, read from a cache file with one row that has a CD
    ''' link and one that has none. Returns the window, and the cache file to be removed.
    ''' </summary>
    Private Function OpenWqxr(ByRef cache As String) As CNChildForm
        Dim stn As ICNStation = Station("WQXR")
        cache = Path.Combine(TestEnv.CacheDir, "Wqxr_" & Date.Now.AddHours(stn.TimeDiff).ToString("yyyyMMdd") & ".txt")
        File.WriteAllText(cache, "00:00" & vbTab & "Bach" & vbTab & "Air" & vbTab & "P1" & vbTab & "CD 1" & vbTab & "http://127.0.0.1:9/cd?id=1" & vbLf &
                                 "00:01" & vbTab & "Haydn" & vbTab & "Surprise" & vbTab & "P2" & vbTab & "CD 2" & vbLf)
        pf.eTvw_Stations.SelectedNode = Nothing
        pf.eTvw_Stations.SelectedNode = pf.eTvw_Stations.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "WQXR")
        Dim cf As CNChildForm = pf.MdiChildren.OfType(Of CNChildForm).Single()
        TestEnv.WaitFor(Function() cf.DataGridView1.Rows.Count = 2)
        Return cf
    End Function

    Private Sub CloseAll()
        For Each f As Form In pf.MdiChildren : f.Close() : Next
        Application.DoEvents()
    End Sub

    ''' <summary>CNInit's settings and their last-read twins, to put back after a test changes them.</summary>
    Private Shared Function SnapshotInit() As Dictionary(Of FieldInfo, Object)
        Return GetType(CNInit).GetFields(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly).
            Where(Function(f) Not f.IsLiteral AndAlso Not f.IsInitOnly).ToDictionary(Function(f) f, Function(f) f.GetValue(Nothing))
    End Function

    Private Sub Restore(ByVal snap As Dictionary(Of FieldInfo, Object), ByVal iniText As String)
        For Each kv As KeyValuePair(Of FieldInfo, Object) In snap : kv.Key.SetValue(Nothing, kv.Value) : Next
        File.WriteAllText(iniPath, iniText)
        ' The exit left CNInit's fields in the shared table; a station window's close reloads it.
        IniSetter.ClearFieldsTable()
    End Sub

    Private Function Ini(ByVal section As String, ByVal key As String) As String
        Return New IniReader(iniPath).GetValue(section, key)
    End Function
#End Region

    ' Job 1: play a recording, a new one shows up in the open list, wrap, edit 内容, ファイル > 閉じる.
    <Fact>
    Public Sub RecordListPlaysEditsAndKeepsNotesWhenClosed()
        CloseAll()
        Dim a As String = AddRec("StationA", "Notes A")
        Dim rl As CNRecListForm = OpenRecList()
        Try
            ' The list's own menus (再生, 表示) join the main window's.
            Assert.True(pf.eTsMi_Play.Available AndAlso pf.eTsMi_Disp.Available)
            ' The newest recording comes in at the top, selected (a minute ahead of whatever else
            ' the shared catalogue holds).
            Dim b As String = AddRec("StationB", "Notes B", -1)
            Assert.True(Row(rl, b).Selected)
            Pick(rl, a)
            rl.eTsMi_Play_Play.PerformClick()
            Assert.Equal(" " & TestEnv.AudioDir & "\" & a, pf.AxWindowsMediaPlayer1.URL)
            Assert.StartsWith("CastaNet －StationA／Notes A", pf.Text)
            rl.eTsMi_Disp_Wrap.PerformClick()
            Assert.Equal(DataGridViewTriState.True, rl.DataGridView1.DefaultCellStyle.WrapMode)
            Assert.Equal(DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders, rl.DataGridView1.AutoSizeRowsMode)
            Assert.True(rl.eTspBtn_Disp_Wrap.Checked)
            rl.eTspBtn_Disp_Wrap.PerformClick()
            Assert.Equal(DataGridViewTriState.False, rl.DataGridView1.DefaultCellStyle.WrapMode)
            Assert.False(rl.eTsMi_Disp_Wrap.Checked)
            Row(rl, a).Cells(Notes).Value = "Edited A"
            ' An emptied cell holds DBNull, the grid's DataSourceNullValue.
            Row(rl, b).Cells(Notes).Value = DBNull.Value
            Assert.Empty(Thrown(Sub() rl.eTsMi_File_Close.PerformClick()))
            Assert.True(rl.IsDisposed)
            Assert.Equal("Edited A", Rec(a)("contents").InnerText)
            Assert.Equal("", Rec(b)("contents").InnerText)
        Finally
            CloseAll()
        End Try
    End Sub

    ' Job 1: 名前を付けて保存, リストから削除 and 完全に削除.
    <Fact>
    Public Sub RecordListSavesACopyRemovesAndErases()
        CloseAll()
        Dim a As String = AddRec("StationA", "A")
        Dim b As String = AddRec("StationB", "B")
        Dim folder As String = CNInit.Rec_NamedSaveFolder
        Dim rl As CNRecListForm = OpenRecList()
        Try
            Dim copy As String = Path.Combine(TestEnv.WorkDir, "copy-" & a)
            Pick(rl, a)
            Assert.Equal({"名前を付けて保存:", "名前を付けて保存:保存しました。"},
                         TestEnv.AnswerDialogs(DialogResult.OK, Sub() rl.eTsMi_NamedSave.PerformClick(), SaveAs(copy)))
            Assert.Equal(File.ReadAllBytes(Path.Combine(TestEnv.AudioDir, a)), File.ReadAllBytes(copy))
            Assert.Equal(TestEnv.WorkDir, CNInit.Rec_NamedSaveFolder)
            Pick(rl, a)
            Assert.Single(TestEnv.AnswerDialogs(DialogResult.Yes, Sub() rl.eTsMi_Delete.PerformClick()))
            Assert.Null(Row(rl, a))
            Assert.NotNull(Row(rl, b))
            Assert.Equal("False", Rec(a)("available").InnerText)
            Assert.True(File.Exists(Path.Combine(TestEnv.AudioDir, a)))
            Pick(rl, b)
            Assert.Equal({"完全に削除:完全に削除してよろしいですか？" & Environment.NewLine & Environment.NewLine & "(ファイルも削除されます ごみ箱にも残りません)"},
                         TestEnv.AnswerDialogs(DialogResult.Yes, Sub() rl.eTsMi_Erase.PerformClick()))
            Assert.Null(Row(rl, b))
            Assert.Null(Rec(b))
            Assert.False(File.Exists(Path.Combine(TestEnv.AudioDir, b)))
            ' Opened again, the list leaves out the entry removed from it.
            rl.Close()
            rl = OpenRecList()
            Assert.Null(Row(rl, a))
        Finally
            CNInit.Rec_NamedSaveFolder = folder
            CloseAll()
        End Try
    End Sub

    ' The questions guard the entry and the file: No or Cancel changes nothing; a file already gone
    ' does not stop 完全に削除 from removing its entry.
    <Fact>
    Public Sub RecordListChangesNothingWhenAnsweredNoAndErasesEntriesWhoseFileIsGone()
        CloseAll()
        Dim a As String = AddRec("StationA", "A")
        Dim rl As CNRecListForm = OpenRecList()
        Try
            Pick(rl, a)
            Assert.Equal({"名前を付けて保存:"}, TestEnv.AnswerDialogs(DialogResult.Cancel, Sub() rl.eTsMi_NamedSave.PerformClick()))
            TestEnv.AnswerDialogs(DialogResult.No, Sub() rl.eTsMi_Delete.PerformClick())
            TestEnv.AnswerDialogs(DialogResult.No, Sub() rl.eTsMi_Erase.PerformClick())
            Assert.NotNull(Row(rl, a))
            Assert.Equal("True", Rec(a)("available").InnerText)
            Assert.True(File.Exists(Path.Combine(TestEnv.AudioDir, a)))
            File.Delete(Path.Combine(TestEnv.AudioDir, a))
            Assert.Single(TestEnv.AnswerDialogs(DialogResult.Yes, Sub() rl.eTsMi_Erase.PerformClick()))
            Assert.Null(Row(rl, a))
            Assert.Null(Rec(a))
        Finally
            CloseAll()
        End Try
    End Sub

    ' Job 2: 設定 > 外観 restyles the open list, and its choices reach CastaNet.ini [Disp] at exit.
    <Fact>
    Public Sub AppearanceAppliesToOpenListsAndIsWrittenAtExit()
        CloseAll()
        Dim snap As Dictionary(Of FieldInfo, Object) = SnapshotInit()
        Dim iniText As String = File.ReadAllText(iniPath)
        Dim rl As CNRecListForm = OpenRecList()
        Try
            Dim font As New Font(rl.Font.FontFamily, 13, FontStyle.Bold)
            Dim red As Color = Color.FromArgb(255, 200, 10, 20)
            ' The font and colour dialogs set the preview grid's styles; OK takes them from there.
            TestEnv.AnswerDialogs(DialogResult.OK, Sub() pf.eTsMi_Set_App.PerformClick(),
                Sub(f)
                    CType(f, CNSetAppForm).DataGridView1.ColumnHeadersDefaultCellStyle.Font = font
                    CType(f, CNSetAppForm).DataGridView1.DefaultCellStyle.ForeColor = red
                End Sub)
            Assert.Equal(red, rl.DataGridView1.DefaultCellStyle.ForeColor)
            Assert.Equal(font, rl.DataGridView1.ColumnHeadersDefaultCellStyle.Font)
            TestEnv.CallPrivate(pf, "CloseOpe")
            Assert.Equal("0xFFC80A14", Ini("Disp", "PlayListColorF"), ignoreCase:=True)
            Assert.Equal(font.Name & ",13,Bold+", Ini("Disp", "PlayListHeaderFont"))
        Finally
            CloseAll()
            Restore(snap, iniText)
        End Try
    End Sub

    ' Job 2: 設定 > 処理 shows the folders and the site reader and writes them to CastaNet.ini at
    ' exit; Cancel keeps them.
    <Fact>
    Public Sub ProcessingSettingsAreWrittenAtExitUnlessCancelled()
        Dim snap As Dictionary(Of FieldInfo, Object) = SnapshotInit()
        Dim iniText As String = File.ReadAllText(iniPath)
        Try
            Dim shown As String = Nothing
            TestEnv.AnswerDialogs(DialogResult.Cancel, Sub() pf.eTsMi_Set_Ope.PerformClick(),
                Sub(f)
                    shown = CType(f, CNSetOpeForm).eTbx_CacheFolder.Text
                    CType(f, CNSetOpeForm).eTbx_CacheFolder.Text = "/tmp/c"
                End Sub)
            Assert.Equal(TestEnv.CacheDir, shown)
            Assert.Equal(TestEnv.CacheDir, CNInit.Radio_PlayListCacheFolder)
            TestEnv.AnswerDialogs(DialogResult.OK, Sub() pf.eTsMi_Set_Ope.PerformClick(),
                Sub(f)
                    Dim sos As CNSetOpeForm = CType(f, CNSetOpeForm)
                    sos.eTbx_DllFolder.Text = "/tmp/d"
                    sos.eTbx_CacheFolder.Text = "/tmp/c"
                    sos.eTbx_AudioFileFolder.Text = "/tmp/a"
                    sos.eTbx_SiteReader.Text = "/tmp/reader"
                End Sub)
            Assert.Equal("/tmp/c", CNInit.Radio_PlayListCacheFolder)
            TestEnv.CallPrivate(pf, "CloseOpe")
            Assert.Equal({"/tmp/d", "/tmp/c", "/tmp/a", "/tmp/reader"},
                         {Ini("Radio", "StationDllFolder"), Ini("Radio", "PlayListCacheFolder"), Ini("Rec", "AudioFileFolder"), Ini("Apl", "SiteReader")})
        Finally
            Restore(snap, iniText)
        End Try
    End Sub

    ' Job 2: a DLL station's settings: URL and info apply at once, name and time difference at the
    ' next start, and all are written to <Station>.ini [Ope] when its window closes.
    <Fact>
    Public Sub StationSettingsApplyAndAreWrittenWhenItsWindowCloses()
        CloseAll()
        Dim stn As ICNStation = Station("WQXR")
        Dim ssi As CNSaveStationInit = CNOpe.StationInstances(stn)
        Dim oldUrl As String = stn.StreamUrl, oldInfo As String = stn.DispInfo
        Dim oldSsi As Object() = {ssi.Ope_DispName, ssi.Ope_TimeDiff, ssi.Ope_StreamUrl, ssi.Ope_MmsPri, ssi.Ope_DispInfo}
        Dim iniFile As String = Path.Combine(TestEnv.WorkDir, "Wqxr.ini")
        Dim iniText As String = File.ReadAllText(iniFile)
        Dim cache As String = Nothing
        Try
            Dim cf As CNChildForm = OpenWqxr(cache)
            TestEnv.CallPrivate(pf, "eTsMi_Set_DropDownOpened", pf.eTsMi_Set, EventArgs.Empty)
            Assert.Equal("WQXR 設定(&S)", pf.eTsMi_Set_Stations.Text)
            TestEnv.AnswerDialogs(DialogResult.OK, Sub() pf.eTsMi_Set_Stations.PerformClick(),
                Sub(f)
                    Dim sts As CNSetStationForm = CType(f, CNSetStationForm)
                    sts.eTbx_StationName.Text = "WQXR NY"
                    sts.eCmb_TimeDiff.Text = "-12"
                    sts.eCmb_StreamUrl.Text = "http://127.0.0.1:9/wqxr.mp3"
                    sts.eChk_MmsPri.Checked = True
                    sts.eTbx_StationInfo.Text = "Local WQXR"
                End Sub)
            Assert.Equal({"WQXR", "http://127.0.0.1:9/wqxr.mp3", "Local WQXR"}, {stn.DispName, stn.StreamUrl, stn.DispInfo})
            Assert.Empty(Thrown(Sub() cf.eTsMi_File_Close.PerformClick()))
            Dim ir As New IniReader(iniFile)
            Assert.Equal({"WQXR NY", "-12", "http://127.0.0.1:9/wqxr.mp3," & oldUrl, "True", "Local WQXR"},
                         {"DispName", "TimeDiff", "StreamUrl", "MmsPri", "DispInfo"}.Select(Function(k) ir.GetValue("Ope", k)))
            ' The next start reads them into a new instance of the station.
            IniSetter.ClearFieldsTable()
            Dim fresh As ICNStation = CType(Activator.CreateInstance(stn.GetType()), ICNStation)
            CNOpe.SetAndSaveStationInit("Wqxr.ini", fresh)
            Assert.Equal({"WQXR NY", "-12", "http://127.0.0.1:9/wqxr.mp3"}, {fresh.DispName, CStr(fresh.TimeDiff), fresh.StreamUrl})
        Finally
            CloseAll()
            stn.StreamUrl = oldUrl : stn.DispInfo = oldInfo
            ssi.Ope_DispName = CStr(oldSsi(0)) : ssi.Ope_TimeDiff = CInt(oldSsi(1)) : ssi.Ope_StreamUrl = CStr(oldSsi(2))
            ssi.Ope_MmsPri = CBool(oldSsi(3)) : ssi.Ope_DispInfo = CStr(oldSsi(4))
            File.WriteAllText(iniFile, iniText)
            File.Delete(cache)
        End Try
    End Sub

    ' Job 3: the station-info button pops up the info, sized to it, with its links; a click on a
    ' link starts it, Esc hides it, and a station without info pops up nothing.
    <Fact>
    Public Sub StationInfoPopsUpWithClickableLinks()
        CloseAll()
        Dim stn As ICNStation = Station("WQXR")
        Dim info As String = stn.DispInfo
        Dim cache As String = Nothing
        Dim mark As String = Path.Combine(TestEnv.WorkDir, "link.txt")
        Dim script As String = Path.Combine(TestEnv.WorkDir, "link.sh")
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo clicked > '" & mark & "'" & vbLf)
        Process.Start("chmod", "+x '" & script & "'").WaitForExit()
        Try
            Dim cf As CNChildForm = OpenWqxr(cache)
            cf.eTspBtn_Stn_Info.PerformClick()
            Assert.True(pf.ePnl_Popup.Visible)
            Assert.Equal(info, pf.eRtb_Popup.Text)
            ' It is sized to its text: every line ends inside it, the last one above its bottom.
            Dim rtb As RichTextBox = pf.eRtb_Popup
            For i As Integer = 0 To rtb.Lines.Length - 1
                Dim ends As Point = rtb.GetPositionFromCharIndex(rtb.GetFirstCharIndexFromLine(i) + rtb.Lines(i).Length)
                Assert.True(ends.X <= rtb.ClientSize.Width AndAlso ends.Y + rtb.Font.Height <= rtb.ClientSize.Height, "line " & i & " ends at " & ends.ToString())
            Next
            Assert.True(pf.eRtb_Popup.DetectUrls)
            TestEnv.CallPrivate(pf, "eRtb_Popup_LinkClicked", pf.eRtb_Popup, New LinkClickedEventArgs(script))
            TestEnv.WaitFor(Function() File.Exists(mark))
            Assert.True(File.Exists(mark))
            TestEnv.CallPrivate(pf, "eRtb_Popup_KeyDown", pf.eRtb_Popup, New KeyEventArgs(Keys.Escape))
            Assert.False(pf.ePnl_Popup.Visible)
            stn.DispInfo = "  "
            cf.eTspBtn_Stn_Info.PerformClick()
            Assert.False(pf.ePnl_Popup.Visible)
        Finally
            stn.DispInfo = info
            CloseAll()
            File.Delete(cache)
        End Try
    End Sub

    ' Job 3: a click in the CD column starts the site reader with the row's link; a row without a
    ' link (WQXR's page gives it "") only says so in the status bar.
    <Fact>
    Public Sub CdColumnClickStartsTheSiteReaderWithTheLink()
        CloseAll()
        Dim reader As String = CNInit.Apl_SiteReader
        Dim cache As String = Path.Combine(TestEnv.CacheDir, "Wqxr_20140305.txt")
        Dim out As String = Path.Combine(TestEnv.WorkDir, "reader.txt")
        Dim script As String = Path.Combine(TestEnv.WorkDir, "reader.sh")
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$@"" >> '" & out & "'" & vbLf)
        Process.Start("chmod", "+x '" & script & "'").WaitForExit()
        Try
            CNInit.Apl_SiteReader = script
            Dim cf As CNChildForm = TestEnv.OpenStationDay("WQXR", #3/5/2014 8:00:00 PM#)
            Dim cd As Integer = cf.DataGridView1.Columns("CD").Index
            TestEnv.CallPrivate(cf, "DataGridView1_CellContentClick", cf.DataGridView1, New DataGridViewCellEventArgs(cd, 0))
            TestEnv.WaitFor(Function() File.Exists(out))
            Threading.Thread.Sleep(200)
            Assert.Equal({"http://www.example.com/cd/426315"}, File.ReadAllLines(out))
            TestEnv.CallPrivate(cf, "DataGridView1_CellContentClick", cf.DataGridView1, New DataGridViewCellEventArgs(cd, 1))
            Assert.Equal("URLが設定されていません", cf.ToolStripStatusLabel1.Text)
            Threading.Thread.Sleep(300)
            Assert.Single(File.ReadAllLines(out))
        Finally
            CNInit.Apl_SiteReader = reader
            CloseAll()
            File.Delete(cache)
        End Try
    End Sub

    ' Job 3: ヘルプ > バージョン情報 opens the version box over the main window; OK closes it.
    <Fact>
    Public Sub VersionBoxShowsTheVersion()
        pf.eTsMi_Help_Version.PerformClick()
        Application.DoEvents()
        Dim vb As Bradanex.Com.Forms.RTBConfirmBox = Application.OpenForms.OfType(Of Bradanex.Com.Forms.RTBConfirmBox).Single()
        Assert.Equal("CastaNetのバージョン情報", vb.Text)
        Assert.Same(pf, vb.Owner)
        Assert.Contains("Version ： " & Application.ProductVersion, vb.Rtb.Text)
        CType(vb.AcceptButton, Button).PerformClick()
        Application.DoEvents()
        Assert.Empty(Application.OpenForms.OfType(Of Bradanex.Com.Forms.RTBConfirmBox))
    End Sub

    ' Job 3: the window menu tiles, cascades and minimises the windows and lists them.
    <Fact>
    Public Sub WindowMenuArrangesMinimisesAndListsTheWindows()
        CloseAll()
        Dim cache As String = Nothing
        Try
            Dim rl As CNRecListForm = OpenRecList()
            Dim cf As CNChildForm = OpenWqxr(cache)
            pf.eTsMi_Win_Ver.PerformClick()
            Assert.Equal(rl.Top, cf.Top)
            Assert.NotEqual(rl.Left, cf.Left)
            pf.eTsMi_Win_Hor.PerformClick()
            Assert.Equal(rl.Left, cf.Left)
            Assert.NotEqual(rl.Top, cf.Top)
            pf.eTsMi_Win_Cas.PerformClick()
            Assert.NotEqual(rl.Left, cf.Left)
            Assert.NotEqual(rl.Top, cf.Top)
            pf.eTsMi_Win_Min.PerformClick()
            Assert.Equal({FormWindowState.Minimized, FormWindowState.Minimized}, {rl.WindowState, cf.WindowState})
            TestEnv.CallPrivate(pf, "eTsMi_Win_DropDownOpened", pf.eTsMi_Win, EventArgs.Empty)
            Dim items As List(Of ToolStripMenuItem) = pf.eTsMi_Win.DropDownItems.OfType(Of ToolStripMenuItem).Skip(5).ToList()
            Assert.Equal({"WQXR", "録音リスト"}, items.Select(Function(i) i.Text).OrderBy(Function(s) s, StringComparer.Ordinal))
            Assert.Equal({pf.ActiveMdiChild.Text}, items.Where(Function(i) i.Checked).Select(Function(i) i.Text))
            items.First(Function(i) i.Text = "録音リスト").PerformClick()
            Assert.Same(rl, pf.ActiveMdiChild)
            Assert.Equal(FormWindowState.Normal, rl.WindowState)
        Finally
            CloseAll()
            File.Delete(cache)
        End Try
    End Sub

    ' Job 4 with the reservation form's settings: the exit saves the record catalogue, the playlist
    ' catalogue and, after the reservation form's own CloseOpe, its station list and widths, which
    ' the next start reads back.
    <Fact>
    Public Sub ExitSavesCatalogsAndReservationSettingsForTheNextStart()
        CloseAll()
        Dim snap As Dictionary(Of FieldInfo, Object) = SnapshotInit()
        Dim iniText As String = File.ReadAllText(iniPath)
        Dim a As String = AddRec("StationA", "Saved notes")
        pf.eTsMi_Rec_RsvRec.PerformClick()
        Dim rrf As CNRsvRecForm = Application.OpenForms.OfType(Of CNRsvRecForm).Single()
        Dim width As Integer = rrf.DataGridView1.Columns("放送局").Width
        Try
            rrf.eCmb_Station.Text = "ExitStation"
            rrf.eTbx_StreamUrl.Text = "http://127.0.0.1:9/exit.mp3"
            Assert.Equal({"登録:登録しました。"}, TestEnv.AnswerDialogs(DialogResult.OK, Sub() rrf.eBtn_Station_Reg.PerformClick()))
            rrf.DataGridView1.Columns("放送局").Width = 123
            TestEnv.CallPrivate(pf, "CloseOpe")
            Dim recs As New XmlDocument
            recs.Load(Path.Combine(TestEnv.AudioDir, "RecCatalog.xml"))
            Assert.Equal("Saved notes", recs.SelectSingleNode("reclist/rec[filename='" & a & "']/contents").InnerText)
            Dim pls As New XmlDocument
            pls.Load(Path.Combine(Application.StartupPath, "PlCatalog.xml"))
            Assert.NotNull(pls.SelectSingleNode("playlists/playlist[@name='" & TestEnv.TsvName & "']/url"))
            Assert.Equal("123", Ini("Disp", "RsvRecListStationWidth"))
            ' The next start: SetInit reads CastaNet.ini, and a new reservation form lists the station.
            IniSetter.ClearFieldsTable()
            CNOpe.SetInit()
            Using rrf2 As New CNRsvRecForm
                Assert.Contains(rrf2.eCmb_Station.Items.Cast(Of StationUrl), Function(s) s.Station = "ExitStation" AndAlso s.Url = "http://127.0.0.1:9/exit.mp3")
                Assert.Equal(123, rrf2.DataGridView1.Columns("放送局").Width)
            End Using
        Finally
            For Each s As StationUrl In rrf.eCmb_Station.Items.Cast(Of StationUrl).Where(Function(x) x.Station = "ExitStation").ToList()
                rrf.eCmb_Station.Items.Remove(s)
            Next
            rrf.DataGridView1.Columns("放送局").Width = width
            rrf.Hide()
            Restore(snap, iniText)
        End Try
    End Sub

    ' Job 4: ファイル > 終了 asks before stopping a running recording or waiting reservations; a No
    ' to either keeps the program open.
    <Fact>
    Public Sub ExitAsksBeforeStoppingRecordingsAndReservations()
        CloseAll()
        Dim cache As String = Nothing
        ' Whether closing was cancelled, then the questions asked.
        Dim closing As Func(Of DialogResult(), String) =
            Function(answers)
                Dim e As New FormClosingEventArgs(CloseReason.UserClosing, False)
                Dim boxes As List(Of String) = TestEnv.AnswerDialogs(answers, Sub() TestEnv.CallPrivate(pf, "CNParentForm_FormClosing", pf, e))
                Return String.Join("|", {e.Cancel.ToString()}.Concat(boxes))
            End Function
        Const RecQ As String = "|CastaNet:すべての録音を中止してCastaNetを終了してよろしいですか？"
        Const RsvQ As String = "|CastaNet:予約録音を中止してCastaNetを終了してよろしいですか？"
        Dim stopped As Func(Of AvFileMaker, Boolean) = Function(afm) CBool(GetType(AvFileMaker).GetField("eUserStop", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(afm))
        pf.eTsMi_Rec_RsvRec.PerformClick()
        Dim rrf As CNRsvRecForm = Application.OpenForms.OfType(Of CNRsvRecForm).Single()
        rrf.Hide()
        Dim cf As CNChildForm = Nothing
        Try
            Assert.Equal("False", closing({}))
            ' A system shutdown is not held up by the reservation form.
            Dim sd As New FormClosingEventArgs(CloseReason.WindowsShutDown, False)
            TestEnv.CallPrivate(rrf, "OnFormClosing", sd)
            Assert.False(sd.Cancel)
            ' A reservation is waiting: the form is shown with the question. A station was picked
            ' from the list before its row, of a station typed in, is added and selected.
            rrf.eCmb_Station.SelectedIndex = 0
            rrf.DataGridView1.Rows.Add(0, "停止", Now.AddHours(1), Now.AddHours(2), "予約局", "", "待機中...", "http://127.0.0.1:9/r.mp3", False, Nothing)
            Assert.Equal("True" & RsvQ, closing({DialogResult.No}))
            Assert.True(rrf.Visible)
            Assert.Equal("False" & RsvQ, closing({DialogResult.Yes}))
            ' A recording runs in a playlist window: its record item reads 停止, as RecRadio leaves
            ' it, and it has a recorder (one never started).
            cf = OpenWqxr(cache)
            TestEnv.CallPrivate(GetType(CNChildForm), "SetRecTsItmChangeDisp", cf)
            cf.Afm = New AvFileMaker("http://127.0.0.1:9/x.mp3", Nothing, 65001, 1024, 1000)
            Assert.Equal("True" & RecQ & RsvQ, closing({DialogResult.No, DialogResult.Yes}))
            Assert.False(stopped(cf.Afm))
            Assert.Equal("False" & RecQ & RsvQ, closing({DialogResult.Yes, DialogResult.Yes}))
            Assert.True(stopped(cf.Afm))
        Finally
            If cf IsNot Nothing AndAlso Not cf.IsDisposed Then TestEnv.CallPrivate(GetType(CNChildForm), "SetRecTsItmChangeDisp", cf)
            rrf.DataGridView1.Rows.Clear()
            rrf.Hide()
            CloseAll()
            If cache IsNot Nothing Then File.Delete(cache)
        End Try
    End Sub
End Class
