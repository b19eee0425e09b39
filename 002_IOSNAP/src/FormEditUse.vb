Option Compare Text

Imports Matrix_Lib

Public Class FormEditUse
    Private headersCols As New ArrayList
    Private headersRows() As String

    Public view_options As ViewOptions
    Private cellwidth As Integer = 125
    Private bdat As BEAData

    Public isEdited As Boolean = False  ' Tracks if edits already occurred to determine which view sum is to be used.
    Private modifiedColumn As Vector
    Private non_edit_color As Color = Color.LightGray
    Private edit_color As Color = System.Drawing.SystemColors.Window
    Private s_color As Color = System.Drawing.SystemColors.ScrollBar
    Private Const ed_field As String = "."


    Public Sub New(ByRef b As BEAData)
        ' This call is required by the designer.
        InitializeComponent()

        '' Load new BEADAT created before the creation of this form
        bdat = b

        '' Define headers and rows for display
        Dim tmp As String
        'Populating listbox with industry names, ened originally to work with many other tables
        For Each tmp In bdat.NTables.hdrInd
            headersCols.Add(tmp)
        Next

        'small change aimed at removing error when >6 VA rows and matching with value added subtotal
        headersRows = bdat.hdrComm
        ' ReDim takes an upper bound, so the array ends up one longer than the commodity and VA
        ' headers together, and the last slot stays Nothing. The row loops in Form_Load never read
        ' it. ReDim Preserve copies into a new array, so bdat.hdrComm itself keeps its length.
        ReDim Preserve headersRows(bdat.hdrComm.Length + bdat.hdrVA.Length)    'validate if the one offset
        For i As Integer = bdat.hdrComm.Length To bdat.hdrComm.Length + bdat.hdrVA.Length - 1
            headersRows(i) = bdat.hdrVA(i - bdat.hdrComm.Length)
        Next

        tbar2.Maximum = headersCols.Count - 1
        tbar2.Minimum = 0
        tbar2.Value = 0

        tbar.Maximum = headersCols.Count - 1
        tbar.Minimum = 0
        ' The vertical bar is inverted so the top position is industry 0: index = Count - Value -
        ' 1, e.g. with 15 industries Value 14 is index 0.
        tbar.Value = headersCols.Count - 1
        For Each tmp In headersCols
            headersListBox.Items.Add(tmp)
        Next

        headersListBox.SelectedIndex = 0
        label_sectoredited.Text = headersCols(0) & "."
        view_options = New ViewOptions()
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles MyBase.Load

        '' First clear dgvnn
        dgvnn.Columns.Clear()
        summarydgvnn.Columns.Clear()

        '' Then set its look and feel
        dgvnn.RightToLeft = RightToLeft.No
        '' Because the label for the row can be long.  So we widens the margin
        dgvnn.RowHeadersWidth = 275
        dgvnn.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        dgvnn.RowTemplate.Height = 24

        summarydgvnn.RightToLeft = RightToLeft.No
        summarydgvnn.RowHeadersWidth = 150
        summarydgvnn.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        summarydgvnn.RowTemplate.Height = 24

        For j As Integer = 0 To headersCols.Count - 1
            Dim tmp As String = CStr(headersCols(j))
            ' Grid column j is industry j; the 1-based number appears only in the header text.
            dgvnn.Columns.Add(((j + 1).ToString & ". " & tmp), ((j + 1).ToString & ". " & tmp))

        Next
        summarydgvnn.Columns.Add("a", "a")
        summarydgvnn.ColumnHeadersVisible = False

        '' Then set its columns' property
        Dim counter As Integer = 1
        For Each col As DataGridViewColumn In dgvnn.Columns
            col.MinimumWidth = cellwidth
            col.SortMode = DataGridViewColumnSortMode.NotSortable
            ' Column 0 starts editable to match the list box starting at index 0.
            If counter = 1 Then
                col.ReadOnly = False
            Else
                col.ReadOnly = True
                col.DefaultCellStyle.BackColor = Color.LightGray
            End If
            counter += 1
        Next
        dgvnn.RowHeadersVisible = True
        dgvnn.AllowUserToAddRows = False

        For Each col As DataGridViewColumn In summarydgvnn.Columns
            col.MinimumWidth = 150
            col.SortMode = DataGridViewColumnSortMode.NotSortable
            col.ReadOnly = True
            col.DefaultCellStyle.BackColor = s_color
            col.Selected = False
        Next

        summarydgvnn.RowHeadersVisible = True
        summarydgvnn.IsAccessible = False
        Dim row As DataGridViewRow
        '' Then fill in values for the dgvnn
        For irow As Integer = 0 To bdat.hdrComm.Length - 1
            row = New DataGridViewRow()
            row.CreateCells(dgvnn)
            For jcol As Integer = 0 To bdat.Use.NoCols - 1
                Dim tmpvalue As Decimal = CDec(bdat.Use(irow, jcol))
                ' Cells hold two-decimal text rather than numbers, so every reader converts the
                ' text back.
                row.Cells(jcol).Value = Decimal.Round(tmpvalue, 2).ToString("f2")
            Next

            row.HeaderCell.Value = (irow + 1).ToString & ". " & headersRows(irow)
            dgvnn.Rows.Add(row)
        Next

        For irow As Integer = 0 To bdat.hdrVA.Length - 1
            row = New DataGridViewRow()
            row.CreateCells(dgvnn)
            '' Then fill in values for the dgvnn
            For jcol As Integer = 0 To bdat.Use.NoCols - 1
                Dim tmpvalue As Decimal = CDec(bdat.NTables.VA(irow, jcol))
                row.Cells(jcol).Value = Decimal.Round(tmpvalue, 2).ToString("f2")
            Next

            row.HeaderCell.Value = headersRows(bdat.hdrComm.Length + irow)
            dgvnn.Rows.Add(row)
        Next

        row = New DataGridViewRow()
        row.CreateCells(summarydgvnn)
        Dim tmpvalue1 As Decimal = CDec(getColSumUse(0))
        row.Cells(0).Value = Decimal.Round(tmpvalue1, 2).ToString("f2")
        row.HeaderCell.Value = "Edited Total"
        summarydgvnn.Rows.Add(row)

        row = New DataGridViewRow()
        row.CreateCells(summarydgvnn)
        row.Cells(0).Value = Decimal.Round(tmpvalue1, 2).ToString("f2")
        row.HeaderCell.Value = "Pre-Edit Total"
        summarydgvnn.Rows.Add(row)

        ''Third row for difference between first and second rows
        row = New DataGridViewRow()
        row.CreateCells(summarydgvnn)
        ' Both totals are equal at load, so the difference starts at 0.00.
        tmpvalue1 = CDec(summarydgvnn.Rows(0).Cells(0).Value - Me.summarydgvnn.Rows(1).Cells(0).Value)
        row.Cells(0).Value = Decimal.Round(tmpvalue1, 2).ToString("f2")
        row.HeaderCell.Value = "Difference"
        row.DefaultCellStyle.BackColor = Color.LightSteelBlue
        summarydgvnn.Rows.Add(row)

        summarydgvnn.AllowUserToAddRows = False

        '' Init class field modifiedColumn
        '' It to keep track of changed columns - for information only
        Dim rows As Integer = dgvnn.Rows.Count
        modifiedColumn = New Vector(rows)
    End Sub
    Private Sub dgvnsummary_selectionchanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles summarydgvnn.SelectionChanged

        ' Clearing the selection on every change keeps the read-only summary from showing a
        ' highlighted cell.
        summarydgvnn.ClearSelection()
    End Sub
    Private Function getColSumUse(ByVal id As Integer) As Double
        Dim a As New Vector(1)
        Dim sum As Double

        '' check if id < m, then use sumcol of USE matrix
        If id < bdat.Use.NoCols Then
            ' The vector holds Use rows followed by VA rows, in the same order as the grid rows,
            ' so this total is comparable with the edited grid column.
            a = New Vector(bdat.Use.NoRows + bdat.NTables.VA.NoRows)
            For i As Integer = 0 To bdat.Use.NoRows - 1
                a(i) = bdat.Use(i, id)
            Next

            Dim cnt As Integer = 0
            For i As Integer = bdat.Use.NoRows To bdat.Use.NoRows + bdat.NTables.VA.NoRows - 1
                a(i) = bdat.NTables.VA(cnt, id)
                cnt += 1
            Next

        Else
            '' Now calc sum of row from NTables.FinDem
            a = New Vector(bdat.FinDem.NoRows)

            ' An id past the Use columns reads FinDem column id - Use.NoCols, with no VA rows.
            For i As Integer = 0 To bdat.FinDem.NoRows - 1
                a(i) = bdat.FinDem(i, id - bdat.Use.NoCols)
            Next
        End If

        sum = Vector.sum(a)
        Return sum
    End Function

    Private Sub headersListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles headersListBox.SelectedIndexChanged
        '' Bug:  get SelectedIndexChanged event to fire twice.
        Static Dim cnt As Object = 0

        ' The first SelectedIndexChanged is raised by the constructor setting SelectedIndex to 0,
        ' before Form_Load has built the grid columns and summary rows that updateDisp writes to,
        ' so it is skipped.
        If cnt > 0 Then
            Dim s As String = headersListBox.SelectedItem.ToString.Trim
            Dim idx As Integer = headersListBox.SelectedIndex

            updateDisp(idx)
        End If
        cnt = 1

        freezeDisp(True)
    End Sub

    ''' Update the display.  Highlight the column that we are going to do
    ''' edit on the dgvnn.  All the numbers in the main dgvnn are read-only
    ''' except the current column.
    Private Sub updateDisp(ByVal idx As Integer)
        Dim countx As Integer
        Dim s As String = headersListBox.SelectedItem.ToString.Trim
        '' First display scrollbars
        tbar.Value = headersCols.Count - idx - 1
        tbar2.Value = idx

        '' Then select the corresponding cell in dgvnn
        headersListBox.SelectedIndex = idx
        label_sectoredited.Text = headersCols(idx) & "."

        '' Then enable cells to the left and disable them to the right
        '' of the target cell.  Also give them different colors and
        '' make the cells' contents selected.

        If idx > 0 Then
            For i As Integer = 0 To idx - 1
                dgvnn.Columns(i).ReadOnly = True
                dgvnn.Columns(i).DefaultCellStyle.BackColor = non_edit_color
            Next
        End If
        If idx < headersCols.Count - 1 Then
            For i As Integer = idx + 1 To headersCols.Count - 1
                dgvnn.Columns(i).ReadOnly = True
                dgvnn.Columns(i).DefaultCellStyle.BackColor = non_edit_color
            Next
        End If

        dgvnn.Columns(idx).ReadOnly = False
        dgvnn.Columns(idx).DefaultCellStyle.BackColor = edit_color

        ' This requires the grid to have at least one row.
        dgvnn.CurrentCell = dgvnn.Rows(0).Cells(idx)

        countx = bdat.Use.NoRows

        Dim tmpvalue As Decimal = CDec(getColSumUse(idx))

        '' Then display it on the text box to the right
        summarydgvnn.Rows(1).Cells(0).Value = Decimal.Round(tmpvalue, 2).ToString("f2")

        updateSummary(idx)
    End Sub
    Private Sub updateSummary(ByVal idx2 As Integer)
        '' Tampilkan penjumlahan kolom (edited - pre-edited)
        If isEdited Then
            '' if during until rebalance of edit in the USE table, we
            '' display the edited sum.
            Dim tmpvalue As Decimal = CDec(getEditedColumnSum())
            summarydgvnn.Rows(0).Cells(0).Value = Decimal.Round(tmpvalue, 2).ToString("f2")
        Else
            Dim tmpvalue As Decimal = CDec(getColSumUse(idx2))
            summarydgvnn.Rows(0).Cells(0).Value = Decimal.Round(tmpvalue, 2).ToString("f2")
        End If

        ' Rows 0, 1 and 2 are Edited Total, Pre-Edit Total and Difference; the cells hold "f2"
        ' text, and the subtraction converts it by late binding.
        Dim diff As Decimal = CDec(summarydgvnn.Rows(0).Cells(0).Value - summarydgvnn.Rows(1).Cells(0).Value)
        summarydgvnn.Rows(2).Cells(0).Value = Decimal.Round(diff, 2).ToString("f2")
    End Sub
    Private Sub ToNextButton_Click(ByVal sender As Object, _
                                   ByVal e As System.EventArgs)
        Dim idx As Integer = headersListBox.SelectedIndex
        '' If idx + 1 is already at the last index, then just ignore this button click.
        If idx < headersCols.Count - 1 Then
            headersListBox.SelectedIndex = idx + 1
        End If

        freezeDisp(True)
    End Sub
    Private Sub ToPreviousButton_Click(ByVal sender As Object, _
                                       ByVal e As System.EventArgs)
        Dim idx As Integer = headersListBox.SelectedIndex
        '' If idx is already at 0, then just ignore this button click.
        If idx > 0 Then
            headersListBox.SelectedIndex = idx - 1
        End If

        freezeDisp(True)
    End Sub
    Private Sub tbar_Changed(ByVal sender As Object, _
                             ByVal e As System.EventArgs) _
                             Handles tbar.ValueChanged
        '' fixing delta problem in tbar_changed
        '' added a static variable to keep track of state of scrollbar
        '' evaluates true if tbar value is non-zero
        '' so subsequent tbar_changed events will be evaluated

        Static Dim glob_status As Integer = 0

        'ScrollBars can only change value in increments of 1 unit, since there is no way to change large and small change without creating new class.
        If glob_status > 0 Then
            ' The first ValueChanged is ignored; for tbar it comes from the constructor moving the
            ' bar before the grid exists.
            Dim idx As Integer = headersCols.Count - tbar.Value - 1
            headersListBox.SelectedIndex = idx
        End If
        glob_status = 1
    End Sub
    Private Sub tbar2_Changed(ByVal sender As Object, _
                              ByVal e As System.EventArgs) _
                              Handles tbar2.ValueChanged
        '' fixing delta problem in tbar_changed
        '' added a static variable to keep track of state of scrollbar
        '' evaluates true if tbar2 value is non-zero
        '' so subsequent tbar2_changed events will be evaluated

        Static Dim glob_status As Integer = 0

        ' ScrollBars can only change value in increments of 1 unit, since there is no way to change large and small change without creating new class.
        If glob_status > 0 Then
            Dim idx As Integer = tbar2.Value
            headersListBox.SelectedIndex = idx
        End If
        glob_status = 1
    End Sub

    Private Sub dgvnn_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
            Handles dgvnn.CellClick
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        dgv.BeginEdit(True)

        Dim colidx As Integer = e.ColumnIndex
        ' A row header click reports column -1, which is no industry.
        If colidx < 0 Then Exit Sub

        If isEdited = False Then

            ' Changing the list selection runs updateDisp, which makes the clicked column the
            ' editable one; while edited, the selection does not move.
            headersListBox.SelectedIndex = colidx
        Else
            If dgvnn.Columns(colidx).ReadOnly Then
                MsgBox("Editing is restricted to one industry at a time.  Balance before moving to the next industry.")
            End If
        End If

    End Sub
    Private Sub dgvnn_CellChange(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
    Handles dgvnn.CellEndEdit

        Dim colIdx As Integer = e.ColumnIndex
        Dim rowIdx As Integer = e.RowIndex

        ' Check to ensure the text entered is numeric
        Dim tmp As Double      ' Used in the TryParse function

        If Double.TryParse(CStr(dgvnn.Rows(rowIdx).Cells(colIdx).Value), tmp) Then
            Dim tmpvalue As Decimal = CDec(tmp)
            Dim tmpvalue_s As String = CStr(dgvnn.Rows(rowIdx).Cells(colIdx).Value)
            Dim tmpvalueORg As String = Decimal.Round(tmpvalue, 2).ToString("f2")
            ' String.Compare returns non-zero when the texts differ, so only entries not already
            ' in two-decimal form are rewritten, e.g. "12.5" becomes "12.50".
            If String.Compare(tmpvalueORg, tmpvalue_s) Then
                dgvnn.Rows(rowIdx).Cells(colIdx).Value = tmpvalueORg
            End If

            Dim colselected As Integer = headersListBox.SelectedIndex
            Dim currentvalue As Double
            If colselected < bdat.Use.NoCols Then
                If rowIdx < bdat.Use.NoRows Then
                    currentvalue = bdat.Use(rowIdx, colselected)
                Else
                    currentvalue = bdat.NTables.VA(rowIdx - bdat.Use.NoRows, colselected)
                End If
            Else
                If rowIdx < bdat.Use.NoRows Then
                    currentvalue = bdat.FinDem(rowIdx, colselected - bdat.Use.NoCols)
                End If

            End If

            ' The comparison is against the stored table value as the grid shows it, to two
            ' decimals, so leaving 12.35 as it was (stored 12.3456) is no edit. Once set, isEdited
            ' stays True until Balance or Reset.
            If tmpvalueORg <> Decimal.Round(CDec(currentvalue), 2).ToString("f2") Then

                freezeDisp(False)
                isEdited = True
            End If
        End If

        If isEdited Then
            ' While isEdited is True, updateSummary ignores its argument and sums the column
            ' selected in the list box.
            updateSummary(0)
        End If

    End Sub
    Private Sub dgvnn_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles dgvnn.CellValueChanged
    End Sub
    Private Sub freezeDisp(ByVal dispstate As Boolean)
        headersListBox.Enabled = dispstate
        tbar2.Enabled = dispstate
        tbar.Enabled = dispstate

    End Sub
    Private Sub Undo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UndoButton.Click

        freezeDisp(True)
        isEdited = False
        Dim idx As Integer = headersListBox.SelectedIndex

        ' Selecting a neighbour and then the original index forces SelectedIndexChanged to run
        ' updateDisp again. When idx is 0 this needs at least two industries.
        If (idx > 0) Then
            headersListBox.SelectedIndex = idx - 1
            headersListBox.SelectedIndex = idx
        Else
            headersListBox.SelectedIndex = idx + 1
            headersListBox.SelectedIndex = idx
        End If

        '' Return dgvnn's value to original table properties counterpart
        '' Then fill in values for the dgvnn
        For irow As Integer = 0 To bdat.hdrComm.Length - 1
            Dim row As New DataGridViewRow
            row = dgvnn.Rows(irow)
            For jcol As Integer = 0 To bdat.Use.NoCols - 1
                Dim tmpvalue As Decimal = CDec(bdat.Use(irow, jcol))
                row.Cells(jcol).Value = Decimal.Round(tmpvalue, 2).ToString("f2")
            Next
        Next

        '' Then fill in values for the dgvnn
        For irow As Integer = 0 To bdat.hdrVA.Length - 1
            Dim row As New DataGridViewRow
            row = dgvnn.Rows(bdat.hdrComm.Length + irow)
            For jcol As Integer = 0 To bdat.Use.NoCols - 1
                Dim tmpvalue As Decimal = CDec(bdat.NTables.VA(irow, jcol))
                row.Cells(jcol).Value = Decimal.Round(tmpvalue, 2).ToString("f2")
            Next
        Next
        freezeDisp(True)

    End Sub
    Private Function getEditedColumnSum() As Double
        Dim sum As Double = 0.0
        Dim cellval As Double = 0.0

        Dim rows As Integer = dgvnn.Rows.Count
        Dim a As New Vector(rows)
        Dim cx As Integer = headersListBox.SelectedIndex
        ' Columns past Use.NoCols leave out the VA rows, as in dgvnn_CellChange.
        If cx >= bdat.Use.NoCols Then
            rows = rows - bdat.NTables.VA.NoRows
        End If

        Dim tmpvalue As Decimal
        For i As Integer = 0 To rows - 1
            ' A cell that does not parse is rewritten with the stored Use, VA or final demand
            ' value, so the grid and the returned sum agree.
            If Not Double.TryParse(CStr(dgvnn.Rows(i).Cells(cx).Value), cellval) Then
                Try
                    If cx >= bdat.Use.NoCols Then
                        tmpvalue = CDec(bdat.FinDem(i, cx - bdat.Use.NoCols))
                    ElseIf i < bdat.Use.NoRows Then
                        tmpvalue = CDec(bdat.Use(i, cx))
                    Else
                        tmpvalue = CDec(bdat.NTables.VA(i - bdat.Use.NoRows, cx))
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message & "  >" & CStr(i))
                End Try

                dgvnn.Rows(i).Cells(cx).Value = Decimal.Round(tmpvalue, 2).ToString("f2")
            End If
        Next

        For i As Integer = 0 To rows - 1
            a(i) = CDbl(dgvnn.Rows(i).Cells(cx).Value)
        Next
        sum = Vector.sum(a)
        Return sum
    End Function
    Private Sub ProceedButton_Click(ByVal sender As Object, _
                                    ByVal e As System.EventArgs) _
                                    Handles ProceedButton.Click

        Dim cj As Integer = headersListBox.SelectedIndex ' column job

        Dim m As New Matrix(bdat.Use.NoRows, bdat.Use.NoCols)
        Dim n As New Matrix(bdat.NTables.VA.NoRows, bdat.NTables.VA.NoCols)
        Dim colsum As Double = 0.0
        Dim colsumbefore As Double = 0.0
        Dim delta As Double = 0.0

        ' Cell values are "f2" text added by late binding; this loop is outside the Try, so a
        ' non-numeric cell throws here.
        For i As Integer = 0 To dgvnn.Rows.Count - 1
            colsum += dgvnn.Rows(i).Cells(cj).Value
        Next

        For i As Integer = 0 To bdat.Use.NoRows - 1
            colsumbefore += bdat.Use(i, cj)
        Next
        For i As Integer = 0 To bdat.NTables.VA.NoRows - 1
            colsumbefore += bdat.NTables.VA(i, cj)
        Next

        '' The common multiplier between the original MAKE and its transformation
        ' An industry whose column summed to zero has no multiplier; its Make row and employment
        ' stay as they are.

        delta = If(colsumbefore <> 0, colsum / colsumbefore, 1.0)

        Try
            ''Retrieve values from curent Use matrix
            For i As Integer = 0 To bdat.Use.NoRows - 1
                For j As Integer = 0 To bdat.Use.NoCols - 1
                    m(i, j) = If(j = cj, CDbl(dgvnn.Rows(i).Cells(j).Value), bdat.Use(i, j))
                Next
            Next

            For i As Integer = 0 To bdat.NTables.VA.NoRows - 1
                For j As Integer = 0 To bdat.Use.NoCols - 1
                    n(i, j) = If(j = cj, CDbl(dgvnn.Rows(bdat.Use.NoRows + i).Cells(j).Value), bdat.NTables.VA(i, j))
                Next
            Next

            ''Transfer Make
            For i As Integer = 0 To bdat.NTables.Make.NoCols - 1
                ' Make is scaled in place and then handed to SetMake.
                bdat.NTables.Make(cj, i) = delta * bdat.NTables.Make(cj, i)
            Next
            bdat.NTables.SetMake(bdat.NTables.Make)

            ' Only column cj comes from the grid text; the other columns keep their stored values.
            bdat.Use = m
            ''Transfer VA
            bdat.NTables.VA = n

            bdat.ImportExportUpdate()


            ''transfer Employment
            If cj < bdat.NTables.VA.NoCols Then
                bdat.NTables.Employment_JOBS(cj) = delta * bdat.NTables.Employment_JOBS(cj)
                bdat.NTables.Employment_FTE(cj) = delta * bdat.NTables.Employment_FTE(cj)
            End If


        Catch ex As Exception
            MsgBox("Error while transferring data. Ship abandoned!")
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' Make the selected column to be the current column in dgvuse and update display.
    Private Sub CellHeader_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) _
        Handles dgvnn.ColumnHeaderMouseClick
        ' Clicked column as main column
        Dim colIdx As Integer = e.ColumnIndex

        ' Locate the current row.  If for some reason the dgvnn.CurrentCell
        ' when the mouse click is not on the same row, then it is trouble.
        ' This help to ensure it is not the case.
        Dim rowIdx As Integer = dgvnn.CurrentRow.Index

        ' Then deselect all cells in dgvnn
        dgvnn.ClearSelection()
        '' Then make all cells in the corresponding column
        '' also the current cell
        dgvnn.CurrentCell = dgvnn.Rows(rowIdx).Cells(colIdx)
        dgvnn.CurrentCell.Selected = True

        '' Only update display if the amount has not been changed in dgvuse
        If isEdited = False Then
            ' Changing the selection here moves the editable column only when there are no pending
            ' edits.
            headersListBox.SelectedIndex = colIdx

        End If

    End Sub
    Private Sub TextBox_keyPress(sender As Object, e As KeyPressEventArgs)
        ' Only digits, "." and control keys such as Backspace get through; every other character,
        ' including "-", is swallowed, so negative entries can't be typed.
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> ed_field And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub dgvnn_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvnn.EditingControlShowing
        Dim tx As TextBox
        ' Columns.Add(name, text) creates text box columns, so the editing control is a TextBox.
        tx = CType(e.Control, TextBox)
        ' The grid reuses its text box, so the handler is attached once.
        RemoveHandler tx.KeyPress, AddressOf TextBox_keyPress
        AddHandler tx.KeyPress, AddressOf TextBox_keyPress
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Button1 has no DialogResult, so after balancing the form stays open for the next
        ' industry, whereas ProceedButton closes it with OK.
        ProceedButton_Click(sender, e)
        freezeDisp(True)
        isEdited = False
    End Sub


    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub
End Class
