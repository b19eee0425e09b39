' Presents a make table for editing one row at a time. Each make row, plus a final imports row,
' appears in a grid, and only the row chosen in the list box or either inverted trackbar can be
' written to. The constructor builds the row labels and the navigation controls, Form_Load fills
' the grid and the three-line summary, and updateDisp keeps the selection, row locking and
' pre-edit total in step. The first changed value locks navigation through freezeDisp and sets
' isEdited, so the row must be applied or undone before moving on. Applying writes the row back
' and scales that industry's use, value-added and employment figures by the ratio of the new row
' total to the old one.
Option Compare Text
Imports Matrix_Lib

Public Class FormEditMake
    ''' <summary>
    ''' Column captions, one commodity header per grid column.
    ''' </summary>
    Dim headersCols() As String
    ''' <summary>
    ''' Row labels in grid order: one per make row, then "Imports ". The list box items, the grid
    ''' rows and both trackbars all index into this same order.
    ''' </summary>
    Dim headersRows As New ArrayList
    Public view_options As ViewOptions
    Dim cellwidth As Integer = 150
    Dim bdat As BEAData
    ''' <summary>
    ''' Set when a cell of the selected row ends editing with a value that differs from the stored
    ''' one. Only Undo and Button1 clear it. While it is set, the edited total is taken from the
    ''' grid instead of from stored data.
    ''' </summary>
    Public isEdited As Boolean = False
    Dim modifiedColumn As Vector
    ''' <summary>
    ''' These back colours mark the locked rows and the single writable row; Form_Load and
    ''' updateDisp apply them.
    ''' </summary>
    Dim non_edit_color As Color = Color.LightGray
    Dim edit_color As Color = SystemColors.Window

    Const ed_field = ": Industry Output"

    ''' <summary>
    ''' needs be made to either show or create a use table
    ''' </summary>
    ''' <param name="b"></param>
    Public Sub New(ByRef b As BEAData)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        bdat = b
        headersCols = bdat.hdrComm
        ' One label per make row; the imports label is added after these.
        For i As Integer = 0 To bdat.NTables.Make.NoRows - 1
            headersRows.Add(bdat.NTables.hdrInd(i))
        Next

        headersRows.Add("Imports ")

        ' The trackbars run inverted: value = Count - index - 1. With four industries plus imports
        ' (Count 5), index 0 is value 4 and the imports row is value 0, so starting at the maximum
        ' selects the first row.
        tbar2.Maximum = headersRows.Count() - 1
        tbar2.Minimum = 0
        tbar2.Value = headersRows.Count() - 1

        tbar.Maximum = headersRows.Count() - 1
        tbar.Minimum = 0
        tbar.Value = headersRows.Count() - 1

        Dim temp As Integer = 0

        For Each s As String In headersRows
            temp = temp + 1
            Try
                headersListBox.Items.Add(s)
            Catch ex As Exception
                ' The message adds the 1-based position of the label that failed.
                MsgBox(ex.Message & temp)
            End Try
        Next
        label_industryedited.Text = headersRows(0)
        ' Selecting index 0 here raises SelectedIndexChanged before Form_Load has built the grid;
        ' the static guard in that handler skips this first call.
        headersListBox.SelectedIndex = 0
        view_options = New ViewOptions()
    End Sub

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dgvnn.Columns.Clear()
        summarydgvnn.Columns.Clear()

        dgvnn.RightToLeft = RightToLeft.No
        dgvnn.RowHeadersWidth = 275
        dgvnn.RowTemplate.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvnn.RowTemplate.Height = 24

        summarydgvnn.RightToLeft = RightToLeft.No
        summarydgvnn.RowHeadersWidth = 150
        summarydgvnn.RowTemplate.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        summarydgvnn.RowTemplate.Height = 24

        For k As Integer = 0 To headersCols.Length() - 1
            Dim s As String = headersCols(k)
            ' Column names carry a 1-based prefix, for example "1. " before the first commodity.
            dgvnn.Columns.Add(CStr(k + 1) + ". " + s, CStr(k + 1) + ". " + s)
        Next
        summarydgvnn.Columns.Add("a", "a")
        summarydgvnn.ColumnHeadersVisible = False


        Dim p As Integer = 1
        Dim col As DataGridViewColumn
        For Each col In dgvnn.Columns
            col.MinimumWidth = 150
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        dgvnn.RowHeadersVisible = True

        dgvnn.AllowUserToAddRows = False

        For Each col In summarydgvnn.Columns
            col.MinimumWidth = 150
            col.SortMode = DataGridViewColumnSortMode.NotSortable
            col.ReadOnly = True
            col.DefaultCellStyle.BackColor = Color.LightSteelBlue
        Next
        summarydgvnn.RowHeadersVisible = True

        'Create a new row.
        Dim row As DataGridViewRow

        ' The loop runs one past the last make row; that extra row, index NoRows, holds the
        ' imports from row 0 of Import.
        For i = 0 To bdat.NTables.Make.NoRows
            row = New DataGridViewRow
            row.CreateCells(dgvnn)

            If i < bdat.NTables.Make.NoRows Then
                For j As Integer = 0 To bdat.NTables.Make.NoCols - 1
                    Dim tempval As Decimal = CDec(bdat.NTables.Make(i, j))
                    ' Make values are shown as two-decimal text, and later code parses these
                    ' strings back into numbers.
                    row.Cells(j).Value = CDec(Math.Round(tempval, 2)).ToString("f2")
                Next
            Else
                For j As Integer = 0 To bdat.NTables.Make.NoCols - 1
                    ' Imports go in unformatted here; Undo later rewrites them with two decimals.
                    row.Cells(j).Value = bdat.Import(0, j)
                Next
            End If

            row.HeaderCell.Value = CStr(i + 1) + ". " + headersRows(i)
            dgvnn.Rows.Add(row)
            ' Only row 0 starts writable, matching the list box selection made in the constructor.
            If i <> 0 Then
                row.ReadOnly = True

                row.DefaultCellStyle.BackColor = non_edit_color
            Else
                row.DefaultCellStyle.BackColor = edit_color

            End If

        Next


        row = New DataGridViewRow

        row.CreateCells(summarydgvnn)
        Dim newsum As Decimal = getRowSumMake(0) 'the row sum for the first row is always identical to the row sums of the edited row
        row.Cells(0).Value = CDec(Math.Round(newsum, 2)).ToString("f2")
        row.HeaderCell.Value = "Edited Total"
        summarydgvnn.Rows.Add(row)

        row = New DataGridViewRow

        row.CreateCells(summarydgvnn)

        row.Cells(0).Value = CDec(Math.Round(newsum, 2)).ToString("f2")
        row.HeaderCell.Value = "Pre-Edit Total"
        summarydgvnn.Rows.Add(row)

        row = New DataGridViewRow

        row.CreateCells(summarydgvnn)

        ' The cells hold "f2" strings, so this subtraction relies on VB converting them to
        ' numbers; at load it gives 0 because both rows hold the same text.
        row.Cells(0).Value = summarydgvnn.Rows(0).Cells(0).Value - summarydgvnn.Rows(1).Cells(0).Value
        row.HeaderCell.Value = "Difference"
        summarydgvnn.Rows.Add(row)


        summarydgvnn.AllowUserToAddRows = False

        Dim numberCols As Integer = dgvnn.Columns.Count
        modifiedColumn = New Vector(numberCols)

    End Sub

    Private Sub dgvnsummary_selectionchanged(sender As Object, e As EventArgs) Handles summarydgvnn.SelectionChanged
        ' Clearing the selection on every change keeps the summary grid from ever showing a
        ' highlighted cell.
        summarydgvnn.ClearSelection()
    End Sub

    ''' <summary>
    ''' Returns the stored total of a grid row: a make row when id is below NoRows, otherwise the
    ''' imports row. For example, a make row of 10, 20 and 30 returns 60, whatever the grid
    ''' currently shows.
    ''' </summary>
    Private Function getRowSumMake(ByVal id As Integer) As Double
        Dim row As New Vector(bdat.NTables.Make.NoCols)
        Dim s As Double


        If id < bdat.NTables.Make.NoRows Then
            For j As Integer = 0 To row.Count - 1
                row(j) = bdat.NTables.Make(id, j)
            Next
        Else
            For j As Integer = 0 To row.Count - 1
                row(j) = bdat.Import(0, j)
            Next
        End If
        s = Vector.sum(row)

        Return s

    End Function

    Private Sub headersListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles headersListBox.SelectedIndexChanged
        ' The static flag skips the first change, which the constructor makes before the grid
        ' exists; later changes redraw the display. Navigation is re-enabled on every call.
        Static Dim x = 0
        If x > 0 Then
            Dim text1 As String = headersListBox.SelectedItem().ToString.Trim
            Dim idx As Integer = headersListBox.SelectedIndex
            updateDisp(idx)
        End If
        x = 1
        freezeDisp(True)
    End Sub

    ''' <summary>
    ''' Sets every selector to row idx, locks all other rows in grey and unlocks idx. It keeps the
    ''' current column while moving to the new row, and sets the pre-edit total to the stored sum of
    ''' idx before refreshing the rest of the summary.
    ''' </summary>
    Private Sub updateDisp(idx As Integer)
        Dim txt As String = headersListBox.SelectedItem.ToString.Trim

        ' Uses the same inverse mapping as the constructor: for idx 1 of 5 rows, both trackbars
        ' get 3. Their handlers then set the list box to the index it already has.
        tbar.Value = headersRows.Count() - idx - 1
        tbar2.Value = headersRows.Count() - idx - 1
        headersListBox.SelectedIndex = idx
        label_industryedited.Text = headersRows(idx)
        If idx > 0 Then
            For i As Integer = 0 To idx - 1
                dgvnn.Rows(i).ReadOnly = True
                dgvnn.Rows(i).DefaultCellStyle.BackColor = non_edit_color
            Next
        Else

        End If
        If idx < headersRows.Count() - 1 Then
            For i As Integer = idx + 1 To headersRows.Count() - 1
                dgvnn.Rows(i).ReadOnly = True
                dgvnn.Rows(i).DefaultCellStyle.BackColor = non_edit_color
            Next
        Else

        End If

        dgvnn.Rows(idx).ReadOnly = False
        dgvnn.Rows(idx).DefaultCellStyle.BackColor = edit_color

        ' Keeping the column means that moving between industries stays on the same commodity.
        Dim tempindx As Integer = dgvnn.CurrentCell.ColumnIndex
        dgvnn.CurrentCell = dgvnn.Rows(idx).Cells(tempindx)

        Dim newsum As Decimal = getRowSumMake(idx)
        summarydgvnn.Rows(1).Cells(0).Value = CDec(Math.Round(newsum, 2)).ToString("f2")
        updateSummary(idx)

    End Sub

    ''' <summary>
    ''' Row 0 of the summary is the edited total, row 1 the pre-edit total and row 2 the difference.
    ''' When isEdited is set, row 0 comes from the selected grid row and idx2 is ignored; otherwise
    ''' it is the stored sum of idx2. For example, 120.00 against 100.00 gives 20.00.
    ''' </summary>
    Private Sub updateSummary(ByVal idx2 As Integer)
        Dim total As Decimal
        If isEdited Then
            total = CDec(getEditedRowSum())
            summarydgvnn.Rows(0).Cells(0).Value = CDec(Math.Round(total, 2)).ToString("f2")
        Else
            total = CDec(getRowSumMake(idx2))
            summarydgvnn.Rows(0).Cells(0).Value = CDec(Math.Round(total, 2)).ToString("f2")
        End If

        total = CDec(summarydgvnn.Rows(0).Cells(0).Value - summarydgvnn.Rows(1).Cells(0).Value)

        summarydgvnn.Rows(2).Cells(0).Value = CDec(Math.Round(total, 2)).ToString("f2")
    End Sub





    ''' <summary>
    ''' Moves the selection down one row and stops at the imports row; the list box handler then
    ''' redraws.
    ''' </summary>
    Private Sub ToNextButton_Click(sender As Object, e As EventArgs)
        Dim idx As Integer = headersListBox.SelectedIndex
        If idx < headersRows.Count() - 1 Then
            headersListBox.SelectedIndex = idx + 1

        End If
        freezeDisp(True)

    End Sub

    ''' <summary>
    ''' Moves the selection up one row and stops at row 0.
    ''' </summary>
    Private Sub ToPreviousButton_Click(sender As Object, e As EventArgs)
        Dim idx As Integer = headersListBox.SelectedIndex
        If idx > 0 Then
            headersListBox.SelectedIndex = idx - 1
        End If
        freezeDisp(True)

    End Sub

    ''' <summary>
    ''' Maps the trackbar value back to a row index; for example, value 0 with 5 rows gives index 4,
    ''' the imports row. The static flag skips the first change, which the constructor makes.
    ''' </summary>
    Private Sub tbar_Changed(sender As Object, e As EventArgs) Handles tbar.ValueChanged
        Static Dim x As Integer = 0
        If x > 0 Then
            Dim idx2 As Integer = headersRows.Count() - tbar.Value - 1
            headersListBox.SelectedIndex = idx2
        End If
        x = 1
        freezeDisp(True)
    End Sub

    ''' <summary>
    ''' This second trackbar is kept in step with the first by updateDisp and uses the same inverse
    ''' mapping and first-call guard.
    ''' </summary>
    Private Sub tbar2_Changed(sender As Object, e As EventArgs) Handles tbar2.ValueChanged
        Static Dim x As Integer = 0
        If x > 0 Then
            Dim idx2 As Integer = headersRows.Count() - tbar2.Value - 1
            headersListBox.SelectedIndex = idx2
        End If
        x = 1
        freezeDisp(True)

    End Sub

    ''' <summary>
    ''' BeginEdit(True) selects the cell's text at once. Before any change, clicking a cell switches
    ''' the selected industry to that cell's row. After a change, the selection is pulled back to
    ''' the same column in the edited row, and clicking a locked row shows the warning.
    ''' </summary>
    Private Sub dgvnn_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvnn.CellClick

        Dim dgv As DataGridView = CType(sender, DataGridView)

        dgv.BeginEdit(True)
        Dim x2 As Integer = e.ColumnIndex
        Dim y2 As Integer = e.RowIndex
        If Not isEdited Then

            headersListBox.SelectedIndex = dgvnn.CurrentRow.Index
        ElseIf x2 >= 0 And y2 >= 0 Then
            ' A header click (index -1) has no cell to move.
            dgvnn.Rows(headersListBox.SelectedIndex).Cells(x2).Selected = True
            dgvnn.Rows(y2).Cells(x2).Selected = False
            dgvnn.CurrentCell = dgvnn.Rows(headersListBox.SelectedIndex).Cells(x2)
            If dgvnn.Rows(y2).ReadOnly Then
                MsgBox("Editing is restricted to one industry at a time.  Balance before moving to the next industry.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' When editing ends, the text is parsed, rewritten as two-decimal text and compared with the
    ''' stored value for that cell. A difference locks navigation and sets isEdited, which stays set
    ''' even if a later edit restores the original number. Text that does not parse changes nothing
    ''' here.
    ''' </summary>
    Private Sub dgvnn_CellChange(sender As Object, e As DataGridViewCellEventArgs) Handles dgvnn.CellEndEdit
        Static Dim x As Integer = 0

        Dim x2 As Integer = e.ColumnIndex
        Dim y2 As Integer = e.RowIndex
        Dim cellval As Double
        Dim newval As Double

        Dim newcellval As Decimal

        If Double.TryParse(dgvnn.Rows(y2).Cells(x2).Value, cellval) Then
            newcellval = CDec(cellval)
            Dim newCellValStr As String = CDec(Math.Round(newcellval, 2)).ToString("f2")
            Dim oldCellvalstr As String = CStr(dgvnn.Rows(y2).Cells(x2).Value)
            If String.Compare(newCellValStr, oldCellvalstr) <> 0 Then
                dgvnn.Rows(y2).Cells(x2).Value = newCellValStr
            End If
            Dim idx As Integer = headersListBox.SelectedIndex

            If y2 < bdat.NTables.Make.NoRows Then
                newval = bdat.NTables.Make(y2, x2)
            Else
                newval = bdat.Import(0, x2)
            End If


            ' The comparison uses the stored full-precision value, not its rounded display: a
            ' stored 12.3456 shown as 12.35 differs from the parsed 12.35.
            If cellval <> newval Then

                freezeDisp(False)
                isEdited = True
            Else

            End If
        End If

        If isEdited Then
            ' The argument is ignored while isEdited is set, because the edited total then comes
            ' from the selected grid row.
            updateSummary(0)
        End If

    End Sub

    Private Sub dgvnn_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvnn.CellValueChanged

    End Sub

    ''' <summary>
    ''' True lets the user move between rows; False keeps them on the row being edited.
    ''' </summary>
    Private Sub freezeDisp(ByVal dispstate As Boolean)
        headersListBox.Enabled = dispstate
        tbar2.Enabled = dispstate
        tbar.Enabled = dispstate

    End Sub

    ''' <summary>
    ''' Restores every grid cell from Make, and the last row from Import, then clears isEdited so
    ''' the summary shows the stored total and a zero difference. Row locking and the selected row
    ''' are left as they are.
    ''' </summary>
    Private Sub Undo_Click(sender As Object, e As EventArgs) Handles UndoButton.Click

        freezeDisp(True)
        isEdited = False
        Dim idx As Integer = headersListBox.SelectedIndex
        Dim y As Integer = 0
        Dim dummy As New Decimal
        For Each row As DataGridViewRow In dgvnn.Rows

            ' The last grid row is the imports row.
            If y < dgvnn.Rows.Count - 1 Then
                For x As Integer = 0 To headersCols.Length() - 1
                    dummy = bdat.NTables.Make(y, x)
                    row.Cells(x).Value = CDec(Math.Round(dummy, 2)).ToString("f2")
                Next
            Else
                For x As Integer = 0 To headersCols.Length() - 1
                    dummy = bdat.Import(0, x)
                    row.Cells(x).Value = CDec(Math.Round(dummy, 2)).ToString("f2")
                Next
            End If

            y = y + 1
        Next
        updateSummary(headersListBox.SelectedIndex)

        freezeDisp(True)

    End Sub

    ''' <summary>
    ''' Sums the selected grid row as edited. Any cell whose text does not parse is first reset to
    ''' its stored value, so cells "10.00", "abc" and "5.00", with a stored middle value of 7, sum
    ''' to 22.
    ''' </summary>
    Private Function getEditedRowSum() As Double 'get Edited Row Sum
        Dim sum As Double = 0
        Dim newcellval As Double = 0
        Dim modrow As Vector = New Vector(dgvnn.Columns.Count)
        Dim idx As Integer = headersListBox.SelectedIndex
        For i As Integer = 0 To dgvnn.Columns.Count - 1
            If idx < bdat.NTables.Make.NoRows Then
                If Not Double.TryParse(dgvnn.Rows(idx).Cells(i).Value, newcellval) Then
                    dgvnn.Rows(idx).Cells(i).Value = bdat.NTables.Make(idx, i)
                End If
            Else
                If Not Double.TryParse(dgvnn.Rows(idx).Cells(i).Value, newcellval) Then
                    dgvnn.Rows(idx).Cells(i).Value = bdat.Import(0, i)
                End If
            End If
        Next
        For i As Integer = 0 To dgvnn.Columns.Count - 1
            modrow(i) = CDbl(dgvnn.Rows(idx).Cells(i).Value)
        Next
        sum = Vector.sum(modrow)

        Return sum

    End Function


    ''' <summary>
    ''' Applies the selected row. It neither clears isEdited nor unlocks navigation; Button1 does
    ''' both after calling it.
    ''' </summary>
    Private Sub ProceedButton_Click(sender As Object, e As EventArgs) Handles ProceedButton.Click
        Dim idx As Integer = headersListBox.SelectedIndex
        ' The last grid row is the imports row: it goes back into Import, not into Make.
        If idx = bdat.NTables.Make.NoRows Then
            For j As Integer = 0 To dgvnn.Columns.Count - 1
                bdat.Import(0, j) = dgvnn.Rows(idx).Cells(j).Value
            Next
            Exit Sub
        End If

        Dim ec As New Matrix(bdat.NTables.Make.NoRows, bdat.NTables.Make.NoCols)
        Dim nc As Double = 0
        Dim oc As Double = 0
        Dim f As Double = 0

        ' nc adds up the grid text of the edited row, and oc adds up the stored values of the same
        ' row.
        For j As Integer = 0 To (dgvnn.Columns.Count - 1)
            nc += dgvnn.Rows(idx).Cells(j).Value
            oc += bdat.NTables.Make(idx, j)
        Next

        ' f is the edited row total over the original row total. For example, an industry whose
        ' row went from 100.00 to 120.00 gives f = 1.2, so its use column, value-added column and
        ' both employment figures (jobs and FTE) are multiplied by 1.2. If the original row sums to zero,
        ' there is no factor, and those figures stay as they are.
        f = If(oc <> 0, nc / oc, 1.0)

        ' Only the make rows go into the new make matrix; the imports row was handled above. Only
        ' the edited row comes from the two-decimal grid text; the others keep their stored values.
        For p As Integer = 0 To bdat.NTables.Make.NoRows - 1
            For q As Integer = 0 To bdat.NTables.Make.NoCols - 1
                ec(p, q) = If(p = idx, dgvnn.Rows(p).Cells(q).Value, bdat.NTables.Make(p, q))
            Next
        Next

        ' Column idx of Use and of VA belongs to the edited industry, and each entry in it is
        ' multiplied by f.
        For p As Integer = 0 To bdat.Use.NoRows - 1
            bdat.Use(p, idx) = f * bdat.Use(p, idx)
        Next

        For p As Integer = 0 To bdat.NTables.VA.NoRows - 1

            bdat.NTables.VA(p, idx) = f * bdat.NTables.VA(p, idx)
        Next

        ' The scaled Use is stored before the new make matrix, and ImportExportUpdate is called
        ' only after both tables and the employment figures have been updated.
        bdat.NTables.SetUse(bdat.Use)
        bdat.NTables.SetMake(ec)

        bdat.NTables.Employment_JOBS(idx) = f * bdat.NTables.Employment_JOBS(CInt(idx))
        bdat.NTables.Employment_FTE(idx) = f * bdat.NTables.Employment_FTE(CInt(idx))

        bdat.ImportExportUpdate()

    End Sub

    ''' <summary>
    ''' Clicking a row header selects the cell in that row at the current column; the industry
    ''' switches only while no edit is pending.
    ''' </summary>
    Private Sub CellHeader_Click(sender As Object, e As EventArgs) Handles dgvnn.RowHeaderMouseClick
        Dim x As Integer = 0
        x = dgvnn.CurrentRow.Index
        Dim y As Integer = dgvnn.CurrentCell.ColumnIndex
        dgvnn.ClearSelection()
        dgvnn.CurrentCell = dgvnn.Rows(x).Cells(y)
        dgvnn.CurrentCell.Selected = True
        If Not isEdited Then
            headersListBox.SelectedIndex = x 'Update if selected index has been changed

        End If
    End Sub


    ''' <summary>
    ''' Lets through digits, the decimal point and control keys such as Backspace. Anything else,
    ''' including a minus sign, is discarded, so negative values cannot be typed.
    ''' </summary>
    Private Sub TextBox_keyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> "." And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

    Private Sub dgvnn_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvnn.EditingControlShowing
        ' Every column is a plain text column, so the editing control is always a TextBox.
        ' The grid reuses its text box, so the handler is attached once.
        RemoveHandler DirectCast(e.Control, TextBox).KeyPress, AddressOf TextBox_keyPress
        AddHandler DirectCast(e.Control, TextBox).KeyPress, AddressOf TextBox_keyPress

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Applies the edit, then reopens navigation and clears isEdited so that another row can be
        ' chosen.
        ProceedButton_Click(sender, e)
        freezeDisp(True)
        isEdited = False
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs)

    End Sub

End Class
