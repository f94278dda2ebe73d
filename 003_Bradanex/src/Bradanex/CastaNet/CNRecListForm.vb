' Lists recorded audio entries from an XML document in a data-bound grid and lets the user play,
' copy, unlist or permanently erase them. On load the form names its DataTable columns, binds the
' grid columns to them, applies display styles, and then fills one row for each available rec
' element. Each row keeps a reference to its source element, which links grid actions back to the
' document. Edits to the contents column stay only in the DataTable until the form has closed. At
' that point CloseOpe copies them into the XML and stores the column widths in CNInit. Playback is
' not done here: PlayFile raises StartPlayingEvent with a file path and a caption for a listener
' to handle.
Imports System
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Windows.Forms

Imports System.Xml

Imports Bradanex.Util
Imports Bradanex.Util.ComUtil

Namespace Bradanex.CastaNet
''' <summary>
''' MDI child form that exposes its strips and play button through ICNChildForm, although
''' SetThisForm hides both strips for this form.
''' </summary>
Public Class CNRecListForm
    Implements ICNChildForm

#Region "このフォームのプロパティ(Read Only)"
    ''' <summary>
    ''' Tree node received from the creator; within this form it is only handed back through TNode.
    ''' </summary>
    Private eTNode As TreeNode
    Public ReadOnly Property TNode() As System.Windows.Forms.TreeNode Implements ICNChildForm.TNode
        Get
            Return eTNode
        End Get
    End Property

    ''' <summary>
    ''' Fixed at False for this form.
    ''' </summary>
    Public ReadOnly Property IsPlayList() As Boolean Implements ICNChildForm.IsPlayList
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property MenuStrip_1() As System.Windows.Forms.MenuStrip Implements ICNChildForm.MenuStrip_1
        Get
            Return MenuStrip1
        End Get
    End Property

    Public ReadOnly Property ToolStrip_1() As System.Windows.Forms.ToolStrip Implements ICNChildForm.ToolStrip_1
        Get
            Return ToolStrip1
        End Get
    End Property

    ''' <summary>
    ''' PlayFile reads this property on every MDI child, resetting the other forms' buttons and
    ''' highlighting the button of the form that started playback.
    ''' </summary>
    Public ReadOnly Property StartPlayBtn() As System.Windows.Forms.ToolStripButton Implements ICNChildForm.StartPlayBtn
        Get
            Return eTspBtn_Play_Play
        End Get
    End Property

    ''' <summary>
    ''' XML document of recordings; grid rows hold references to its rec elements, so unlisting,
    ''' erasing and content edits made here change this same document.
    ''' </summary>
    Private eDom As XmlDocument

    ''' <summary>
    ''' Raised once from the Closed handler, before CloseOpe writes edits back to the document.
    ''' </summary>
    Public Event DecrementRecListFormNumEvent()

#End Region

    ''' <summary>
    ''' Only stores the document and node; rows are not built here but in the Load handler.
    ''' </summary>
    Public Sub New(ByVal dom As XmlDocument, ByVal tNode As TreeNode)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        eDom = dom
        eTNode = tNode
        eDtfi.FullDateTimePattern = CNConst.REC_FILE_TIMESTAMP_FORMAT
    End Sub

    ''' <summary>
    ''' Order matters: SetRecListBind must name the DataTable columns and bind the grid before
    ''' MakeAndDispRecList adds rows by column name, and the sort in MakeAndDispRecList relies on
    ''' grid column 0 already being bound to the recording time.
    ''' </summary>
    Private Sub CNRecListForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        SetThisForm()
        SetRecListBind()
        SetListView()
        MakeAndDispRecList()
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
    End Sub

    Private Sub eTsItm_Play_Play_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles eTsMi_Play_Play.Click, eTspBtn_Play_Play.Click
        PlayFile()
    End Sub

    ''' <summary>
    ''' Shared by the menu item and the tool button: whichever raised the click supplies the new
    ''' state, the other is set to match, and then the whole grid switches between auto-sized
    ''' wrapped rows and unwrapped rows.
    ''' </summary>
    Private Sub eTsItm_Disp_Wrap_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles eTsMi_Disp_Wrap.Click, _
        eTspBtn_Disp_Wrap.Click
        Dim oTsItem As System.Windows.Forms.ToolStripMenuItem = TryCast(sender, System.Windows.Forms.ToolStripMenuItem)
        ' If the sender is neither a menu item nor a tool button, opWrap stays False and wrapping
        ' is turned off.
        Dim opWrap As Boolean
        If (oTsItem IsNot Nothing) Then
            opWrap = oTsItem.Checked
            eTspBtn_Disp_Wrap.Checked = opWrap
        End If
        Dim oTsBtn As System.Windows.Forms.ToolStripButton = TryCast(sender, System.Windows.Forms.ToolStripButton)
        If (oTsBtn IsNot Nothing) Then
            opWrap = oTsBtn.Checked
            eTsMi_Disp_Wrap.Checked = opWrap
        End If
        Dim rowsMode As DataGridViewAutoSizeRowsMode
        Dim wrapMode As DataGridViewTriState
        ' With wrapping on, rows grow to fit all their cell text except headers; with it off,
        ' AutoSizeRowsMode None leaves row heights as they are.
        If opWrap Then
            rowsMode = DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
            wrapMode = DataGridViewTriState.True
        Else
            rowsMode = DataGridViewAutoSizeRowsMode.None
            wrapMode = DataGridViewTriState.False
        End If
        DataGridView1.AutoSizeRowsMode = rowsMode
        DataGridView1.DefaultCellStyle.WrapMode = wrapMode
    End Sub

    ''' <summary>
    ''' Shows the wrap check for the first selected row only, because eTsMi_Wrap acts on a single
    ''' row; with nothing selected, the check keeps its previous state.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuStrip1.Opened
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim row As DataGridViewRow = DataGridView1.SelectedRows(0)
        eTsMi_Wrap.Checked = (row.DefaultCellStyle.WrapMode = DataGridViewTriState.True)
    End Sub

    Private Sub eTsMi_Play__Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTsMi_Play_.Click
        PlayFile()
    End Sub

    ''' <summary>
    ''' Sets wrapping in one row's own style, which overrides the grid default for that row. It then
    ''' sets the row's height from its preferred height so the row grows or shrinks even when
    ''' grid-wide auto-sizing is off.
    ''' </summary>
    Private Sub eTsMi_Wrap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTsMi_Wrap.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim row As DataGridViewRow = DataGridView1.SelectedRows(0)
        Dim wrapMode As DataGridViewTriState
        If eTsMi_Wrap.Checked Then
            wrapMode = DataGridViewTriState.True
        Else
            wrapMode = DataGridViewTriState.False
        End If
        row.DefaultCellStyle.WrapMode = wrapMode
        row.Height = row.GetPreferredHeight(row.Index, DataGridViewAutoSizeRowMode.AllCellsExceptHeader, True)
    End Sub

    ''' <summary>
    ''' Copies the selected recording's audio file to a user-chosen path. The chosen folder is
    ''' remembered in CNInit before the copy, so it is kept even if the copy then fails.
    ''' </summary>
    Private Sub eTsMi_NamedSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTsMi_NamedSave.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim ofd As New SaveFileDialog()
        ofd.Title = "名前を付けて保存"
        ofd.InitialDirectory = CNInit.Rec_NamedSaveFolder
        ofd.Filter = "すべてのファイル(*.*)|*.*"
        Dim resault As DialogResult = ofd.ShowDialog()
        If (resault = DialogResult.OK) AndAlso _
            (ofd.FileName.Length > 0) Then
            'フォルダは（他の現在の選択時と同様に）記憶しておく。
            CNInit.Rec_NamedSaveFolder = System.IO.Path.GetDirectoryName(ofd.FileName)
            Dim row As DataGridViewRow = DataGridView1.SelectedRows(0)
            Dim cellV As String = CType(row.Cells("ファイル名").Value, String)
            ' The source path comes from the grid cell's file name joined to the audio folder, not
            ' from the XML element.
            Dim dataFileName As String = CNConst.AudioFileFolder & "\" & cellV
            Dim msg As String = "保存しました。"
            Dim icon As MessageBoxIcon = MessageBoxIcon.Information
            Try
                ' Overwrite is allowed, so choosing an existing file replaces it; any failure is
                ' logged and reported in the message box instead of propagating.
                File.Copy(dataFileName, ofd.FileName, True)
            Catch ex As Exception
                msg = "保存できませんでした。"
                icon = MessageBoxIcon.Error
                Call WriteLog(ex.ToString, LogLevel.C_Error)
            End Try

            MessageBox.Show(msg, "名前を付けて保存", MessageBoxButtons.OK, icon)
        End If
    End Sub

    Private Sub eTsMi_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTsMi_Delete.Click
        DeleteRow()
    End Sub

    Private Sub eTsMi_Erase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTsMi_Erase.Click
        EraseRow()
    End Sub

    Private Sub eTsMi_File_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTsMi_File_Close.Click
        Close()
    End Sub

    ''' <summary>
    ''' Enter is marked handled so the grid does not also move the selection down before playing.
    ''' Delete goes through DeleteRow's confirmation, which only unlists the entry.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            PlayFile()
        ElseIf e.KeyCode = Keys.Delete Then
            DeleteRow()
        End If
    End Sub

    ''' <summary>
    ''' Without this, the context menu would act on the row selected before the right click, because
    ''' each of its actions reads SelectedRows(0).
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        Dim dgv As DataGridView = CType(sender, DataGridView)
        Dim ht As DataGridView.HitTestInfo = dgv.HitTest(e.X, e.Y)
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso _
            ht.Type = DataGridViewHitTestType.Cell Then
            '右クリックされているセルのある行を選択する
            '（複数行選択されているときも1行選択にする）
            dgv.Rows(ht.RowIndex).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Double clicks on headers or empty space are ignored; only a hit on a cell plays the selected
    ''' row.
    ''' </summary>
    Private Sub DataGridView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDoubleClick
        Dim ht As DataGridView.HitTestInfo = DataGridView1.HitTest(e.X, e.Y)
        If ht.Type = DataGridViewHitTestType.Cell Then
            PlayFile()
        End If
    End Sub

    ' Closed, not FormClosed: Mono disposes an MDI child (its grid columns too) between the two.
    Private Sub CNRecListForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        RaiseEvent DecrementRecListFormNumEvent()
        CloseOpe()
    End Sub

