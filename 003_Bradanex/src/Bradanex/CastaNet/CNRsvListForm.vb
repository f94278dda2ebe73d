' A list form that, when loaded, collects the future play list entries that are flagged as
' reserved or recorded from the child forms it was given, and shows them in one grid. Loading runs
' three steps in a fixed order. First the table columns are named and bound to the grid, then the
' grid is styled, and finally the table is filled. Filling depends on the names set in the first
' step, both for each row's items and for the final sort. Entries from several stations end up in
' one table, ordered by their shifted time.
Namespace Bradanex.CastaNet
Public Class CNRsvListForm

    ''' <summary>
    ''' Both time columns use this display format, so the grid shows only hour, minute, month and
    ''' day, while the cells keep full DateTime values.
    ''' </summary>
    Private Const COL_FORMAT_DATE As String = "HH:mm  MM/dd"
    ''' <summary>
    ''' Stored by the constructor and read only at Load. Only the elements that are CNChildForm
    ''' instances contribute rows.
    ''' </summary>
    Private eForms As System.Windows.Forms.Form()

    Public Sub New(ByVal forms As System.Windows.Forms.Form())

        InitializeComponent()
        Me.eForms = forms

    End Sub

    ''' <summary>
    ''' Binding must come before filling, because rows are written by the column names set in
    ''' SetRsvListBind and the sort looks its column up by name.
    ''' </summary>
    Private Sub CNRsvListForm_Load(ByVal sender As Object, _
                                   ByVal e As System.EventArgs) _
                           Handles MyBase.Load

        SetRsvListBind()
        SetRsvListView()

        MakeAndDispRsvList()

    End Sub

    Private Sub SetRsvListBind()

        ' These names are the keys that MakeAndDispRsvList uses for every row item, so renaming
        ' one here means changing it there too.
        DataColumn1.ColumnName = "No"
        DataColumn9.ColumnName = "予約"
        DataColumn10.ColumnName = "録音"
        DataColumn11.ColumnName = "放送局"
        DataColumn2.ColumnName = "日本時間"
        DataColumn3.ColumnName = "現地時間"
        DataColumn4.ColumnName = "作曲"
        DataColumn5.ColumnName = "曲名"
        DataColumn6.ColumnName = "演奏"
        DataColumn7.ColumnName = "CD"
        DataColumn8.ColumnName = "CD_URL"
        ' Grid columns 0 to 10 are paired in order with the data columns. Each grid column's Name
        ' is made equal to its data column name, so that Columns("日本時間") in the sort resolves.
        With Me.DataGridView1
            With .Columns(0)
                .DataPropertyName = DataColumn1.ColumnName
                .Name = .DataPropertyName
                .HeaderText = .Name
            End With
            With .Columns(1)
                .DataPropertyName = DataColumn9.ColumnName
                .Name = .DataPropertyName
                .HeaderText = .Name
            End With
            With .Columns(2)
                .DataPropertyName = DataColumn10.ColumnName
                .Name = .DataPropertyName
                .HeaderText = .Name
            End With
            With .Columns(3)
                .DataPropertyName = DataColumn11.ColumnName
                .Name = .DataPropertyName
                .HeaderText = .Name
            End With
            With .Columns(4)
                .DataPropertyName = DataColumn2.ColumnName
                .Name = .DataPropertyName
                .HeaderText = .Name
                .DefaultCellStyle.Format = COL_FORMAT_DATE
            End With
            With .Columns(5)
                .DataPropertyName = DataColumn3.ColumnName
                .Name = .DataPropertyName
                .HeaderText = .Name
                .DefaultCellStyle.Format = COL_FORMAT_DATE
            End With
            With .Columns(6)
                .DataPropertyName = DataColumn4.ColumnName
                .Name = .DataPropertyName
                .HeaderText = .Name
            End With
            With .Columns(7)
                .DataPropertyName = DataColumn5.ColumnName
                .Name = .DataPropertyName
                .HeaderText = .Name
            End With
            With .Columns(8)
                .DataPropertyName = DataColumn6.ColumnName
                .Name = .DataPropertyName
                .HeaderText = .Name
            End With
            With .Columns(9)
                .DataPropertyName = DataColumn7.ColumnName
                .Name = .DataPropertyName
                .HeaderText = .Name
            End With
            With .Columns(10)
                .DataPropertyName = DataColumn8.ColumnName
                .Name = .DataPropertyName
                .HeaderText = .Name
            End With
        End With
        ' The grid's DataSource is the whole DataSet, so the table must be chosen here. Bound last:
        ' Mono reads no cell values through DataPropertyNames set after DataMember.
        DataGridView1.DataMember = DataTable1.TableName

    End Sub

    ''' <summary>
    ''' Header, body, selection and alternating-row colours and fonts all come from the play list
    ''' settings in CNInit.
    ''' </summary>
    Private Sub SetRsvListView()

        With Me.DataGridView1.ColumnHeadersDefaultCellStyle
            .Font = CNInit.Disp_PlayListHeaderFont
            .ForeColor = CNInit.Disp_PlayListHeaderColorF
            .BackColor = CNInit.Disp_PlayListHeaderColorB
        End With
        With Me.DataGridView1.DefaultCellStyle
            .Font = CNInit.Disp_PlayListFont
            .ForeColor = CNInit.Disp_PlayListColorF
            .BackColor = CNInit.Disp_PlayListColorB
            .SelectionForeColor = CNInit.Disp_PlayListSelColorF
            .SelectionBackColor = CNInit.Disp_PlayListSelColorB
        End With
        With Me.DataGridView1.AlternatingRowsDefaultCellStyle
            .BackColor = CNInit.Disp_PlayListAltColorB
        End With

    End Sub

    ''' <summary>
    ''' Each cache key supplies the date and each entry's first field supplies the time of day. The
    ''' two are joined as text and then converted to a DateTime.
    ''' </summary>
    Private Sub MakeAndDispRsvList()

        For Each f As Form In eForms

            Dim cf As ICNChildForm = CType(f, ICNChildForm)
            Dim ccf As CNChildForm = TryCast(cf, CNChildForm)
            If Not ccf Is Nothing Then

                Dim dic As Generic.Dictionary(Of DateTime, Generic.List(Of String())) = ccf.Ope.PlayListCache

                Dim TimeDiff As Integer = ccf.Ope.Station.TimeDiff

                For Each kv As Generic.KeyValuePair(Of DateTime, Generic.List(Of String())) In dic

                    Dim dd As DateTime = kv.Key
                    Dim s As String = dd.ToString("MM/dd/yyyy ")

                    For Each sarr As String() In kv.Value

                        Try

                            Dim dt As DateTime = CType(String.Concat(s, sarr(0)), DateTime)
                            ' The station's TimeDiff in hours is subtracted. For example, a
                            ' TimeDiff of 9 and an entry at 21:30 give 12:30 on the same day,
                            ' while a negative TimeDiff moves the time later.
                            Dim Jdt As DateTime = dt.AddHours(-TimeDiff)
                            ' Only entries whose shifted time is still after the machine's current
                            ' clock are listed.
                            If Jdt > DateTime.Now Then

                                ' If the flag field is missing or cannot be converted, the inner
                                ' Try leaves the flag False instead of dropping the entry.
                                Dim bRsv As Boolean = False
                                Try

                                    bRsv = CType(sarr(6), Boolean)

                                Catch

                                End Try
                                Dim bRec As Boolean = False
                                Try

                                    bRec = CType(sarr(7), Boolean)

                                Catch

                                End Try

                                ' An entry must be reserved or marked for recording, or both, to
                                ' be listed.
                                If bRsv OrElse bRec Then

                                    Dim dr As DataRow = Me.DataTable1.NewRow
                                    With dr
                                        .Item("放送局") = ccf.Text
                                        .Item("日本時間") = Jdt
                                        .Item("現地時間") = dt
                                        .Item("作曲") = sarr(1)
                                        .Item("曲名") = sarr(2)
                                        .Item("演奏") = sarr(3)
                                        .Item("CD") = sarr(4)
                                        .Item("CD_URL") = sarr(5)
                                        ' These are converted again without a guard. A failure
                                        ' here, or in the number field, reaches the outer Catch
                                        ' before Rows.Add, so the half-filled row is never added.
                                        .Item("予約") = CType(sarr(6), Boolean)
                                        .Item("録音") = CType(sarr(7), Boolean)
                                        .Item("No") = CType(sarr(8), Integer)
                                    End With
                                    ' Any failure earlier in this entry, such as a short array or
                                    ' an unparsable time, skips only this entry and the loop goes
                                    ' on.
                                    Me.DataTable1.Rows.Add(dr)

                                End If

                            End If

                        Catch

                        End Try

                    Next

                Next

            End If

        Next

        ' The column holds DateTime values, so rows from all stations are ordered chronologically
        ' rather than by their formatted text.
        Me.DataGridView1.Sort(Me.DataGridView1.Columns("日本時間"), System.ComponentModel.ListSortDirection.Ascending)

    End Sub

End Class
End Namespace
