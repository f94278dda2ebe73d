' Describes one radio station to the host application and turns that station's dated playlist web
' page into rows of track data. The properties hold the station's display text, stream address,
' playlist address template, code page and hour offset. PlayListUrl fills the date into the
' template, and the caller fetches that page and passes its text to PlayList. PlayList cuts out
' the track table, walks it row by row and cell by cell, and uses RemoveHTMLTags to strip markup
' from each cell.
Imports System.Text
Imports Bradanex.CastaNet
Imports Bradanex.Util

'******************************************************************************
' Wqxr  class
'******************************************************************************
Public Class Wqxr : Implements ICNStation

#Region "ICNStation Public Members"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' No default is set, so this stays Nothing until the caller assigns header texts.
    ''' </summary>
    Private eHeaderTexts() As String
    Public Property HeaderTexts() As String() Implements ICNStation.HeaderTexts
        Set(ByVal value() As String)
            eHeaderTexts = value
        End Set
        Get
            Return eHeaderTexts
        End Get
    End Property

    Private eDispName As String = "WQXR"
    Public Property DispName() As String Implements ICNStation.DispName
        Set(ByVal value As String)
            eDispName = value
        End Set
        Get
            Return eDispName
        End Get
    End Property

    Private eDispInfo As String = "[WQXR] http://www.wqxr.com/" & vbCrLf & _
                                  "WQXRはニューヨーク市に認可されたFM放送局です。" & vbCrLf & _
                                  "合衆国で最も聞かれているクラシック音楽ステーションで、" & vbCrLf & _
                                  "1939年以来放送されている世界一古いFMステーションの1つです。"
    Public Property DispInfo() As String Implements ICNStation.DispInfo
        Set(ByVal value As String)
            eDispInfo = value
        End Set
        Get
            Return eDispInfo
        End Get
    End Property

    Private eStreamUrl As String = "http://htc-01.media.globix.net/COMP005996MOD1/meta/wqxr_live_high.asx"
    Public Property StreamUrl() As String Implements ICNStation.StreamUrl
        Set(ByVal value As String)
            eStreamUrl = value
        End Set
        Get
            Return eStreamUrl
        End Get
    End Property

    Private ePlayListUrlPart As String = _
            "http://www.wqxr.com/cgi-bin/iowa/air/playlist/index.html?date=@yyyyMMdd@"
    Public Property PlayListUrlPart() As String Implements ICNStation.PlayListUrlPart
        Set(ByVal value As String)
            ePlayListUrlPart = value
        End Set
        Get
            Return ePlayListUrlPart
        End Get
    End Property

    ''' <summary>
    ''' Defaults to the machine's ANSI code page rather than a fixed one.
    ''' </summary>
    Private eCodePage As Integer = Encoding.Default.CodePage
    Public Property CodePage() As Integer Implements ICNStation.CodePage
        Set(ByVal value As Integer)
            eCodePage = value
        End Set
        Get
            Return eCodePage
        End Get
    End Property

    ''' <summary>
    ''' Hours added to the Japan time passed to PlayListUrl to reach the station's local date.
    ''' </summary>
    Private eTimeDiff As Integer = -13
    Public Property TimeDiff() As Integer Implements ICNStation.TimeDiff
        Set(ByVal value As Integer)
            eTimeDiff = value
        End Set
        Get
            Return eTimeDiff
        End Get
    End Property

    Public Function PlayListUrl(ByVal dTimeJpn As DateTime) As String _
    Implements ICNStation.PlayListUrl

        ' With the default of -13, an input of 05:00 becomes 16:00 on the previous day, so the
        ' previous day's yyyyMMdd goes into the address.
        Dim yyyyMMdd As String = dTimeJpn.AddHours(eTimeDiff).ToString("yyyyMMdd")
        Return ePlayListUrlPart.Replace("@yyyyMMdd@", yyyyMMdd)

    End Function

    ''' <summary>
    ''' Returns one six-element array per played track: start time, composer, title, performers, CD
    ''' number and CD link. The nextUrl and callCount parameters are not used.
    ''' </summary>
    Public Function PlayList(ByVal playListText As String, ByVal callCount As Integer, _
                             ByRef nextUrl As String) As List(Of String()) _
    Implements ICNStation.PlayList

        Dim list As New List(Of String())

        ' Only the table after the "CD INFO." header cell is parsed, which keeps the header row
        ' and any other page content out of the row loop.
        Dim tuneList As String = _
             ComUtil.GetSubstring(playListText, "CD INFO.</FONT></td></tr>", "</table>", 0)
        ' A page without the expected marker gives an empty list rather than an error.
        If tuneList Is Nothing Then Return list

        ComUtil.WriteLog("[tuneList]" & tuneList, 2)
        ' Line breaks become spaces so rows and cells are matched as single-line text and words
        ' split across lines stay separated.
        tuneList = tuneList.Replace(vbCr, " "). _
                            Replace(vbLf, " ")
        ' fromIndex is handed in as both the start and the resume position, so each pass moves on
        ' to the next row; the loop ends only when no further row is found.
        Dim fromIndex As Integer = 0
        Do
            Dim tuneInfo As String = ComUtil.GetSubstring(tuneList, "<tr>", "</tr>", _
                                                          fromIndex, fromIndex)
            If tuneInfo Is Nothing Then Exit Do
            ComUtil.WriteLog("[tuneInfo ]" & tuneInfo, 2)

            ' Index 5 holds the CD link, so the array has six slots even though only five cells
            ' are read.
            Dim retValue(5) As String
            Dim fIdx As Integer = 0
            Dim cnt As Integer = 0
            Do While cnt < 5
                Dim cell As String = _
                     ComUtil.GetSubstring(tuneInfo, "<td", "</td>", fIdx, fIdx)
                ' The "<td" marker is cut off by GetSubstring, so the remaining attributes end in
                ' ">"; restoring "<" turns them back into a tag that RemoveHTMLTags drops. A
                ' missing cell becomes "<", which strips to an empty string.
                cell = "<" & cell
                Select Case cnt
                    Case 0 '開始時間
                        cell = RemoveHTMLTags(cell).Trim
                        retValue(0) = cell
                        ComUtil.WriteLog("[startTime]" & cell, 2)
                    Case 1 '作曲者と曲名
                    ' The second cell is read to advance fIdx but its content is ignored.
                    Case 2 '作曲者
                        ' The composer is the text before the first "<br>"; the title is
                        ' everything from that "<br>" on, and the "<br>" itself is removed as
                        ' a tag. With no "<br>" (or no cell) the whole cell is the title.
                        Dim brIdx As Integer = Math.Max(cell.IndexOf("<br>"), 0)
                        Dim composer As String = cell.Substring(0, brIdx)
                        composer = RemoveHTMLTags(composer).Trim
                        retValue(1) = composer
                        ComUtil.WriteLog("[composer ]" & composer, 2)
                        '曲名
                        cell = cell.Remove(0, brIdx)
                        cell = RemoveHTMLTags(cell).Trim
                        retValue(2) = cell
                        ComUtil.WriteLog("[tuneName ]" & cell, 2)
                    Case 3 '演奏者等
                        ' Line breaks between performers become two spaces so names don't run
                        ' together once tags are removed.
                        cell = cell.Replace("<br>", "  ")
                        cell = RemoveHTMLTags(cell).Trim
                        retValue(3) = cell
                        ComUtil.WriteLog("[player   ]" & cell, 2)
                    Case 4 'CD No.とそのリンク
                        cell = cell.Replace("<br>", "  ")
                        ' The CD number is the text before the first link; the link target is the
                        ' quoted href value ending just before " target=". A cell with no link
                        ' gives an empty URL.
                        Dim aIdx As Integer = cell.IndexOf("<a")
                        Dim cdNo As String
                        Dim cdUrl As String
                        If aIdx < 0 Then
                            cdNo = cell
                            cdUrl = String.Empty
                        Else
                            cdNo = cell.Substring(0, aIdx)
                            cdUrl = cell.Remove(0, aIdx)
                            cdUrl = ComUtil.GetSubstring(cdUrl, "<a href=" & Chr(34), _
                                    Chr(34) & " target=", 0)
                        End If
                        cdNo = RemoveHTMLTags(cdNo).Trim
                        retValue(4) = cdNo
                        retValue(5) = cdUrl
                        ComUtil.WriteLog("[cdNo     ]" & cdNo, 2)
                        ComUtil.WriteLog("[cdUrl    ]" & cdUrl, 2)
                End Select
                cnt += 1
            Loop 'For内
            ' Rows whose first cell strips to nothing have no start time and are dropped.
            If retValue(0).Trim.Length > 0 Then list.Add(retValue)
        Loop 'メインループ

        'リストを返す
        Return list

    End Function

    ''' <summary>
    ''' Required by the interface; the body does nothing with the passed text.
    ''' </summary>
    Public Sub OptionInfo(ByVal info As String) Implements ICNStation.OptionInfo
        '未使用
    End Sub

#End Region

#Region "ICNStation Private Methods"

    ''' <summary>
    ''' Each "&lt;" switches to skipping characters and each "&gt;" switches back, so
    ''' "&lt;b&gt;Bach&lt;/b&gt;" gives "Bach". Entities such as "&amp;amp;" are left as they are,
    ''' and a "&lt;" with no closing "&gt;" drops everything after it.
    ''' </summary>
    Private Function RemoveHTMLTags(ByVal htmlText As String) As String

        Dim strReader As New System.IO.StringReader(htmlText)
        Dim sb As New StringBuilder

        Dim flgTag As Boolean = False
        Dim carr(1) As Char

        ' Only carr(0) is ever filled or read, one character per pass.
        Do Until strReader.Peek = -1
            strReader.Read(carr, 0, 1)
            If carr(0) = ChrW(&H3C) Then
                'HTMLのタグ開始は読み込まない
                flgTag = True
            ElseIf carr(0) = ChrW(&H3E) Then
                'HTMLのタグ終了は読み込まない
                flgTag = False
            Else
                'HTMLのタグでない時は読み込み
                If Not flgTag Then sb.Append(carr(0))
            End If
        Loop
        strReader.Close()

        Return sb.ToString

    End Function

#End Region

End Class
