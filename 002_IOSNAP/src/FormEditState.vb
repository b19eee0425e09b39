' Shows one state's five series per row (employment, employee compensation, gross operating
' surplus, taxes and gross regional product) in an editable grid, and hands the edited values back
' to the caller. The constructor loads the state record and a clone of it, builds the row-label
' list and sets up two track bars. Form_Load then fills the grid from the original record. The
' list box, both track bars and grid clicks keep one current row in step through UpdateDispRow.
' The check button flags rows whose compensation, surplus and taxes miss the product by more than
' 1.0; on confirmation it writes the grid into the clone, sets isChangeApproved and closes with
' DialogResult OK, while Undo reloads the grid from the untouched original.
Option Compare Text
Imports Matrix_Lib


Public Class FormEditState
    Dim bdat As BEAData
    ''' <summary>
    ''' Column titles. Their order fixes the cell index used throughout: 0 employment, 1
    ''' compensation, 2 surplus, 3 taxes, 4 product; the balance check sums cells 1 to 3 and
    ''' compares the result with cell 4.
    ''' </summary>
    Dim headersCols As String() = {"Employment", "Employee Compensation", "Gross Operating Surplus", "Taxes", "Gross Regional product"}
    ''' <summary>
    ''' Row labels, one per table row; entry i names grid row i and list box item i, so all three
    ''' must stay in the same order.
    ''' </summary>
    Dim headersRows As ArrayList = New ArrayList()
    Public view_options As ViewOptions
    Public isEdited As Boolean = False
    Dim modifiedColumn As Vector

    Dim non_edit_color As Color = Color.LightGray
    Dim edit_color As Color = SystemColors.Window

    Dim cellwidth As Integer = 150
    Public statedat As StateData
    Dim statecode As String
    ''' <summary>
    ''' Set only after the user confirms a grid with no flagged rows; until then newStatData still
    ''' holds the constructor's clone unchanged.
    ''' </summary>
    Public isChangeApproved As Boolean = False
    Public newStatData As StateData

    Public Sub New(ByRef b As BEAData, ByVal st_code As String, ByVal stname As String)
        ' This call is required by the designer.
        Dim j As Integer

        InitializeComponent()

        bdat = b
        statecode = st_code
        ' statedat is never written here, so Undo can always restore from it; approved edits go
        ' only into the clone made next.
        statedat = bdat.RegStateData.GetState(statecode)
        newStatData = statedat.Clone()

        For j = 0 To bdat.NTables.Make().NoRows - 1
            headersRows.Add(bdat.NTables.hdrInd(j))
        Next

        ' Both track bars run inverted against the list, so the top position (Maximum) means row
        ' 0; starting at Maximum matches the list selection of row 0 set below.
        tbar.Maximum = headersRows.Count - 1
        tbar.Minimum = 0
        tbar.Value = headersRows.Count - 1

        tbar2.Maximum = headersRows.Count - 1
        tbar2.Minimum = 0
        tbar2.Value = headersRows.Count - 1

        ' The counter is appended to any error text, giving the 1-based position of the label that
        ' failed to add.
        Dim i As Integer = 0
        For Each itemname As String In headersRows
            i += 1
            Try
                headersListBox.Items.Add(itemname)
            Catch ex As Exception
                MsgBox(ex.Message & i)
            End Try
        Next

        label_ElementEdited.Text = headersCols(0)
        ' This raises SelectedIndexChanged before the grid has rows or a current cell; the handler
        ' skips its first call, so UpdateDispRow does not run here.
        headersListBox.SelectedIndex = 0

        Me.Label4.Text = stname + "   (" + st_code + ")"
        Me.Label2.Hide()

        view_options = New ViewOptions

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub Form_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim rowa As DataGridViewRow

        dgvnn.Columns.Clear()
        dgvnn.RightToLeft = Windows.Forms.RightToLeft.No
        dgvnn.RowHeadersWidth = 275
        dgvnn.RowTemplate.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        dgvnn.RowTemplate.Height = 24
        Dim col As String, i As Integer
        For i = 0 To headersCols.Length - 1
            col = headersCols(i)
            dgvnn.Columns.Add(col, col)
        Next
        For Each column As DataGridViewColumn In dgvnn.Columns
            column.MinimumWidth = 150
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        dgvnn.RowHeadersVisible = True
        dgvnn.AllowUserToAddRows = False

        ' Row count follows the length of the employment vector, so headersRows must hold at least
        ' that many labels.
        For i = 0 To statedat.getEmployment.Count - 1
            rowa = New DataGridViewRow()
            rowa.CreateCells(dgvnn)

            Dim dd As Decimal

            ' Each value goes through Decimal and is stored as text with two decimals;
            ' Decimal.Round rounds midpoints to even, so 2.345 shows as "2.34" and 1234.567 shows
            ' as "1234.57".
            dd = New Decimal(statedat.getEmployment()(i))
            rowa.Cells(0).Value = dd.Round(dd, 2).ToString("f2")
            dd = New Decimal(statedat.getEC()(i))
            rowa.Cells(1).Value = dd.Round(dd, 2).ToString("f2")
            dd = New Decimal(statedat.getGOS()(i))
            rowa.Cells(2).Value = dd.Round(dd, 2).ToString("f2")
            dd = New Decimal(statedat.getT()(i))
            rowa.Cells(3).Value = dd.Round(dd, 2).ToString("f2")
            dd = New Decimal(statedat.getGDP()(i))
            rowa.Cells(4).Value = dd.Round(dd, 2).ToString("f2")

            rowa.HeaderCell.Value = headersRows(i)
            dgvnn.Rows.Add(rowa)
        Next

        For i = 0 To headersCols.Length - 1
            dgvnn.Columns(i).DefaultCellStyle.BackColor = edit_color
        Next
    End Sub

    Private Sub tbar_Changed(sender As System.Object, e As System.EventArgs) Handles tbar.ValueChanged
        ' The static flag skips the first call, which comes when the constructor sets Value, so
        ' only later moves reach the list box.
        Static shs As Integer = 0

        If shs > 0 Then
            ' Inverts the bar position into a row index; with 10 rows, Value 9 selects row 0 and
            ' Value 0 selects row 9.
            Dim idx As Integer = headersRows.Count - tbar.Value - 1
            headersListBox.SelectedIndex = idx
        End If
        shs = 1
        freezeDisp(True)
    End Sub
    Private Sub tbar4_Changed(sender As System.Object, e As System.EventArgs)
        Static shs As Integer = 0

        If shs > 0 Then
        End If
        shs = 1
        freezeDisp(True)
    End Sub

    Private Sub tbar2_Changed(sender As System.Object, e As System.EventArgs) Handles tbar2.ValueChanged
        Static shs As Integer = 0

        If shs > 0 Then
            Dim idx As Integer = headersRows.Count - tbar2.Value - 1
            headersListBox.SelectedIndex = idx
        End If
        shs = 1
        freezeDisp(True)
    End Sub
    Private Sub headersListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles headersListBox.SelectedIndexChanged
        ' Skips the first selection change, which comes from the constructor, because
        ' UpdateDispRow reads dgvnn.CurrentCell and the grid has no cells yet at that point.
        Static shs = 0
        If shs > 0 Then
            Dim scode As String = headersListBox.SelectedItem.ToString().Trim()
            Dim idx As Integer = headersListBox.SelectedIndex
            UpdateDispRow(idx)
        End If
        shs = 1
        freezeDisp(True)
    End Sub

    Private Sub freezeDisp(ByVal dispstate As Boolean)
    End Sub

    Private Sub dgvnn_CellClick(sender As System.Object, e As DataGridViewCellEventArgs) Handles dgvnn.CellClick
        Dim dgv As DataGridView
        dgv = CType(sender, DataGridView)
        ' Passing True selects the whole cell text, so typing replaces the value instead of
        ' appending to it.
        dgv.BeginEdit(True)
        ' Setting the list index runs UpdateDispRow, which moves the track bars and sets the
        ' current cell back to this same row and column.
        headersListBox.SelectedIndex = dgvnn.CurrentRow.Index
        If Not isEdited Then
            label_ElementEdited.Text = headersCols(dgvnn.CurrentCell.ColumnIndex)
        End If
    End Sub

    ''' <summary>
    ''' Runs when a cell edit ends and clears the Tomato flag on a row once it balances again; only
    ''' the check button sets flags.
    ''' </summary>
    Private Sub dgvnn_CellChange(sender As System.Object, e As DataGridViewCellEventArgs) Handles dgvnn.CellEndEdit
        Dim yidx As Integer = e.RowIndex
        Dim ec As Double = 0.0
        Dim gos As Double = 0.0
        Dim ts As Double = 0.0
        Dim gdp As Double = 0.0

        ' Only rows flagged by the balance check are tested here; editing a row that was never
        ' flagged does not flag it. A row with a cell that is not a number stays flagged.
        If dgvnn.Rows(yidx).Cells(4).Style.BackColor = Color.Tomato AndAlso Array.TrueForAll({1, 2, 3, 4}, Function(c) IsNumeric(dgvnn.Rows(yidx).Cells(c).Value)) Then
            ec = CDbl(dgvnn.Rows(yidx).Cells(1).Value)
            gos = CDbl(dgvnn.Rows(yidx).Cells(2).Value)
            ts = CDbl(dgvnn.Rows(yidx).Cells(3).Value)
            gdp = CDbl(dgvnn.Rows(yidx).Cells(4).Value)

            ' Tolerance of 1.0 in the units shown: compensation 100, surplus 50, taxes 20.5 and
            ' product 171 differ by 0.5 and pass; a product of 172 would still pass (difference
            ' 1.5 fails only above 1.0, e.g. product 172 gives 1.5 and stays flagged).
            If Math.Abs(ec + gos + ts - gdp) <= 1.0 Then
                dgvnn.Rows(yidx).Cells(1).Style.BackColor = edit_color
                dgvnn.Rows(yidx).Cells(2).Style.BackColor = edit_color
                dgvnn.Rows(yidx).Cells(3).Style.BackColor = edit_color
                dgvnn.Rows(yidx).Cells(4).Style.BackColor = edit_color
            End If
        End If
    End Sub

    Private Sub dgvnn_CellValueChanged(sender As System.Object, e As DataGridViewCellEventArgs) Handles dgvnn.CellValueChanged
    End Sub

    ''' <summary>
    ''' Moves every row indicator to idx while keeping the current column. Track bar values use the
    ''' same inversion: with 10 rows, idx 3 gives Value 6. Setting those values raises tbar_Changed,
    ''' which selects the same idx again, so all controls settle on one row.
    ''' </summary>
    Private Sub UpdateDispRow(ByVal idx As Integer)
        Dim ox As Integer = dgvnn.CurrentCell.ColumnIndex
        tbar.Value = headersRows.Count - idx - 1
        tbar2.Value = headersRows.Count - idx - 1

        headersListBox.SelectedIndex = idx
        dgvnn.CurrentCell = dgvnn.Rows(idx).Cells(ox)
    End Sub

    Private Sub updateDisp(ByVal idx As Integer)
        Dim j As Integer
        Dim oy As Integer = headersListBox.SelectedIndex
        label_ElementEdited.Text = headersCols(idx)

        If idx > 0 Then
            For j = 0 To idx - 1
                dgvnn.Columns(j).ReadOnly = True
                dgvnn.Columns(j).DefaultCellStyle.BackColor = non_edit_color
            Next
        End If

        If idx < headersCols.Length - 1 Then
            For j = idx + 1 To headersCols.Length - 1
                dgvnn.Columns(j).ReadOnly = True
                dgvnn.Columns(j).DefaultCellStyle.BackColor = non_edit_color
            Next
        End If

        dgvnn.Columns(idx).ReadOnly = False
        dgvnn.Columns(idx).DefaultCellStyle.BackColor = edit_color

        dgvnn.CurrentCell = dgvnn.Rows(oy).Cells(idx)
    End Sub

    Private Sub CellHeader_Click(sender As Object, e As EventArgs) Handles dgvnn.RowHeaderMouseClick
        Dim selectedrow As Integer = 0
        ' Makes the employment cell of the current row the only selected cell, so a header click
        ' always lands in column 0.
        selectedrow = dgvnn.CurrentRow.Index
        dgvnn.ClearSelection()
        dgvnn.CurrentCell = dgvnn.Rows(selectedrow).Cells(0)
        dgvnn.CurrentCell.Selected = True

        ' The list box follows the clicked row, which through UpdateDispRow also moves both track
        ' bars.
        If Not isEdited Then
            headersListBox.SelectedIndex = selectedrow

        End If
    End Sub

    Private Sub ProceedButton_Click(sender As System.Object, e As System.EventArgs)
        Dim result = MessageBox.Show("Do you want to proceed?", "Alert", MessageBoxButtons.YesNoCancel)
    End Sub

    Private Sub UndoButton_Click(sender As System.Object, e As System.EventArgs) Handles UndoButton.Click

        Dim dd As Decimal

        ' Rewrites every cell from the original record with the same two-decimal formatting as
        ' Form_Load and clears any Tomato flags, discarding all edits made since the form opened.
        For i As Integer = 0 To statedat.getEmployment.Count - 1
            dd = New Decimal(statedat.getEmployment()(i))
            dgvnn.Rows(i).Cells(0).Value = dd.Round(dd, 2).ToString("f2")
            dd = New Decimal(statedat.getEC()(i))
            dgvnn.Rows(i).Cells(1).Value = dd.Round(dd, 2).ToString("f2")
            dd = New Decimal(statedat.getGOS()(i))
            dgvnn.Rows(i).Cells(2).Value = dd.Round(dd, 2).ToString("f2")
            dd = New Decimal(statedat.getT()(i))
            dgvnn.Rows(i).Cells(3).Value = dd.Round(dd, 2).ToString("f2")
            dd = New Decimal(statedat.getGDP()(i))
            dgvnn.Rows(i).Cells(4).Value = dd.Round(dd, 2).ToString("f2")

            dgvnn.Rows(i).Cells(1).Style.BackColor = edit_color
            dgvnn.Rows(i).Cells(2).Style.BackColor = edit_color
            dgvnn.Rows(i).Cells(3).Style.BackColor = edit_color
            dgvnn.Rows(i).Cells(4).Style.BackColor = edit_color
        Next
        ' No row is flagged after the reset, so the warning label is hidden.
        Me.Label2.Hide()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        Dim ec As Double = 0.0
        Dim gos As Double = 0.0
        Dim ts As Double = 0.0
        Dim gdp As Double = 0.0

        Dim bad_row_count As Integer = 0

        Me.Label2.Hide()

        ' Each row is judged on its own; ec, gos, ts and gdp are read only when every cell of that
        ' row is numeric, and OrElse keeps stale values from an earlier row out of the test.
        For i As Integer = 0 To dgvnn.RowCount - 1
            ' A row with a cell that is not a number, employment included, is flagged.
            Dim row As DataGridViewRow = dgvnn.Rows(i)
            Dim numeric As Boolean = Array.TrueForAll({0, 1, 2, 3, 4}, Function(c) IsNumeric(row.Cells(c).Value))
            If numeric Then
                ec = CDbl(dgvnn.Rows(i).Cells(1).Value)
                gos = CDbl(dgvnn.Rows(i).Cells(2).Value)
                ts = CDbl(dgvnn.Rows(i).Cells(3).Value)
                gdp = CDbl(dgvnn.Rows(i).Cells(4).Value)
            End If
            ' Resets the row's default colour; the per-cell Tomato styles set below override it
            ' for flagged rows.
            dgvnn.Rows(i).DefaultCellStyle.BackColor = edit_color  ' reset color
            If Not numeric OrElse Math.Abs(ec + gos + ts - gdp) > 1.0 Then
                Me.Label2.Show()
                dgvnn.Rows(i).Cells(1).Style.BackColor = Color.Tomato
                dgvnn.Rows(i).Cells(2).Style.BackColor = Color.Tomato
                dgvnn.Rows(i).Cells(3).Style.BackColor = Color.Tomato
                dgvnn.Rows(i).Cells(4).Style.BackColor = Color.Tomato
                ' Any flagged row blocks the confirmation prompt, so the user must correct the row
                ' or press Undo and then check again.
                bad_row_count += 1
            End If
        Next

        ' Reached only when every row is numeric and balanced, so each CDbl conversion below
        ' succeeds.
        If bad_row_count = 0 Then
            Dim result = MessageBox.Show("Do you want to proceed?", "Alert", MessageBoxButtons.YesNo)
            If result = DialogResult.No Then

            ElseIf result = DialogResult.Yes Then
                isChangeApproved = True
                ' assemble the newStatData 

                Dim new_empl As Vector = New Vector(statedat.getEmployment().Count)
                ' Vectors are sized from the original record's lengths and filled from grid rows
                ' by the same index, so grid row i becomes element i. Cells the user left
                ' unchanged come back as their two-decimal text, not at the original precision.
                Dim new_ec As Vector = New Vector(statedat.getEC().Count)
                Dim new_gos As Vector = New Vector(statedat.getGOS().Count)
                Dim new_t As Vector = New Vector(statedat.getT().Count)
                Dim new_gdp As Vector = New Vector(statedat.getGDP().Count)

                For i As Integer = 0 To new_empl.Count - 1
                    new_empl(i) = CDbl(dgvnn.Rows(i).Cells(0).Value)
                    new_ec(i) = CDbl(dgvnn.Rows(i).Cells(1).Value)
                    new_gos(i) = CDbl(dgvnn.Rows(i).Cells(2).Value)
                    new_t(i) = CDbl(dgvnn.Rows(i).Cells(3).Value)
                    new_gdp(i) = CDbl(dgvnn.Rows(i).Cells(4).Value)

                Next
                ' Only the clone is updated; statedat keeps its original values.
                newStatData.setEmployment(new_empl)
                newStatData.setEC(new_ec)
                newStatData.setGOS(new_gos)
                newStatData.setT(new_t)
                newStatData.setGDP(new_gdp)
                ' Returns OK to a caller that opened the form with ShowDialog; answering No leaves
                ' the form open and newStatData unchanged.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()

            End If

        End If
    End Sub
End Class