#Region "ListViewの操作"

    ''' <summary>
    ''' Applies header, body, selection and alternate-row fonts and colours from CNInit's play list
    ''' settings; the alternate-row style overrides only the background.
    ''' </summary>
    Public Sub SetListView() Implements ICNChildForm.SetListView
        Dim oDgvcs As DataGridViewCellStyle = DataGridView1.ColumnHeadersDefaultCellStyle
        oDgvcs.Font = CNInit.Disp_PlayListHeaderFont
        oDgvcs.ForeColor = CNInit.Disp_PlayListHeaderColorF
        oDgvcs.BackColor = CNInit.Disp_PlayListHeaderColorB

        Dim oDgvcs2 As DataGridViewCellStyle = DataGridView1.DefaultCellStyle
        oDgvcs2.Font = CNInit.Disp_PlayListFont
        oDgvcs2.ForeColor = CNInit.Disp_PlayListColorF
        oDgvcs2.BackColor = CNInit.Disp_PlayListColorB
        oDgvcs2.SelectionForeColor = CNInit.Disp_PlayListSelColorF
        oDgvcs2.SelectionBackColor = CNInit.Disp_PlayListSelColorB

        Dim oDgvcs3 As DataGridViewCellStyle = DataGridView1.AlternatingRowsDefaultCellStyle
        oDgvcs3.BackColor = CNInit.Disp_PlayListAltColorB
    End Sub

    ''' <summary>
    ''' GetElementsByTagName searches all descendants, so rec elements at any depth are listed. An
    ''' exception while iterating stops the loop but keeps the rows already added, and the status
    ''' text then reports failure. Entries skipped by AddNewRow still count as success.
    ''' </summary>
    Public Sub MakeAndDispRecList()
        Dim msg As String = "しました"
        Try
            Dim domRoot As XmlElement = eDom.DocumentElement
            For Each recTag As XmlElement In domRoot.GetElementsByTagName("rec")
                AddNewRow(recTag)
            Next
        Catch ex As Exception
            msg = "できませんでした"
            Call WriteLog(ex.ToString, LogLevel.C_Error)
        End Try
        '録音時刻逆順でソート
        DataGridView1.Sort(DataGridView1.Columns(0), ListSortDirection.Descending)
        ' After the sort, selecting the first row makes the newest recording the target of Enter,
        ' Play and the context menu; an empty list selects nothing.
        If DataGridView1.Rows.Count > 0 Then
            DataGridView1.Rows(0).Selected = True
        End If
        ToolStripStatusLabel1.Text = "録音リストを取得・作成" & msg
    End Sub

    ''' <summary>
    ''' Converts one rec element into a DataTable row. Every child field must exist and parse;
    ''' otherwise the exception is swallowed and the element is left out of the list. Elements whose
    ''' available text converts to False are also left out.
    ''' </summary>
    Public Sub AddNewRow(ByVal recTag As XmlElement)
        Try
            Dim available As Boolean = Convert.ToBoolean(recTag.GetElementsByTagName("available")(0).InnerText)
            If available = False Then Exit Sub
            Dim value As DataRow = DataTable1.NewRow

            '録音日時
            value("録音日時") = Convert.ToDateTime(recTag.GetElementsByTagName("datetime")(0).InnerText)
            '放送局
            value("放送局") = Convert.ToString(recTag.GetElementsByTagName("station")(0).InnerText)
            '形式
            value("形式") = Convert.ToString(recTag.GetElementsByTagName("rectype")(0).InnerText)
            '録音時間
            Dim playtime As Int64 = Convert.ToInt64(recTag.GetElementsByTagName("playtime")(0).InnerText)
            ' playtime is read as TimeSpan ticks of 100 nanoseconds. Only hours, minutes and
            ' seconds are kept, so days and fractions are dropped. For example, 36000000000 ticks
            ' shows as 01:00:00, but 900000000000 ticks (25 hours) also shows as 01:00:00.
            Dim objTimSpn As TimeSpan = New TimeSpan(playtime)
            value("録音時間") = New TimeSpan(objTimSpn.Hours, objTimSpn.Minutes, objTimSpn.Seconds)

            'ビットレート
            value("ビットレート") = Convert.ToInt32(recTag.GetElementsByTagName("bitrate")(0).InnerText)
            'サイズ
            Dim filesize As Int64 = Convert.ToInt64(recTag.GetElementsByTagName("filesize")(0).InnerText)
            ' filesize / 1024 is a Double division, and Convert.ToInt64 rounds to the nearest
            ' value with ties to even. For example, 1536 bytes gives 1.5 and becomes 2 KB, and
            ' 2560 bytes gives 2.5 and also becomes 2 KB.
            value("サイズ") = Convert.ToInt64(filesize / 1024)
            '内容 
            value("内容 (編集できます)") = Convert.ToString(recTag.GetElementsByTagName("contents")(0).InnerText)
            'ファイル名
            value("ファイル名") = Convert.ToString(recTag.GetElementsByTagName("filename")(0).InnerText)
            ' Storing the element itself in the row lets DeleteRow, EraseRow and CloseOpe get back
            ' from a grid row to its XML node.
            value("<rec>タグ") = recTag
            DataTable1.Rows.Add(value)
        Catch ex As Exception
            '例外は個々の行ごとにスルー
            Exit Sub
        End Try
    End Sub

    Public Sub DoFind() Implements ICNChildForm.DoFind
        CNUtil.DoFind(DataGridView1)
    End Sub

