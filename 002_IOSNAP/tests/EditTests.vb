''' <summary>
''' The edit dialogs, driven through their own buttons on the demo data.
''' </summary>
Public Class EditTests
    Private Shared Function Balanced(ByVal b As BEAData, ByVal c As Integer) As Boolean
        Dim q = Matrix.ColSum(b.NTables.Make)
        Return Math.Abs(b.Use.RowSum()(c) + b.FinDem.RowSum()(c) - q(c) - b.Import(0, c)) < 0.001
    End Function

    <Fact>
    Public Sub MakeEditScalesTheIndustryOnceAndRebalances()
        Dim b As BEAData = Demo.Load()
        Dim use00 = b.Use(0, 0), jobs = b.NTables.Employment_JOBS(0), fte = b.NTables.Employment_FTE(0)
        Dim f As New FormEditMake(b)
        f.Show()
        f.dgvnn(0, 0).Value = "476.00"
        f.ProceedButton.PerformClick()
        ' Row 0 went from 400 to 500: f = 1.25.
        Assert.Equal(476.0, b.NTables.Make(0, 0), 6)
        Assert.Equal(use00 * 1.25, b.Use(0, 0), 6)
        Assert.Equal(jobs * 1.25, b.NTables.Employment_JOBS(0), 6)
        Assert.Equal(fte * 1.25, b.NTables.Employment_FTE(0), 6)
        Assert.True(Balanced(b, 0))
    End Sub

    <Fact>
    Public Sub MakeEditOfTheImportsRowStoresImports()
        Dim b As BEAData = Demo.Load()
        Dim f As New FormEditMake(b)
        f.Show()
        Dim idx = b.NTables.Make.NoRows
        f.headersListBox.SelectedIndex = idx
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
        Dim before As Double = Matrix.ColSum(b.Use)(3) + Matrix.ColSum(b.NTables.VA)(3)
        Dim shown As Double = 0
        For i As Integer = 0 To f.dgvnn.RowCount - 1
            shown += CDbl(f.dgvnn(3, i).Value)
        Next
        f.dgvnn(3, 0).Value = (CDbl(f.dgvnn(3, 0).Value) + 30).ToString("f2")
        f.ProceedButton.PerformClick()
        Dim delta = (shown + 30) / before
        Assert.Equal(make30 * delta, b.NTables.Make(3, 3), 2)
        Assert.Equal(jobs * delta, b.NTables.Employment_JOBS(3), 2)
        Assert.True(Balanced(b, 0))
    End Sub

    <Fact>
    Public Sub FinalDemandOkStoresAndCancelLeavesUnchanged()
        Dim b As BEAData = Demo.Load()
        Dim y00 = b.FinDem(0, 0), m0 = b.Import(0, 0)
        Dim f As New FormEditFD(b)
        f.Show()
        f.dgvnn(0, 0).Value = y00 + 100
        f.ButtonCancel.PerformClick()
        Assert.Equal(y00, b.FinDem(0, 0))
        f = New FormEditFD(b)
        f.Show()
        f.dgvnn(0, 0).Value = y00 + 100
        f.ButtonOK.PerformClick()
        Assert.Equal(y00 + 100, b.FinDem(0, 0), 6)
        Assert.Equal(m0 + 100, b.Import(0, 0), 6)
    End Sub

    <Fact>
    Public Sub StateEditRefusesUnbalancedRowsAndStoresBalancedOnes()
        Dim b As BEAData = Demo.Load()
        Dim gdp = b.RegStateData.GetState("TX").GDP_base(1)
        Dim f As New FormEditState(b, "TX", "Texas")
        f.Show()
        f.dgvnn(4, 1).Value = (gdp + 50).ToString("f2")
        f.Button2.PerformClick()
        Assert.False(f.isChangeApproved)
        ' Balanced again (GOS takes the 50): the confirmation box is answered Yes.
        f.dgvnn(2, 1).Value = (CDbl(f.dgvnn(2, 1).Value) + 50).ToString("f2")
        Modal.WhileModal(Sub(box) box.DialogResult = DialogResult.Yes, Sub() f.Button2.PerformClick())
        Assert.True(f.isChangeApproved)
        Assert.Equal(gdp, b.RegStateData.GetState("TX").GDP_base(1))
        b.RegStateData.replaceState("TX", f.newStatData)
        Assert.Equal(Math.Round(gdp + 50, 2), b.RegStateData.GetState("TX").GDP_base(1), 6)
    End Sub

    <Fact>
    Public Sub EditsFromTheMenuUnderFederalAndStateDetailWorkInTheImputedLayout()
        Dim f As frmMain = Demo.MainWindow()
        f.SetGovLevel(GenDataStatus.dataStatusType.FedStateLocal)
        Dim rows As Integer = 0
        Modal.WhileModal(Sub(box)
                             If TypeOf box Is FormEditState Then rows = CType(box, FormEditState).dgvnn.RowCount : box.Close()
                             If TypeOf box Is FormEditMake Then
                                 CType(box, FormEditMake).dgvnn(0, 0).Value = "476.00"
                                 CType(box, FormEditMake).ProceedButton.PerformClick()
                             End If
                         End Sub, Sub()
                                      f.miEditState.DropDownItems(0).PerformClick()
                                      f.miEditMake.PerformClick()
                                  End Sub)
        f.SetGovLevel(GenDataStatus.dataStatusType.ImputedGov)
        Assert.Equal(f.bdat.NTables.getIndustryHeadersImputed.Length, rows)
        Assert.Equal(476.0, f.bdat.NTables.Make(0, 0), 6)
        Assert.Equal(7, f.bdat.NTables.Make.NoRows)
    End Sub
End Class
