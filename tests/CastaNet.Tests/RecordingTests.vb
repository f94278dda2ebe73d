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
        TestEnv.CallPrivate(pf, "RsvRec")
        Dim rrf As CNRsvRecForm = CType(pf.GetType().GetField("eRrf", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(pf), CNRsvRecForm)
        Dim url As String = eSt.HttpUrl("rsv.m3u")
        ' As CNRsvRecForm's 追加 adds a reservation, with times a few seconds ahead.
        Dim startTime As DateTime = Now.AddSeconds(1), endTime As DateTime = Now.AddSeconds(4)
        Dim rsvRec As New CNRsvRec(rrf.DataGridView1.Rows.Count, url, startTime, endTime, False)
        Dim index As Integer = rrf.DataGridView1.Rows.Add(0, "停止", startTime, endTime, "予約局", "予約内容", "待機中...", url, False, rsvRec)
        rsvRec.Row = rrf.DataGridView1.Rows(index)
        Dim infos As New List(Of AFMFileInfo)
        AddHandler rsvRec.SentAvFileInfoEvent, Sub(avFi) infos.Add(avFi)
        Assert.True(rsvRec.StartRec())
        Dim row As DataGridViewRow = rrf.DataGridView1.Rows(index)
        TestEnv.WaitFor(Function() CStr(row.Cells("開始・停止").Value) = "終了", 30)
        Assert.Equal("終了", CStr(row.Cells("開始・停止").Value))
        Assert.Equal(CStr(CNUtil.GetRecDoneInfo(0)(0)), CStr(row.Cells("進捗").Value))
        Dim fi As AFMFileInfo = infos.Single()
        Assert.Equal("予約局", fi.StationName)
        Assert.Equal("予約内容", fi.Contents)
        Assert.True(File.Exists(Path.Combine(TestEnv.AudioDir, fi.FileName)))
        ' The recording is over: nothing more is written after the end time.
        Dim size As Long = New FileInfo(Path.Combine(TestEnv.AudioDir, fi.FileName)).Length
        Assert.Equal(fi.FileSize, size)
        rrf.DataGridView1.Rows.RemoveAt(index)
        rrf.Hide()
    End Sub
End Class
