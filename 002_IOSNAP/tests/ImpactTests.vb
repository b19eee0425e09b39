''' <summary>
''' Checks BEAData.Requirements on a small matrix worked out by hand, and on a singular system where
''' it must throw. It then checks Impacts on the demo data against a column of the total
''' requirements, compares the result FormImpacts shows on its tab with a direct call, and shows
''' that regional supply shares affect the result once a region is applied. Requirements returns an
''' array of matrices, taking Make (industries by commodities) and Use. In the worked example, where
''' D is the identity, the matrices at indices 2 and 4 both equal (I - B)^-1.
''' </summary>
Public Class ImpactTests
    <Fact>
    Public Sub TotalRequirementsOfAHandWorkedExample()
        ' A diagonal Make means each industry makes exactly one commodity, so D is the identity.
        Dim V As New Matrix(New Double(,) {{100, 0}, {0, 200}})
        Dim U As New Matrix(New Double(,) {{10, 40}, {20, 20}})
        Dim r = BEAData.Requirements(V, U)
        ' B = [[.1 .2] [.2 .1]], D = I, so (I - B)^-1 = [[.9 .2] [.2 .9]] / .77.
        Assert.Equal(0.2, r(0)(0, 1), 12)
        ' det(I - B) = 0.9 x 0.9 - 0.2 x 0.2 = 0.77, so the inverse's diagonal is 0.9/0.77 and its
        ' off-diagonal is 0.2/0.77.
        Assert.Equal(0.9 / 0.77, r(2)(0, 0), 9)
        Assert.Equal(0.2 / 0.77, r(2)(1, 0), 9)
        Assert.Equal(0.9 / 0.77, r(4)(1, 1), 9)
    End Sub

    <Fact>
    Public Sub ASingularSystemRaisesTheLibrarysException()
        Dim V As New Matrix(New Double(,) {{100, 0}, {0, 100}})
        ' Using the same diagonal of 100s as both Make and Use gives B = 100/100 = I, so I - B is
        ' all zeros and cannot be inverted.
        Dim ex = Assert.ThrowsAny(Of ApplicationException)(Sub() BEAData.Requirements(V, V))
        Assert.Contains("singular", ex.Message)
    End Sub

    <Fact>
    Public Sub RequirementsTabsAndSummary()
        Dim f As frmMain = Demo.MainWindow()
        ' Adds the requirements tables to the main window; exactly five tabs have "Requirement" in
        ' their titles.
        f.ShowRequirements()
        Dim titles = f.TabControl1.TabPages.Cast(Of TabPage).Select(Function(t) t.Text).Where(Function(t) t.Contains("Requirement")).ToList
        Assert.Equal(5, titles.Count)
        Assert.Equal("Yes", f.bdat.worksum.requirementsTables)
        Assert.Contains("Requirements Tables" & vbTab & vbTab & vbTab & "Yes", f.txtSummary.Text)
    End Sub

    <Fact>
    Public Sub AUnitChangeGivesThatColumnOfTheTotalRequirements()
        Dim b As BEAData = Demo.Load()
        Dim L = BEAData.Requirements(b.NTables.Make, b.Use)(4)
        Dim shock As New Vector(7)
        ' A unit change in industry 2 alone, so the first result column should be column 2 of L.
        shock(2) = 1
        Dim r = b.Impacts(shock, False, False, False)
        Dim r2 = b.Impacts(shock, False, True, False)
        For i As Integer = 0 To 6
            Assert.Equal(L(i, 2), r(i, 0), 9)
            ' In every row Type II is at least Type I, and its total is strictly larger.
            Assert.True(r2(i, 0) >= r(i, 0))
            ' The second result column is employment per unit of output, Employment(i)/g(i), times
            ' the output impact.
            Assert.Equal(b.NTables.Employment(i) / b.g(i) * r(i, 0), r(i, 1), 9)
        Next
        Assert.True(Vector.sum(r2.RowSum) > Vector.sum(r.RowSum))
    End Sub

    <Fact>
    Public Sub EachImpactTypeReachesItsOwnComputation()
        Dim f As frmMain = Demo.MainWindow()
        For Each nm In {"miImpactInd1", "miImpactInd2", "miImpactComm1", "miImpactComm2"}
            Dim fi As New FormImpacts
            fi.Show()
            ' Picks the impact type by checking the radio button named after the matching menu
            ' item.
            DirectCast(fi.Controls.Find(nm, True)(0), RadioButton).Checked = True
            ' The entry dialog is given 100 in row 1 of dgv3 and confirmed.
            Modal.WhileModal(Sub(box)
                                Dim d As dialogImpactEntryForm = box
                                d.dgv3(0, 1).Value = "100"
                                d.OK_Button.PerformClick()
                            End Sub, Sub() fi.Button1.PerformClick())
            Dim byComm = nm.Contains("Comm"), typeII = nm.EndsWith("2")
            Dim t As TabContent = f.TabControl1.SelectedTab
            Assert.Equal(If(typeII, "Type II", "Type I") & If(byComm, " Commodity", " Industry") & " Impacts", t.Text)
            ' Commodity shocks have 9 entries and industry shocks 7; index 1 matches the dialog
            ' row that was filled.
            Dim shock As New Vector(If(byComm, 9, 7))
            shock(1) = 100
            Dim expected = f.bdat.Impacts(shock, byComm, typeII, False)
            Assert.Equal(expected(1, 0), CDbl(t.dgvnn(0, 1).Value), 9)
        Next
    End Sub

    <Fact>
    Public Sub SupplyMattersOnlyOnceRegionalized()
        Dim f As frmMain = Demo.MainWindow()
        Dim shock As New Vector(9)
        shock(0) = 100
        ' Before a region is applied, the last argument does not change the result.
        Assert.Equal(f.bdat.Impacts(shock, True, False, False)(0, 0), f.bdat.Impacts(shock, True, False, True)(0, 0))
        f.bdat.RegionSelected = f.bdat.RegStateData.GetState("TX")
        f.EditCrosshauling = False
        ' Applies Texas as the region without editing crosshauling, which brings its supply
        ' percentages below 1.
        f.ApplyRegion()
        Assert.True(f.bdat.SupplyPercent(0) < 1)
        ' With a supply share below 1, the last argument now changes the result.
        Assert.NotEqual(f.bdat.Impacts(shock, True, False, False)(0, 0), f.bdat.Impacts(shock, True, False, True)(0, 0))
    End Sub
End Class
