' Discovers radio stations, configures them and builds their playlists. The shared side loads
' station types from DLLs in a folder and from an XML catalog, configures each one through
' SetAndSaveStationInit, and registers it in StationInstances. Each instance holds one station's
' playlist DataTable, a per-date cache of 9-field string arrays and the Japan time of the table on
' show. The public SetPlayList resolves the day wanted, and GetPlayList looks in memory, then a
' local file, then the web through GetTextConts. The result is normalised and cached, then written
' into the table. GetStationInstances must run before any playlist method, because GetPlayList,
' GetLocalCache and SaveLocalCache index StationInstances by station and throw for one that was
' never registered.
Imports System.IO
Imports Bradanex.Util
Imports System.Collections.Generic
Imports System.Web

Namespace Bradanex.CastaNet

    ''' <summary>
    ''' Shared members hold the station registry and the catalog; instances hold one station's
    ''' playlist state and report progress through ShowMessageToStatusBarEvent.
    ''' </summary>
    Public Class CNOpe

        ''' <summary>
        ''' Filled by GetStationInstances. The dictionary itself is returned, so changes made by
        ''' callers affect the registry.
        ''' </summary>
        Public Shared ReadOnly Property StationInstances() As Dictionary(Of ICNStation, CNSaveStationInit)
            Get
                Return CNOpe.sStationInstances
            End Get
        End Property

        ''' <summary>
        ''' Stays Nothing until GetStationInstancesFromXml has run.
        ''' </summary>
        Public Shared ReadOnly Property XmlDoc() As Xml.XmlDocument
            Get
                Return CNOpe.sXmlDoc
            End Get
        End Property

        ''' <summary>
        ''' Passed to Assembly.LoadFrom for every station DLL.
        ''' </summary>
        Private Shared sEvidence As Global.System.Security.Policy.Evidence

        Private Shared sStationInstances As New Dictionary(Of ICNStation, CNSaveStationInit)

        Private Shared sXmlDoc As Xml.XmlDocument

        ''' <summary>
        ''' A shared constructor runs before any shared member is first used, so the evidence exists
        ''' before the first DLL is loaded.
        ''' </summary>
        Shared Sub New()
            ' The host evidence holds only the zone, and the assembly evidence is empty.
            Dim zone As New System.Security.Policy.Zone(Global.System.Security.SecurityZone.Internet)
            Dim hostEvidence As Object() = {zone}
            Dim assemblyEvidence As Object() = {}

            ' ★サンドボックスの作成★
            ' インターネットゾーンの権限で読み込む
            CNOpe.sEvidence = New Global.System.Security.Policy.Evidence(hostEvidence, assemblyEvidence)

        End Sub

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="station">放送局</param>
        ''' <param name="playListTable">番組表テーブル</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal station As ICNStation, ByVal playListTable As DataTable)
            ' The table is kept by reference; the private SetPlayList clears and refills this same
            ' object.
            Me.eStation = station
            Me.ePlayListTable = playListTable
        End Sub

        Public ReadOnly Property Station() As ICNStation
            Get
                Return Me.eStation
            End Get
        End Property

        ''' <summary>
        ''' スナップショット機能を持たせるために局ごとの番組表テーブルオブジェクトを持たせる必要があったので、
        ''' データソースのようなクラス変数であるが持ってくるしかなかった。
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property PlayListTable() As DataTable
            Get
                Return Me.ePlayListTable
            End Get
        End Property

        ''' <summary>
        ''' GetPlayList stores each day under the station's local date (Japan time plus TimeDiff,
        ''' date part only). UpdatePlayListCache and SaveLocalCache use the same keys.
        ''' </summary>
        Public ReadOnly Property PlayListCache() As Dictionary(Of DateTime, List(Of String()))
            Get
                Return Me.ePlayListCache
            End Get
        End Property

        ''' <summary>
        ''' MinValue means no table has been loaded yet. Previous-day, next-day and reload requests
        ''' in SetPlayList all step from this value.
        ''' </summary>
        Public Property PlayListDTimeJpn() As DateTime
            Get
                Return Me.ePlayListDTimeJpn
            End Get
            Set(ByVal value As DateTime)
                Me.ePlayListDTimeJpn = value
            End Set
        End Property

        ''' <summary>
        ''' GetTextConts resets this to False at the start of each fetch. Setting it to True while
        ''' that method pumps messages ends the wait, and the fetch counts as cancelled.
        ''' </summary>
        Public Property StopReading() As Boolean
            Get
                Return Me.eStopReading
            End Get
            Set(ByVal value As Boolean)
                Me.eStopReading = value
            End Set
        End Property

        ' 放送局
        Private eStation As ICNStation
        ' 番組表のデータテーブル
        Private ePlayListTable As DataTable

        ' 番組表キャッシュ辞書
        ' キーコレクション：日付(日本時間、日付のみ)
        ' バリューコレクション：番組表リスト(番組表の番組分の要素数あり)
        '   要素の中身：「No(日本時間),作曲,曲名,演奏,CD,CD_URL,予約,録音,No」
        Private ePlayListCache As New Dictionary(Of DateTime, List(Of String()))
        ' 番組表の現在の日付
        Private ePlayListDTimeJpn As DateTime = DateTime.MinValue
        Private eStopReading As Boolean

        ''' <summary>
        ''' 共通設定ファイル読み込み初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared Sub SetInit()
            ' The ini values must be read before the log settings are copied into ComUtil, so the
            ' settings dump below is already written with them.
            CNInit.Initialize()
            IniSetter.ReadInitVals()
            ComUtil.LogLevel = CNInit.Log_Level
            ComUtil.LogFolder = CNInit.Log_Folder
            ComUtil.LogWithMethodName = CNInit.Log_WithMethodName
            ComUtil.LogIsHtml = CNInit.Log_IsHtml
            ComUtil.WriteLog("[CNInit設定内容]" & IniSetter.ToString(), 2)
        End Sub

        ''' <summary>
        ''' 放送局インスタンスを取得する。
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared Sub GetStationInstances()
            ' Clearing first lets repeated calls rebuild the registry. DLL stations are registered
            ' before catalog stations.
            CNOpe.sStationInstances.Clear()

            ' 放送局の設定値のためのテーブルをクリア
            IniSetter.ClearFieldsTable()

            ' dll
            GetStationInstancesFromDll()
            ' xml
            GetStationInstancesFromXml()

        End Sub

        ''' <summary>
        ''' 放送局サブクラスの初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared Function SetAndSaveStationInit(ByVal iniFileName As String, ByVal station As ICNStation) As CNSaveStationInit

            ' CNStationInit is shared state. Its values are copied into the save instance and then
            ' reset to defaults, so the next station does not inherit them. They are reset first too,
            ' since closing a station window (SaveFormInfo) leaves that station's values there.
            CNStationInit.RestoreDefaultValues()
            CNStationInit.Initialize(iniFileName)
            IniSetter.ReadInitVals()

            '=====保存用インスタンス作成=====
            Dim saveStationInit As New CNSaveStationInit(iniFileName)
            CNStationInit.SaveToSaveStationInit(saveStationInit)
            CNStationInit.RestoreDefaultValues()

            '=====放送局インスタンスへの設定=====
            If Not String.IsNullOrEmpty(saveStationInit.Ope_DispName) Then
                station.DispName = saveStationInit.Ope_DispName
            End If
            If Not String.IsNullOrEmpty(saveStationInit.Ope_DispInfo) Then
                station.DispInfo = saveStationInit.Ope_DispInfo
            End If
            If Not String.IsNullOrEmpty(saveStationInit.Ope_StreamUrl) Then
                ' 複数URLの対応
                Dim urls As String() = saveStationInit.Ope_StreamUrl.Split(New Char() {","c}, StringSplitOptions.None)
                ' Only the first URL of a comma list goes to the station, so "a,b" gives "a". The
                ' full string stays in saveStationInit.
                station.StreamUrl = urls(0)
            End If
            If Not String.IsNullOrEmpty(saveStationInit.Ope_PlayListUrlPart) Then
                station.PlayListUrlPart = saveStationInit.Ope_PlayListUrlPart
            End If
            If saveStationInit.Ope_CodePage <> -1 Then
                station.CodePage = saveStationInit.Ope_CodePage
            End If
            If saveStationInit.Ope_TimeDiff <> Int32.MinValue Then
                ' 日本時間との時差
                station.TimeDiff = saveStationInit.Ope_TimeDiff
            End If
            ' 放送局のオプション情報
            station.OptionInfo(saveStationInit.Ope_OptionInfo)
            '=====保存用インスタンス返却=====
            Return saveStationInit

        End Function

        ''' <summary>
        ''' 番組表をテーブルにセットする
        ''' </summary>
        ''' <param name="ope">放送局操作クラス</param>
        ''' <param name="dTimeJpn">日本時間</param>
        ''' <param name="useCache">キャッシュを使うか？</param>
        ''' <remarks></remarks>
        Public Shared Function SetPlayList(ByVal ope As CNOpe, _
                ByVal dTimeJpn As Nullable(Of DateTime), _
                ByVal useCache As Boolean) As Boolean
            ' MinValue and MaxValue are markers, not dates. MinValue means the day before the
            ' current table, MaxValue the day after, and Nothing reloads the current day. If no
            ' table is loaded (MinValue), asking for the previous day makes AddDays(-1) throw
            ' ArgumentOutOfRangeException here.
            Dim setDTimeJpn As DateTime
            If dTimeJpn.HasValue Then
                If dTimeJpn.Value = DateTime.MinValue Then
                    ' 前の日
                    Dim bDTimeJpn As DateTime = ope.PlayListDTimeJpn
                    setDTimeJpn = bDTimeJpn.AddDays(-1)
                ElseIf dTimeJpn.Value = DateTime.MaxValue Then
                    ' 次の日
                    Dim bDTimeJpn As DateTime = ope.PlayListDTimeJpn
                    setDTimeJpn = bDTimeJpn.AddDays(1)
                Else
                    setDTimeJpn = dTimeJpn.Value
                End If
            Else
                ' コピー
                setDTimeJpn = ope.PlayListDTimeJpn
            End If
            ' A plain DateTime argument binds to the private overload rather than back to this
            ' Nullable one.
            Return SetPlayList(ope, setDTimeJpn, useCache)
        End Function

        ''' <summary>
        ''' 現在の番組表のラジオの再生位置を取得する。
        ''' </summary>
        ''' <param name="ope">放送局操作クラス</param>
        ''' <returns>番組表の現在の再生位置番号：
        ''' -2：現在の番組表と異なる
        ''' -1：まだ１番組目前
        ''' 0以上：再生終了する。</returns>
        ''' <remarks></remarks>
        Public Shared Function GetPlayingNo(ByVal ope As CNOpe) As Integer
            '-2：そのまま
            '-1：まだ１番組目前
            '0以上：再生終了する。
            Dim retNo As Integer = -2
            Dim nowDTimeLcl As DateTime = DateTime.Now
            ' Now is shifted by TimeDiff in the same way as the table's Japan time, so both dates
            ' compare on the station's calendar.
            Dim tDiff As Integer = ope.Station.TimeDiff
            Dim pListDTL As DateTime = ope.PlayListDTimeJpn
            ' The MinValue check keeps AddHours from underflowing when TimeDiff is negative, and
            ' an unloaded table never equals today.
            If pListDTL <> DateTime.MinValue Then
                pListDTL = ope.PlayListDTimeJpn.AddHours(tDiff).Date
            End If
            Dim nowDTL As Date = nowDTimeLcl.AddHours(tDiff).Date
            If pListDTL = nowDTL Then
                ' 日付が同じなら、報告する番組番号を算出する。
                Dim pt As DataTable = ope.PlayListTable
                Try
                    Dim expression As String = "Max(No)"
                    ' Max(No) over rows whose Japan time is at or before now gives the number of
                    ' the last programme that has started. If no row matches, Compute returns
                    ' DBNull, CInt throws, the error is logged and -2 is returned.
                    Dim filter As String = "日本時間 <= '" & nowDTimeLcl & "'"
                    ComUtil.WriteLog("[expression]" & expression, 2)
                    ComUtil.WriteLog("[filter    ]" & filter, 2)
                    Dim objNo As Object = pt.Compute(expression, filter)
                    retNo = CInt(objNo)
                Catch ex As Exception
                    ComUtil.WriteLog(ex.ToString, 2)
                End Try
            ElseIf pListDTL = nowDTL.AddDays(-1) Then
                retNo = -1
            End If
            Return retNo
        End Function

        ''' <summary>
        ''' 番組表キャッシュを更新
        ''' </summary>
        ''' <param name="ope">放送局操作クラス</param>
        ''' <param name="dateLcl">番組表の現地時間の日付</param>
        ''' <param name="no">更新するNo</param>
        ''' <param name="rsv">更新する予約</param>
        ''' <param name="rec">更新する録音</param>
        ''' <remarks></remarks>
        Public Shared Sub UpdatePlayListCache(ByVal ope As CNOpe, ByVal dateLcl As DateTime, ByVal no As Integer, ByVal rsv As Boolean, ByVal rec As Boolean)
            Try
                ' dateLcl must be the date-only local key that GetPlayList used. CStr gives "True"
                ' or "False", the same text as the defaults, which CBool in SetPlayList parses
                ' back. The arrays are the cached ones, so SaveLocalCache writes these changes.
                Dim al As List(Of String()) = ope.PlayListCache(dateLcl)
                For Each vs As String() In al
                    ' Entries are matched by No in index 8, and the flags are stored as text in 6
                    ' and 7. A TSV station's header line has no index 8 and is passed over. An
                    ' unknown date throws KeyNotFoundException and nothing is changed.
                    If vs.Length > 8 AndAlso CInt(vs(8)) = no Then vs(6) = CStr(rsv) : vs(7) = CStr(rec)
                Next
            Catch ex As Exception
                ComUtil.WriteLog(ex.ToString, 2)
            End Try
        End Sub

        ''' <summary>
        ''' ローカルキャッシュをすべて保存する
        ''' </summary>
        ''' <param name="cf">子フォーム</param>
        ''' <remarks></remarks>
        Public Shared Sub SaveLocalCache(ByVal cf As CNChildForm)

            Dim ope As CNOpe = cf.Ope
            ' The file is named after the ini name without ".ini", so "Foo.ini" gives
            ' "Foo_yyyyMMdd.txt". GetLocalCache looks for the same name.
            Dim cnf As CNSaveStationInit = CNOpe.StationInstances(ope.Station)
            Dim dmStationName As String = cnf.InitFileName.Replace(".ini", String.Empty)

            For Each kvp As KeyValuePair(Of DateTime, List(Of String())) In ope.PlayListCache
                Dim dTimeLcl As DateTime = kvp.Key
                Dim dmDT As String = dTimeLcl.ToString("yyyyMMdd")
                Dim sb As New Text.StringBuilder
                For Each sArr As String() In kvp.Value
                    For i As Integer = 0 To sArr.Length - 1
                        ' No is not written. After a reload GetPlayList numbers the rows again
                        ' from their position.
                        If i = 8 Then Continue For
                        If i > 0 Then
                            sb.Append(vbTab)
                        End If
                        Dim st As String = sArr(i)
                        ' CRLF is replaced before CR and LF, so one break becomes one Chr(7)
                        ' rather than two. Nothing fields are written as empty text.
                        If st IsNot Nothing Then
                            ' Line breaks inside a field (CRLF, CR or LF) become Chr(7) so each
                            ' entry stays on one line; GetLocalCache turns them back.
                            st = st.Replace(vbCrLf, Chr(7)).Replace(vbCr, Chr(7)).Replace(vbLf, Chr(7))
                        End If
                        sb.Append(st)
                    Next
                    sb.Append(Environment.NewLine)
                Next
                ' A date whose list is empty produces no file.
                If sb.Length <> 0 Then
                    Dim fileName As String = dmStationName & "_" & dmDT & ".txt"
                    Dim chkEnc As System.Text.Encoding = Text.Encoding.UTF8
                    ' Starting with StreamWriter.Null lets the Finally block close safely even if
                    ' the constructor throws.
                    Dim writer As StreamWriter = StreamWriter.Null
                    Try
                        ' Overwrites any earlier file for the date, in UTF-8, which GetLocalCache
                        ' reads back. A failure is logged and the remaining dates are still
                        ' written.
                        writer = New StreamWriter(CNInit.Radio_PlayListCacheFolder & "\" & fileName, False, chkEnc)
                        writer.Write(sb.ToString)
                        writer.Flush()
                    Catch ex As Exception
                        ComUtil.WriteLog(ex.ToString, 1)
                    Finally
                        writer.Close()
                    End Try
                End If
            Next
        End Sub

        ''' <summary>
        ''' Dll放送局クラスのインスタンスを取得する。
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared Sub GetStationInstancesFromDll()

            Dim dllFiles As String()
            Try
                ' A missing or unreadable folder is logged and no DLL stations are added.
                dllFiles = Directory.GetFiles(CNConst.StationDllFolder, "*.dll")
            Catch ex As Exception
                ComUtil.WriteLog(ex.ToString, 1)
                Return
            End Try

            For Each iFile As String In dllFiles

                Try
                    ' A load or GetTypes failure skips only this file, through the outer Catch.
                    Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(iFile, CNOpe.sEvidence)

                    For Each aType As System.Type In asm.GetTypes
                        ' A type qualifies if it implements the interface by its full name and is
                        ' a public, non-abstract class. CreateInstance needs a public
                        ' parameterless constructor; any failure is logged for that type alone.
                        If Not aType.GetInterface("Bradanex.CastaNet.ICNStation") Is Nothing Then
                            If aType.IsClass AndAlso aType.IsPublic AndAlso Not aType.IsAbstract Then
                                ComUtil.WriteLog("[放送局クラス名]" & aType.Name, 2)
                                Try
                                    Dim station As ICNStation = CType(Activator.CreateInstance(aType), ICNStation)
                                    ' The ini name uses the type name without its namespace.
                                    Dim saveIniFileName As String = aType.Name & ".ini"
                                    ComUtil.WriteLog("[放送局の設定ファイル名]" & saveIniFileName, 2)
                                    Dim saveStationInit As CNSaveStationInit = SetAndSaveStationInit(saveIniFileName, station)
                                    CNOpe.sStationInstances.Add(station, saveStationInit)
                                Catch ex As Exception
                                    ComUtil.WriteLog(ex.ToString, 1)
                                End Try
                            End If
                        End If
                    Next
                Catch ex As Exception
                    ComUtil.WriteLog(ex.ToString, 1)
                End Try

            Next

        End Sub

        ''' <summary>
        ''' Xml放送局クラスのインスタンスを取得する。
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared Sub GetStationInstancesFromXml()
            Dim xctx As Xml.XmlElement
            Try
                ' A missing file, bad XML or a root other than "playlists" all fall through to the
                ' Catch. It overwrites the catalog with the initial content and loads that same
                ' text.
                sXmlDoc = New Xml.XmlDocument
                sXmlDoc.Load(CNConst.PlCatalogPath)
                xctx = sXmlDoc.DocumentElement
                If xctx Is Nothing Then Throw New Exception
                If xctx.Name <> "playlists" Then
                    Throw New Exception
                End If
            Catch ex As Exception


                Dim sw As StreamWriter = StreamWriter.Null
                Try
                    sw = New StreamWriter(CNConst.PlCatalogPath)
                    sw.WriteLine(CNConst.PlCatalogInitConts)
                    sXmlDoc.LoadXml(CNConst.PlCatalogInitConts)
                    xctx = sXmlDoc.DocumentElement
                Catch ex2 As Exception
                    ComUtil.WriteLog(ex2.ToString, 1)
                    Return
                Finally
                    sw.Close()
                End Try
            End Try

            For Each xce As Xml.XmlElement In xctx

                Try

                    ' Each child of the root gives a station name from its name attribute and a
                    ' base URL from its first child element. For example, base "U/" and name "N"
                    ' give "U/N_@yyyyMMdd@.txt".
                    Dim playListName As String = xce.GetAttribute("name")
                    Dim urlEl As Xml.XmlElement = CType(xce.FirstChild, Xml.XmlElement)
                    Dim url As String = urlEl.InnerText

                    ' string.Format("yyyyMMdd")の形にしておくこと
                    ' Out側でReplace
                    Dim playListUrlPart As String = url & playListName & "_@yyyyMMdd@.txt"
                    ' 内部クラスにそのまま対応させる。(XmlOut側対応済)
                    Dim station As New CNComStation

                    station.DispName = playListName
                    station.PlayListUrlPart = playListUrlPart

                    ' Catalog stations get their ini name from the playlist name. An entry that
                    ' fails is logged and skipped.
                    Dim saveIniFileName As String = playListName & ".ini"
                    ComUtil.WriteLog("[放送局の設定ファイル名]" & saveIniFileName, 2)
                    Dim saveStationInit As CNSaveStationInit = SetAndSaveStationInit(saveIniFileName, station)
                    sStationInstances.Add(station, saveStationInit)

                Catch ex As Exception
                    ComUtil.WriteLog(ex.ToString, 1)
                End Try

            Next

        End Sub

        ''' <summary>
        ''' 番組表をテーブルにセットする
        ''' </summary>
        ''' <param name="ope">放送局操作クラス</param>
        ''' <param name="dTimeJpn">日本時間</param>
        ''' <param name="useCache">キャッシュを使うか？</param>
        ''' <remarks></remarks>
        Private Shared Function SetPlayList(ByVal ope As CNOpe, _
                ByVal dTimeJpn As DateTime, _
                ByVal useCache As Boolean) As Boolean
            Dim retVal As Boolean = False
            Dim pList As List(Of String()) = CNOpe.GetPlayList(ope, dTimeJpn, useCache)
            ' For a catalog station the header row counts here, so a list holding only the header
            ' still returns True and leaves the table empty.
            If pList.Count > 0 Then
                retVal = True
                Dim timeDiff As Integer = ope.Station.TimeDiff
                Dim nowDtOLcl As Date = dTimeJpn.AddHours(timeDiff)
                Dim nowDTLcl As DateTime = nowDtOLcl.Date
                Dim nextDTLcl As DateTime = nowDtOLcl.AddDays(1)
                Dim nextTimeLcl As DateTime = nextDTLcl.Date
                ' nextTimeLclJudge is 23:59 on the requested local day. It is the time used for a
                ' row whose time field does not parse, which puts that row at the end of the day.
                Dim nextTimeLclJudge As DateTime = nextTimeLcl.AddMinutes(-1)
                Dim playListTable As DataTable = ope.PlayListTable
                playListTable.Clear()
                ' XML catalog stations carry a header row at index 0 (stream URL, time difference,
                ' info), so their rows start at 1; iStart is that start index.
                Dim iStart As Integer = If(TypeOf ope.Station Is CNComStation, 1, 0)
                For i As Integer = iStart To pList.Count - 1
                    Dim sArr As String() = pList(i)
                    Dim dr As DataRow = playListTable.NewRow
                    nowDtOLcl = nextTimeLclJudge
                    Try
                        ' The local day's date is joined with the row's time text. For example,
                        ' with TimeDiff -9, local 21:30 becomes Japan time 06:30 on the next day.
                        nowDtOLcl = CDate(nowDtOLcl.ToString("MM/dd/yyyy ") & sArr(0))
                    Catch ex As Exception
                        ComUtil.WriteLog(ex.ToString, 2)
                    End Try
                    dr("日本時間") = nowDtOLcl.AddHours(-timeDiff)
                    dr("現地時間") = nowDtOLcl
                    ' The text fields are HTML-decoded, but CD_URL is stored as fetched.
                    dr("作曲") = HttpUtility.HtmlDecode(sArr(1))
                    dr("曲名") = HttpUtility.HtmlDecode(sArr(2))
                    dr("演奏") = HttpUtility.HtmlDecode(sArr(3))
                    dr("CD") = HttpUtility.HtmlDecode(sArr(4))
                    dr("CD_URL") = sArr(5)
                    ' If a flag or No is missing or cannot be converted, the remaining columns in
                    ' this block keep their defaults, and the row is still added.
                    Try
                        dr("予約") = CBool(sArr(6))
                        dr("録音") = CBool(sArr(7))
                        dr("No") = sArr(8)
                    Catch
                    End Try
                    playListTable.Rows.Add(dr)
                Next
                ' The date moves only on success. After a failed fetch the previous table's date
                ' is kept, unless none was set, so previous and next still step from a real day.
                ope.PlayListDTimeJpn = dTimeJpn
                ope.ShowMessageToStatusBar("番組表を取得・作成しました")
            Else
                If ope.PlayListDTimeJpn = DateTime.MinValue Then
                    ope.PlayListDTimeJpn = dTimeJpn
                End If
                ope.ShowMessageToStatusBar("番組表を取得できませんでした")
            End If

            Return retVal
        End Function

        ''' <summary>
        ''' 番組表を取得する
        ''' </summary>
        ''' <param name="ope">放送局操作クラス</param>
        ''' <param name="dTimeJpn">日本時間</param>
        ''' <param name="useCache">キャッシュを使うか？</param>
        ''' <returns>番組表リスト</returns>
        ''' <remarks></remarks>
        Private Shared Function GetPlayList(ByVal ope As CNOpe, _
                ByVal dTimeJpn As DateTime, _
                ByVal useCache As Boolean) As List(Of String())

            Dim pList As List(Of String()) = Nothing

            ' The cache key is the station's local date, computed with the TimeDiff in force
            ' before any catalog header is read below.
            Dim nowDtOLcl As DateTime = dTimeJpn.AddHours(ope.Station.TimeDiff)
            Dim nowDTLcl As DateTime = nowDtOLcl.Date

            Dim idic As Dictionary(Of DateTime, List(Of String())) = ope.PlayListCache
            If useCache Then

                Try

                    ' An uncached date throws KeyNotFoundException, which is swallowed so pList
                    ' stays Nothing.
                    pList = idic(nowDTLcl)

                Catch
                End Try

                ' まだcacheに蓄積されていない場合、ローカルファイルを探しに行く。
                If pList Is Nothing Then
                    ' GetLocalCache returns Nothing when no file exists, which leads on to the web
                    ' fetch. With useCache False both lookups are skipped.
                    pList = GetLocalCache(ope.Station, nowDtOLcl)
                End If
            End If

            If pList Is Nothing Then
                ' キャッシュにもローカルにもない場合WEBへ。
                ope.ShowMessageToStatusBar("番組表を取得・作成しています... ([Esc]キーで中止)")
                Dim playListUrl As String = ope.Station.PlayListUrl(dTimeJpn)
                Dim sendHeadersStr As String = CNOpe.sStationInstances(ope.Station).Ope_SendHeadersStr
                Dim tryCnt As Integer = 0

                ' GetTextConts also returns Nothing on a web error, so errors end the loop like a
                ' cancel. Otherwise the loop ends only when the station returns a list; tryCnt
                ' tells the station which attempt this is.
                Do
                    Dim conts As String = GetTextConts(ope, playListUrl, ope.Station.CodePage, sendHeadersStr)
                    ' キャンセル
                    If conts Is Nothing Then
                        pList = New List(Of String())
                        Exit Do
                    End If
                    pList = ope.Station.PlayList(conts, tryCnt, playListUrl)
                    If pList IsNot Nothing Then Exit Do
                    tryCnt += 1
                Loop

            End If

            ' On a cancel pList is empty. A catalog station then fails at pList(0), and the error
            ' is logged. An empty list is returned and not cached.
            Dim ret As New List(Of String())

            Try

                Dim iStart As Integer = 0
                ' XML定義の放送局
                If TypeOf ope.Station Is CNComStation Then
                    ' １行目に特殊な基本情報が入っている
                    ope.Station.StreamUrl = pList(0)(0)
                    ope.Station.TimeDiff = Convert.ToInt32(pList(0)(1))
                    ope.Station.DispInfo = pList(0)(2) & vbCrLf & vbCrLf _
                        & "[番組表URL]" & ope.Station.PlayListUrlPart
                    iStart = 1
                End If
                For i As Integer = iStart To pList.Count - 1
                    ' Copying over the "False" defaults keeps flags that came from the cache or a
                    ' file. A source array longer than 9 fields makes Array.Copy throw, and the
                    ' partial result is returned without being cached.
                    Dim sArr As String() = New String(8) {}
                    sArr(6) = "False" ' Reserved
                    sArr(7) = "False" ' Recorded
                    Dim iArr As String() = pList(i)
                    Array.Copy(iArr, sArr, iArr.Length)
                    ' No is the position after the header, counted from 0. A header plus three
                    ' rows gives 0, 1 and 2.
                    sArr(8) = CStr(i - iStart) 'No
                    ' Spaces are removed from the time field, so "21 : 30" becomes "21:30".
                    sArr(0) = sArr(0).Replace(" ", String.Empty)
                    ret.Add(sArr)
                Next

                If iStart = 1 Then
                    ' The header goes back unchanged at index 0, where later calls and SetPlayList
                    ' expect it.
                    ret.Insert(0, pList(0))
                End If

                ' This replaces any earlier list for the date. Lists read from the cache are
                ' normalised again and stored again.
                idic(nowDTLcl) = ret
            Catch ex As Exception
                ComUtil.WriteLog(ex.ToString, 2)
            End Try

            Return ret

        End Function

        ''' <summary>
        ''' ローカルキャッシュがあるかみて、あったら取得する。(キー：日付(日付のみ))
        ''' </summary>
        ''' <param name="station">放送局</param>
        ''' <param name="dTimeLcl">現地時間</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function GetLocalCache(ByVal station As ICNStation, ByVal dTimeLcl As DateTime) As List(Of String())

            Dim ret As List(Of String()) = Nothing
            ' This lookup sits outside the Try, so an unregistered station throws to the caller.
            Dim cnf As CNSaveStationInit = CNOpe.StationInstances(station)
            Dim dmStationName As String = cnf.InitFileName.Replace(".ini", String.Empty)
            Dim dmDT As String = dTimeLcl.ToString("yyyyMMdd")
            Dim searchFileName As String = dmStationName & "_" & dmDT & ".txt"
            Dim chkEnc As System.Text.Encoding = Text.Encoding.UTF8
            Dim reader As StreamReader = StreamReader.Null
            Try
                ' A missing file throws, the error is swallowed, and ret stays Nothing. If a later
                ' line fails, the lines read before it are returned.
                reader = New StreamReader(CNInit.Radio_PlayListCacheFolder & "\" & searchFileName, chkEnc)
                ret = New List(Of String())
                While True
                    Dim oneLine As String = reader.ReadLine
                    If oneLine Is Nothing Then Exit While
                    ' Blank lines are skipped. Chr(7) turns back into line breaks, reversing
                    ' SaveLocalCache.
                    oneLine = oneLine.Trim
                    If oneLine.Length = 0 Then Continue While
                    oneLine = oneLine.Replace(Chr(7), Environment.NewLine)
                    Dim arr As String() = oneLine.Split(New String() {vbTab}, StringSplitOptions.None)
                    ComUtil.WriteLog(String.Empty, arr, 2)
                    ' Lines are padded to 9 fields. A saved entry has 8, so No is left Nothing
                    ' until GetPlayList renumbers it.
                    Dim sArr As String() = New String(8) {}
                    Array.Copy(arr, sArr, arr.Length)
                    ret.Add(sArr)
                End While
            Catch ex As Exception
            Finally
                ' Closed here, so SaveLocalCache can write the file again.
                reader.Close()
            End Try
            Return ret

        End Function

        ''' <summary>
        ''' Uri Contentsを取得する。
        ''' </summary>
        ''' <param name="ope">放送局操作クラス</param>
        ''' <param name="url">Web Content Url</param>
        ''' <param name="codePage">文字コード</param>
        ''' <param name="sendHeadersStr">Requestヘッダー用文字列</param>
        ''' <returns>Web Content</returns>
        ''' <remarks>取得できなかった時や中止した時は Nothing が返る。</remarks>
        Private Shared Function GetTextConts(ByVal ope As CNOpe, _
                ByVal url As String, ByVal codePage As Integer, ByVal sendHeadersStr As String) As String

            Dim webClass As New CNWeb()
            Dim webArg As New CNWebArg
            webArg.Url = url
            webArg.CodePage = codePage
            webArg.SendHeadersStr = sendHeadersStr
            ' The download runs on its own thread. This thread pumps messages with DoEvents
            ' meanwhile, so the UI can set StopReading.
            Dim webThread As New Threading.Thread(New Threading.ParameterizedThreadStart(AddressOf webClass.GetTextConts))
            webThread.Start(webArg)

            ' いまネットを見に行ってます。
            ope.StopReading = False
            Do Until Not webThread.IsAlive OrElse ope.StopReading
                Application.DoEvents()
            Loop

            ' On a cancel the worker thread is left running and its result is ignored.
            If ope.StopReading Then
                Return Nothing
            End If

            Dim conts As String = webClass.TextConts
            ' Text that starts with WEB_ERR_PREFIX marks a failed request, and it is returned as
            ' Nothing, the same as a cancel.
            If conts.StartsWith(CNConst.WEB_ERR_PREFIX) Then
                Return Nothing
            End If

            Return conts
        End Function

        ''' <summary>
        ''' ステータスバーにメッセージを表示する。
        ''' </summary>
        ''' <param name="msg">表示メッセージ</param>
        ''' <remarks></remarks>
        Private Sub ShowMessageToStatusBar(ByVal msg As String)
            ' The shared playlist methods report progress through the instance they were given, by
            ' way of this event.
            RaiseEvent ShowMessageToStatusBarEvent(msg)
        End Sub

        ''' <summary>
        ''' Handlers run on the thread that raises the event.
        ''' </summary>
        Public Event ShowMessageToStatusBarEvent(ByVal msg As String)
    End Class
End Namespace
