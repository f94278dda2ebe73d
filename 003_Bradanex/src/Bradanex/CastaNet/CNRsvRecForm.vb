' Manages a list of scheduled stream recordings, plus a saved list of station and stream URL pairs
' used to fill in new entries. Each grid row holds its CNRsvRec in the hidden RsvRec column. The
' grid's 開始・停止 cell stores that reservation's state as a button text, and StartRec moves the
' reservation and the cell between those states. Adding a row selects it, and selection copies the
' row back into the input fields. Recorded files reported by a reservation are passed on through
' AddAvFiToRecCatalogDomEvent. When the form really closes, CloseOpe writes the station list and
' column widths back to CNInit, in the same format that SetControls reads at construction.
Imports Bradanex.Com.Net

Namespace Bradanex.CastaNet

Public Class CNRsvRecForm

    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    ' ＊                       定数                       ＊
    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    Private Const BTN_START As String = "開始"
    ''' <summary>
    ''' These three texts are the possible values of the 開始・停止 cell: 停止 while waiting or recording,
    ''' 開始 once stopped before starting, and 終了 when finished. 開始 and 終了 are also the names of the
    ''' start-time and end-time columns, so the same constant indexes both.
    ''' </summary>
    Private Const BTN_STOP As String = "停止"
    Private Const BTN_END As String = "終了"

    ''' <summary>
    ''' Progress cell texts that StartRec writes. 待機中 is written when a reservation is armed, and
    ''' 終了時刻を過ぎています when CNRsvRec.StartRec refuses to start.
    ''' </summary>
    Private Const PROGRESS_WAIT_START As String = "待機中..."
    Private Const PROGRESS_OVER_END As String = "終了時刻を過ぎています"

    ''' <summary>
    ''' The date, hour and minute parts are written to separate fields. eBtn_Add_Click joins them as
    ''' "date hour:minute" and parses the result.
    ''' </summary>
    Private Const DATE_FORMAT As String = "yyyy/MM/dd"
    Private Const HOUR_FORMAT As String = "HH"
    Private Const MINUTE_FORMAT As String = "mm"

    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    ' ＊                          デリゲート                          ＊
    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    Public Delegate Sub AddAvFiToRecCatalogDomEventEventHandler(ByVal avFi As AFMFileInfo)

    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    ' ＊                         イベント定義                      ＊
    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    Public Event AddAvFiToRecCatalogDomEvent As AddAvFiToRecCatalogDomEventEventHandler

    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    ' ＊       Windows フォーム デザイナー用       ＊
    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    Public Sub New()
        InitializeComponent()
        ' Must run after InitializeComponent, because SetDataGridView looks up the designer's
        ' columns by index 0 to 9 and renames them.
        SetControls()
    End Sub

    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    ' ＊            ContextMenuStrip1            ＊
    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
#Region "ContextMenuStrip1"
    ''' <summary>
    ''' Cancelling here keeps the menu from opening on an empty grid. Otherwise the menu acts on the
    ''' first selected row, which DataGridView1_MouseDown selects on right-click.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If DataGridView1.Rows.Count <= 0 Then
            ' 行がない場合はイベントキャンセル
            e.Cancel = True
        Else
            ' "開始" / "停止" の設定
            Dim myRow As DataGridViewRow = DataGridView1.SelectedRows.Item(0)
            ' The menu item shows the row's current state text, e.g. 停止 becomes "停止(&S)", with S
            ' as its keyboard access key.
            Dim startStopBtnTxt As String = CStr(myRow.Cells.Item("開始・停止").Value)
            ' Keeps the row in Tag so that eTsMi_Start_Click acts on the row that was selected
            ' when the menu opened.
            Me.eTsMi_Start.Tag = myRow
            Me.eTsMi_Start.Text = startStopBtnTxt & "(&S)"

            ' "削除" の設定
            Dim rsvRec As CNRsvRec = _
                DirectCast(myRow.Cells.Item("RsvRec").Value, CNRsvRec)
            ' A row cannot be deleted while its reservation is recording, so DeleteRow only ever
            ' stops reservations that are waiting or already finished.
            Me.eTsMi_Delete.Enabled = Not rsvRec.OnRecording

        End If

    End Sub
    ''' <summary>
    ''' Runs the same state change as clicking the grid's 開始・停止 cell, on the row saved in Tag by
    ''' ContextMenuStrip1_Opening.
    ''' </summary>
    Private Sub eTsMi_Start_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles eTsMi_Start.Click
        ' 録音開始
        Dim item As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        StartRec(DirectCast(item.Tag, DataGridViewRow))
    End Sub
    Private Sub eTsMi_Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles eTsMi_Delete.Click
        ' 行の削除
        DeleteRow()
    End Sub
