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
    End Sub

    <Fact>
    Public Sub RtspRecordsAsfUntilServerEnds()
        Dim base As String = Nothing
        Dim r As Result = Record(eSt.RtspUrl("test"), False, -1, base)
        Assert.Equal({5}, r.DoneCds)
        AssertFile(r.Infos.Single(), base, ".asf", "ASF")
        Assert.Equal(eSt.AsfHeaderLength + eSt.AsfPacketCount * eSt.AsfPacketSize, r.Infos.First().FileSize)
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
        Dim dom As Xml.XmlDocument = CType(pf.GetType().GetField("eDom", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(pf), Xml.XmlDocument)
        Dim rec As Xml.XmlElement = CType(dom.DocumentElement.LastChild, Xml.XmlElement)
        Assert.Equal(station, rec("station").InnerText)
        Assert.Equal("予約内容", rec("contents").InnerText)
        Assert.Equal(New FileInfo(Path.Combine(TestEnv.AudioDir, rec("filename").InnerText)).Length, CLng(rec("filesize").InnerText))
        rrf.DataGridView1.Rows.Remove(row)
        rrf.Hide()
    End Sub
End Class