#End Region

#Region "このフォームの準備"

    Private Sub SetThisForm()
        Text = "録音リスト"
        MenuStrip1.Visible = False
        ToolStrip1.Visible = False
    End Sub
    ''' <summary>
    ''' The DataColumn names set here serve three purposes: AddNewRow and CloseOpe index DataRows by
    ''' them, the grid columns bind to them, and they become the grid column names and headers.
    ''' PlayFile, DeleteRow and CloseOpe use those names to find cells and widths, so their string
    ''' literals must match these names.
    ''' </summary>
    Private Sub SetRecListBind()
        DataColumn1.ColumnName = "録音日時"
        DataColumn2.ColumnName = "放送局"
        DataColumn3.ColumnName = "形式"
        DataColumn4.ColumnName = "録音時間"
        DataColumn5.ColumnName = "ビットレート"
        DataColumn6.ColumnName = "サイズ"
        DataColumn7.ColumnName = "内容 (編集できます)"
        DataColumn8.ColumnName = "ファイル名"
        DataColumn9.ColumnName = "<rec>タグ"
        ' Grid columns are taken by position, so designer column 0 must be the one for the
        ' recording time, which MakeAndDispRecList sorts on.
        Dim dgCol1 As DataGridViewColumn = DataGridView1.Columns(0)
        Dim dgCol2 As DataGridViewColumn = DataGridView1.Columns(1)
        Dim dgCol3 As DataGridViewColumn = DataGridView1.Columns(2)
        Dim dgCol4 As DataGridViewColumn = DataGridView1.Columns(3)
        Dim dgCol5 As DataGridViewColumn = DataGridView1.Columns(4)
        Dim dgCol6 As DataGridViewColumn = DataGridView1.Columns(5)
        Dim dgCol7 As DataGridViewColumn = DataGridView1.Columns(6)
        Dim dgCol8 As DataGridViewColumn = DataGridView1.Columns(7)
        Dim dgCol9 As DataGridViewColumn = DataGridView1.Columns(8)
        dgCol1.DataPropertyName = DataColumn1.ColumnName
        dgCol2.DataPropertyName = DataColumn2.ColumnName
        dgCol3.DataPropertyName = DataColumn3.ColumnName
        dgCol4.DataPropertyName = DataColumn4.ColumnName
        dgCol5.DataPropertyName = DataColumn5.ColumnName
        dgCol6.DataPropertyName = DataColumn6.ColumnName
        dgCol7.DataPropertyName = DataColumn7.ColumnName
        dgCol8.DataPropertyName = DataColumn8.ColumnName
        dgCol9.DataPropertyName = DataColumn9.ColumnName
        ' Bound last: Mono reads no cell values through DataPropertyNames set after DataMember.
        DataGridView1.DataMember = DataTable1.TableName
        ' Names are copied from the bound property names after binding, which lets cells and
        ' widths elsewhere be looked up by the same name as the DataTable column.
        dgCol1.Name = dgCol1.DataPropertyName
        dgCol2.Name = dgCol2.DataPropertyName
        dgCol3.Name = dgCol3.DataPropertyName
        dgCol4.Name = dgCol4.DataPropertyName
        dgCol5.Name = dgCol5.DataPropertyName
        dgCol6.Name = dgCol6.DataPropertyName
        dgCol7.Name = dgCol7.DataPropertyName
        dgCol8.Name = dgCol8.DataPropertyName
        dgCol9.Name = dgCol9.DataPropertyName
        dgCol1.HeaderText = dgCol1.Name
        dgCol2.HeaderText = dgCol2.Name
        dgCol3.HeaderText = dgCol3.Name
        dgCol4.HeaderText = dgCol4.Name
        dgCol5.HeaderText = dgCol5.Name
        dgCol6.HeaderText = dgCol6.Name
        dgCol7.HeaderText = dgCol7.Name
        dgCol8.HeaderText = dgCol8.Name
        dgCol9.HeaderText = dgCol9.Name
        ' Only eight widths come from CNInit; the ninth column, which holds the rec element, keeps
        ' its designer width and is not saved by CloseOpe.
        dgCol1.Width = CNInit.Disp_RecListDateTimeWidth
        dgCol2.Width = CNInit.Disp_RecListStationWidth
        dgCol3.Width = CNInit.Disp_RecListRecTypeWidth
        dgCol4.Width = CNInit.Disp_RecListPlayTimeWidth
        dgCol5.Width = CNInit.Disp_RecListBitRateWidth
        dgCol6.Width = CNInit.Disp_RecListFileSizeWidth
        dgCol7.Width = CNInit.Disp_RecListContentsWidth
        dgCol8.Width = CNInit.Disp_RecListFileNameWidth
        dgCol1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgCol2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        dgCol3.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgCol4.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgCol5.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgCol6.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgCol7.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        dgCol8.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        dgCol1.DefaultCellStyle.Format = CNInit.Disp_RecListDateFormat
        ' Grouped digits with a unit suffix, so 2048 reads as 2,048 KB; a zero renders as the unit
        ' alone because # placeholders print nothing for zero.
        dgCol5.DefaultCellStyle.Format = "#,# Kbps"
        dgCol6.DefaultCellStyle.Format = "#,# KB"
    End Sub

    Private eDtfi As New DateTimeFormatInfo

