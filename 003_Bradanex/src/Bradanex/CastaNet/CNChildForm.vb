' Shows one station's play list in a grid bound to DataTable1, tracks the tune now on air, and
' starts or stops recordings of the station's stream. The form's CNOpe fills DataTable1, and the
' shared routines take the form as a parameter and work on its controls. Load binds and styles the
' grid, Shown loads the first list, and Timer1 then calls TimerTickOpe once per clock minute to
' move the highlight and possibly reload. DataGridView1.Tag carries a CNPlayListInfo holding the
' playing tune's No and the style that row had before it was highlighted. Recording callbacks from
' AvFileMaker reach the controls through Invoke, and the form talks to its MDI parent only through
' its four events.
Imports System.ComponentModel
Imports Bradanex.Com.Net
Imports Bradanex.Util

Namespace Bradanex.CastaNet
Public Class CNChildForm
    Inherits Form
    Implements ICNChildForm

#Region " デリゲート定義 "
    ''' <summary>
    ''' Invoke needs a delegate matching each UI-side handler; these three match the
    ''' trailing-underscore methods that write to the progress box.
    ''' </summary>
    Private Delegate Sub DispRecProgressDelegate(ByVal msg As String)
    Private Delegate Sub DispRecTimeSpanDelegate(ByVal tsStr As String)
    Private Delegate Sub DispRecDoneMsgDelegate(ByVal msg As String, ByVal backColor As System.Drawing.Color, ByVal recTsItmChangeDisp As Boolean)
#End Region

#Region " フィールド定義 "
    ''' <summary>
    ''' Built once per form and reused on every Invoke, instead of creating a new delegate for each
    ''' progress event.
    ''' </summary>
    Private eDispRecProgress As New DispRecProgressDelegate(AddressOf DispRecProgress_)
    Private eDispRecTimeSpan As New DispRecTimeSpanDelegate(AddressOf DispRecTimeSpan_)
    Private eDispRecDoneMsg As New DispRecDoneMsgDelegate(AddressOf DispRecDoneMsg_)
    ''' <summary>
    ''' The parent's tree node for this station; its Tag may carry a start date that Shown consumes,
    ''' and ListenRadio and CloseOpe change its image and font.
    ''' </summary>
    Private eTNode As TreeNode
    Private eOpe As CNOpe
    ''' <summary>
    ''' Starts at -1, outside the 0 to 59 range of DateTime.Now.Minute, so the first timer tick
    ''' always counts as a new minute.
    ''' </summary>
    Private eMinute As Integer = -1
    ''' <summary>
    ''' Stays Nothing until RecRadio starts a recording, which is why FormClosing checks it before
    ''' calling StopRec.
    ''' </summary>
    Private eAfm As AvFileMaker
#End Region

#Region " イベント定義 "
    Public Event DecrementPlayListFormNumEvent()
    Public Event StartPlayingEvent(ByVal streamUrl As String, ByVal playingInfo As String)
    Public Event PopupStationInfoToParentEvent(ByVal stationInfo As String)
    Public Event AddAvFiToRecCatalogDomEvent(ByVal avFi As AFMFileInfo)
#End Region

#Region " コンストラクタ "
    ''' <summary>
    ''' CNOpe gets the form's own DataTable1, so every list it loads lands straight in the bound
    ''' grid.
    ''' </summary>
    Public Sub New(ByVal station As ICNStation, ByVal targetNode As TreeNode)
        InitializeComponent()
        eTNode = targetNode
        eOpe = New CNOpe(station, Me.DataTable1)
        AddHandler eOpe.ShowMessageToStatusBarEvent, AddressOf ShowMessageToStatusBar
        ' Every reader of DataGridView1.Tag casts it to CNPlayListInfo, and GetPlayingTune reads
        ' PlayingNo with no null check, so the Tag must exist before the first list load.
        DataGridView1.Tag = New CNPlayListInfo()
        ' Mono sizes a ToolStripTextBox by its text and keeps the hosted TextBox 1 px wide, so the
        ' recording progress text never shows; this keeps the designer's width of 320.
        eTspTbx_Rec_Progress.TextBox.MinimumSize = New Size(320, 0)
    End Sub
#End Region

#Region " プロパティー定義 "
    Public ReadOnly Property Ope() As CNOpe
        Get
            Return eOpe
        End Get
    End Property

    ''' <summary>
    ''' The clock minute TimerTickOpe last acted on; set only there.
    ''' </summary>
    Public Property Minute() As Integer
        Get
            Return eMinute
        End Get
        Set(ByVal value As Integer)
            eMinute = value
        End Set
    End Property

    Public Property Afm() As AvFileMaker
        Get
            Return eAfm
        End Get
        Set(ByVal value As AvFileMaker)
            eAfm = value
        End Set
    End Property

    Public ReadOnly Property TNode() As System.Windows.Forms.TreeNode Implements ICNChildForm.TNode
        Get
            Return eTNode
        End Get
    End Property

    ''' <summary>
    ''' Always True for this form type, whatever the station.
    ''' </summary>
    Public ReadOnly Property IsPlayList() As Boolean Implements ICNChildForm.IsPlayList
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property MenuStrip_1() As MenuStrip Implements ICNChildForm.MenuStrip_1
        Get
            Return MenuStrip1
        End Get
    End Property

    Public ReadOnly Property ToolStrip_1() As ToolStrip Implements ICNChildForm.ToolStrip_1
        Get
            Return ToolStrip1
        End Get
    End Property

    ''' <summary>
    ''' Exposed through the interface so ListenRadio can reset the listen button of every sibling
    ''' child form.
    ''' </summary>
    Public ReadOnly Property StartPlayBtn() As System.Windows.Forms.ToolStripButton Implements ICNChildForm.StartPlayBtn
        Get
            Return eTspBtn_Stn_Listen
        End Get
    End Property
#End Region

