Imports System.IO
Imports System.Text

''' <summary>
''' The three station plug-ins: each one's day opened in its playlist window, with the station's
''' [Ope] PlayListUrlPart pointing at a page in tests/data served from 127.0.0.1, then the rules
''' the playlists rest on.
''' </summary>
Public Class StationPlugInTests
    Private Const NoValue As String = "(null)"

    ''' <summary>
    ''' Opens the station's playlist window on the given Japan time (TestEnv.OpenStationDay). Returns
    ''' the grid's rows as "local time|composer|title|performer|CD|CD link", then closes the window
    ''' and, unless keepCache, removes the cache file its closing writes. A box opened meanwhile (an
    ''' exception) fails the test.
    ''' </summary>
    Private Shared Function OpenDay(ByVal dispName As String, ByVal dTimeJpn As Date, Optional ByVal keepCache As Boolean = False) As List(Of String)
        TestEnv.StartProgram()
        Dim cacheBefore As String() = Directory.GetFiles(TestEnv.CacheDir)
        Dim rows As New List(Of String)
        Dim boxes As List(Of String) = TestEnv.AnswerDialogs(DialogResult.Cancel,
            Sub()
                Dim cf As CNChildForm = TestEnv.OpenStationDay(dispName, dTimeJpn)
                For Each r As DataGridViewRow In cf.DataGridView1.Rows
                    If r.IsNewRow Then Continue For
                    Dim cells As IEnumerable(Of String) = {"作曲", "曲名", "演奏", "CD", "CD_URL"}.Select(
                        Function(c) If(TypeOf r.Cells(c).Value Is DBNull, NoValue, CStr(r.Cells(c).Value)))
                    rows.Add(CDate(r.Cells("現地時間").Value).ToString("HH:mm") & "|" & String.Join("|", cells))
                Next
                cf.Close()
                Application.DoEvents()
            End Sub)
        For Each f As String In Directory.GetFiles(TestEnv.CacheDir).Except(cacheBefore)
            If Not keepCache Then File.Delete(f)
        Next
        Assert.Empty(boxes)
        Return rows
    End Function

    Private Shared Function LoadedStation(ByVal dispName As String) As ICNStation
        TestEnv.StartProgram()
        Return CNOpe.StationInstances.Keys.First(Function(s) s.DispName = dispName)
    End Function

    <Fact>
    Public Sub BartokRadioPlayListShowsTheDaysProgrammes()
        ' 12:00 in Japan is 05:00 of the 5th in Budapest (TimeDiff -7): bartok/2014/03/05/140305-b.htm,
        ' fetched in code page 1250 (ó, á, é are single bytes there). Its header row has no time cell
        ' and gives no row.
        Dim rows As List(Of String) = OpenDay("BartokRadio", #3/5/2014 12:00:00 PM#)
        Assert.Equal(New String() {
            "20:05|Esti hangverseny|Bartók: Concerto for Orchestra" & vbCrLf & "Budapest Festival Orchestra, Iván Fischer||聴く|/bartok/mp3/140305-2005.mp3",
            "21:30||Liszt: Les préludes|||" & NoValue}, rows)
    End Sub

    ' Closing the window writes the day to the cache; the next open reads it back with every row
    ' whole (its two-line description too; an empty link comes back as ""), and closing that window
    ' leaves the file as it was.
    <Fact>
    Public Sub BartokRadioDayComesBackWholeFromTheCache()
        Dim web As List(Of String) = OpenDay("BartokRadio", #3/5/2014 12:00:00 PM#, True)
        Dim cache As String = Path.Combine(TestEnv.CacheDir, "BartokRadio_20140305.txt")
        Dim written As Byte() = File.ReadAllBytes(cache)
        Try
            Assert.Equal(web.Select(Function(r) r.Replace(vbCrLf, Environment.NewLine).Replace(NoValue, "")), OpenDay("BartokRadio", #3/5/2014 12:00:00 PM#, True))
            Assert.Equal(written, File.ReadAllBytes(cache))
        Finally
            File.Delete(cache)
        End Try
    End Sub

    <Fact>
    Public Sub WqxrPlayListShowsTheDaysTunes()
        ' 20:00 in Japan is 07:00 of the 5th in New York (TimeDiff -13): wqxr/20140305.html. The 08:00
        ' tune has no "<br>" between composer and title: the cell is its title.
        Dim rows As List(Of String) = OpenDay("WQXR", #3/5/2014 8:00:00 PM#)
        Assert.Equal(New String() {
            "07:05|Wolfgang Amadeus Mozart|Symphony No. 40 in G minor|English Baroque Soloists  John Eliot Gardiner|Philips 426315|http://www.example.com/cd/426315",
            "07:35|Antonin Dvorak|Serenade for Strings|Academy of St Martin in the Fields|EMI 47412|",
            "08:00||Greensleeves|Julian Bream|RCA 61583|"}, rows)
    End Sub

    <Fact>
    Public Sub FranceVivacePlayListShowsTheDaysTunes()
        ' francevivace/index.php in code page 1252. Between the two timed entries is one without a
        ' time; it gives no row, and the 20:15 entry after it must still be there (slip 6).
        Dim rows As List(Of String) = OpenDay("France Vivace", #3/5/2014 12:00:00 PM#)
        Assert.Equal(New String() {
            "20:00|Camille Saint-Saëns|Danse macabre|Orchestre National de France, Jean Martinon|EMI 5 69443 2|" & NoValue,
            "20:15|Maurice Ravel|Boléro|Orchestre de Paris|Erato 2292 45|" & NoValue}, rows)
    End Sub

    <Fact>
    Public Sub BartokRadioDayTurnsAtSevenInJapan()
        ' TimeDiff -7: until 07:00 in Japan it is still the previous day in Budapest.
        Dim bartok As ICNStation = LoadedStation("BartokRadio")
        Assert.Equal(WebServer.BaseUrl & "bartok/2014/03/05/140305-b.htm", bartok.PlayListUrl(#3/6/2014 6:59:00 AM#))
        Assert.Equal(WebServer.BaseUrl & "bartok/2014/03/06/140306-b.htm", bartok.PlayListUrl(#3/6/2014 7:00:00 AM#))
    End Sub

    <Fact>
    Public Sub WqxrPageWithoutCdInfoTableGivesNoRows()
        Dim wqxr As ICNStation = LoadedStation("WQXR")
        Dim nextUrl As String = Nothing
        Dim page As String = "<html><body><table><tr><td>No playlist for this date.</td></tr></table></body></html>"
        Assert.Empty(wqxr.PlayList(page, 0, nextUrl))
    End Sub

    <Fact>
    Public Sub FranceVivaceFirstFetchesTheIndexPageAndTakesTheNextDayFromItsTimeList()
        ' A fresh instance, as at program start: whatever the day, its first address is the index
        ' page. That page's time list has today selected, so tomorrow is the option after it.
        Dim fv As New Bradanex.FranceVivace.FranceVivace()
        fv.PlayListUrlPart = WebServer.BaseUrl & "francevivace/index.php?time=@TimeStamp@"
        Dim tomorrowJpn As Date = Date.Now.AddDays(1)
        Assert.Equal(WebServer.BaseUrl & "francevivace/", fv.PlayListUrl(tomorrowJpn))
        Dim page As String = File.ReadAllText(Path.Combine(TestEnv.DataDir, "francevivace", "index.php"), Encoding.GetEncoding(1252))
        fv.PlayList(page, 0, Nothing)
        Assert.Equal(WebServer.BaseUrl & "francevivace/index.php?time=1394060400", fv.PlayListUrl(tomorrowJpn))
    End Sub
End Class
