' A settings form that fills DataTable1 with seven fixed program rows and styles DataGridView1
' with fonts and colors read from CNInit. The header, normal rows, alternating rows, the fourth
' row (shown as on air) and two of that row's cells each get their own style. Two list boxes
' choose which style the font and color buttons edit, and each index maps to the same style both
' when the dialog is seeded and when its result is written back. The constructor fills the data
' and selects the first list items, and Load applies the styles afterwards.
Namespace Bradanex.CastaNet
Public Class CNSetAppForm

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        SetPlayList()
        ' Index 0 is selected so SelectFont and SelectColor always match a case; with -1, the
        ' dialog would open unseeded and OK would change nothing.
        SetControls()

    End Sub

    Private Sub CNSetAppForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Rows(3) is indexed directly, so the grid must already hold at least four rows here or an
        ' ArgumentOutOfRangeException is thrown.
        SetPlayListView()

    End Sub

    ''' <summary>
    ''' 番組表フォント選択クリックイベントハンドラ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub eBtn_PlayList_Font_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eBtn_PlayList_Font.Click

        ' The selected item in eLsb_PlayList_Font decides which style the chosen font goes to.
        SelectFont()

    End Sub

    ''' <summary>
    ''' 番組表色選択クリックイベントハンドラ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub eBtn_PlayList_Color_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eBtn_PlayList_Color.Click

        ' The selected item in eLsb_PlayList_Color decides which color the dialog edits.
        SelectColor()

    End Sub


    ''' <summary>
    ''' 番組を設定する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetPlayList()
        ' Each row is two flag columns, two times, a composer and a title; only row index 3 has
        ' both flags True, the row SetPlayListView styles as on air.
        Dim arr(,) As String = { _
            {"False", "False", "08:18 08/17", "19:18 08/16", "Mozart", "Ser enade (Wind) in E Flat, K. 375"}, _
            {"False", "False", "08:48 08/17", "19:48 08/16", "Arensky", "Piano Trio No. 1 in D minor, Op. 32"}, _
            {"False", "False", "09:22 08/17", "20:22 08/16", "Chopin", "Piano Concerto No. 2 in F minor, Op. 21"}, _
            {"True", "True", "09:56 08/17", "20:56 08/16", "Haydn", "Symphony No. 088 in G"}, _
            {"False", "False", "10:21 08/17", "21:21 08/16", "Dvorak", "Violin Concerto in A minor"}, _
            {"False", "False", "11:00 08/17", "22:00 08/16", "V Williams", "Fantasia on ""Greensleeves"""}, _
            {"False", "False", "11:06 08/17", "22:06 08/17", "Chopin", "Four Nocturnes, Op. 48 & 55"}}

        ' GetLength(0) gives 7 rows and GetLength(1) gives 6 columns; items are set by position,
        ' so DataTable1's column order must match.
        For row As Integer = 0 To arr.GetLength(0) - 1
            Dim rowwork As DataRow = DataTable1.NewRow

            For col As Integer = 0 To arr.GetLength(1) - 1
                ' CBool turns "True"/"False" into Boolean for the two flag columns; any other text
                ' there would throw InvalidCastException.
                If col = 0 OrElse col = 1 Then
                    rowwork.Item(col) = CBool(arr(row, col))
                Else
                    rowwork.Item(col) = arr(row, col)
                End If
            Next

            ' NewRow only creates a detached row with the table's schema; Add attaches it.
            DataTable1.Rows.Add(rowwork)
        Next

    End Sub

    ''' <summary>
    ''' コントロールの状態を設定する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetControls()
        eLsb_PlayList_Font.SelectedIndex = 0
        eLsb_PlayList_Color.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' PlayListの書式を設定する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetPlayListView()
        '--Headerの書式設定
        With DataGridView1.ColumnHeadersDefaultCellStyle
            .Font = CNInit.Disp_PlayListHeaderFont                          'フォント
            .ForeColor = CNInit.Disp_PlayListHeaderColorF                   'テキスト色
            .BackColor = CNInit.Disp_PlayListHeaderColorB                   '背景色
        End With

        '--Rowの書式設定
        With DataGridView1.DefaultCellStyle
            .Font = CNInit.Disp_PlayListFont                                'フォント
            .ForeColor = CNInit.Disp_PlayListColorF                         'テキスト色
            .BackColor = CNInit.Disp_PlayListColorB                         '背景色
            .SelectionForeColor = CNInit.Disp_PlayListSelColorF             '選択行テキスト色
            .SelectionBackColor = CNInit.Disp_PlayListSelColorB             '選択行背景色
        End With

        '--一行おき行の書式設定
        With DataGridView1.AlternatingRowsDefaultCellStyle
            .BackColor = CNInit.Disp_PlayListAltColorB                      '背景色
        End With

        '--放送中行の書式設定
        With DataGridView1.Rows(3).DefaultCellStyle
            ' Row 3 is an odd index, so it would otherwise take the alternating back color; its
            ' own row style takes precedence over it.
            .Font = CNInit.Disp_PlayListPlyFont                             'フォント
            .ForeColor = CNInit.Disp_PlayListPlyColorF                      'テキスト色
            .BackColor = CNInit.Disp_PlayListPlyColorB                      '背景色
        End With

        '--予約済行の書式設定
        DataGridView1.Rows(3).Cells(0).Style.BackColor = CNInit.Disp_PlayListRsvColorB
        ' Cell styles override the row style, so only the two flag cells get these colors.
        DataGridView1.Rows(3).Cells(1).Style.BackColor = CNInit.Disp_PlayListRecColorB

    End Sub


    Private Sub SelectFont()
        Dim cdlg As New FontDialog

        ' ScriptsOnly hides symbol fonts from the list.
        cdlg.ScriptsOnly = True

        'デフォルトでは表示をアプリの設定にする
        Select Case eLsb_PlayList_Font.SelectedIndex
            ' Index 0 is the header, 1 normal rows, 2 the on-air row; the same mapping is repeated
            ' after the dialog, so a new list item needs both Select Case blocks updated.
            Case 0
                cdlg.Font = DataGridView1.ColumnHeadersDefaultCellStyle.Font
            Case 1
                cdlg.Font = DataGridView1.DefaultCellStyle.Font
            Case 2
                cdlg.Font = DataGridView1.Rows(3).DefaultCellStyle.Font
        End Select

        '[OK]ボタンがクリックされたとき、選択されたフォントに変更する
        If cdlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Cancel skips this block and leaves every style unchanged.
            Select Case eLsb_PlayList_Font.SelectedIndex
                Case 0
                    DataGridView1.ColumnHeadersDefaultCellStyle.Font = cdlg.Font
                Case 1
                    DataGridView1.DefaultCellStyle.Font = cdlg.Font
                Case 2
                    DataGridView1.Rows(3).DefaultCellStyle.Font = cdlg.Font
            End Select
        End If

    End Sub

    Private Sub SelectColor()
        Dim cdlg As New ColorDialog

        cdlg.AnyColor = True
        ' FullOpen shows the custom color section at once, so any color can be picked.
        cdlg.FullOpen = True

        'デフォルトでは表示をアプリの設定にする
        Select Case eLsb_PlayList_Color.SelectedIndex
            ' Eleven slots in order: header fore/back, row fore/back, alternating back, selection
            ' fore/back, on-air fore/back, then the two on-air flag cells; for example, index 9
            ' seeds from Rows(3).Cells(0).
            Case 0
                cdlg.Color = DataGridView1.ColumnHeadersDefaultCellStyle.ForeColor
            Case 1
                cdlg.Color = DataGridView1.ColumnHeadersDefaultCellStyle.BackColor
            Case 2
                cdlg.Color = DataGridView1.DefaultCellStyle.ForeColor
            Case 3
                cdlg.Color = DataGridView1.DefaultCellStyle.BackColor
            Case 4
                cdlg.Color = DataGridView1.AlternatingRowsDefaultCellStyle.BackColor
            Case 5
                cdlg.Color = DataGridView1.DefaultCellStyle.SelectionForeColor
            Case 6
                cdlg.Color = DataGridView1.DefaultCellStyle.SelectionBackColor
            Case 7
                cdlg.Color = DataGridView1.Rows(3).DefaultCellStyle.ForeColor
            Case 8
                cdlg.Color = DataGridView1.Rows(3).DefaultCellStyle.BackColor
            Case 9
                cdlg.Color = DataGridView1.Rows(3).Cells(0).Style.BackColor
            Case 10
                cdlg.Color = DataGridView1.Rows(3).Cells(1).Style.BackColor
        End Select

        '[OK]ボタンがクリックされたとき、選択された色に変更する
        If cdlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The write-back uses the same index mapping, so the color lands in the slot the
            ' dialog was seeded from.
            Select Case eLsb_PlayList_Color.SelectedIndex
                Case 0
                    DataGridView1.ColumnHeadersDefaultCellStyle.ForeColor = cdlg.Color
                Case 1
                    DataGridView1.ColumnHeadersDefaultCellStyle.BackColor = cdlg.Color
                Case 2
                    DataGridView1.DefaultCellStyle.ForeColor = cdlg.Color
                Case 3
                    DataGridView1.DefaultCellStyle.BackColor = cdlg.Color
                Case 4
                    DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = cdlg.Color
                Case 5
                    DataGridView1.DefaultCellStyle.SelectionForeColor = cdlg.Color
                Case 6
                    DataGridView1.DefaultCellStyle.SelectionBackColor = cdlg.Color
                Case 7
                    DataGridView1.Rows(3).DefaultCellStyle.ForeColor = cdlg.Color
                Case 8
                    DataGridView1.Rows(3).DefaultCellStyle.BackColor = cdlg.Color
                Case 9
                    DataGridView1.Rows(3).Cells(0).Style.BackColor = cdlg.Color
                Case 10
                    DataGridView1.Rows(3).Cells(1).Style.BackColor = cdlg.Color
            End Select

        End If

    End Sub

End Class
End Namespace
