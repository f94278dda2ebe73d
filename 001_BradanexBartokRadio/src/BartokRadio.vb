' Implements ICNStation for one radio station, keeping each setting in a private field with a
' default that callers may overwrite. PlayListUrl shifts a Japan-time moment by TimeDiff hours and
' writes the result into the dated placeholder of PlayListUrlPart. PlayList parses the text of
' such a schedule page: each table row that has a time cell becomes a six-element string array,
' and RemoveHTMLTags strips the markup from the cells.
Imports Bradanex.CastaNet


Public Class BartokRadio : Implements ICNStation

    '*****************************************************************************
    'プロパティ
    Public Property HeaderTexts() As String() Implements ICNStation.HeaderTexts
        Set(ByVal Value As String())
            Me.eHeaderTexts = Value
        End Set
        Get
            Return Me.eHeaderTexts
        End Get
    End Property
    Private eHeaderTexts As String() = {"番組名", "番組内容", "その他", "オンデマンド"}

    Public Property DispName() As String Implements ICNStation.DispName
        Set(ByVal Value As String)
            Me.eDispName = Value
        End Set
        Get
            Return Me.eDispName
        End Get
    End Property
    Private eDispName As String = "BartokRadio"

    Public Property DispInfo() As String Implements ICNStation.DispInfo
        Set(ByVal Value As String)
            Me.eDispInfo = Value
        End Set
        Get
            Return Me.eDispInfo
        End Get
    End Property
    Private eDispInfo As String = _
     "*** バルトークラジオ ***" & vbCrLf & _
     "[ホームページ] http://www.mr3-bartok.hu/" & vbCrLf & _
     "[オンデマンド] http://real1.radio.hu/bartok/MP3/B-mp3.htm" & vbCrLf

    Public Property StreamUrl() As String Implements ICNStation.StreamUrl
        Set(ByVal Value As String)
            Me.eStreamUrl = Value
        End Set
        Get
            Return Me.eStreamUrl
        End Get
    End Property
    Private eStreamUrl As String = "http://real1.radio.hu/bartok.m3u"

    Public Property PlayListUrlPart() As String Implements ICNStation.PlayListUrlPart
        Set(ByVal Value As String)
            Me.ePlayListUrlPart = Value
        End Set
        Get
            Return Me.ePlayListUrlPart
        End Get
    End Property
    ''' <summary>
    ''' The text between the @ signs is both the marker that PlayListUrl replaces and its date
    ''' format, so the two must stay identical.
    ''' </summary>
    Private ePlayListUrlPart As String = "http://real1.radio.hu/bartok/@yyyy/MM/dd/yyMMdd@-b.htm"

    Public Property CodePage() As Integer Implements ICNStation.CodePage
        Set(ByVal Value As Integer)
            Me.eCodePage = Value
        End Set
        Get
            Return Me.eCodePage
        End Get
    End Property
    Private eCodePage As Integer = 1250

    '時差（タイムゾーン）設定
    Public Property TimeDiff() As Integer Implements ICNStation.TimeDiff
        Set(ByVal Value As Integer)
            Me.eTimeDiff = Value
        End Set
        Get
            Return Me.eTimeDiff
        End Get
    End Property
    ''' <summary>
    ''' PlayListUrl adds these hours to its input, so with -7 a 05:00 request becomes 22:00 of the
    ''' previous day and addresses that day's page.
    ''' </summary>
    Private eTimeDiff As Integer = -7

    '*****************************************************************************
    'メソッド

    'オンデマンド情報を取得するためのぺージのURL
    Public Function PlayListUrl(ByVal dTimeJpn As DateTime) As String Implements ICNStation.PlayListUrl
        'タイムゾーン調整後の日付で置換し、戻り値を返す
        Dim yyyyMMdd As String = dTimeJpn.AddHours(Me.eTimeDiff).ToString("yyyy/MM/dd/yyMMdd")
        Return Me.ePlayListUrlPart.Replace("@yyyy/MM/dd/yyMMdd@", yyyyMMdd)
    End Function

    'オンデマンド情報取得
    Public Function PlayList(ByVal playListText As String, ByVal callCount As Integer, ByRef nextUrl As String) As List(Of String()) Implements ICNStation.PlayList
        Dim ret As New List(Of String())

        'プログラムを取得
        Dim programText As String = Util.ComUtil.GetSubstring(playListText, "<table width=98%", "</table>", 0)

        '時刻が取得できる行をループ
        Dim Seplist As String() = {vbTab}
        ' lineStart is passed both as the start and as the last argument, and the loop relies on
        ' that call moving it past each row it returns. A Nothing row ends the loop.
        Dim lineStart As Integer = 0
        While True

            '行を取得
            Dim lineText As String = Util.ComUtil.GetSubstring(programText, "<tr>", "</tr>", lineStart, lineStart)
            If lineText Is Nothing Then
                Exit While
            End If

            '列を取得
            Dim timeCell As String = Util.ComUtil.GetSubstring(lineText, "<td valign=""top"">", "</td>", 0)
            ' A row without the time cell (a header row) is passed over.
            If timeCell Is Nothing Then Continue While
            ' The link is searched for only inside the time cell. If none is found, the last array
            ' element stays Nothing and the play label is empty.
            Dim onDemandUrl As String = Util.ComUtil.GetSubstring(timeCell, "<a href=""", """>", 75)
            Dim playOnDemand As String
            If onDemandUrl Is Nothing Then
                playOnDemand = String.Empty
            Else
                playOnDemand = "聴く"
            End If

            '時刻取得して'.'を':'に変換 (5文字未満ならその全体)
            Dim time As String = Strings.Left(Me.RemoveHTMLTags(timeCell), 5).Replace("."c, ":"c).Trim()
            '番組表
            Dim programCell As String = Util.ComUtil.GetSubstring(lineText, "</td>", "</td>", 0)

            '小見出し存在判定
            Dim hasSmallTitle As Boolean = programCell.Contains("<b>")

            '番組表文字列からHTMLタグと改行文字を除去
            Dim workText As String = programCell.Replace(vbLf, String.Empty).Replace("<br>", vbTab)
            workText = Me.RemoveHTMLTags(workText)
            ' For example, a cell holding <b>Opera</b><br>Act 1<br>Act 2 splits into Opera, Act 1
            ' and Act 2. The bold check makes Opera the subtitle, and Act 1 and Act 2 become two
            ' description lines.
            Dim split() As String = workText.Split(Seplist, StringSplitOptions.None)

            Dim progSmallTitle As String = String.Empty
            Dim progDesc As String = String.Empty
            For pt As Integer = 0 To split.Length - 1
                ' Bold markup anywhere in the cell marks the first piece as the subtitle. Without
                ' bold markup, every piece goes to the description.
                If pt = 0 AndAlso hasSmallTitle Then
                    progSmallTitle = split(pt)
                Else
                    progDesc &= split(pt)
                    ' No break follows the last piece, but empty pieces from consecutive <br>
                    ' still add blank lines.
                    If pt < split.Length - 1 Then
                        progDesc &= vbCrLf
                    End If
                End If
            Next pt

            'オンデマンド情報として返却する配列を作成
            Dim workArray As String() = New String() {time, progSmallTitle, progDesc, String.Empty, playOnDemand, onDemandUrl}
            ' The order is time, subtitle, description, an always-empty slot, the play label, and
            ' the link.
            ret.Add(workArray)
        End While

        Return ret
    End Function
    ''' <summary>
    ''' Reads one character at a time: '&lt;' enters a tag and '&gt;' leaves it. Other characters
    ''' are kept only outside tags, so a lone '&gt;' is dropped and an unclosed '&lt;' discards the
    ''' rest.
    ''' </summary>
    Private Function RemoveHTMLTags(ByVal htmlText As String) As String
        'HTMLタグ以外の文字列の取得
        Dim sr As New System.IO.StringReader(htmlText)
        Dim sb As New System.Text.StringBuilder()
        Dim tag As Boolean = False
        Dim buff As Char() = New Char(1) {}
        While sr.Peek() <> -1
            sr.Read(buff, 0, 1)
            If buff(0) = "<"c Then
                tag = True
            ElseIf buff(0) = ">"c Then
                tag = False
            Else
                If tag = False Then
                    sb.Append(buff(0))
                End If
            End If
        End While
        sr.Close()
        Return sb.ToString()
    End Function

    'オプション情報設定
    Public Sub OptionInfo(ByVal info As String) Implements ICNStation.OptionInfo

    End Sub

End Class
