' Adapts a station's program web page to the ICNStation interface: it fills a page address with a
' per-day value and turns the fetched HTML into rows of program and tune details. PlayList must
' run once before PlayListUrl can fill in that value, because the first PlayList call builds
' eDateTable from the page's date selector. Until then PlayListUrl returns only the directory part
' of the address. Each row PlayList returns holds six strings: start time, composer, title or
' description, performers, CD reference and Nothing.
Imports System.Collections.Generic
Imports System.Text
Imports Bradanex.Util
Imports Bradanex.CastaNet

Public Class FranceVivace
    Implements ICNStation

    Private eHeaderTexts As String()
    Private eDispName As String = "France Vivace"
    Private eDispInfo As String = "[France Vivace] http://www.radiofrance.fr/chaines/france-vivace/"
    Private eStreamUrl As String = "mms://wm.live.tv-radio.com/france_vivace_128k"
    Private ePlayListUrlPart As String = "http://www.radiofrance.fr/francevivace/prog/index.php?time=@TimeStamp@"
    Private eCodePage As Integer = 1252
    ''' <summary>
    ''' Offset in hours that PlayListUrl adds to the caller's time and MakeDateTable adds to
    ''' DateTime.Now before either takes the calendar date.
    ''' </summary>
    Private eTimeDiff As Integer = -7
    ''' <summary>
    ''' Maps calendar dates to option values from the page's date selector; stays Nothing until the
    ''' first PlayList call.
    ''' </summary>
    Private eDateTable As Dictionary(Of DateTime, String) = Nothing

    Public Property HeaderTexts() As String() Implements Bradanex.CastaNet.ICNStation.HeaderTexts
        Set(ByVal value As String())
            eHeaderTexts = value
        End Set
        Get
            Return eHeaderTexts
        End Get
    End Property

    Public Property DispName() As String Implements Bradanex.CastaNet.ICNStation.DispName
        Set(ByVal value As String)
            eDispName = value
        End Set
        Get
            Return eDispName
        End Get
    End Property

    Public Property DispInfo() As String Implements Bradanex.CastaNet.ICNStation.DispInfo
        Set(ByVal value As String)
            eDispInfo = value
        End Set
        Get
            Return eDispInfo
        End Get
    End Property

    Public Property StreamUrl() As String Implements Bradanex.CastaNet.ICNStation.StreamUrl
        Set(ByVal value As String)
            eStreamUrl = value
        End Set
        Get
            Return eStreamUrl
        End Get
    End Property

    Public Property PlayListUrlPart() As String Implements Bradanex.CastaNet.ICNStation.PlayListUrlPart
        Set(ByVal value As String)
            ePlayListUrlPart = value
        End Set
        Get
            Return ePlayListUrlPart
        End Get
    End Property

    Public Property CodePage() As Integer Implements Bradanex.CastaNet.ICNStation.CodePage
        Set(ByVal value As Integer)
            eCodePage = value
        End Set
        Get
            Return eCodePage
        End Get
    End Property

    Public Property TimeDiff() As Integer Implements Bradanex.CastaNet.ICNStation.TimeDiff
        Set(ByVal value As Integer)
            eTimeDiff = value
        End Set
        Get
            Return eTimeDiff
        End Get
    End Property

    Public Function PlayListUrl(ByVal dTimeJpn As DateTime) As String Implements Bradanex.CastaNet.ICNStation.PlayListUrl
        ' With no date table yet, the address is cut after its last "/", which drops the file name
        ' and query that still hold the @TimeStamp@ marker.
        If eDateTable Is Nothing Then
            Dim lastIdx As Integer = Me.ePlayListUrlPart.LastIndexOf("/"c)
            Return Me.ePlayListUrlPart.Substring(0, lastIdx + 1)
        Else
            ' For example, with eTimeDiff at -7, a time of 03:00 moves to 20:00 on the previous
            ' day, so that previous day's entry is used.
            Dim dateLcl As DateTime = dTimeJpn.AddHours(eTimeDiff).Date
            Dim timeStamp As String = String.Empty
            ' A date missing from the table makes the dictionary throw; the empty Catch leaves
            ' timeStamp empty, so the marker is replaced with nothing.
            Try
                timeStamp = eDateTable(dateLcl)
            Catch
            End Try
            Return Me.ePlayListUrlPart.Replace("@TimeStamp@", timeStamp)
        End If
    End Function

    Public Function PlayList(ByVal playListText As String, ByVal callCount As Integer, ByRef nextUrl As String) As System.Collections.Generic.List(Of String()) Implements Bradanex.CastaNet.ICNStation.PlayList
        Dim ret As New List(Of String())

        ' A null page gives an empty list, and the date table is left unbuilt.
        If playListText Is Nothing Then
            Return ret
        End If

        ComUtil.WriteLog("[playListText]" + playListText, 2)

        If eDateTable Is Nothing Then
            MakeDateTable(playListText)
        End If

        ' Turning line feeds into spaces keeps each block on one line, so the later collapse of
        ' repeated spaces also cleans up the former line breaks.
        playListText = playListText.Replace(vbLf, " ")
        ' A sentinel marker at the end gives the last time block a closing marker, so the outer
        ' loop also picks up that block.
        playListText &= "<h2 class=""leftHoraire"">"
        Dim idxTimeZone As Integer = 0
        Dim timeZoneText As String
        Do
            timeZoneText = ComUtil.GetSubstring(playListText, "<h2 class=""leftHoraire"">", "<h2 class=""leftHoraire"">", idxTimeZone, idxTimeZone)
            If timeZoneText Is Nothing Then
                Exit Do
            End If
            ComUtil.WriteLog("[timeZone]" + timeZoneText, 2)
            ' The value 24 is the length of the block marker. Stepping back by it lets the marker
            ' that closed this block open the next one.
            idxTimeZone -= 24
            Dim startTimeZone As String = ComUtil.GetSubstring(timeZoneText, """>", "</a>", 0)
            startTimeZone = startTimeZone.Trim()
            ComUtil.WriteLog("[startTimeZone]" + startTimeZone, 2)
            ' A sentinel marker does the same for the last tune in the block.
            timeZoneText &= "<p><strong><a name=""fiche"
            Dim idxTuneInfo As Integer = 0
            Dim cntOfTuneInfo As Integer = 0
            Dim tuneInfo As String
            Do
                tuneInfo = ComUtil.GetSubstring(timeZoneText, "<p><strong><a name=""fiche", "<p><strong><a name=""fiche", idxTuneInfo, idxTuneInfo)
                If tuneInfo Is Nothing Then
                    ' An empty result ends the block once tunes have been read, or when the block
                    ' has no start time. Otherwise the block had no tunes, and its full text
                    ' becomes a single row.
                    If cntOfTuneInfo <> 0 OrElse startTimeZone.Length <= 0 Then
                        Exit Do
                    End If
                    timeZoneText = timeZoneText.Replace("<br />", Environment.NewLine). _
                         Replace("<br>", Environment.NewLine).Trim()
                    timeZoneText = RemoveHTMLTags(timeZoneText)
                    timeZoneText = TrimSpaces(timeZoneText)
                    ComUtil.WriteLog("[timeZone]" + timeZoneText, 2)
                    Dim aZoneInfo() As String
                    aZoneInfo = New String() {startTimeZone, String.Empty, timeZoneText, String.Empty, String.Empty, Nothing}
                    ret.Add(aZoneInfo)
                    Exit Do
                End If
                ComUtil.WriteLog("[tuneInfo]" + tuneInfo, 2)
                'PickUp startTime
                Dim startTime As String = ComUtil.GetSubstring(tuneInfo, """>", "</a>", 0)
                ' A tune block with no time link is skipped. The index still steps back by 25, the
                ' length of the tune marker, so the search moves on.
                If startTime Is Nothing Then
                    idxTuneInfo -= 25
                    Continue Do
                Else
                    startTime = startTime.Trim()
                    ComUtil.WriteLog("[startTime]" + startTime, 2)
                    ' Only the first tune is compared. For example, a block that starts at 2:00
                    ' with a first tune at 2:05 yields an extra row for the block's start, built
                    ' from the text that comes before the first tune marker.
                    If cntOfTuneInfo = 0 Then
                        If startTimeZone.Length > 0 AndAlso startTime <> startTimeZone Then
                            ' 2:00ment L'oeil écoute感覚の時間でtimeZoneの始まりと異なる場合
                            Dim idx As Integer = timeZoneText.IndexOf("<p><strong><a name=""fiche")
                            Dim aZoneInfo() As String
                            Dim tuneInfoText As String
                            tuneInfoText = timeZoneText.Substring(0, idx).Replace("<br />", Environment.NewLine). _
                                 Replace("<br>", Environment.NewLine).Trim()
                            tuneInfoText = RemoveHTMLTags(tuneInfoText)
                            tuneInfoText = TrimSpaces(tuneInfoText)
                            ComUtil.WriteLog("[timeZone_]" + tuneInfoText, 2)
                            aZoneInfo = New String() {startTimeZone, String.Empty, tuneInfoText, String.Empty, String.Empty, Nothing}
                            ret.Add(aZoneInfo)
                        End If
                    End If
                End If
                'PickUp Composer
                Dim composer As String = ComUtil.GetSubstring(tuneInfo, "<strong>", "</strong>", 0)
                ComUtil.WriteLog("[composer ]" + composer, 2)
                'PickUp tuneName
                Dim tuneName As String = ComUtil.GetSubstring(tuneInfo, "it_ltitle'>", "</span>", 0)
                ComUtil.WriteLog("[tuneName ]" + tuneName, 2)
                'PickUp player
                Dim player As String = ComUtil.GetSubstring(tuneInfo, "</span><br />", "<em>", 0)
                If player IsNot Nothing Then
                    player = player.Replace("<br />", String.Empty).Trim()
                End If
                ComUtil.WriteLog("[player   ]" + player, 2)
                'PickUp cdNo
                Dim cdNo As String = ComUtil.GetSubstring(tuneInfo, "<em>", "</em>", 0)
                ComUtil.WriteLog("[cdNo     ]" + cdNo, 2)
                ' The layout matches the block-only rows above: time, composer, title, performers,
                ' CD reference, Nothing.
                Dim aTuneInfo As String() = New String() {startTime, composer, tuneName, player, cdNo, Nothing}
                ret.Add(aTuneInfo)
                idxTuneInfo -= 25
                cntOfTuneInfo += 1
            Loop
        Loop

        Return ret
    End Function

    Public Sub OptionInfo(ByVal info As String) Implements Bradanex.CastaNet.ICNStation.OptionInfo

    End Sub

    ''' <summary>
    ''' Reads each option value from the page's "time" selector and notes which option is marked
    ''' selected. The selected option maps to today's shifted date, and each option is one day from
    ''' its neighbour.
    ''' </summary>
    Private Sub MakeDateTable(ByVal playListText As String)
        Dim dateListLcl As New Generic.List(Of String)
        Dim timeStampArea As String = ComUtil.GetSubstring(playListText, "<select name=""time", "</select>", 0)
        ComUtil.WriteLog("[timeStampArea]" + timeStampArea, 2)
        Dim idxSelected As Integer = -1
        Dim idxDateLcl As Integer = 0, idxOptItem As Integer = 0
        Dim subText As String = ComUtil.GetSubstring(timeStampArea, "value=""", ">", idxDateLcl, idxDateLcl)
        While subText IsNot Nothing
            If subText.IndexOf("selected") >= 0 OrElse subText.IndexOf("SELECTED") >= 0 Then
                idxSelected = idxOptItem
            End If
            ' Only the text before the first double quote is kept, which is the option's value.
            dateListLcl.Add(subText.Substring(0, subText.IndexOf(""""c)))
            idxOptItem += 1
            subText = ComUtil.GetSubstring(timeStampArea, "value=""", ">", idxDateLcl, idxDateLcl)
        End While
        Dim dateJpn As DateTime = DateTime.Now.AddHours(eTimeDiff)
        eDateTable = New Dictionary(Of DateTime, String)
        Dim timeStamp As String
        For Each timeStamp In dateListLcl
            ' For example, with five options and the third selected, idxSelected starts at 2, so
            ' the options map to today-2 through today+2. With no option selected it starts at -1,
            ' and the first option maps to tomorrow.
            Dim dateLcl As DateTime = dateJpn.AddDays(-idxSelected).Date
            eDateTable(dateLcl) = timeStamp
            ComUtil.WriteLog("[dateLcl  ]" + CStr(dateLcl), 2)
            ComUtil.WriteLog("[timeStamp]" + timeStamp, 2)
            ComUtil.WriteLog("========================================", 2)
            idxSelected -= 1
        Next
    End Sub

    ''' <summary>
    ''' Reads one character at a time and drops everything from "&lt;" through the next "&gt;". A
    ''' stray "&gt;" outside a tag is dropped as well, and an unclosed "&lt;" drops the rest of the
    ''' text.
    ''' </summary>
    Private Function RemoveHTMLTags(ByVal htmlText As String) As String
        Dim sr As New System.IO.StringReader(htmlText)
        Dim sb As New System.Text.StringBuilder()
        Dim isTagRegien As Boolean = False
        Dim buff(1) As Char
        Do While sr.Peek() <> -1
            sr.Read(buff, 0, 1)
            If buff(0) = "<"c Then
                isTagRegien = True
                Continue Do
            End If
            If buff(0) = ">"c Then
                isTagRegien = False
                Continue Do
            End If
            If Not isTagRegien Then
                sb.Append(buff(0))
            End If
        Loop
        sr.Close()
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Repeats the replacement until no double space or tab is left. For example, four spaces
    ''' become two on the first pass and one on the second.
    ''' </summary>
    Private Function TrimSpaces(ByVal text As String) As String
        Dim ret As String = text
        While ret.Contains("  ") OrElse ret.Contains(vbTab)
            ret = ret.Replace("  ", " ").Replace(vbTab, " ")
        End While
        Return ret
    End Function

End Class
