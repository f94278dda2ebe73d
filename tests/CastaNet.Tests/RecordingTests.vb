Imports System.IO
Imports System.Threading
Imports Bradanex.Com.Net

''' <summary>
''' The stand-in station server, started once for the recording tests, sending fast.
''' </summary>
Public Class StationFixture
    Implements IDisposable
    Public ReadOnly Server As New StationServer.Station(Path.Combine(TestEnv.DataDir, "tone.mp3"), Path.Combine(TestEnv.DataDir, "tone.asf"))

    Public Sub New()
        Server.PacketIntervalMs = 5
        Server.MessageGapMs = 100
        Server.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Stop()
    End Sub
End Class

''' <summary>
''' Recording through AvFileMaker as CNChildForm.RecRadio and CNRsvRec call it, against the
''' stand-in server: the file on disk, the done code and the AFMFileInfo.
''' </summary>
Public Class RecordingTests
    Implements IClassFixture(Of StationFixture)
    Private ReadOnly eSt As StationServer.Station

    Public Sub New(ByVal fx As StationFixture)
        eSt = fx.Server
        TestEnv.StartProgram()
    End Sub

    Private Class Result
        Public DoneCds As New Concurrent.ConcurrentQueue(Of Integer)
        Public Infos As New Concurrent.ConcurrentQueue(Of AFMFileInfo)
        Public TimeSpans As Integer
    End Class

    ''' <summary>Records url; stops after stopAfterMs when it is not -1; waits for RecDoneEvent.</summary>
    Private Function Record(ByVal url As String, ByVal mmsPri As Boolean, ByVal stopAfterMs As Integer, ByRef base As String) As Result
        Dim r As New Result
        base = Path.Combine(TestEnv.AudioDir, Now.ToString(CNConst.REC_FILE_TIMESTAMP_FORMAT))
        Dim afm As New AvFileMaker(url, Nothing, Text.Encoding.Default.CodePage, CNInit.Rec_ReceiveBuffSize, CNInit.Rec_ReadTimeout)
        AddHandler afm.RecTimeSpanEvent, Sub(ms) Interlocked.Increment(r.TimeSpans)
        AddHandler afm.RecDoneEvent, Sub(cd) r.DoneCds.Enqueue(cd)
        AddHandler afm.SentAvFileInfoEvent, Sub(fi) r.Infos.Enqueue(fi)
        afm.StartRec(base, True, mmsPri)
        If stopAfterMs >= 0 Then
            Thread.Sleep(stopAfterMs)
            afm.StopRec()
        End If
        TestEnv.WaitFor(Function() r.DoneCds.Count > 0, 30)
        Thread.Sleep(200)
        Return r
    End Function

    Private Shared Sub AssertFile(ByVal fi As AFMFileInfo, ByVal base As String, ByVal ext As String, ByVal recType As String)
        Dim file As String = base & "_1" & ext
        Assert.Equal(Path.GetFileName(file), fi.FileName)
        Assert.Equal(recType, fi.RecType)
        Assert.Equal(New FileInfo(file).Length, fi.FileSize)
        Assert.True(fi.PlayTime > 0)
    End Sub

    <Fact>
    Public Sub M3uPlaylistRecordsMp3UntilStopped()
        Dim base As String = Nothing
        Dim r As Result = Record(eSt.HttpUrl("test.m3u"), False, 2500, base)
        Assert.Equal({0}, r.DoneCds)
        Assert.True(r.TimeSpans > 0)
        AssertFile(r.Infos.Single(), base, ".mp3", "MP3")
        ' The body is the station's MP3 bytes from the start, with nothing put in front.
        Dim tone As Byte() = File.ReadAllBytes(Path.Combine(TestEnv.DataDir, "tone.mp3"))
        Dim rec As Byte() = File.ReadAllBytes(base & "_1.mp3")
        Dim n As Integer = Math.Min(tone.Length, rec.Length)
        Assert.True(n > 1000)
        Assert.Equal(tone.Take(n), rec.Take(n))
    End Sub

    <Fact>
    Public Sub MmsWithMmsPriorityRecordsAsfUntilServerEnds()
        Dim base As String = Nothing
        Dim r As Result = Record(eSt.MmsUrl("test"), True, -1, base)
        Assert.Equal({4}, r.DoneCds)
        AssertFile(r.Infos.Single(), base, ".asf", "ASF")
        Assert.Equal(eSt.AsfHeaderLength + eSt.AsfPacketCount * eSt.AsfPacketSize, r.Infos.First().FileSize)
        ' The end command arriving in two reads is taken whole from the second.
        r = Record(eSt.MmsUrl("split"), True, -1, base)
        Assert.Equal({4}, r.DoneCds)
        Assert.Equal(eSt.AsfHeaderLength + eSt.AsfPacketCount * eSt.AsfPacketSize, r.Infos.Single().FileSize)
    End Sub

    <Fact>
    Public Sub RtspRecordsAsfUntilServerEnds()
        Dim base As String = Nothing
        Dim r As Result = Record(eSt.RtspUrl("test"), False, -1, base)
        Assert.Equal({5}, r.DoneCds)
        AssertFile(r.Infos.Single(), base, ".asf", "ASF")
        Assert.Equal(eSt.AsfHeaderLength + eSt.AsfPacketCount * eSt.AsfPacketSize, r.Infos.First().FileSize)
        ' A reply to the keep-alive (sent after the 1 s session timeout) arriving in two reads
        ' between the frames is passed over whole, and every frame is kept.
        eSt.PacketIntervalMs = 100
        eSt.RtspSessionTimeout = 1
        Try
            r = Record(eSt.RtspUrl("split"), False, -1, base)
        Finally
            eSt.PacketIntervalMs = 5
            eSt.RtspSessionTimeout = 60
        End Try
        Assert.Equal({5}, r.DoneCds)
        Assert.Equal(eSt.AsfHeaderLength + eSt.AsfPacketCount * eSt.AsfPacketSize, r.Infos.Single().FileSize)
    End Sub

    <Fact>
    Public Sub MmsWithoutMmsPriorityTriesRtspFirstThenFallsBackToMms()
        Dim base As String = Nothing
        ' The stand-in answers RTSP on its MMS port, so code 5 shows that RTSP was tried first.
        Dim r As Result = Record(eSt.MmsUrl("test"), False, -1, base)
        Assert.Equal({5}, r.DoneCds)
        AssertFile(r.Infos.Single(), base, ".asf", "ASF")
        ' A DESCRIBE refused by the server makes RtspToAsf record over MMS instead.
        r = Record(eSt.MmsUrl("nortsp"), False, -1, base)
        Assert.Equal({4}, r.DoneCds)
        AssertFile(r.Infos.Last(), base, ".asf", "ASF")
    End Sub

    <Fact>
    Public Sub PlaylistThatCannotBeFetchedEndsWithCode1()
        Dim base As String = Nothing
        Dim r As Result = Record(WebServer.BaseUrl & "missing.m3u", False, -1, base)
        Assert.Equal({1}, r.DoneCds)
        Assert.Empty(r.Infos)
        Assert.False(File.Exists(base & "_1.mp3"))
    End Sub

    <Fact>
    Public Sub ReservationStartsAndStopsByItselfAndHandsOnItsFile()
        Dim pf As CNParentForm = TestEnv.StartProgram()
        pf.eTsMi_Rec_RsvRec.PerformClick()
        Dim rrf As CNRsvRecForm = Application.OpenForms.OfType(Of CNRsvRecForm).Single()
        ' As a user fills in 録音予約: from this minute to the earliest end 追加 accepts, the
        ' minute after the next one.
        Dim endTime As DateTime = Now.Date.AddHours(Now.Hour).AddMinutes(Now.Minute + 2)
        TestEnv.CallPrivate(rrf, "SetDateControl", Now)
        rrf.eTbx_Rec_End_D.Text = endTime.ToString("yyyy/MM/dd")
        rrf.eCmb_Rec_End_H.Text = endTime.ToString("HH")
        rrf.eCmb_Rec_End_M.Text = endTime.ToString("mm")
        ' A station picked from the list, its address then typed over.
        rrf.eCmb_Station.SelectedIndex = 0
        Dim station As String = rrf.eCmb_Station.Text
        rrf.eTbx_StreamUrl.Text = eSt.HttpUrl("rsv.m3u")
        rrf.eTbx_Contents.Text = "予約内容"
        Assert.Empty(TestEnv.AnswerDialogs(DialogResult.OK, Sub() rrf.eBtn_Rec_Add.PerformClick()))
        Dim row As DataGridViewRow = rrf.DataGridView1.Rows(rrf.DataGridView1.Rows.Count - 1)
        Assert.Equal(station, CStr(row.Cells("放送局").Value))
        ' It records at once, since its start is past, and ends by itself at the end time.
        TestEnv.WaitFor(Function() CStr(row.Cells("進捗").Value).StartsWith(" 00:00:0"), 10)
        TestEnv.WaitFor(Function() CStr(row.Cells("開始・停止").Value) = "終了", 150)
        Assert.True(Now >= endTime)
        Assert.Equal(CStr(CNUtil.GetRecDoneInfo(0)(0)), CStr(row.Cells("進捗").Value))
        ' Its file is in the audio folder and in the parent's record catalogue.
        TestEnv.WaitFor(Function() False, 1)
        Dim dom As Xml.XmlDocument = TestEnv.RecCatalog(pf)
        Dim rec As Xml.XmlElement = CType(dom.DocumentElement.LastChild, Xml.XmlElement)
        Assert.Equal(station, rec("station").InnerText)
        Assert.Equal("予約内容", rec("contents").InnerText)
        Assert.Equal(New FileInfo(Path.Combine(TestEnv.AudioDir, rec("filename").InnerText)).Length, CLng(rec("filesize").InnerText))
        rrf.DataGridView1.Rows.Remove(row)
        rrf.Hide()
    End Sub

    ' Record now in two playlist windows, as a user does: 録音を開始 in each, the grids scrolled
    ' while they run, a No to the stop question keeps a recording going, and ファイル > 終了 with
    ' Yes stops both, their rows reaching the open record list on the UI thread and their entries
    ' the catalogue by the time it returns.
    <Fact>
    Public Sub RecordingInWindowsGoesOnAfterNoAndExitCataloguesEveryOne()
        Dim pf As CNParentForm = TestEnv.StartProgram()
        Dim ui As Integer = Thread.CurrentThread.ManagedThreadId
        Dim windows As New List(Of CNChildForm)
        Dim urls As New List(Of String)
        Dim rowThreads As New Concurrent.ConcurrentQueue(Of Integer)
        Try
            For Each name As String In {"WQXR", "BartokRadio"}
                Dim cf As CNChildForm = TestEnv.OpenStationDay(name, #3/5/2014 8:00:00 PM#)
                urls.Add(cf.Ope.Station.StreamUrl)
                cf.Ope.Station.StreamUrl = eSt.HttpUrl(name & ".m3u")
                windows.Add(cf)
            Next
            pf.eTsMi_Rec_RecList.PerformClick()
            Dim rl As CNRecListForm = pf.MdiChildren.OfType(Of CNRecListForm).Single()
            AddHandler rl.DataTable1.TableNewRow, Sub() rowThreads.Enqueue(Thread.CurrentThread.ManagedThreadId)
            For Each cf As CNChildForm In windows
                cf.eTsMi_Rec_Start.PerformClick()
                TestEnv.WaitFor(Function() cf.eTspTbx_Rec_Progress.Text.StartsWith(" 00:00:0"))
            Next
            ' The first grid scrolled down and up, as its scroll bar's arrows do, while the recorders
            ' read: the UI must not freeze (if it does, the run is ended).
            Dim g As DataGridView = windows(0).DataGridView1
            windows(0).Height += g.ColumnHeadersHeight + g.Rows(0).Height + 30 - g.Height
            Dim vsb As ScrollBar = CType(GetType(DataGridView).GetProperty("VerticalScrollBar", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(g), ScrollBar)
            Dim scrolled As New ManualResetEvent(False)
            Dim watchdog As New Thread(Sub() If Not scrolled.WaitOne(60000) Then Environment.FailFast("The UI froze while a grid scrolled during recordings."))
            watchdog.IsBackground = True
            watchdog.Start()
            For i As Integer = 0 To 500
                vsb.Value = If(i Mod 2 = 0, vsb.Minimum, vsb.Maximum - vsb.LargeChange + 1)
                Application.DoEvents()
            Next
            scrolled.Set()
            Assert.Equal({"録音停止:録音を停止してよろしいですか？"}, TestEnv.AnswerDialogs(DialogResult.No, Sub() windows(0).eTsMi_Rec_Start.PerformClick()))
            Assert.StartsWith("録音を停止", windows(0).eTsMi_Rec_Start.Text)
            Assert.True(windows(0).Afm.IsRecording)
            Dim e As New FormClosingEventArgs(CloseReason.UserClosing, False)
            TestEnv.AnswerDialogs(DialogResult.Yes, Sub() TestEnv.CallPrivate(pf, "CNParentForm_FormClosing", pf, e))
            Assert.False(e.Cancel)
            Assert.All(windows, Sub(w) Assert.False(w.Afm.IsRecording))
            Dim dom As Xml.XmlDocument = TestEnv.RecCatalog(pf)
            Dim recs As String() = dom.DocumentElement.ChildNodes.Cast(Of Xml.XmlElement).Reverse().Take(2).Select(Function(r) r("station").InnerText).ToArray()
            Assert.Equal({"BartokRadio", "WQXR"}, recs.OrderBy(Function(x) x))
            Assert.Equal({ui, ui}, rowThreads)
        Finally
            For i As Integer = 0 To windows.Count - 1
                windows(i).Ope.Station.StreamUrl = urls(i)
            Next
            ' A window still recording asks before it closes.
            TestEnv.AnswerDialogs(DialogResult.Yes, Sub() pf.MdiChildren.ToList().ForEach(Sub(f) f.Close()))
            TestEnv.WaitFor(Function() windows.All(Function(w) w.Afm Is Nothing OrElse Not w.Afm.IsRecording))
            For Each f As String In Directory.GetFiles(TestEnv.CacheDir, "*_201403*.txt") : File.Delete(f) : Next
        End Try
    End Sub
End Class