#End Region

    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    ' ＊       項目入力欄（放送局以外）の変更       ＊
    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
#Region "項目入力欄（放送局以外）の変更"
    ''' <summary>
    ''' Choosing a saved station copies its stream URL into the URL field and empties 内容, so a new
    ''' entry starts from that station's stream.
    ''' </summary>
    Private Sub eCmb_Station_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles eCmb_Station.SelectedIndexChanged

        ' Every combo item is a StationUrl, because the register button and SetStationComboBox are
        ' the only places that add items.
        Dim selected As Object = DirectCast(sender, ComboBox).SelectedItem
        ' Mono also clears the selection, and raises this, when Text is set to a name not in the list.
        If selected Is Nothing Then Exit Sub
        ' ストリームURL 欄
        Me.eTbx_StreamUrl.Text = DirectCast(selected, StationUrl).Url

        ' 内容 欄も初期化
        Me.eTbx_Contents.Text = String.Empty

    End Sub
#End Region

    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    ' ＊            放送局コントロール群            ＊
    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
#Region "放送局コントロール群"
    ''' <summary>
    ''' Adds the trimmed station and URL as a new combo item. Nothing happens, and no message is
    ''' shown, when either field is empty after trimming.
    ''' </summary>
    Private Sub eBtn_Station_Reg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles eBtn_Station_Reg.Click
        ' 放送局 と ストリームURL が入力されているか
        Dim station As String = Me.eCmb_Station.Text.Trim()
        Dim streamUrl As String = Me.eTbx_StreamUrl.Text.Trim()
        If Not (String.IsNullOrEmpty(station)) Then
            If String.IsNullOrEmpty(streamUrl) Then
                Exit Sub
            End If


            ' 登録しようとする放送局と、ストリームURLの組み合わせの重複をチェック
            Dim duplicated As Boolean = False
            Dim message As String = "登録しました。"
            Dim icon As MessageBoxIcon = MessageBoxIcon.Information
            ' Linear scan over the combo items. Both branches end in a message box, so the user is
            ' told either way.
            For Each item As Object In Me.eCmb_Station.Items
                Dim vStationUrl As StationUrl = DirectCast(item, StationUrl)
                ' Only an exact station and URL pair counts as a duplicate. The same station with
                ' a different URL is added as a separate item.
                If station = vStationUrl.Station AndAlso _
                    streamUrl = vStationUrl.Url Then
                    ' 重複の場合
                    duplicated = True
                    message = "すでに登録されています。"
                    icon = MessageBoxIcon.Exclamation
                    Exit For
                End If
            Next

            ' 登録
            If Not (duplicated) Then
                ' The new pair takes effect in the saved list only when CloseOpe writes the combo
                ' items to CNInit.Rec_StationUrls.
                eCmb_Station.Items.Add(New StationUrl(station, streamUrl))
            End If

            MessageBox.Show(message, "登録", _
                            MessageBoxButtons.OK, icon)

        End If

    End Sub
    ''' <summary>
    ''' Removes the saved pair that matches the trimmed station and URL fields exactly. Like
    ''' registration, it does nothing when either field is empty.
    ''' </summary>
    Private Sub eBtn_Station_Del_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles eBtn_Station_Del.Click
        ' 放送局 と ストリームURL が入力されているか
        Dim station As String = Me.eCmb_Station.Text.Trim()
        Dim streamUrl As String = Me.eTbx_StreamUrl.Text.Trim()
        If Not (String.IsNullOrEmpty(station)) Then
            If String.IsNullOrEmpty(streamUrl) Then
                Exit Sub
            End If

            ' 確認を促す
            Dim result As DialogResult = _
                MessageBox.Show("削除してよろしいですか？", "削除", _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' Confirmation comes before the lookup, so the 登録されていません message appears only after
            ' the user has agreed to delete.
            If result <> System.Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If

            ' 削除しようとする放送局と、ストリームURLの組み合わせの存在をチェック
            Dim message As String = "登録されていません。"
            Dim icon As MessageBoxIcon = MessageBoxIcon.Exclamation
            For Each item As Object In Me.eCmb_Station.Items
                Dim vStationUrl As StationUrl = DirectCast(item, StationUrl)
                If station = vStationUrl.Station AndAlso _
                    streamUrl = vStationUrl.Url Then
                    '  存在する場合
                    eCmb_Station.Items.Remove(vStationUrl)
                    ' クリア
                    Me.eCmb_Station.Text = String.Empty
                    Me.eTbx_StreamUrl.Text = String.Empty
                    message = "削除しました。"
                    icon = MessageBoxIcon.Information
                    ' Leaving the loop right after Remove stops the For Each from going on over
                    ' the collection it has just changed.
                    Exit For
                End If
            Next

            ' メッセージ
            MessageBox.Show(message, "削除", _
                            MessageBoxButtons.OK, icon)

        End If

    End Sub
#End Region

    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    ' ＊            録音開始日時コントロール群 ＊
    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
#Region "録音開始日時コントロール群"
    ''' <summary>
    ''' Opens the calendar at the cursor. If a day is picked, that day fills both the start and end
    ''' fields through SetDateControl.
    ''' </summary>
    Private Sub eBtn_Rec_Date_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles eBtn_Rec_Date.Click

        ' カレンダーフォームを表示
        Dim location As Point = Cursor.Position
        ' Using disposes the dialog form after ShowDialog returns, whether or not a day was
        ' chosen.
        Using calForm As New CNPlayListCalendarForm()
            calForm.MonthCalendar1.SelectionStart = DateTime.Now
            calForm.StartPosition = FormStartPosition.Manual
            calForm.Location = location
            calForm.Owner = Me
            If calForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' 日付が選択されていれば、 時刻が00:00になっている
                Dim dTime As DateTime = calForm.MonthCalendar1.SelectionStart
                Dim today As DateTime = DateTime.Now
                ' A picked day arrives at 00:00. For today, the time is replaced by the current
                ' time. For example, picking today at 14:30:45 fills start 14:30 and end 14:31.
                ' Any other day gives start 00:00 and end 00:01.
                If DateTime.Compare(dTime.Date, today.Date) = 0 Then
                    ' 選択された日付が今日
                    ' 時刻を今にする
                    dTime = today
                End If
                ' ComboBox にセット
                SetDateControl(dTime)
            End If
        End Using

    End Sub
#End Region

    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    ' ＊            追加 Button ＊
    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
#Region "追加 Button "
    ''' <summary>
    ''' Builds a reservation from the input fields, appends it to the grid and arms it at once.
    ''' Every failure ends in one error box from the Catch.
    ''' </summary>
    Private Sub eBtn_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eBtn_Rec_Add.Click
        ' ストリームURL 欄が空の場合は処理しない
        Dim streamUrl As String = Me.eTbx_StreamUrl.Text.Trim()
        If String.IsNullOrEmpty(streamUrl) Then
            Exit Sub
        End If
        ' MMS優先 is read here and stored both in the row's MMS優先 cell and in the CNRsvRec.
        Dim mmsPri As Boolean = Me.eChk_MmsPri.Checked

        Dim message As String = Nothing

        ' Checks throw a bare Exception after setting message. Parse errors leave message empty,
        ' so the Catch falls back to the generic date message. The new reservation number is the
        ' row count before the add, so the first row is numbered 0.
        Try

            ' RsvRecNo の新規採番
            Dim rsvRecNo As Integer = Me.DataGridView1.Rows.Count

            ' 録音開始日時 文字列作成
            Dim dTimeSt As String
            With Me
                dTimeSt = .eTbx_Rec_Start_D.Text & " " & .eCmb_Rec_Start_H.Text & ":" & .eCmb_Rec_Start_M.Text
            End With
            ' Convert.ToDateTime parses with the current culture, so empty or non-numeric hour or
            ' minute text ends in the Catch.
            Dim startDTime As DateTime = Convert.ToDateTime(dTimeSt)

            ' 録音終了日時　文字列作成
            Dim dTimeEnd As String
            With Me
                dTimeEnd = .eTbx_Rec_End_D.Text & " " & .eCmb_Rec_End_H.Text & ":" & .eCmb_Rec_End_M.Text
            End With
            Dim endDTime As DateTime = Convert.ToDateTime(dTimeEnd)

            ' 録音終了時刻が現在時刻の次の分より未来であるか
            Dim nowDTime As DateTime = DateTime.Now
            Dim nextMinute As DateTime = nowDTime.AddMinutes(1)
            ' nextMinute is one minute ahead with the seconds dropped. For example, at 10:15:40 it
            ' is 10:16:00.
            nextMinute = New DateTime(nextMinute.Year, nextMinute.Month, nextMinute.Day, nextMinute.Hour, nextMinute.Minute, 0)
            Dim ts As TimeSpan = endDTime - nextMinute
            ' With that example, an end of 10:16 gives zero ticks and is rejected, while 10:17
            ' passes. The end must lie beyond the next whole minute.
            If ts.Ticks <= 0 Then
                message = "終了時刻が不正です。"
                Throw New Exception()
            End If

            ' 開始時刻と終了時刻は等しくないか
            ts = endDTime - startDTime
            ' The end must be strictly later than the start, so equal times are rejected as well.
            If ts.Ticks <= 0 Then
                message = "終了時刻が不正です。"
                Throw New Exception()
            End If

            ' RsvRec の作成
            Dim rsvRec As New CNRsvRec(rsvRecNo, streamUrl, startDTime, endDTime, mmsPri)

            ' DataGridView1 に行を追加
            ' The cells are filled before the row is added: Mono's Rows.Add(values) raises RowsAdded
            ' (select → SelectionChanged, which refills the fields) while the row is still empty, and
            ' clearing the station combo there throws in eCmb_Station_SelectedIndexChanged.
            Dim newRow As DataGridViewRow = CType(Me.DataGridView1.RowTemplate.Clone(), DataGridViewRow)
            ' The values must follow the column order set in SetDataGridView, indices 0 to 9. The
            ' 開始・停止 cell starts as 停止 and 進捗 as 待機中, because the reservation is started below.
            newRow.CreateCells(Me.DataGridView1, rsvRecNo, BTN_STOP, _
                                          startDTime, endDTime, Me.eCmb_Station.Text, _
                                          Me.eTbx_Contents.Text, PROGRESS_WAIT_START, streamUrl, mmsPri, rsvRec)
            ' Rows.Add raises RowsAdded, which selects the row. SelectionChanged then copies the
            ' row's values back into the input fields.
            Dim index As Integer = Me.DataGridView1.Rows.Add(newRow)
            ' The reservation receives its grid row before its file event is forwarded and before
            ' StartRec, so both are in place once recording runs.
            rsvRec.Row = Me.DataGridView1.Rows.Item(index)

            ' 録音された av_fl を録音 CNCatalog Dom に追加する処理の委託
            AddHandler rsvRec.SentAvFileInfoEvent, AddressOf AddAvFiToRecCatalogDom

            ' 録音開始
            rsvRec.StartRec()

        Catch ex As Exception
            ' A VB string compared to Nothing is also equal when empty, so only a message set by
            ' one of the explicit checks survives.
            If message = Nothing Then
                message = "正しい日時を指定してください。"
            End If
            MessageBox.Show(message, "追加", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region

    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    ' ＊            録音予約リストコントロール群           ＊
    ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
#Region "録音予約リストコントロール群"
    ' 新しい行が追加された場合
    Private Sub DataGridView1_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded

        '追加された行を選択状態にする
        DirectCast(sender, DataGridView).Rows.Item(e.RowIndex).Selected = True
    End Sub
    ' 選択行の変更
    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        ' SelectionChanged also fires when the selection is cleared, for example after the last
        ' row is removed. In that case there is no row to copy.
        If DataGridView1.SelectedRows.Count <= 0 Then
            Exit Sub
        End If
        ' 選択された行の情報をコントロールに表示
        Dim myRow As DataGridViewRow = DirectCast(sender, DataGridView).SelectedRows.Item(0)

        ' 録音開始時間欄
        Dim rsvRecStartDTime As DateTime = CDate(myRow.Cells.Item(BTN_START).Value)
        ' The 開始 and 終了 columns hold DateTime values, which are split back into the three input
        ' fields using the form's formats.
        Me.eTbx_Rec_Start_D.Text = rsvRecStartDTime.ToString(DATE_FORMAT)
        Me.eCmb_Rec_Start_H.Text = rsvRecStartDTime.ToString(HOUR_FORMAT)
        Me.eCmb_Rec_Start_M.Text = rsvRecStartDTime.ToString(MINUTE_FORMAT)

        ' 録音終了時間欄
        Dim rsvRecEndDTime As DateTime = CDate(myRow.Cells.Item(BTN_END).Value)
        Me.eTbx_Rec_End_D.Text = rsvRecEndDTime.ToString(DATE_FORMAT)
        Me.eCmb_Rec_End_H.Text = rsvRecEndDTime.ToString(HOUR_FORMAT)
        Me.eCmb_Rec_End_M.Text = rsvRecEndDTime.ToString(MINUTE_FORMAT)

        ' 放送局コンボボックス
        Me.eCmb_Station.Text = CStr(myRow.Cells.Item("放送局").Value)
        ' 内容欄
        Me.eTbx_Contents.Text = CStr(myRow.Cells.Item("内容").Value)
        ' MMS優先
        Me.eChk_MmsPri.Checked = CBool(myRow.Cells.Item("MMS優先").Value)
    End Sub
    ''' <summary>
    ''' Only clicks on the 開始・停止 column change state. Clicks on any other cell only move the
    ''' selection.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        ' The column is found by its name, which is set in SetDataGridView rather than by the
        ' designer.
        If e.ColumnIndex = dgv.Columns.Item("開始・停止").Index Then
            ' "開始" / "停止" のとき
            StartRec(dgv.Rows.Item(e.RowIndex))
        End If

    End Sub
    ''' <summary>
    ''' Right-clicking a data cell selects its row before the context menu opens, so the menu's
    ''' actions apply to the row under the cursor.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)

        '押されたマウスボタンに適切なセルを選択する
        Dim hti As DataGridView.HitTestInfo = dgv.HitTest(e.X, e.Y)
        ' A hit test of type Cell excludes headers and empty grid space, where the row index would
        ' not be a data row.
        If e.Button = System.Windows.Forms.MouseButtons.Right AndAlso _
            hti.Type = DataGridViewHitTestType.Cell Then
            'クリックされたセルがタイトル行でなく、
            '右クリックされていれば、選択状態にする
            dgv.Rows.Item(hti.RowIndex).Selected = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' A close by the user is cancelled and the window hidden, so the form, its rows and running
    ''' reservations stay alive and reappear when shown again. An application exit or a system
    ''' shutdown is not held up.
    ''' </summary>
    Private Sub CNRsvRecForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' ユーザーが閉じようとしていれば、ウィンドウを隠す
        If e.CloseReason = CloseReason.UserClosing Then
            ' Cancelling keeps the form undisposed, so CNRsvRecForm_FormClosed and CloseOpe run
            ' only for closes that are not user closes.
            e.Cancel = True
            Me.Hide()
        End If
    End Sub
    ''' <summary>
    ''' Settings are saved only when the form really closes, not when the user hides it.
    ''' </summary>
    Private Sub CNRsvRecForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        CloseOpe()

    End Sub

    ''' <summary>
    ''' Fills the station list, sets the date fields to now and the end to one minute later, and
    ''' configures the grid columns. It also attaches the MMS優先 hint to both the label and the
    ''' checkbox.
    ''' </summary>
    Private Sub SetControls()
        ' 放送局
        SetStationComboBox()
        ' 録音開始時刻
        SetDateControl(DateTime.Now)
        ' DataGridView
        SetDataGridView()

        ' MMS優先　ToolTip
        ' eTtp_MmsPri
        eTtp_MmsPri.SetToolTip(eLbl_MmsPri, CNConst.TTP_HINT_MMSPRI)
        eTtp_MmsPri.SetToolTip(eChk_MmsPri, CNConst.TTP_HINT_MMSPRI)

    End Sub
    ''' <summary>
    ''' Reads CNInit.Rec_StationUrls as lines that alternate station and URL, the format CloseOpe
    ''' writes.
    ''' </summary>
    Private Sub SetStationComboBox()
        ' stationUrls を読み取り
        Try
            ' 行ごとにする
            Dim separator() As String = {Environment.NewLine}
            ' CloseOpe ends each value with a newline, so the split leaves a trailing empty
            ' element. For example, two pairs give five elements.
            Dim items() As String = CNInit.Rec_StationUrls.Split(separator, StringSplitOptions.None)

            ' With those five elements, i runs 0, 2 and 4. At 4, items(5) is out of range and the
            ' Catch ends the loop, after both complete pairs were added. An empty setting adds
            ' nothing.
            For i As Integer = 0 To items.Length - 1 Step 2
                ' 放送局名
                Dim station As String = items(i)
                ' ストリームURL
                Dim url As String = items(i + 1)
                Dim stationUrl As New StationUrl(station, url)
                eCmb_Station.Items.Add(stationUrl)
            Next
        Catch
            ' 読み取りの失敗は無視
        End Try

    End Sub
    ''' <summary>
    ''' The end is always set one minute after the given time. For example, 23:59 gives an end of
    ''' 00:00 with the end date moved to the next day.
    ''' </summary>
    Private Sub SetDateControl(ByVal dTime As DateTime)
        Dim startDTime As DateTime = dTime
        Dim endDTime As DateTime = dTime.AddMinutes(1)

        With Me
            .eTbx_Rec_Start_D.Text = startDTime.ToString(DATE_FORMAT)
            .eCmb_Rec_Start_H.Text = startDTime.ToString(HOUR_FORMAT)
            .eCmb_Rec_Start_M.Text = startDTime.ToString(MINUTE_FORMAT)
            .eTbx_Rec_End_D.Text = endDTime.ToString(DATE_FORMAT)
            .eCmb_Rec_End_H.Text = endDTime.ToString(HOUR_FORMAT)
            .eCmb_Rec_End_M.Text = endDTime.ToString(MINUTE_FORMAT)
        End With

    End Sub
    ''' <summary>
    ''' Names and styles the ten designer columns by position. Every later lookup by name depends on
    ''' this mapping.
    ''' </summary>
    Private Sub SetDataGridView()
        ' 列の設定
        Dim column_no As DataGridViewColumn = Me.DataGridView1.Columns.Item(0)
        Dim column_startStopBtn As DataGridViewColumn = Me.DataGridView1.Columns.Item(1)
        Dim column_startDTime As DataGridViewColumn = Me.DataGridView1.Columns.Item(2)
        Dim column_endDTime As DataGridViewColumn = Me.DataGridView1.Columns.Item(3)
        Dim column_station As DataGridViewColumn = Me.DataGridView1.Columns.Item(4)
        Dim column_contents As DataGridViewColumn = Me.DataGridView1.Columns.Item(5)
        Dim column_progress As DataGridViewColumn = Me.DataGridView1.Columns.Item(6)
        Dim column_streamUrl As DataGridViewColumn = Me.DataGridView1.Columns.Item(7)
        Dim column_mmsPri As DataGridViewColumn = Me.DataGridView1.Columns.Item(8)
        Dim column_rsvRec As DataGridViewColumn = Me.DataGridView1.Columns.Item(9)

        ' 列の名前
        column_no.Name = "No"
        column_startStopBtn.Name = "開始・停止"
        ' The start and end time columns take the names 開始 and 終了, the same strings as the state
        ' texts.
        column_startDTime.Name = BTN_START
        column_endDTime.Name = BTN_END
        column_station.Name = "放送局"
        column_contents.Name = "内容"

        column_progress.Name = "進捗"
        column_streamUrl.Name = "ストリームURL"
        column_mmsPri.Name = "MMS優先"
        column_rsvRec.Name = "RsvRec"

        column_no.HeaderText = column_no.Name
        ' The button column shows no header text, although its Name is still used for lookups.
        column_startStopBtn.HeaderText = String.Empty
        column_startDTime.HeaderText = column_startDTime.Name
        column_endDTime.HeaderText = column_endDTime.Name
        column_station.HeaderText = column_station.Name
        column_contents.HeaderText = column_contents.Name

        column_progress.HeaderText = column_progress.Name
        column_streamUrl.HeaderText = column_streamUrl.Name
        column_mmsPri.HeaderText = column_mmsPri.Name
        column_rsvRec.HeaderText = column_rsvRec.Name

        ' Widths come from CNInit and are written back by CloseOpe. The MMS優先 and RsvRec columns
        ' are not sized here.
        column_no.Width = CNInit.Disp_RsvRecListNoWidth
        column_startStopBtn.Width = CNInit.Disp_RsvRecListStartStopWidth
        column_startDTime.Width = CNInit.Disp_RsvRecListStartTimeWidth
        column_endDTime.Width = CNInit.Disp_RsvRecListEndTimeWidth
        column_station.Width = CNInit.Disp_RsvRecListStationWidth
        column_contents.Width = CNInit.Disp_RsvRecListContentsWidth
        column_progress.Width = CNInit.Disp_RsvRecListProgressWidth
        column_streamUrl.Width = CNInit.Disp_RsvRecListStreamUrlWidth

        column_no.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        column_startStopBtn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column_startDTime.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column_endDTime.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column_station.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        column_contents.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        column_progress.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        column_streamUrl.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        ' The start column shows date and time, while the end column shows time only.
        column_startDTime.DefaultCellStyle.Format = CNInit.Disp_RsvRecListDateFormat & " " & CNInit.Disp_RsvRecListTimeFormat
        column_endDTime.DefaultCellStyle.Format = CNInit.Disp_RsvRecListTimeFormat

    End Sub
    ''' <summary>
    ''' After confirmation, stops the selected row's reservation, removes the row and, if the grid
    ''' is then empty, clears every input field.
    ''' </summary>
    Private Sub DeleteRow()
        ' 確認を促す
        Dim result As DialogResult = _
            MessageBox.Show("このリストから削除してよろしいですか？", "削除", _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        ' Only the context menu calls this, and it has already checked that rows exist and
        ' disabled the item while recording.
        If result = System.Windows.Forms.DialogResult.Yes Then

            ' 選択された行を取得
            Dim myRow As DataGridViewRow = Me.DataGridView1.SelectedRows.Item(0)

            ' 録音を停止
            Dim rsvRec As CNRsvRec = DirectCast(myRow.Cells.Item("RsvRec").Value, CNRsvRec)
            ' The reservation is stopped before its row is removed from the grid.
            rsvRec.StopRec()

            ' リストから削除
            DataGridView1.Rows.Remove(myRow)

            ' 録音予約リストが空の場合、入力欄を空に
            If DataGridView1.Rows.Count <= 0 Then
                ' Clearing the fields here matches the empty grid, because SelectionChanged
                ' returns without touching the fields when nothing is selected.
                With Me
                    ' 放送局コンボボックス
                    .eCmb_Station.Text = String.Empty
                    ' ストリームURL 欄
                    .eTbx_StreamUrl.Text = String.Empty
                    ' 内容欄
                    .eTbx_Contents.Text = String.Empty
                    ' 録音開始日時欄
                    .eTbx_Rec_Start_D.Text = String.Empty
                    .eCmb_Rec_Start_H.Text = String.Empty
                    .eCmb_Rec_Start_M.Text = String.Empty
                    ' 録音終了日時欄
                    .eTbx_Rec_End_D.Text = String.Empty
                    .eCmb_Rec_End_H.Text = String.Empty
                    .eCmb_Rec_End_M.Text = String.Empty
                    ' MMS優先
                    .eChk_MmsPri.Checked = False
                End With
            End If
        End If
    End Sub
    ''' <summary>
    ''' Moves a reservation to its next state from its 開始・停止 cell. 停止 while recording asks, stops
    ''' and becomes 終了. 停止 while waiting stops, becomes 開始 and clears progress. 開始 restarts and
    ''' becomes 停止, or becomes 終了 if CNRsvRec.StartRec returns False.
    ''' </summary>
    Private Sub StartRec(ByVal row As DataGridViewRow)
        ' 開始 or 停止
        Dim startStopBtnTxt As String = Nothing

        ' 進捗
        Dim progress As String = Nothing

        Dim rsvRec As CNRsvRec = DirectCast(row.Cells.Item("RsvRec").Value, CNRsvRec)
        ' The cell text is the reservation's state, and the branches below depend only on it and
        ' on OnRecording.
        Dim op As String = CStr(row.Cells.Item("開始・停止").Value)
        If op = BTN_STOP Then
            ' Only a running recording asks for confirmation. If the user answers No, both texts
            ' stay Nothing and the row is left unchanged.
            If rsvRec.OnRecording Then
                ' 録音中の場合
                Dim result As DialogResult = _
                    MessageBox.Show("録音を停止してよろしいですか？", "録音停止", _
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If result = System.Windows.Forms.DialogResult.Yes Then
                    rsvRec.StopRec()
                    startStopBtnTxt = BTN_END
                End If
            Else
                ' 録音停止
                rsvRec.StopRec()
                ' A reservation stopped before it started can be armed again later from the 開始
                ' state.
                startStopBtnTxt = BTN_START
                progress = String.Empty
            End If
        ElseIf op = BTN_START Then
            ' 録音開始
            Dim started As Boolean = rsvRec.StartRec()
            ' When StartRec returns False, the 進捗 text says the end time has passed, and the row
            ' becomes 終了.
            If started Then
                startStopBtnTxt = BTN_STOP
                progress = PROGRESS_WAIT_START
            Else
                startStopBtnTxt = BTN_END
                progress = PROGRESS_OVER_END
            End If
        Else
            ' A 終了 row, or any other text, has no further state, so clicking it does nothing.
            Exit Sub
        End If

        ' "開始・停止" ボタン
        If startStopBtnTxt IsNot Nothing Then
            ' Each cell is written only when its branch produced a value. Stopping a running
            ' recording therefore keeps its last progress text.
            row.Cells.Item("開始・停止").Value = startStopBtnTxt
        End If
        ' "進捗"
        If progress IsNot Nothing Then
            row.Cells.Item("進捗").Value = progress
        End If

    End Sub


    ''' <summary>
    ''' Forwards each file that a reservation reports to the subscribers of
    ''' AddAvFiToRecCatalogDomEvent, unchanged.
    ''' </summary>
    Private Sub AddAvFiToRecCatalogDom(ByVal avFi As AFMFileInfo)
        ' av_fl を録音 CNCatalog Dom に追加する処理をCNMainに委託
        RaiseEvent AddAvFiToRecCatalogDomEvent(avFi)
    End Sub
    ''' <summary>
    ''' Writes the station list and column widths back to CNInit. It reverses SetStationComboBox and
    ''' SetDataGridView, which read them at construction.
    ''' </summary>
    Friend Sub CloseOpe()
        ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
        ' ＊                               "放送局"                                   ＊
        ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
        ' 全て取得
        Dim stationUrls As New Text.StringBuilder()
        ' Each pair is written as two lines, station then URL, each ending in a newline. This is
        ' the layout that SetStationComboBox reads in steps of two.
        For Each item As Object In Me.eCmb_Station.Items
            Dim vStationUrl As StationUrl = DirectCast(item, StationUrl)
            stationUrls.Append(vStationUrl.Station)
            stationUrls.Append(Environment.NewLine)
            stationUrls.Append(vStationUrl.Url)
            stationUrls.Append(Environment.NewLine)
        Next
        ' The whole setting is replaced, so pairs deleted in the combo are gone on the next start.
        CNInit.Rec_StationUrls = stationUrls.ToString()

        ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
        ' ＊                              "録音予約リスト"                          ＊
        ' ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
        CNInit.Disp_RsvRecListNoWidth = DataGridView1.Columns.Item("No").Width
        ' Widths are read by column name, so this relies on SetDataGridView having run. The MMS優先
        ' and RsvRec widths are not saved.
        CNInit.Disp_RsvRecListStartStopWidth = DataGridView1.Columns.Item("開始・停止").Width
        CNInit.Disp_RsvRecListStartTimeWidth = DataGridView1.Columns.Item(BTN_START).Width
        CNInit.Disp_RsvRecListEndTimeWidth = DataGridView1.Columns.Item(BTN_END).Width
        CNInit.Disp_RsvRecListStationWidth = DataGridView1.Columns.Item("放送局").Width
        CNInit.Disp_RsvRecListContentsWidth = DataGridView1.Columns.Item("内容").Width
        CNInit.Disp_RsvRecListProgressWidth = DataGridView1.Columns.Item("進捗").Width
        CNInit.Disp_RsvRecListStreamUrlWidth = DataGridView1.Columns.Item("ストリームURL").Width

    End Sub

End Class
End Namespace
