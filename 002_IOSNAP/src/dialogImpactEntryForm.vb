Imports Matrix_Lib

''' <summary>
''' Only column 0 is editable. A grid edit writes straight back into data.BaseTable, and the caller
''' reads the values from there after OK.
''' </summary>
Public Class dialogImpactEntryForm
    ''' <summary>
    ''' Within this form, DispData means this nested class, not the IOSNAP.DispData type. Here
    ''' hdrsRow is an ArrayList rather than a String array.
    ''' </summary>
    Class DispData
        Public BaseTable As Matrix                   'Flat Matrix
        Public ExtraCols As Matrix                   'Matrix of balancing cols
        Public ExtraRows As Matrix                   'Matrix of balancing rows
        Public hdrsCol() As String                   'Column Headers
        Public hdrsXCols() As String                 'Extra Column Headers
        Public hdrsXRows() As String                 'Extra Row Headers
        Public hdrsRow As New ArrayList              'Row Headers
        Public mainHeader As String                  'Tab Name
        Public isReadOnly As Boolean = False         'To check if datagridview is editable

        ''' <summary>
        ''' Example: BaseTable columns summing to [3, 5] plus one extra row [1, 2] gives [4, 7].
        ''' ExtraRows must not have more columns than BaseTable.
        ''' </summary>
        Public Function getColSum() As Vector                        ' col SUM ... basetable + extrarows ............ as it appears on screen
            Dim v As Vector = Matrix.ColSum(BaseTable)
            If (ExtraRows IsNot Nothing) Then
                For i = 0 To ExtraRows.NoRows - 1
                    For j = 0 To ExtraRows.NoCols - 1
                        v(j) += ExtraRows(i, j)
                    Next
                Next
            End If
            Return v
        End Function

    End Class

    ''' <summary>
    ''' Load reads this, so setDialogFrm and the filling of its fields must happen before the form
    ''' is shown.
    ''' </summary>
    Public data As DispData
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub dialogImpactEntryForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text = data.mainHeader
        Dim Row As DataGridViewRow
        With dgv3
            .Columns.Clear()
            .Rows.Clear()
            For Each s As String In data.hdrsCol
                .Columns.Add(s, s)              ' Create Column Headers
            Next
            'Extra Cols
            If (data.BaseTable.NoCols > data.hdrsCol.Length) Then
                ' A matrix wider than its header list gets placeholder columns, so every matrix
                ' column has a grid column.
                For i = data.hdrsCol.Length To data.BaseTable.NoCols - 1
                    .Columns.Add("Col " & i, "Col " & i)
                Next
            End If
            For Each el As DataGridViewColumn In .Columns
                ' Every column after the first is locked and shaded, leaving column 0 as the only
                ' input column.
                If el.Index >= 1 Then
                    el.ReadOnly = True
                    el.DefaultCellStyle.BackColor = Color.BurlyWood
                End If
                If el.Index = 0 Then
                    el.MinimumWidth = 100
                End If
            Next
            .RowHeadersVisible = True
            For i = 0 To data.BaseTable.NoRows - 1
                Row = New DataGridViewRow
                Row.CreateCells(Me.dgv3)
                For j = 0 To data.BaseTable.NoCols - 1
                    Row.Cells(j).Value = data.BaseTable(i, j)            ' fill values 
                Next
                ' hdrsRow needs at least BaseTable.NoRows entries. Headers read "1. name", "2.
                ' name", and so on.
                Row.HeaderCell.Value = ((i + 1).ToString + ". ") + data.hdrsRow(i)    ' Create Row Headers
                .Rows.Add(Row)
            Next
        End With

        ' Connect datagridview to data
        '------------------------------
        AddHandler dgv3.CellValueChanged, AddressOf Me.dgv3_CellValueChanged
    End Sub
    Private Sub dgv3_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgv3.CellValueChanged
        'Save DataGridview Cell(s) to data.BaseTable
        Dim c As DataGridViewCell = DirectCast(sender, DataGridView)(e.ColumnIndex, e.RowIndex)
        Dim row As Integer = c.RowIndex
        Dim col As Integer = c.ColumnIndex
        ' This bound keeps the write inside the matrix.
        If row < data.BaseTable.NoRows AndAlso col < data.BaseTable.NoCols Then
            ' Double.TryParse sets its result to 0 on failure, so an entry that cannot be parsed
            ' is stored as 0.
            Dim stemp As String = CType(c.Value, String)
            'Copy changed value to datastructure here
            '----------------------------------------
            Double.TryParse(stemp, data.BaseTable(row, col))     'Safe way to convert to Double.
        End If
    End Sub

    Public Sub setDialogFrm()
        data = New DispData
    End Sub
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv3.CellContentClick

    End Sub
    Private Sub dgv3_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv3.CellClick
        Dim dgv As DataGridView = CType(sender, DataGridView)      ' useful shorthand
        ' Passing True selects the whole cell text, so typing replaces the old value.
        dgv.BeginEdit(True)     ' with one click, always select text, set cursor to end
    End Sub
    ''' <summary>
    ''' This replaces any earlier row headers rather than adding to them.
    ''' </summary>
    Public Sub setRowHeaders(ByRef sh() As String)
        data.hdrsRow = New ArrayList
        For Each s As String In sh
            data.hdrsRow.Add(s)
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Paste(True)
    End Sub
    ''' <summary>
    ''' Pasting starts at the first selected cell, so a cell must be selected.
    ''' </summary>
    Private Sub Paste(overwriteSelectiona As Boolean)
        Dim pastedText As String = Clipboard.GetText()
        ' Lines end in CRLF or LF.
        Dim rows() As String = pastedText.Replace(vbCrLf, vbLf).Split(New Char() {vbLf})
        Dim currentRow As Integer = 0
        Dim currentCol As Integer = 0
        Dim rowCount As Integer = rows.Length

        For Each r As String In rows
            ' Text after the last line break is skipped when it is empty, as it is when a
            ' spreadsheet copy ends with a line break.
            If Not currentRow = rowCount - 1 OrElse r.Trim <> "" Then
                Dim col() As String = r.Split(New Char() {vbTab})
                col(0) = col(0).Trim
                currentCol = 0
                For Each cell As String In col
                    'Match cell with grid values, and then set it to the cell's Value
                    If currentCol = 0 And currentRow < (dgv3.RowCount - dgv3.SelectedCells(0).RowIndex) Then
                        dgv3.Rows(currentRow + dgv3.SelectedCells(0).RowIndex).Cells(currentCol).Value = cell.Trim(" ")
                    End If
                    currentCol = currentCol + 1
                Next
            End If
            currentRow = currentRow + 1
        Next
    End Sub

    Private Sub Producer_CheckedChanged(sender As Object, e As EventArgs) Handles Producer.CheckedChanged

    End Sub

    Private Sub Supply_CheckedChanged(sender As Object, e As EventArgs) Handles Supply.CheckedChanged

    End Sub
End Class
