Namespace Bradanex.CastaNet
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CNRecListForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CNRecListForm))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.eTsMi_Play_ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.eTsMi_Wrap = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.eTsMi_NamedSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.eTsMi_Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataSet1 = New System.Data.DataSet()
        Me.DataTable1 = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.DataColumn3 = New System.Data.DataColumn()
        Me.DataColumn4 = New System.Data.DataColumn()
        Me.DataColumn5 = New System.Data.DataColumn()
        Me.DataColumn6 = New System.Data.DataColumn()
        Me.DataColumn7 = New System.Data.DataColumn()
        Me.DataColumn8 = New System.Data.DataColumn()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.eTspBtn_Play_Play = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.eTsMi_File = New System.Windows.Forms.ToolStripMenuItem()
        Me.eTsMi_File_Close = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.eTsMi_Play = New System.Windows.Forms.ToolStripMenuItem()
        Me.eTsMi_Play_Play = New System.Windows.Forms.ToolStripMenuItem()
        Me.eTsMi_Disp = New System.Windows.Forms.ToolStripMenuItem()
        Me.eTsMi_Disp_Wrap = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.eTspBtn_Disp_Wrap = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.eTsMi_Erase = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataColumn9 = New System.Data.DataColumn()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGray
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.AutoGenerateColumns = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9})
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGridView1.DataSource = Me.DataSet1
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 70)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(721, 299)
        Me.DataGridView1.TabIndex = 3
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Column3
        '
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        '
        'Column5
        '
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        '
        'Column6
        '
        Me.Column6.HeaderText = "Column6"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        '
        'Column7
        '
        Me.Column7.HeaderText = "Column7"
        Me.Column7.Name = "Column7"
        '
        'Column8
        '
        Me.Column8.HeaderText = "Column8"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.Visible = False
        '
        'Column9
        '
        Me.Column9.HeaderText = "Column9"
        Me.Column9.Name = "Column9"
        Me.Column9.Visible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.eTsMi_Play_, Me.ToolStripMenuItem2, Me.eTsMi_Wrap, Me.ToolStripMenuItem3, Me.eTsMi_NamedSave, Me.ToolStripMenuItem4, Me.eTsMi_Delete, Me.eTsMi_Erase})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(175, 132)
        '
        'eTsMi_Play_
        '
        Me.eTsMi_Play_.Name = "eTsMi_Play_"
        Me.eTsMi_Play_.Size = New System.Drawing.Size(174, 22)
        Me.eTsMi_Play_.Text = "再生(&P)"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(171, 6)
        '
        'eTsMi_Wrap
        '
        Me.eTsMi_Wrap.CheckOnClick = True
        Me.eTsMi_Wrap.Name = "eTsMi_Wrap"
        Me.eTsMi_Wrap.Size = New System.Drawing.Size(174, 22)
        Me.eTsMi_Wrap.Text = "折り返し表示(&W)"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(171, 6)
        '
        'eTsMi_NamedSave
        '
        Me.eTsMi_NamedSave.Name = "eTsMi_NamedSave"
        Me.eTsMi_NamedSave.Size = New System.Drawing.Size(174, 22)
        Me.eTsMi_NamedSave.Text = "名前を付けて保存(&A)"
        '
        'eTsMi_Delete
        '
        Me.eTsMi_Delete.Name = "eTsMi_Delete"
        Me.eTsMi_Delete.Size = New System.Drawing.Size(174, 22)
        Me.eTsMi_Delete.Text = "リストから削除(&D)"
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "NewDataSet"
        Me.DataSet1.Tables.AddRange(New System.Data.DataTable() {Me.DataTable1})
        '
        'DataTable1
        '
        Me.DataTable1.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7, Me.DataColumn8, Me.DataColumn9})
        Me.DataTable1.TableName = "Table1"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Column1"
        Me.DataColumn1.DataType = GetType(Date)
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "Column2"
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "Column3"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "Column4"
        Me.DataColumn4.DataType = GetType(System.TimeSpan)
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "Column5"
        Me.DataColumn5.DataType = GetType(Integer)
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "Column6"
        Me.DataColumn6.DataType = GetType(Long)
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "Column7"
        '
        'DataColumn8
        '
        Me.DataColumn8.ColumnName = "Column8"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.eTspBtn_Play_Play})
        Me.ToolStrip2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 47)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(721, 23)
        Me.ToolStrip2.TabIndex = 2
        Me.ToolStrip2.Text = "ToolStrip1"
        '
        'eTspBtn_Play_Play
        '
        Me.eTspBtn_Play_Play.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.eTspBtn_Play_Play.Image = My.Resources.Resources.CNPlay
        Me.eTspBtn_Play_Play.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.eTspBtn_Play_Play.Name = "eTspBtn_Play_Play"
        Me.eTspBtn_Play_Play.Size = New System.Drawing.Size(23, 20)
        Me.eTspBtn_Play_Play.Text = "ToolStripButton1"
        Me.eTspBtn_Play_Play.ToolTipText = "再生"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 369)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(721, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.eTsMi_File, Me.eTsMi_Play, Me.eTsMi_Disp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(721, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'eTsMi_File
        '
        Me.eTsMi_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.eTsMi_File_Close, Me.ToolStripMenuItem1})
        Me.eTsMi_File.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.eTsMi_File.Name = "eTsMi_File"
        Me.eTsMi_File.Size = New System.Drawing.Size(66, 20)
        Me.eTsMi_File.Text = "ファイル(&F)"
        '
        'eTsMi_File_Close
        '
        Me.eTsMi_File_Close.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.eTsMi_File_Close.MergeIndex = 0
        Me.eTsMi_File_Close.Name = "eTsMi_File_Close"
        Me.eTsMi_File_Close.Size = New System.Drawing.Size(116, 22)
        Me.eTsMi_File_Close.Text = "閉じる(&C)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.ToolStripMenuItem1.MergeIndex = 1
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(113, 6)
        '
        'eTsMi_Play
        '
        Me.eTsMi_Play.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.eTsMi_Play_Play})
        Me.eTsMi_Play.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.eTsMi_Play.Name = "eTsMi_Play"
        Me.eTsMi_Play.Size = New System.Drawing.Size(56, 20)
        Me.eTsMi_Play.Text = "再生(&P)"
        '
        'eTsMi_Play_Play
        '
        Me.eTsMi_Play_Play.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.eTsMi_Play_Play.MergeIndex = 0
        Me.eTsMi_Play_Play.Name = "eTsMi_Play_Play"
        Me.eTsMi_Play_Play.Size = New System.Drawing.Size(128, 22)
        Me.eTsMi_Play_Play.Text = "再生する(&P)"
        '
        'eTsMi_Disp
        '
        Me.eTsMi_Disp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.eTsMi_Disp_Wrap})
        Me.eTsMi_Disp.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.eTsMi_Disp.Name = "eTsMi_Disp"
        Me.eTsMi_Disp.Size = New System.Drawing.Size(57, 20)
        Me.eTsMi_Disp.Text = "表示(&V)"
        '
        'eTsMi_Disp_Wrap
        '
        Me.eTsMi_Disp_Wrap.CheckOnClick = True
        Me.eTsMi_Disp_Wrap.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.eTsMi_Disp_Wrap.MergeIndex = 0
        Me.eTsMi_Disp_Wrap.Name = "eTsMi_Disp_Wrap"
        Me.eTsMi_Disp_Wrap.Size = New System.Drawing.Size(152, 22)
        Me.eTsMi_Disp_Wrap.Text = "折り返し表示(&W)"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.eTspBtn_Disp_Wrap, Me.ToolStripSeparator2})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(721, 23)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'eTspBtn_Disp_Wrap
        '
        Me.eTspBtn_Disp_Wrap.CheckOnClick = True
        Me.eTspBtn_Disp_Wrap.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.eTspBtn_Disp_Wrap.Image = CType(resources.GetObject("eTspBtn_Disp_Wrap.Image"), System.Drawing.Image)
        Me.eTspBtn_Disp_Wrap.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.eTspBtn_Disp_Wrap.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.eTspBtn_Disp_Wrap.MergeIndex = 8
        Me.eTspBtn_Disp_Wrap.Name = "eTspBtn_Disp_Wrap"
        Me.eTspBtn_Disp_Wrap.Size = New System.Drawing.Size(23, 20)
        Me.eTspBtn_Disp_Wrap.Text = "ToolStripButton1"
        Me.eTspBtn_Disp_Wrap.ToolTipText = "折り返し表示"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.ToolStripSeparator2.MergeIndex = 9
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 23)
        '
        'eTsMi_Erase
        '
        Me.eTsMi_Erase.Name = "eTsMi_Erase"
        Me.eTsMi_Erase.Size = New System.Drawing.Size(174, 22)
        Me.eTsMi_Erase.Text = "完全に削除(&R)"
        '
        'DataColumn9
        '
        Me.DataColumn9.ColumnName = "Column9"
        Me.DataColumn9.DataType = GetType(Object)
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(171, 6)
        '
        'CNRecListForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(721, 391)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "CNRecListForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataSet1 As System.Data.DataSet
    Friend WithEvents DataTable1 As System.Data.DataTable
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents eTspBtn_Play_Play As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents eTsMi_Play As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents eTsMi_Play_Play As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents eTsMi_Disp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents eTspBtn_Disp_Wrap As System.Windows.Forms.ToolStripButton
    Friend WithEvents eTsMi_File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents eTsMi_File_Close As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents eTsMi_Disp_Wrap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents eTsMi_Play_ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents eTsMi_Wrap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents eTsMi_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents eTsMi_NamedSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents eTsMi_Erase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
End Class
End Namespace
