Option Compare Text
Imports Matrix_Lib
Public Class FormEditCrosshauling


    Sub New()
        InitializeComponent()
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Public data As DispData
    Private Sub FormEditCrosshauling_Load(sender As Object, e As EventArgs) Handles MyBase.Load




        Text = data.mainHeader

        With dgv3
            .Columns.Clear()
            .Rows.Clear()


            For Each col As String In data.hdrsCol
                .Columns.Add(col, col)
            Next


            ' Columns without a header get a generated name.
            If data.BaseTable.NoCols > data.hdrsCol.Length Then
                For index = data.hdrsCol.Length To data.BaseTable.NoCols - 1
                    .Columns.Add("Col " & index, "Col " & index)
                Next
            End If

            ' Only column 0 stays editable.
            For Each column As DataGridViewColumn In .Columns
                If column.Index >= 1 Then
                    column.ReadOnly = True
                    column.DefaultCellStyle.BackColor = Color.BurlyWood
                End If
                If column.Index = 0 Then
                    column.MinimumWidth = 100
                End If
            Next

            .RowHeadersVisible = True

            ' add rows
            For i As Integer = 0 To data.BaseTable.NoRows - 1
                Dim row As New DataGridViewRow

                row.CreateCells(dgv3)

                For j As Integer = 0 To data.BaseTable.NoCols - 1
                    row.Cells(j).Value = data.BaseTable(i, j)
                Next

                ' hdrsRow needs at least NoRows entries.
                row.HeaderCell.Value = (i + 1).ToString + ". " + data.hdrsRow(i)

                .Rows.Add(row)

            Next


        End With

        AddHandler dgv3.CellValueChanged, AddressOf dgv3_CellValueChanged

    End Sub

    Private Sub dgv3_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgv3.CellValueChanged
        ' Only column 0 is edited; the write to column 1 below raises this event again, and its
        ' text need not parse back to the very same double, so that event is not handled.
        If e.ColumnIndex <> 0 Then Exit Sub
        Dim dc As DataGridViewCell = CType(sender, DataGridView)(e.ColumnIndex, e.RowIndex)
        Dim dc2 As DataGridViewCell = (CType(sender, DataGridView))(1, e.RowIndex)

        Dim i As Integer = dc.RowIndex
        Dim j As Integer = dc.ColumnIndex
        ' The old values are kept so an out-of-range entry can be rolled back.
        Dim pre As Double = data.BaseTable(i, j)
        Dim pre_2 As Double = data.BaseTable(i, 1)
        Dim parsed As Boolean = True

        If i < data.BaseTable.NoRows AndAlso j < data.BaseTable.NoCols Then
            parsed = Double.TryParse(dc.Value, data.BaseTable(i, j))
        End If

        ' Only column 0 is bounds-checked because it is the only editable column. 0 and 1 are both
        ' allowed; an entry that is not a number is rolled back too.
        If Not parsed Or data.BaseTable(i, 0) > 1 Or data.BaseTable(i, 0) < 0 Then
            MsgBox("Error: One or more invalid entries, Cross-hauling ratio must be between 0 and 1")
            data.BaseTable(i, j) = pre
            data.BaseTable(i, 1) = pre_2
            ' The table is restored before the cell is written back, so the nested
            ' CellValueChanged this write raises finds the value equal to pre and exits at the
            ' equality check.
            dc.Value = pre
            Exit Sub
        Else
            If dc.Value = pre Then Exit Sub
            ' Column 1 is rescaled by the same factor as column 0. For example, 0.5 changed to
            ' 0.25 turns 40 into 20. From a ratio of 0 there is no factor: column 1 is then the
            ' ratio times the amount in column 2, the amount the ratio applies to.
            If pre = 0 Then
                data.BaseTable(i, 1) = dc.Value * data.BaseTable(i, 2)
            Else
                data.BaseTable(i, 1) = (dc.Value / pre) * data.BaseTable(i, 1)
            End If
            ' The nested event for column 1 exits at once, so this does not rescale again.
            Double.TryParse(data.BaseTable(i, 1), dc2.Value)
        End If

    End Sub

    Public Sub setDialogFrm()
        data = New DispData()
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv3.CellContentClick

    End Sub

    Private Sub dgv3_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv3.CellClick
        Dim dc As DataGridView = CType(sender, DataGridView)

        dc.BeginEdit(True)


    End Sub

    Public Sub setRowHeaders(ByRef sh() As String)

        data.hdrsRow = New ArrayList
        For Each s As String In sh
            data.hdrsRow.Add(s)
        Next

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Paste(True)
    End Sub
    Private Sub Paste(ByVal overwriteSelectiona As Boolean)

        Dim s As String = Clipboard.GetText
        ' Lines end in CRLF or LF.
        Dim rows() As String = s.Replace(vbCrLf, vbLf).Split(Chr(10)) 'Splits textlines in string to rows

        Dim iCounter As Integer = 0
        Dim jCounter As Integer = 0

        Dim total As Integer = rows.Length

        'ERROR CHECKING
        Dim error_val As Integer = 0
        ' Every clipboard row is checked before anything is written, so a rejected paste leaves
        ' the grid untouched.
        For Each row As String In rows

            ' The segment after the final line break is skipped when it is empty, as it is when the
            ' copied text ends with a line break.
            If iCounter <> total - 1 OrElse row.Trim <> "" Then
                Dim sSplit() As String = row.Split(Chr(9)) 'Splits row into items/cols
                sSplit(0) = sSplit(0).Trim

                jCounter = 0

                For Each sI As String In sSplit 'Loops through Cols
                    ' Only the first clipboard column is used, and only rows that fit below the
                    ' first selected cell.
                    If jCounter = 0 And iCounter < dgv3.RowCount - dgv3.SelectedCells(0).RowIndex Then
                        Dim ratio As Double
                        If Not Double.TryParse(sI.Trim({Chr(32)}), ratio) OrElse ratio > 1 OrElse ratio < 0 Then
                            error_val = error_val + 1
                        End If
                    End If

                    jCounter = jCounter + 1
                Next

            End If

            iCounter = iCounter + 1
        Next

        'PASTE
        s = Clipboard.GetText
        rows = s.Replace(vbCrLf, vbLf).Split(Chr(10)) 'Splits textlines in string to rows

        iCounter = 0
        jCounter = 0

        total = rows.Length

        If error_val > 0 Then
            MsgBox("Error: One or more invalid entries, Cross-hauling ratio must be between 0 and 1")
            Exit Sub
        End If

        For Each row As String In rows
            If iCounter <> total - 1 OrElse row.Trim <> "" Then
                Dim sSplit() As String = row.Split(Chr(9)) 'Splits row into items/cols
                sSplit(0) = sSplit(0).Trim


                jCounter = 0

                For Each sI As String In sSplit 'Loops through Cols

                    If jCounter = 0 And iCounter < dgv3.RowCount - dgv3.SelectedCells(0).RowIndex Then
                        ' Each write raises CellValueChanged, which validates it again and
                        ' rescales column 1.
                        dgv3.Rows(iCounter + dgv3.SelectedCells(0).RowIndex).Cells(jCounter).Value = sI.Trim({Chr(32)})
                    End If

                    jCounter = jCounter + 1
                Next

            End If
            iCounter = iCounter + 1
        Next

    End Sub

    Class DispData
        Public BaseTable As Matrix
        Public ExtraCols As Matrix
        Public ExtraRows As Matrix

        Public hdrsCol() As String
        Public hdrsXCols() As String
        Public hdrsXRows() As String
        Public hdrsRow As New ArrayList

        Public mainHeader As String
        Public isReadOnly As Boolean = False
        ''' <summary>
        ''' Each ExtraRows row is added to the column sums of BaseTable.
        ''' </summary>
        Public Function getColSum() As Vector
            Dim i As Integer, j As Integer, sumVec As Vector

            sumVec = Matrix.ColSum(BaseTable)

            If Not ExtraRows Is Nothing Then
                For i = 0 To ExtraRows.NoRows - 1
                    For j = 0 To ExtraRows.NoCols - 1
                        sumVec(j) += ExtraRows(i, j)
                    Next
                Next
            End If

            Return sumVec
        End Function

    End Class

End Class
