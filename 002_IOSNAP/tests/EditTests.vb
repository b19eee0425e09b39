''' <summary>
''' The edit dialogs, driven through their own buttons on the demo data.
''' </summary>
Public Class EditTests
    ''' <summary>
    ''' Checks commodity c against the same identity DataFileTests uses, intermediate use plus final
    ''' demand equal to output plus imports, within 0.001 after an edit.
    ''' </summary>
    Private Shared Function Balanced(ByVal b As BEAData, ByVal c As Integer) As Boolean
        Dim q = Matrix.ColSum(b.NTables.Make)
        Return Math.Abs(b.Use.RowSum()(c) + b.FinDem.RowSum()(c) - q(c) - b.Import(0, c)) < 0.001
    End Function

    ''' <summary>
    ''' Raises a grid event as a user's key or end of edit would.
    ''' </summary>
    Private Shared Sub Raise(ByVal target As Control, ByVal name As String, ByVal e As EventArgs)
        ' Invokes a protected On... method by reflection, which raises the event so the form's
        ' handler runs as it would for a real key press or end of edit; e is passed in so the
        ' caller can read it afterwards.
        target.GetType.GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {e})
    End Sub

    ''' <summary>
    ''' A click on a header: the grid reports index -1 to the form's click handler (Mono's grid
    ''' raises no such event).
    ''' </summary>
    Private Shared Sub HeaderClick(ByVal f As Form, ByVal grid As DataGridView, ByVal col As Integer, ByVal row As Integer)
        ' Calls the form's private dgvnn_CellClick handler directly, with -1 as the column or row
        ' index that a header click carries.
        f.GetType.GetMethod("dgvnn_CellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {grid, New DataGridViewCellEventArgs(col, row)})
    End Sub

    ''' <summary>
    ''' Types k into the editing box of the current cell; True when the form lets it through.
    ''' </summary>
    Private Shared Function KeyPasses(ByVal g As DataGridView, ByVal k As Char) As Boolean
        ' BeginEdit(True) creates the EditingControl that receives the key press below.
        g.BeginEdit(True)
        Dim e As New KeyPressEventArgs(k)
        Raise(g.EditingControl, "OnKeyPress", e)
        ' CancelEdit followed by EndEdit restores the cell's value, so probing a key leaves the
        ' data unchanged.
        g.CancelEdit()
        g.EndEdit()
        ' The form sets Handled to reject a key, so a key that is not handled got through.
        Return Not e.Handled
    End Function

    <Fact>
    Public Sub MakeEditScalesTheIndustryOnceAndRebalances()
        Dim b As BEAData = Demo.Load()
        Dim use00 = b.Use(0, 0), jobs = b.NTables.Employment_JOBS(0), fte = b.NTables.Employment_FTE(0)
        Dim f As New FormEditMake(b)
        f.Show()
        ' Raises Make(0,0) from 376 to 476, so industry 0's output goes up by 100.
        f.dgvnn(0, 0).Value = "476.00"
        f.ProceedButton.PerformClick()
        ' Row 0 went from 400 to 500: f = 1.25.
        Assert.Equal(476.0, b.NTables.Make(0, 0), 6)
        ' Industry 0's use of inputs and both employment measures scale by the same factor as its
        ' output, and commodity 0 still balances afterwards.
        Assert.Equal(use00 * 1.25, b.Use(0, 0), 6)
        Assert.Equal(jobs * 1.25, b.NTables.Employment_JOBS(0), 6)
        Assert.Equal(fte * 1.25, b.NTables.Employment_FTE(0), 6)
        Assert.True(Balanced(b, 0))
        ' While the edit is pending, a header click (index -1) changes nothing.
        f.dgvnn(1, 0).Value = "5.00"
        ' Ending the edit by hand leaves a change pending, so the header clicks below happen
        ' during an edit.
        Raise(f.dgvnn, "OnCellEndEdit", New DataGridViewCellEventArgs(1, 0))
        HeaderClick(f, f.dgvnn, -1, 2)
        HeaderClick(f, f.dgvnn, 1, -1)
        ' Neither header click moved the industry selection away from 0.
        Assert.Equal(0, f.headersListBox.SelectedIndex)
    End Sub

    <Fact>
    Public Sub MakeEditOfAnIndustryWithNoOutputKeepsItsFigures()
        Dim b As BEAData = Demo.Load()
        ' Zeroing row 2 leaves industry 2 with no output, so no ratio of new to old output exists
        ' to scale by.
        For j As Integer = 0 To b.NTables.Make.NoCols - 1
            b.NTables.Make(2, j) = 0
        Next
        Dim jobs = b.NTables.Employment_JOBS(2)
        Dim f As New FormEditMake(b)
        f.Show()
        f.headersListBox.SelectedIndex = 2
        f.dgvnn(2, 2).Value = "10.00"
        f.ProceedButton.PerformClick()
        Assert.Equal(10.0, b.NTables.Make(2, 2), 6)
        ' Employment is compared exactly: with no old output it is not scaled at all.
        Assert.Equal(jobs, b.NTables.Employment_JOBS(2))
    End Sub

    <Fact>
    Public Sub MakeEditOfTheImportsRowStoresImports()
        Dim b As BEAData = Demo.Load()
        Dim f As New FormEditMake(b)
        f.Show()
        ' The imports row follows the Make rows in the list, so its index equals Make.NoRows,
        ' which is 7.
        Dim idx = b.NTables.Make.NoRows
        f.headersListBox.SelectedIndex = idx
        ' Column 1 of the imports row is commodity 1's imports, which lands in Import(0,1).
        f.dgvnn(1, idx).Value = "123.00"
        f.ProceedButton.PerformClick()
        Assert.Equal(123.0, b.Import(0, 1), 6)
    End Sub

    <Fact>
    Public Sub UseEditScalesMakeAndEmploymentOfAnyIndustry()
        Dim b As BEAData = Demo.Load()
        Dim make30 = b.NTables.Make(3, 3), jobs = b.NTables.Employment_JOBS(3)
        Dim f As New FormEditUse(b)
        f.Show()
        f.headersListBox.SelectedIndex = 3
        ' before is industry 3's stored total input, the Use column sum plus the value-added
        ' column sum.
        Dim before As Double = Matrix.ColSum(b.Use)(3) + Matrix.ColSum(b.NTables.VA)(3)
        Dim shown As Double = 0
        ' shown adds up column 3 as the grid displays it, already rounded to 2 places, because the
        ' form scales by the grid's total and not by the stored one.
        For i As Integer = 0 To f.dgvnn.RowCount - 1
            shown += CDbl(f.dgvnn(3, i).Value)
        Next
        f.dgvnn(3, 0).Value = (CDbl(f.dgvnn(3, 0).Value) + 30).ToString("f2")
        f.ProceedButton.PerformClick()
        ' delta is the new displayed total over the old stored total; if shown were equal to
        ' before, delta would be 1 + 30/before.
        Dim delta = (shown + 30) / before
        ' Compared to 2 decimals because the displayed values the form summed were rounded.
        Assert.Equal(make30 * delta, b.NTables.Make(3, 3), 2)
        Assert.Equal(jobs * delta, b.NTables.Employment_JOBS(3), 2)
        Assert.True(Balanced(b, 0))
        f.dgvnn.CurrentCell = f.dgvnn(3, 0)
        ' Backspace (character 8) is accepted in a Use grid cell.
        Assert.True(KeyPasses(f.dgvnn, ChrW(8)))
    End Sub

    <Fact>
    Public Sub UseEditChecksWhatTheGridShows()
        Dim b As BEAData = Demo.Load()
        ' 12.3456 is displayed as 12.35, so a cell left as shown must not count as a change even
        ' though its text differs from the stored value.
        b.Use(0, 0) = 12.3456
        Dim f As New FormEditUse(b)
        f.Show()
        ' A row header click is no industry.
        HeaderClick(f, f.dgvnn, -1, 1)
        Assert.Equal(0, f.headersListBox.SelectedIndex)
        ' Leaving a cell as shown is no edit.
        Raise(f.dgvnn, "OnCellEndEdit", New DataGridViewCellEventArgs(0, 0))
        Assert.True(f.headersListBox.Enabled)
        ' A cleared value-added cell takes its stored value back.
        f.dgvnn(0, 1).Value = "1.00"
        Raise(f.dgvnn, "OnCellEndEdit", New DataGridViewCellEventArgs(0, 1))
        ' The value-added row comes after the Use rows, so its index is Use.NoRows.
        Dim va = b.Use.NoRows
        f.dgvnn(0, va).Value = ""
        ' Ending the edit of the cleared cell opens a message box, which is closed; the cell then
        ' shows the stored VA(0,0) formatted to 2 places.
        Modal.WhileModal(Sub(box) box.Close(), Sub() Raise(f.dgvnn, "OnCellEndEdit", New DataGridViewCellEventArgs(0, va)))
        Assert.Equal(b.NTables.VA(0, 0).ToString("f2"), f.dgvnn(0, va).Value)
    End Sub

    <Fact>
    Public Sub UseEditOfAnIndustryWithNoInputsKeepsItsMakeRow()
        Dim b As BEAData = Demo.Load()
        ' Zeroing column 2 of both Use and value added leaves industry 2 with a stored input total
        ' of zero.
        For i As Integer = 0 To b.Use.NoRows - 1
            b.Use(i, 2) = 0
        Next
        For i As Integer = 0 To b.NTables.VA.NoRows - 1
            b.NTables.VA(i, 2) = 0
        Next
        Dim make22 = b.NTables.Make(2, 2)
        Dim f As New FormEditUse(b)
        f.Show()
        f.headersListBox.SelectedIndex = 2
        f.dgvnn(2, 0).Value = "10.00"
        f.ProceedButton.PerformClick()
        ' Make is compared exactly: with a zero old total, industry 2's output is not rescaled.
        Assert.Equal(make22, b.NTables.Make(2, 2))
    End Sub

    <Fact>
    Public Sub FinalDemandOkStoresAndCancelLeavesUnchanged()
        Dim b As BEAData = Demo.Load()
        Dim y00 = b.FinDem(0, 0), m0 = b.Import(0, 0)
        Dim f As New FormEditFD(b)
        f.Show()
        ' The first form is cancelled, so the 100 added here must never reach the data.
        f.dgvnn(0, 0).Value = y00 + 100
        f.ButtonCancel.PerformClick()
        Assert.Equal(y00, b.FinDem(0, 0))
        ' A new form reads b again, showing that Cancel stored nothing.
        f = New FormEditFD(b)
        f.Show()
        f.dgvnn(0, 0).Value = y00 + 100
        f.ButtonOK.PerformClick()
        Assert.Equal(y00 + 100, b.FinDem(0, 0), 6)
        ' Imports rise by the same 100 as final demand, which keeps commodity 0 balanced.
        Assert.Equal(m0 + 100, b.Import(0, 0), 6)
        ' Backspace and the minus sign can be typed.
        Assert.True(KeyPasses(f.dgvnn, ChrW(8)))
        Assert.True(KeyPasses(f.dgvnn, "-"c))
        ' A letter is rejected, while backspace and the minus sign above are accepted.
        Assert.False(KeyPasses(f.dgvnn, "x"c))
    End Sub

    <Fact>
    Public Sub StateEditRefusesUnbalancedRowsAndStoresBalancedOnes()
        Dim b As BEAData = Demo.Load()
        ' Texas's GDP_base(1) before any edit, used to check both the refusal and the stored
        ' value.
        Dim gdp = b.RegStateData.GetState("TX").GDP_base(1)
        Dim f As New FormEditState(b, "TX", "Texas")
        f.Show()
        ' Raises the figure in column 4 of row 1 by 50 with no matching change elsewhere in the
        ' row, leaving it unbalanced.
        f.dgvnn(4, 1).Value = (gdp + 50).ToString("f2")
        ' Button2 runs the check; an unbalanced row is not approved.
        f.Button2.PerformClick()
        Assert.False(f.isChangeApproved)
        ' Text that is not a number leaves the row flagged and the check refusing.
        f.dgvnn(2, 1).Value = "abc"
        ' Raising the end of edit makes the form check and flag the text "abc".
        Raise(f.dgvnn, "OnCellEndEdit", New DataGridViewCellEventArgs(2, 1))
        f.Button2.PerformClick()
        Assert.False(f.isChangeApproved)
        ' So does employment, which is no part of the balance.
        f = New FormEditState(b, "TX", "Texas")
        f.Show()
        f.dgvnn(0, 1).Value = "abc"
        ' Text in employment, column 0, is still refused even after the message box is answered
        ' Yes.
        Modal.WhileModal(Sub(box) box.DialogResult = DialogResult.Yes, Sub() f.Button2.PerformClick())
        Assert.False(f.isChangeApproved)
        f = New FormEditState(b, "TX", "Texas")
        f.Show()
        f.dgvnn(4, 1).Value = (gdp + 50).ToString("f2")
        ' Balanced again (GOS takes the 50): the confirmation box is answered Yes.
        f.dgvnn(2, 1).Value = (CDbl(f.dgvnn(2, 1).Value) + 50).ToString("f2")
        Modal.WhileModal(Sub(box) box.DialogResult = DialogResult.Yes, Sub() f.Button2.PerformClick())
        Assert.True(f.isChangeApproved)
        ' Approval alone does not write to b: Texas is unchanged until replaceState stores
        ' newStatData.
        Assert.Equal(gdp, b.RegStateData.GetState("TX").GDP_base(1))
        b.RegStateData.replaceState("TX", f.newStatData)
        ' The stored figure is the grid's value to 2 places, hence Math.Round on the expected
        ' figure.
        Assert.Equal(Math.Round(gdp + 50, 2), b.RegStateData.GetState("TX").GDP_base(1), 6)
    End Sub

    <Fact>
    Public Sub EditsFromTheMenuUnderFederalAndStateDetailWorkInTheImputedLayout()
        Dim f As frmMain = Demo.MainWindow()
        ' Switches to the federal and state layout before the edit dialogs are opened from the
        ' menus.
        f.SetGovLevel(GenDataStatus.dataStatusType.FedStateLocal)
        Dim rows As Integer = 0
        ' Each dialog the menus open is answered by its type: the state editor's row count is
        ' recorded and it is closed, and the Make editor gets the same 476 edit as the first test.
        Modal.WhileModal(Sub(box)
                             If TypeOf box Is FormEditState Then rows = CType(box, FormEditState).dgvnn.RowCount : box.Close()
                             If TypeOf box Is FormEditMake Then
                                 CType(box, FormEditMake).dgvnn(0, 0).Value = "476.00"
                                 CType(box, FormEditMake).ProceedButton.PerformClick()
                             End If
                         End Sub, Sub()
                                      ' Opens the editor for the first entry in the state submenu.
                                      f.miEditState.DropDownItems(0).PerformClick()
                                      f.miEditMake.PerformClick()
                                  End Sub)
        f.SetGovLevel(GenDataStatus.dataStatusType.ImputedGov)
        ' The state editor had as many rows as the imputed industry headers, even though it was
        ' opened under the federal and state layout.
        Assert.Equal(f.bdat.NTables.getIndustryHeadersImputed.Length, rows)
        ' The Make edit made under the federal and state layout shows up in the 7-row imputed Make
        ' table once the imputed layout is restored.
        Assert.Equal(476.0, f.bdat.NTables.Make(0, 0), 6)
        Assert.Equal(7, f.bdat.NTables.Make.NoRows)
    End Sub
End Class