#Region " ハンドル定義 "
    ''' <summary>
    ''' SetPlayListBind must run before any list is loaded: it gives the grid columns the names that
    ''' every later lookup such as Columns("予約") depends on.
    ''' </summary>
    Private Sub CNChildForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        SetThisForm(Me)
        SetPlayListBind(Me)
        SetPlayListView(Me)
        WindowState = FormWindowState.Maximized
    End Sub
    '
    Private Sub CNChildForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Lets the form finish painting before the list load, which may be slow.
        Application.DoEvents()
        Dim d As Date
        ' A date left on the node's Tag is used once and cleared, so later openings of this
        ' station default to the current time.
        If eTNode.Tag Is Nothing Then
            d = Date.Now
        Else
            d = CDate(eTNode.Tag)
            eTNode.Tag = Nothing
        End If
        SetPlayList(Me, d, True)
        ' The timer starts only after the first list is in place, so TimerTickOpe never sees an
        ' empty grid from startup.
        Timer1.Start()
    End Sub
    '
    Private Sub eTsItm_Stn_Listen_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles eTspBtn_Stn_Listen.Click, eTsMi_Stn_Listen.Click
        ' Listening and recording share one handler each for the toolbar button and the menu item.
        ListenRadio(Me)
    End Sub
    '
    Private Sub eTsItm_Rec_Start_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles eTspBtn_Rec_StartRec.Click, eTsMi_Rec_Start.Click
        RecRadio(Me)
    End Sub
    '
    Private Sub eTsItm_Stn_PlayList_Prev_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles eTspBtn_Stn_PlayList_Prev.Click, eTsMi_Stn_PlayList_Prev.Click
        ' Previous passes Date.MinValue and Next passes Date.MaxValue, both with the cache
        ' allowed; turning these extremes into a real list is left to CNOpe.SetPlayList.
        SetPlayList(Me, Date.MinValue, True)
    End Sub
    '
    Private Sub eTsItm_Stn_PlayList_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTspBtn_Stn_PlayList_Next.Click, eTsMi_Stn_PlayList_Next.Click
        SetPlayList(Me, Date.MaxValue, True)
    End Sub
    '
    Private Sub eTsItm_Stn_PlayList_Today_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTspBtn_Stn_PlayList_Today.Click, eTsMi_Stn_PlayList_Today.Click
        SetPlayList(Me, Date.Now, True)
    End Sub
    '
    Private Sub eTsItm_Stn_PlayList_Calendar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTspBtn_Stn_PlayList_Calendar.Click, eTsMi_Stn_PlayList_Calendar.Click
        ' Point.Empty tells DispPlayListCalendar to centre the dialog on this form; only a toolbar
        ' click opens it at the mouse position.
        Dim p As Point = Point.Empty
        If TypeOf sender Is ToolStripButton Then
            p = System.Windows.Forms.Cursor.Position
        End If
        DispPlayListCalendar(Me, p)
    End Sub
    '
    Private Sub eTsItm_Stn_PlayList_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTspBtn_Stn_PlayList_Refresh.Click, eTsMi_Stn_PlayList_Refresh.Click
        ' Refresh passes no date and forbids the cache, so CNOpe decides which list to fetch anew.
        Dim d As Nullable(Of Date) = Nothing
        SetPlayList(Me, d, False)
    End Sub
    '
    Private Sub eTsItm_Disp_Wrap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTspBtn_Disp_Wrap.Click, eTsMi_Disp_Wrap.Click
        ' The button and the menu item mirror each other: whichever raised the click supplies the
        ' new state and the other is set to match. A sender of neither type leaves chk False,
        ' which turns wrapping off.
        Dim chk As Boolean
        Dim tsMi As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If tsMi IsNot Nothing Then
            chk = tsMi.Checked
            eTspBtn_Disp_Wrap.Checked = chk
        End If
        Dim tsb As ToolStripButton = TryCast(sender, ToolStripButton)
        If tsb IsNot Nothing Then
            chk = tsb.Checked
            eTsMi_Disp_Wrap.Checked = chk
        End If
        Dim mode As DataGridViewAutoSizeRowsMode
        Dim state As DataGridViewTriState
        If chk Then
            ' With wrapping on, row heights grow to fit the wrapped cell text; header cells are
            ' left out of the sizing.
            mode = DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
            state = DataGridViewTriState.True
        Else
            mode = DataGridViewAutoSizeRowsMode.None
            state = DataGridViewTriState.False
        End If
        DataGridView1.AutoSizeRowsMode = mode
        DataGridView1.DefaultCellStyle.WrapMode = state
    End Sub
    '
    Private Sub eTspBtn_Stn_Info_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTspBtn_Stn_Info.Click
        RaiseEvent PopupStationInfoToParentEvent(eOpe.Station.DispInfo)
    End Sub
    '
    Private Sub eTsMi_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTsMi_Copy.Click
        ' Copies the first selected row as composer／title／, a line break, then performer; for
        ' cells A, B and C this gives "A／B／" then "C" on the next line. DBNull cells become
        ' Nothing through TryCast and join as empty text. The True argument keeps the text on the
        ' clipboard after the program exits.
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim r As DataGridViewRow = DataGridView1.SelectedRows(0)
        Dim composer As String = TryCast(r.Cells("作曲").Value, String)
        Dim music As String = TryCast(r.Cells("曲名").Value, String)
        Dim player As String = TryCast(r.Cells("演奏").Value, String)
        Dim st As String = composer & "／" & music & "／" & Environment.NewLine & player
        Clipboard.SetDataObject(st, True)
    End Sub
    '
    Private Sub CNChildForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape only raises the StopReading flag; what a running read does with it is up to
        ' CNOpe.
        If e.KeyCode = Keys.Escape Then
            Ope.StopReading = True
        End If
    End Sub
    '
    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        ' Ctrl+C in the grid goes through the same copy routine as the menu item, and the key is
        ' marked handled.
        If e.Control AndAlso e.KeyCode = Keys.C Then
            eTsMi_Copy_Click(Nothing, Nothing)
            e.Handled = True
        End If
    End Sub
    '
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        ' A right-click on a body cell selects that row, so a following Copy acts on the clicked
        ' row; clicks on headers or empty space leave the selection alone.
        Dim dgv As DataGridView = CType(sender, DataGridView)
        Dim hti As DataGridView.HitTestInfo = dgv.HitTest(e.X, e.Y)
        If e.Button = MouseButtons.Right AndAlso hti.Type = DataGridViewHitTestType.Cell Then
            dgv.Rows(hti.RowIndex).Selected = True
        End If
    End Sub
    '
    Private Sub DataGridView1_CellPainting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView1.CellPainting
        ' Runs for every painted cell but acts only on body cells of 予約 and 録音; RowIndex -1 is the
        ' header row.
        Dim dgv As DataGridView = CType(sender, DataGridView)
        Dim colIdxRsv As Integer = dgv.Columns("予約").Index
        Dim colIdxRec As Integer = dgv.Columns("録音").Index
        ' Each 日本時間 value must convert with CDate, or painting that row throws.
        If e.RowIndex > -1 AndAlso (e.ColumnIndex = colIdxRsv OrElse e.ColumnIndex = colIdxRec) Then
            Dim dateJpn As DateTime = CDate(dgv("日本時間", e.RowIndex).Value)
            Dim ro As Boolean
            ' A tune whose Japan time is now or past is painted gray and locked. Because ReadOnly
            ' is set on each paint, locking follows the clock with no separate pass: a 10:00 row
            ' is editable when painted at 9:59 and locked when painted at 10:00 or later.
            If dateJpn <= DateTime.Now Then
                e.CellStyle.BackColor = Color.Gray
                ro = True
            Else
                ro = False
                Dim chk As Boolean = False
                Try
                    ' CBool throws on DBNull or other non-Boolean values; the empty Catch leaves
                    ' such cells counted as unchecked.
                    chk = CBool(e.Value)
                Catch
                End Try
                Dim cellColor As Color
                If chk Then
                    If e.ColumnIndex = colIdxRsv Then
                        cellColor = CNInit.Disp_PlayListRsvColorB
                    Else
                        cellColor = CNInit.Disp_PlayListRecColorB
                    End If
                Else
                    cellColor = SystemColors.Window
                End If
                e.CellStyle.BackColor = cellColor
            End If
            ' Past rows become read-only; future rows are made editable again each time they are
            ' painted.
            dgv(e.ColumnIndex, e.RowIndex).ReadOnly = ro
        End If
    End Sub
    '
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        ' For checkbox columns this fires on a click on the box itself; UpdatePlayListCache then
        ' commits the edit and saves both flags of the row.
        Dim dgv As DataGridView = CType(sender, DataGridView)
        If e.ColumnIndex = dgv.Columns("予約").Index OrElse e.ColumnIndex = dgv.Columns("録音").Index Then
            UpdatePlayListCache(Me, e.RowIndex, e.ColumnIndex)
        ElseIf e.ColumnIndex = dgv.Columns("CD").Index Then
            CdColClickOpe(Me, e.RowIndex)
        End If
    End Sub
    '
    Private Sub DataGridView1_Sorted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Sorted
        ' A user sort rearranges the rows, so the highlight is reapplied by tune No instead of by
        ' position.
        Dim plInfo As CNPlayListInfo = CType(DataGridView1.Tag, CNPlayListInfo)
        If plInfo IsNot Nothing Then
            SetPlayingTune(Me, True, False)
        End If
    End Sub
    '
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        TimerTickOpe(Me)
    End Sub
    '
    Private Sub eTsMi_File_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTsMi_File_Close.Click
        Close()
    End Sub
    '
    Private Sub CNChildForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When the MDI parent itself is closing, the child closes without asking, even if a
        ' recording is running.
        If e.CloseReason = CloseReason.MdiFormClosing Then
            e.Cancel = False

        Else
            ' The record menu item shows 停止 only while a recording runs, because RecRadio swaps
            ' its label on start; No cancels the close and the recording goes on.
            If eTsMi_Rec_Start.Text.IndexOf("停止") >= 0 Then
                Dim dlgRslt As DialogResult = MessageBox.Show("録音を中止してよろしいですか？", "CastaNet", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If dlgRslt = DialogResult.Yes Then
                    If eAfm IsNot Nothing Then eAfm.StopRec()
                    e.Cancel = False
                Else
                    e.Cancel = True
                End If
            End If
        End If
    End Sub
    '
    ' Closed, not FormClosed: Mono disposes an MDI child (its grid columns too) between the two.
    Private Sub CNChildForm_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
        RaiseEvent DecrementPlayListFormNumEvent()
        CloseOpe(Me)
    End Sub
#End Region

#Region " Shared 操作ルーチン "
#Region " コントロール操作 "
    ''' <summary>
    ''' Applies the CNInit fonts and colors to headers, normal rows, selected rows and alternating
    ''' rows; SetListView calls it too, so the display settings can be reapplied to an open form.
    ''' </summary>
    Public Shared Sub SetPlayListView(ByVal cf As CNChildForm)
        With cf.DataGridView1
            With .ColumnHeadersDefaultCellStyle
                .Font = CNInit.Disp_PlayListHeaderFont
                .ForeColor = CNInit.Disp_PlayListHeaderColorF
                .BackColor = CNInit.Disp_PlayListHeaderColorB
            End With
            With .DefaultCellStyle
                .Font = CNInit.Disp_PlayListFont
                .ForeColor = CNInit.Disp_PlayListColorF
                .BackColor = CNInit.Disp_PlayListColorB
                .SelectionForeColor = CNInit.Disp_PlayListSelColorF
                .SelectionBackColor = CNInit.Disp_PlayListSelColorB
            End With
            With .AlternatingRowsDefaultCellStyle
                .BackColor = CNInit.Disp_PlayListAltColorB
            End With
        End With
    End Sub
#End Region

#Region " 操作ルーチン "
    ''' <summary>
    ''' Returns -2 when CNOpe.SetPlayList fails; otherwise it returns SetPlayingTune's result: a
    ''' tune No of 0 or more, -3 for an unchanged tune, or another negative value from
    ''' CNOpe.GetPlayingNo.
    ''' </summary>
    Public Shared Function SetPlayList(ByVal cf As CNChildForm, ByVal dTimeJpn As Nullable(Of Date), ByVal useCache As Boolean) As Integer
        Dim ret As Integer = -2
        ' Both the form and the grid get the wait cursor, because the grid shows its own cursor
        ' over its area.
        cf.Cursor = Cursors.WaitCursor
        cf.DataGridView1.Cursor = Cursors.WaitCursor
        Dim rsltPlayList As Boolean = CNOpe.SetPlayList(cf.Ope, dTimeJpn, useCache)
        If rsltPlayList Then
            ' Rows are put in Japan-time order before the highlight is applied; the selection is
            ' then cleared so no selected row competes with the playing-row colors.
            SortPlayListByTimeJpn(cf)
            ret = SetPlayingTune(cf, True, False)
            cf.DataGridView1.ClearSelection()
        End If
        cf.DataGridView1.Cursor = Cursors.Default
        cf.Cursor = Cursors.Default
        Return ret
    End Function
    '
    Public Shared Sub ListenRadio(ByVal cf As CNChildForm)
        ' With no stream URL configured, nothing changes: buttons, tree icons and the playing
        ' state stay as they are.
        Dim sUrl As String = cf.Ope.Station.StreamUrl
        If String.IsNullOrEmpty(sUrl) Then
            Exit Sub
        End If

        ' Every MDI child is cast to ICNChildForm here, so any other kind of child form in the
        ' same parent would throw InvalidCastException.
        For Each f As ICNChildForm In cf.MdiParent.MdiChildren
            f.StartPlayBtn.BackColor = SystemColors.Control
        Next
        cf.StartPlayBtn.BackColor = CNConst.ListenBtnBackColor

        With cf.TNode.TreeView
            ' Only the children of the tree's top-level nodes are reset to image 9, and this
            ' station's node then gets image 0, so at most one station shows image 0 at a time.
            For Each tn As TreeNode In .Nodes
                For Each ctn As TreeNode In tn.Nodes
                    ctn.ImageIndex = 9
                    ctn.SelectedImageIndex = 9
                Next
            Next
        End With
        cf.TNode.ImageIndex = 0
        cf.TNode.SelectedImageIndex = 0

        Dim timeDiff As Integer = cf.Ope.Station.TimeDiff
        Dim curDateLcl As Date = cf.Ope.PlayListDTimeJpn.AddHours(timeDiff).Date
        Dim todayLcl As Date = DateTime.Now.AddHours(timeDiff).Date
        If curDateLcl <> todayLcl Then
        End If

        ' A leading "@" is a marker on the URL, not part of the address; RecRadio reads the same
        ' prefix as a non-HTTP stream. "@abc" is passed on as "abc".
        If sUrl.StartsWith("@") Then
            sUrl = sUrl.Substring(1)
        End If
        cf.StartPlaying(sUrl, GetPlayingTune(cf))
    End Sub
    '
    ' 再生中情報再表示.
    Public Shared Function SetPlayingTune(ByVal cf As CNChildForm, ByVal reHighlight As Boolean, ByVal timerCall As Boolean) As Integer
        ' Return value's meaning
        ' >=0  : Playing tune number.
        ' -3  : Same tune as before.

        Dim newNo As Integer = CNOpe.GetPlayingNo(cf.Ope)
        ' Example: PlayingNo is 5. If GetPlayingNo returns 5 and reHighlight is False, nothing is
        ' restyled and -3 comes back; if it returns 6, row 6 gets the playing style, PlayingNo
        ' becomes 6 and 6 is returned.
        If newNo >= 0 Then
            Dim plInfo As CNPlayListInfo = CType(cf.DataGridView1.Tag, CNPlayListInfo)
            Dim diff As Boolean = True
            If newNo = plInfo.PlayingNo Then
                diff = False
            End If
            ' reHighlight forces the restyle even for the same tune, which a reload or a sort
            ' needs because the row's style may have been lost.
            If diff OrElse reHighlight Then
                Dim newRow As DataGridViewRow = SetHighlightRow(cf, plInfo, newNo)
                plInfo.PlayingNo = newNo
                CNUtil.EnsureRow(cf.DataGridView1, newRow.Index)
            End If
            If Not diff Then
                newNo = -3
            End If
        Else
            ' Only a timer call reloads, and only when GetPlayingNo returns -1; the reload calls
            ' back here with timerCall False, so it can recurse at most once. Other negative
            ' values are returned unchanged.
            If timerCall AndAlso newNo = -1 Then
                newNo = SetPlayList(cf, Date.Now, True)
            End If
        End If
        Return newNo

    End Function
    '
    Public Shared Function GetPlayListRow(ByVal cf As CNChildForm, ByRef playingNo As Integer) As DataGridViewRow
        ' Linear scan for the row whose No matches; returns Nothing if none does. playingNo is
        ' ByRef but is never changed.
        Dim pRow As DataGridViewRow = Nothing
        For Each r As DataGridViewRow In cf.DataGridView1.Rows
            Dim no As Object = r.Cells("No").Value
            ' Only cells holding a boxed Integer are compared, so DBNull and values of other types
            ' never match.
            If TypeOf no Is Integer Then
                If CInt(no) = playingNo Then
                    pRow = r
                    Exit For
                End If
            End If
        Next
        Return pRow
    End Function
    '
    Public Shared Function GetPlayingTune(ByVal cf As CNChildForm) As String
        ' The result has the form 《station name》composer／title; with no playing tune it is
        ' 《station name》／. TimerTickOpe reads the text between 《 and 》 back out of the parent's
        ' title to tell which station is on air.
        Dim composer As String = String.Empty
        Dim music As String = String.Empty
        Dim playingNo As Integer = CType(cf.DataGridView1.Tag, CNPlayListInfo).PlayingNo
        If playingNo >= 0 Then
            Dim pRow As DataGridViewRow = GetPlayListRow(cf, playingNo)
            composer = TryCast(pRow.Cells("作曲").Value, String)
            music = TryCast(pRow.Cells("曲名").Value, String)
        End If
        Return "《" & cf.Text & "》" & composer & "／" & music
    End Function
#End Region

#Region " 操作サブルーチン "
    ''' <summary>
    ''' The strips are hidden here but remain reachable through MenuStrip_1 and ToolStrip_1.
    ''' </summary>
    Private Shared Sub SetThisForm(ByVal cf As CNChildForm)
        cf.Text = cf.Ope.Station.DispName
        cf.MenuStrip1.Visible = False
        cf.ToolStrip1.Visible = False
        ' The tooltip is the menu text without its last four characters, so the text must be at
        ' least four characters long or Substring throws; an eight-character label gives a
        ' four-character tooltip.
        cf.eTspBtn_Rec_StartRec.ToolTipText = cf.eTsMi_Rec_Start.Text.Substring(0, cf.eTsMi_Rec_Start.Text.Length - 4)
        ' The button's Tag holds the image that SetRecTsItmChangeDisp swaps in; the menu item's
        ' Tag must likewise hold the other label as a string.
        cf.eTspBtn_Rec_StartRec.Tag = My.Resources.Resources.CNRecStop
    End Sub
    '
    Private Shared Sub SetPlayListBind(ByVal cf As CNChildForm)
        ' DataTable1をカラムにマッピングする.
        cf.DataColumn1.ColumnName = "No"
        ' Grid columns are taken by position, so the designer's column order must be No, 予約, 録音,
        ' 日本時間, 現地時間, 作曲, 曲名, 演奏, CD, CD_URL to match DataColumn1, 9, 10, then 2 through 8.
        cf.DataColumn9.ColumnName = "予約"
        cf.DataColumn10.ColumnName = "録音"
        cf.DataColumn2.ColumnName = "日本時間"
        cf.DataColumn3.ColumnName = "現地時間"
        cf.DataColumn4.ColumnName = "作曲"
        cf.DataColumn5.ColumnName = "曲名"
        cf.DataColumn6.ColumnName = "演奏"
        cf.DataColumn7.ColumnName = "CD"
        cf.DataColumn8.ColumnName = "CD_URL"
        Dim dgvc1 As DataGridViewColumn = cf.DataGridView1.Columns(0)
        Dim dgvc9 As DataGridViewColumn = cf.DataGridView1.Columns(1)
        Dim dgvc10 As DataGridViewColumn = cf.DataGridView1.Columns(2)
        Dim dgvc2 As DataGridViewColumn = cf.DataGridView1.Columns(3)
        Dim dgvc3 As DataGridViewColumn = cf.DataGridView1.Columns(4)
        Dim dgvc4 As DataGridViewColumn = cf.DataGridView1.Columns(5)
        Dim dgvc5 As DataGridViewColumn = cf.DataGridView1.Columns(6)
        Dim dgvc6 As DataGridViewColumn = cf.DataGridView1.Columns(7)
        Dim dgvc7 As DataGridViewColumn = cf.DataGridView1.Columns(8)
        Dim dgvc8 As DataGridViewColumn = cf.DataGridView1.Columns(9)
        dgvc1.DataPropertyName = cf.DataColumn1.ColumnName
        dgvc9.DataPropertyName = cf.DataColumn9.ColumnName
        dgvc10.DataPropertyName = cf.DataColumn10.ColumnName
        dgvc2.DataPropertyName = cf.DataColumn2.ColumnName
        dgvc3.DataPropertyName = cf.DataColumn3.ColumnName
        dgvc4.DataPropertyName = cf.DataColumn4.ColumnName
        dgvc5.DataPropertyName = cf.DataColumn5.ColumnName
        dgvc6.DataPropertyName = cf.DataColumn6.ColumnName
        dgvc7.DataPropertyName = cf.DataColumn7.ColumnName
        dgvc8.DataPropertyName = cf.DataColumn8.ColumnName
        ' DataSet1をバインドする. Bound last: Mono reads no cell values through DataPropertyNames
        ' set after DataMember.
        cf.DataGridView1.DataMember = cf.DataTable1.TableName
        ' Each grid column is named after its data property, so lookups by name such as
        ' Columns("日本時間") work everywhere else in the form.
        dgvc1.Name = dgvc1.DataPropertyName
        dgvc9.Name = dgvc9.DataPropertyName
        dgvc10.Name = dgvc10.DataPropertyName
        dgvc2.Name = dgvc2.DataPropertyName
        dgvc3.Name = dgvc3.DataPropertyName
        dgvc4.Name = dgvc4.DataPropertyName
        dgvc5.Name = dgvc5.DataPropertyName
        dgvc6.Name = dgvc6.DataPropertyName
        dgvc7.Name = dgvc7.DataPropertyName
        dgvc8.Name = dgvc8.DataPropertyName
        ' A station may supply its own headers for the four text columns from 作曲 to CD, taken from
        ' indexes 0 to 3; without them the column names show. A supplied array shorter than four
        ' throws.
        Dim headerTexts() As String = cf.Ope.Station.HeaderTexts
        If headerTexts Is Nothing Then
            dgvc4.HeaderText = dgvc4.Name
            dgvc5.HeaderText = dgvc5.Name
            dgvc6.HeaderText = dgvc6.Name
            dgvc7.HeaderText = dgvc7.Name
        Else
            dgvc4.HeaderText = headerTexts(0)
            dgvc5.HeaderText = headerTexts(1)
            dgvc6.HeaderText = headerTexts(2)
            dgvc7.HeaderText = headerTexts(3)
        End If
        dgvc1.HeaderText = dgvc1.Name
        dgvc9.HeaderText = dgvc9.Name
        dgvc10.HeaderText = dgvc10.Name
        dgvc2.HeaderText = dgvc2.Name
        dgvc3.HeaderText = dgvc3.Name
        dgvc8.HeaderText = dgvc8.Name

        ' Widths and the date format come from the station's saved settings; SaveFormInfo writes
        ' the widths back when the form closes.
        Dim retrievedInit As CNSaveStationInit = CNOpe.StationInstances(cf.Ope.Station)
        dgvc1.Width = retrievedInit.Disp_NoWidth
        dgvc9.Width = retrievedInit.Disp_RsvWidth
        dgvc10.Width = retrievedInit.Disp_RecWidth
        dgvc2.Width = retrievedInit.Disp_DateJpnWidth
        dgvc3.Width = retrievedInit.Disp_DateLclWidth
        dgvc4.Width = retrievedInit.Disp_CompWidth
        dgvc5.Width = retrievedInit.Disp_TuneWidth
        dgvc6.Width = retrievedInit.Disp_PlayWidth
        dgvc7.Width = retrievedInit.Disp_CdWidth
        dgvc8.Width = retrievedInit.Disp_CdUrlWidth
        dgvc2.DefaultCellStyle.Format = retrievedInit.Disp_DateFormat
        dgvc3.DefaultCellStyle.Format = retrievedInit.Disp_DateFormat
    End Sub
    '
    Private Shared Sub SortPlayListByTimeJpn(ByVal cf As CNChildForm)
        ' Ascending Japan time; SetPlayList calls this after every successful load.
        cf.DataGridView1.Sort(cf.DataGridView1.Columns("日本時間"), ListSortDirection.Ascending)
    End Sub
    '
    Private Shared Function SetHighlightRow(ByVal cf As CNChildForm, ByRef oldInfo As CNPlayListInfo, ByVal newNo As Integer) As DataGridViewRow
        ' oldInfo holds the style the previous playing row had before it was highlighted.
        ' Restoring it first and saving the new row's style second keeps a single highlighted row,
        ' and when the same row is restyled, the saved style is its original and not the
        ' highlight.
        Dim newRow As DataGridViewRow = Nothing
        ' 旧再生行があれば
        If oldInfo IsNot Nothing Then
            ' 旧再生行のスタイルを復元する.
            Dim oldRow As DataGridViewRow = GetPlayListRow(cf, oldInfo.PlayingNo)
            If oldRow IsNot Nothing Then
                oldRow.DefaultCellStyle.Font = oldInfo.PlayingFont
                oldRow.DefaultCellStyle.ForeColor = oldInfo.PlayingColorF
                oldRow.DefaultCellStyle.BackColor = oldInfo.PlayingColorB
            End If
        End If

        ' 新再生行が見付かったら
        newRow = GetPlayListRow(cf, newNo)
        If newRow IsNot Nothing Then
            ' 新再生行の選択を解除する.
            Dim selRows As DataGridViewSelectedRowCollection = cf.DataGridView1.SelectedRows
            ' A selected playing row would show selection colors over the highlight, so the
            ' selection is dropped only when it sits on that row.
            If selRows.Count > 0 AndAlso newRow.Index = selRows(0).Index Then cf.DataGridView1.ClearSelection()
            ' 新再生行のスタイルを保存して変更する.
            If oldInfo Is Nothing Then oldInfo = New CNPlayListInfo
            ' If no oldInfo was passed, a new CNPlayListInfo is created to hold the saved style.
            oldInfo.PlayingFont = newRow.DefaultCellStyle.Font
            oldInfo.PlayingColorF = newRow.DefaultCellStyle.ForeColor
            oldInfo.PlayingColorB = newRow.DefaultCellStyle.BackColor
            newRow.DefaultCellStyle.Font = CNInit.Disp_PlayListPlyFont
            newRow.DefaultCellStyle.ForeColor = CNInit.Disp_PlayListPlyColorF
            newRow.DefaultCellStyle.BackColor = CNInit.Disp_PlayListPlyColorB
        End If
        ' Mono does not repaint a row when its DefaultCellStyle changes.
        cf.DataGridView1.Invalidate()
        Return newRow
    End Function
    '
    ' 録音開始・停止操作.
    Private Shared Sub RecRadio(ByVal cf As CNChildForm)
        ' The labels are swapped first, so a menu text that now contains 停止 means the click has
        ' just asked to start recording.
        SetRecTsItmChangeDisp(cf)
        If cf.eTsMi_Rec_Start.Text.IndexOf("停止") >= 0 Then
            Dim sUrl As String = cf.Ope.Station.StreamUrl
            ' Without the "@" prefix the stream is treated as HTTP; the prefix is stripped before
            ' the URL goes to AvFileMaker.
            Dim isHTTP As Boolean = Not sUrl.StartsWith("@")
            If Not isHTTP Then
                sUrl = sUrl.Substring(1)
            End If
            cf.Afm = New AvFileMaker(sUrl, Nothing, cf.Ope.Station.CodePage, CNInit.Rec_ReceiveBuffSize, CNInit.Rec_ReadTimeout)
            ' All four handlers are attached before StartRec, so no event raised as the recording
            ' begins is missed.
            AddHandler cf.Afm.RecProgressEvent, AddressOf cf.DispRecProgress
            AddHandler cf.Afm.RecTimeSpanEvent, AddressOf cf.DispRecTimeSpan
            AddHandler cf.Afm.RecDoneEvent, AddressOf cf.DoRecDoneOpe
            AddHandler cf.Afm.SentAvFileInfoEvent, AddressOf cf.DoAvFileInfoOpe
            ' The file path base is the audio folder plus the current time in
            ' REC_FILE_TIMESTAMP_FORMAT.
            Dim filePathBase As String = CNConst.AudioFileFolder & "\" & DateTime.Now.ToString(CNConst.REC_FILE_TIMESTAMP_FORMAT)
            Dim dstMmsPri As Boolean = CNOpe.StationInstances(cf.Ope.Station).Ope_MmsPri
            cf.Afm.StartRec(filePathBase, isHTTP, dstMmsPri)
        Else
            ' Stopping asks first; only Yes calls StopRec.
            Dim dlgRslt As DialogResult = MessageBox.Show("録音を停止してよろしいですか？", "録音停止", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If dlgRslt = DialogResult.Yes Then
                cf.Afm.StopRec()
            Else
                ' The recording goes on, so the labels go back to 停止.
                SetRecTsItmChangeDisp(cf)
            End If
        End If
    End Sub
    '
    Private Shared Sub TimerTickOpe(ByVal cf As CNChildForm)
        ' Acts once per change of clock minute, however often Timer1 ticks.
        Dim curMinute As Integer = DateTime.Now.Minute
        If curMinute <> cf.Minute Then
            ' The timer stays stopped while the work runs, because the DoEvents calls inside
            ' SetPlayList and ListenRadio could otherwise let another tick re-enter this routine.
            cf.Timer1.Stop()
            cf.Minute = curMinute
            ' 番組を進める.
            Dim setTuneRslt As Integer = SetPlayingTune(cf, False, True)
            ' Only a new tune moves on from here: the -3 for an unchanged tune and the negative
            ' values from failures are skipped.
            If setTuneRslt >= 0 Then
                Dim pRow As DataGridViewRow = GetPlayListRow(cf, setTuneRslt)
                ' A tune with 予約 checked brings this form to the front, restores it if minimized
                ' and shows the new row.
                Dim isOnclock As Boolean = CBool(cf.DataGridView1("予約", pRow.Index).Value)
                ' 選択曲に視点を合わせる.
                If isOnclock Then
                    cf.Activate()
                    If cf.WindowState = FormWindowState.Minimized Then
                        cf.WindowState = FormWindowState.Normal
                    End If
                    CNUtil.EnsureRow(cf.DataGridView1, pRow.Index)
                End If

                ' 次再生曲を表示する.
                Dim frm As Form = cf.MdiParent
                Dim titleStation As String = ComUtil.GetSubstring(frm.Text, "《", "》", 0)
                ' If the parent's title names this station, this station is on air and only the
                ' title changes to the new tune. Otherwise a reserved tune switches listening over
                ' to this station: with 《A》 in the title, form B's reserved tune starts playing B.
                If cf.Text = titleStation Then
                    frm.Text = CNConst.FORM_PARENT_TITLE & GetPlayingTune(cf)
                Else
                    If isOnclock Then ListenRadio(cf)
                End If
            End If
            cf.Timer1.Start()
        End If
    End Sub
    '
    Private Shared Sub DispPlayListCalendar(ByVal cf As CNChildForm, ByVal mp As Point)
        ' Point.Empty centres the dialog on this form; any other point is used as its location.
        Dim fsp As FormStartPosition = FormStartPosition.Manual
        If mp = Point.Empty Then fsp = FormStartPosition.CenterParent
        Dim clf As New CNPlayListCalendarForm()
        ' The calendar works in station-local dates, so TimeDiff hours are added to the list's
        ' Japan time and subtracted again from the chosen date. With TimeDiff -9, a list at 08:00
        ' Japan time falls on the previous local day at 23:00.
        clf.MonthCalendar1.SelectionStart = cf.Ope.PlayListDTimeJpn.AddHours(cf.Ope.Station.TimeDiff)
        clf.StartPosition = fsp
        clf.Location = mp

        clf.Owner = cf
        If clf.ShowDialog() = DialogResult.OK Then
            SetPlayList(cf, clf.MonthCalendar1.SelectionStart.AddHours(-cf.Ope.Station.TimeDiff), True)
        End If
    End Sub
    '
    Private Shared Sub UpdatePlayListCache(ByVal cf As CNChildForm, ByVal rowIdx As Integer, ByVal colIdx As Integer)
        ' CellContentClick fires before the checkbox edit is committed; EndEdit makes the cell
        ' Value show the new state.
        cf.DataGridView1.EndEdit()
        Dim no As Integer = CInt(cf.DataGridView1.Item("No", rowIdx).Value)
        Dim rsv As Boolean = False
        ' A 予約 or 録音 value CBool cannot convert counts as False.
        Try
            rsv = CBool(cf.DataGridView1.Item("予約", rowIdx).Value)
        Catch
        End Try
        Dim rec As Boolean = False
        Try
            rec = CBool(cf.DataGridView1.Item("録音", rowIdx).Value)
        Catch
        End Try
        ' The cache entry is keyed by the list's station-local date, the tune No and both flags
        ' together.
        Dim d As Date = cf.Ope.PlayListDTimeJpn.AddHours(cf.Ope.Station.TimeDiff).Date
        CNOpe.UpdatePlayListCache(cf.Ope, d, no, rsv, rec)
    End Sub
    '
    Private Shared Sub CdColClickOpe(ByVal cf As CNChildForm, ByVal rowIndex As Integer)
        ' A click on the header row has index -1 and is ignored.
        If rowIndex = -1 Then
            Return
        End If
        Dim url As String = TryCast(cf.DataGridView1.Rows(rowIndex).Cells("CD_URL").Value, String)
        ' TryCast yields Nothing for DBNull, and a station may hand "" for no link: both land here.
        If String.IsNullOrEmpty(url) Then
            cf.ShowMessageToStatusBar("URLが設定されていません")
        Else
            ' Double quotes are removed from the URL before it is wrapped in quotes, so the site
            ' reader program receives it as one argument.
            Process.Start(CNInit.Apl_SiteReader, """" & url.Replace("""", "") & """")
        End If
    End Sub
    '
    Private Shared Sub SetRecTsItmChangeDisp(ByVal cf As CNChildForm)
        ' Swaps the menu Text with its Tag and the button Image with its Tag, so two calls in a
        ' row restore the original state; RecRadio relies on this to undo a declined stop.
        Dim swp As String = cf.eTsMi_Rec_Start.Text
        cf.eTsMi_Rec_Start.Text = CStr(cf.eTsMi_Rec_Start.Tag)
        cf.eTsMi_Rec_Start.Tag = swp
        cf.eTspBtn_Rec_StartRec.ToolTipText = cf.eTsMi_Rec_Start.Text.Substring(0, cf.eTsMi_Rec_Start.Text.Length - 4)
        Dim swpI As Image = cf.eTspBtn_Rec_StartRec.Image
        cf.eTspBtn_Rec_StartRec.Image = CType(cf.eTspBtn_Rec_StartRec.Tag, Image)
        cf.eTspBtn_Rec_StartRec.Tag = swpI
        ' Lets the new label and image repaint at once.
        Application.DoEvents()
    End Sub
    '
    Private Shared Sub CloseOpe(ByVal cf As CNChildForm)
        ' minimalな番組表情報をローカルに保存する.
        CNOpe.SaveLocalCache(cf)
        ' 画面状態を保存する.
        SaveFormInfo(cf)
        ' The node's TreeView is Nothing once the node has left its tree; otherwise the node's
        ' font is reset to the tree's font in regular style.
        If cf.TNode.TreeView IsNot Nothing Then
            Dim f As New Font(cf.TNode.TreeView.Font, FontStyle.Regular)
            cf.TNode.NodeFont = f
        End If
    End Sub
    '
    Private Shared Sub SaveFormInfo(ByVal cf As CNChildForm)
        ' The current column widths are copied into the station's settings object before
        ' CNStationInit takes it and IniSetter writes the values.
        Dim saveInit As CNSaveStationInit = CNOpe.StationInstances(cf.Ope.Station)
        saveInit.Disp_NoWidth = cf.DataGridView1.Columns("No").Width
        saveInit.Disp_RsvWidth = cf.DataGridView1.Columns("予約").Width
        saveInit.Disp_RecWidth = cf.DataGridView1.Columns("録音").Width
        saveInit.Disp_DateJpnWidth = cf.DataGridView1.Columns("日本時間").Width
        saveInit.Disp_DateLclWidth = cf.DataGridView1.Columns("現地時間").Width
        saveInit.Disp_CompWidth = cf.DataGridView1.Columns("作曲").Width
        saveInit.Disp_TuneWidth = cf.DataGridView1.Columns("曲名").Width
        saveInit.Disp_PlayWidth = cf.DataGridView1.Columns("演奏").Width
        saveInit.Disp_CdWidth = cf.DataGridView1.Columns("CD").Width
        saveInit.Disp_CdUrlWidth = cf.DataGridView1.Columns("CD_URL").Width

        CNStationInit.Initialize(saveInit.InitFileName)
        CNStationInit.RestoreToProtectedFields(saveInit)
        IniSetter.WriteInitVals()
    End Sub
#End Region
#End Region

#Region " Methods for interface "
    Public Sub SetListView() Implements ICNChildForm.SetListView
        SetPlayListView(Me)
    End Sub
    '
    Public Sub DoFind() Implements ICNChildForm.DoFind
        CNUtil.DoFind(DataGridView1)
    End Sub

#End Region

#Region " 録音関連 "
    Private Sub StartPlaying(ByVal streamUrl As String, ByVal playingInfo As String)
        RaiseEvent StartPlayingEvent(streamUrl, playingInfo)
    End Sub
    '
    Private Sub ShowMessageToStatusBar(ByVal msg As String)
        ToolStripStatusLabel1.Text = msg
        Application.DoEvents()
    End Sub
    '
    Private Sub DispRecProgress(ByVal msg As String)
        ' Invoke runs the handler on the form's UI thread and waits for it to finish before
        ' returning.
        Me.Invoke(eDispRecProgress, New Object() {msg})
    End Sub
    '
    Private Sub DispRecTimeSpan(ByVal ticks As Long)
        ' The value is in milliseconds: 3,725,000 gives 01:02:05. Whole days are dropped because
        ' ts.Hours is 0 to 23, so 90,000,000 shows as 01:00:00.
        Dim ts As New TimeSpan(ticks * TimeSpan.TicksPerMillisecond)
        Dim tsStr As String = String.Format(" {0:00}:{1:00}:{2:00}", ts.Hours, ts.Minutes, ts.Seconds)
        Me.Invoke(eDispRecTimeSpan, New Object() {tsStr})
    End Sub
    '
    Private Sub DoRecDoneOpe(ByVal doneCd As Integer)
        ' 操作結果表示
        Dim recInfo() As Object = CNUtil.GetRecDoneInfo(doneCd)
        ' GetRecDoneInfo returns three items in order: the message, its back color, and whether
        ' the record labels should be swapped back.
        Dim msg As String = CStr(recInfo(0))
        Dim bkColor As Color = CType(recInfo(1), Color)
        Dim chg As Boolean = CBool(recInfo(2))
        ' The Try covers a done event that arrives after the form's handle is gone, where Invoke
        ' throws.
        Try
            Me.Invoke(eDispRecDoneMsg, New Object() {msg, bkColor, chg})
        Catch
        End Try
    End Sub

    Private Sub DoAvFileInfoOpe(ByVal avFi As AFMFileInfo)
        ' Labels the recorded file with the tune playing at this moment, in the copy format
        ' composer／title／, line break, performer, plus the station name, then hands it to the
        ' parent for the catalog.
        If avFi Is Nothing Then Exit Sub

        Dim composer As String = String.Empty
        Dim music As String = String.Empty
        Dim player As String = String.Empty
        Dim playingNo As Integer = CType(DataGridView1.Tag, CNPlayListInfo).PlayingNo
        If playingNo >= 0 Then
            Dim pRow As DataGridViewRow = GetPlayListRow(Me, playingNo)
            composer = TryCast(pRow.Cells("作曲").Value, String)
            music = TryCast(pRow.Cells("曲名").Value, String)
            player = TryCast(pRow.Cells("演奏").Value, String)
        End If

        avFi.Contents = composer & "／" & music & "／" & Environment.NewLine & player
        avFi.StationName = eOpe.Station.DispName
        RaiseEvent AddAvFiToRecCatalogDomEvent(avFi)
    End Sub
    '
    Private Sub DispRecProgress_(ByVal msg As String)
        ' Light blue marks a progress message and light green marks elapsed time, so the box's
        ' color shows which is displayed; the color is assigned only when it changes.
        If eTspTbx_Rec_Progress.BackColor <> Color.LightBlue Then
            eTspTbx_Rec_Progress.BackColor = Color.LightBlue
        End If
        eTspTbx_Rec_Progress.Text = msg
        Application.DoEvents()
    End Sub
    '
    Private Sub DispRecTimeSpan_(ByVal tsStr As String)
        If eTspTbx_Rec_Progress.BackColor <> Color.LightGreen Then
            eTspTbx_Rec_Progress.BackColor = Color.LightGreen
        End If
        eTspTbx_Rec_Progress.Text = tsStr
        Application.DoEvents()
    End Sub
    '
    Private Sub DispRecDoneMsg_(ByVal msg As String, ByVal bkColor As Color, ByVal recTsItmChangeDisp As Boolean)
        ' The message and its color come from GetRecDoneInfo; the flag puts the start label back
        ' once the recording has ended.
        eTspTbx_Rec_Progress.Text = msg
        eTspTbx_Rec_Progress.BackColor = bkColor
        If recTsItmChangeDisp Then
            SetRecTsItmChangeDisp(Me)
        End If
    End Sub
#End Region

End Class
End Namespace