#End Region

    ''' <summary>
    ''' Plays the first selected row; with no selection, nothing happens and no button colour
    ''' changes.
    ''' </summary>
    Private Sub PlayFile()
        '再生
        If DataGridView1.SelectedRows.Count > 0 Then
            Dim row As DataGridViewRow = DataGridView1.SelectedRows(0)
            Dim cellV_station As String = CType(row.Cells("放送局").Value, String)
            Dim cellV_contents As String = CType(row.Cells("内容 (編集できます)").Value, String)
            Dim cellV_file As String = CType(row.Cells("ファイル名").Value, String)

            ' Each MDI child is cast to ICNChildForm, so this form needs MdiParent set and every
            ' sibling must implement that interface.
            Dim chAry As Form() = MdiParent.MdiChildren
            Dim iCh As Integer
            Dim cnCh As ICNChildForm
            For iCh = 0 To chAry.Length - 1
                cnCh = CType(chAry(iCh), ICNChildForm)
                cnCh.StartPlayBtn.BackColor = SystemColors.Control
            Next
            StartPlayBtn.BackColor = CNConst.ListenBtnBackColor

            ' The path is sent as one string prefixed with a single space, and the caption joins
            ' station and contents with a full-width slash.
            RaiseEvent StartPlayingEvent(" " & CNConst.AudioFileFolder & "\" & cellV_file, _
                                         cellV_station & "／" & cellV_contents)
        End If
    End Sub

    ''' <summary>
    ''' Unlisting: after confirmation, the XML entry is kept but marked unavailable, so AddNewRow
    ''' skips it the next time a list is built from this document.
    ''' </summary>
    Private Sub DeleteRow()
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        'このレコードを削除
        Dim resault As DialogResult = MessageBox.Show("このリストから削除してよろしいですか？" & _
                                                      Environment.NewLine & _
                                                      Environment.NewLine & _
                                                      "(ファイルは削除されません)", _
                                                      "リストから削除", _
                                                      MessageBoxButtons.YesNo, _
                                                      MessageBoxIcon.Question)
        If resault <> DialogResult.Yes Then Exit Sub
        Dim row As DataGridViewRow = DataGridView1.SelectedRows(0)
        Dim recTag As XmlElement = CType(row.Cells("<rec>タグ").Value, XmlElement)
        Dim avlTag As XmlElement = CType(recTag.GetElementsByTagName("available")(0), XmlElement)
        ' Only the flag changes, and the file stays. Deleting the row's bound item also drops its
        ' DataRow, so CloseOpe no longer writes its notes (Mono's Rows.Remove on a bound grid hides
        ' another row and keeps this one).
        avlTag.InnerText = "False"
        CType(row.DataBoundItem, DataRowView).Delete()
    End Sub

    ''' <summary>
    ''' Removes the audio file permanently, then the rec element and its row. A file that is already
    ''' missing is not an error, but any other deletion failure returns before the XML or the row is
    ''' touched.
    ''' </summary>
    Private Sub EraseRow()
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        'このレコードを削除
        Dim resault As DialogResult = MessageBox.Show("完全に削除してよろしいですか？" & _
                                                      Environment.NewLine & _
                                                      Environment.NewLine & _
                                                      "(ファイルも削除されます ごみ箱にも残りません)", _
                                                      "完全に削除", _
                                                      MessageBoxButtons.YesNo, _
                                                      MessageBoxIcon.Question)
        If resault <> DialogResult.Yes Then Exit Sub
        Dim row As DataGridViewRow = DataGridView1.SelectedRows(0)
        Dim recTag As XmlElement = CType(row.Cells("<rec>タグ").Value, XmlElement)
        Dim filenameNode As XmlElement = CType(recTag.GetElementsByTagName("filename")(0), XmlElement)
        Dim filenameS As String = filenameNode.InnerText.Trim
        ' An empty file name skips the disk step and only removes the entry from the document and
        ' the grid.
        If filenameS.Length > 0 Then
            Try
                My.Computer.FileSystem.DeleteFile(CNConst.AudioFileFolder & "\" & filenameS)
            Catch ex As FileNotFoundException
            Catch ex As Exception
                MessageBox.Show("削除できませんでした。" & _
                                Environment.NewLine & _
                                Environment.NewLine & _
                                ex.Message, _
                                "エラー", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                Exit Sub
            End Try
        End If
        Dim domRoot As XmlElement = eDom.DocumentElement
        ' RemoveChild succeeds only when the rec element is a direct child of the root element.
        domRoot.RemoveChild(recTag)
        CType(row.DataBoundItem, DataRowView).Delete()
    End Sub

    ''' <summary>
    ''' Runs after the form has closed. It writes the edited contents of each remaining row into its
    ''' rec element, so rows removed by DeleteRow or EraseRow are not written. It then saves the
    ''' eight displayed column widths to CNInit for the next form.
    ''' </summary>
    Private Sub CloseOpe()
        '録音ファイル名は変更不可なので編集中の録音内容が在ればコピー
        Dim rw As DataRow
        Dim recTag As XmlElement
        Dim cntNode As XmlElement
        For Each rw In DataTable1.Rows
            recTag = CType(rw("<rec>タグ"), XmlElement)
            cntNode = CType(recTag.GetElementsByTagName("contents")(0), XmlElement)
            ' A DBNull contents cell converts to an empty string, which clears the element's text.
            cntNode.InnerText = Convert.ToString(rw("内容 (編集できます)"))
        Next
        CNInit.Disp_RecListDateTimeWidth = DataGridView1.Columns("録音日時").Width
        CNInit.Disp_RecListStationWidth = DataGridView1.Columns("放送局").Width
        CNInit.Disp_RecListRecTypeWidth = DataGridView1.Columns("形式").Width
        CNInit.Disp_RecListPlayTimeWidth = DataGridView1.Columns("録音時間").Width
        CNInit.Disp_RecListBitRateWidth = DataGridView1.Columns("ビットレート").Width
        CNInit.Disp_RecListFileSizeWidth = DataGridView1.Columns("サイズ").Width
        CNInit.Disp_RecListContentsWidth = DataGridView1.Columns("内容 (編集できます)").Width
        CNInit.Disp_RecListFileNameWidth = DataGridView1.Columns("ファイル名").Width
    End Sub

    ''' <summary>
    ''' Carries the path built in PlayFile and the station and contents caption; the form has no
    ''' playback of its own.
    ''' </summary>
    Public Event StartPlayingEvent(ByVal filePath As String, ByVal playingInfo As String)

End Class
End Namespace
