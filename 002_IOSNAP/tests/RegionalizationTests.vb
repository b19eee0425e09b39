''' <summary>
''' Drives the main window and its regionalization dialogs as a user would, on demo data from
''' Demo.MainWindow, and checks the regionalized tables against the state data they came from. Each
''' test opens frmRegMethod, through Choose or through the Regionalize menu item, and sets its
''' controls. Modal.WhileModal takes a handler for the box that opens and, as its second argument,
''' the click that opens it, so follow-up forms such as the state list or data grid are answered in
''' the handler. Five of the tests set EditCrosshauling to False before ApplyRegion; the
''' cross-hauling test sets it True and answers FormEditCrosshauling instead.
''' </summary>
Public Class RegionalizationTests
    ''' <summary>
    ''' Opens frmRegMethod on the main window's data, as the Regionalize menu does, and lets
    ''' choose act pick the region before OK.
    ''' </summary>
    Private Shared Function Choose(ByVal f As frmMain, ByVal pick As Action(Of frmRegMethod), Optional ByVal answer As Action(Of Form) = Nothing) As frmRegMethod
        Dim r As New frmRegMethod
        ' The dialog works on the window's own data and work summary, so the region it picks lands
        ' in f.bdat, which the tests read afterwards.
        r.bdat = f.bdat
        r.worksum = f.bdat.worksum
        r.Show()
        pick(r)
        ' By default any box that OK raises is just closed; tests expecting a follow-up form pass
        ' their own answer.
        Modal.WhileModal(If(answer, Sub(box) box.Close()), Sub() r.cmdOk.PerformClick())
        ' Fails at the point of choice when the dialog refused OK, rather than in a later
        ' assertion.
        Assert.Equal(DialogResult.OK, r.DialogResult)
        Return r
    End Function

    <Fact>
    Public Sub OneStateScalesOutputByItsValueAddedShares()
        Dim f As frmMain = Demo.MainWindow()
        ' National output per industry is the row sums of Make, and national value added is the
        ' column sums of VA.
        Dim nat = f.bdat.NTables.Make.RowSum, va = Matrix.ColSum(f.bdat.NTables.VA)
        Dim tx = f.bdat.RegStateData.GetState("TX")
        Choose(f, Sub(r) r.RegionComboBox.SelectedItem = "Texas")
        f.EditCrosshauling = False
        f.ApplyRegion()
        Dim b = f.bdat, gdp = tx.getGDP
        For i As Integer = 0 To nat.Count - 1
            ' Regional output is national output scaled by the state's share of value added, e.g.
            ' output 200, Texas GDP 10, national VA 100 gives 200 * 10 / 100 = 20, and both
            ' Regionalizer and the new Make row sums must hold it.
            Assert.Equal(nat(i) * gdp(i) / va(i), b.Regionalizer(i), 6)
            Assert.Equal(nat(i) * gdp(i) / va(i), b.NTables.Make.RowSum()(i), 6)
        Next
        Assert.All(b.SupplyPercent.toArray, Sub(p) Assert.InRange(p, 0.0, 1.0))
        Assert.Equal("Texas", b.worksum.regby)
        Assert.Contains("Regionalized by" & vbTab & vbTab & vbTab & vbTab & "Texas", f.txtSummary.Text)
        Assert.Contains("Regional Supply Percentages", f.TabControl1.TabPages.Cast(Of TabPage).Select(Function(t) t.Text))
        ' The state's personal income must appear in the main window's slot for the selected year.
        Assert.Equal(tx.PersonalIncome, f.MePersonalIncomeM(f.YearSelect_CBoxTS.SelectedIndex))
    End Sub

    <Fact>
    Public Sub TwoStatesMakeTheirSum()
        Dim f As frmMain = Demo.MainWindow()
        Dim ca = f.bdat.RegStateData.GetState("CA").getGDP, tx = f.bdat.RegStateData.GetState("TX").getGDP
        Choose(f, Sub(r) r.RegionComboBox.SelectedItem = "Multiple State/Region Selection",
               Sub(box)
                   ' The box raised by OK is taken to be the multi-state list; the cast fails the
                   ' test otherwise.
                   Dim m As MultistateForm = box
                   For k As Integer = 0 To m.clbStates.Items.Count - 1
                       ' Every item is set, so exactly California and Texas end up checked.
                       m.clbStates.SetItemChecked(k, {"California", "Texas"}.Contains(m.clbStates.Items(k)))
                   Next
                   m.cmdOK.PerformClick()
               End Sub)
        Assert.True(f.CA_cboxChecked And f.TX_cboxChecked And Not f.AL_cboxChecked)
        Assert.Equal("CA, TX", f.bdat.worksum.regby)
        Dim g = f.bdat.RegionSelected.getGDP
        For i As Integer = 0 To g.Count - 1
            ' A multi-state region's GDP is the elementwise sum of its states, e.g. 3 and 5 give
            ' 8.
            Assert.Equal(ca(i) + tx(i), g(i), 6)
        Next
        ' Regional jobs are expected as the two states' employment added elementwise.
        Dim jobs = f.bdat.RegStateData.GetState("CA").getEmployment + f.bdat.RegStateData.GetState("TX").getEmployment
        f.EditCrosshauling = False
        f.ApplyRegion()
        EmploymentIsOnceFTE(f.bdat.NTables, jobs)
    End Sub

    ''' <summary>
    ''' The regionalized employment: jobs as given, FTE those jobs times the FTE ratio once.
    ''' </summary>
    Private Shared Sub EmploymentIsOnceFTE(ByVal n As NatTables, ByVal jobs As Vector)
        ' Jobs must pass through unchanged while FTE is jobs times the ratio once, e.g. 10 jobs at
        ' ratio 0.8 give 8; 6.4 would mean the ratio was applied twice.
        For i As Integer = 0 To jobs.Count - 1
            Assert.Equal(jobs(i), n.Employment_JOBS(i), 9)
            Assert.Equal(jobs(i) * n.FTE_Ratio.jobs2fte_ratio_imputed(i), n.Employment_FTE(i), 9)
        Next
    End Sub

    <Fact>
    Public Sub UserDefinedRegionTakesTheEnteredValues()
        Dim f As frmMain = Demo.MainWindow()
        ' Cancelled in the data entry form, then in the dialog: nothing is chosen.
        Dim c As New frmRegMethod With {.bdat = f.bdat, .worksum = f.bdat.worksum}
        c.Show()
        c.rbUserDefMain.Checked = True
        c.comboBoxStateSelection.SelectedItem = "Texas"
        c.tboxRegionName.Text = "My region"
        ' OK opens the data entry form, which is cancelled; the dialog itself is cancelled next,
        ' so RegionSelected must stay null.
        Modal.WhileModal(Sub(box) CType(box, RegionalDataEntryForm).cmdCancel.PerformClick(), Sub() c.cmdOk.PerformClick())
        c.cmdCancel.PerformClick()
        Assert.Null(f.bdat.RegionSelected)
        Choose(f, Sub(r)
                      r.rbUserDefMain.Checked = True
                      r.comboBoxStateSelection.SelectedItem = "Texas"
                      r.rbUserDefined.Checked = True
                      r.tboxRegionName.Text = "My region"
                  End Sub,
               Sub(box)
                   Dim d As RegionalDataEntryForm = box
                   For i As Integer = 0 To d.dgv.RowCount - 1
                       ' Columns are filled with 10, 60, 30, 10 and 100; the assertions below read
                       ' column 4 back as GDP and column 1 as EC.
                       d.dgv(0, i).Value = "10" : d.dgv(1, i).Value = "60" : d.dgv(2, i).Value = "30"
                       d.dgv(3, i).Value = "10" : d.dgv(4, i).Value = "100"
                   Next
                   d.cmdOK.PerformClick()
               End Sub)
        Assert.Equal("My region", f.bdat.worksum.regby)
        Assert.True(f.bdat.worksum.IsRegionalizationUserDefined)
        Assert.All(f.bdat.RegionSelected.getGDP.toArray, Sub(v) Assert.Equal(100.0, v))
        Assert.All(f.bdat.RegionSelected.getEC.toArray, Sub(v) Assert.Equal(60.0, v))
        ' The grid showed employment in FTE, the units chosen.
        f.EditCrosshauling = False
        f.ApplyRegion()
        ' The 10 entered per industry is turned into jobs with fte2jobs, and EmploymentIsOnceFTE
        ' checks that regionalization converts those jobs to FTE only once.
        EmploymentIsOnceFTE(f.bdat.NTables, New Vector(Enumerable.Repeat(10.0, f.bdat.N_INDUSTRIES).ToArray) * f.bdat.NTables.FTE_Ratio.fte2jobs_ratio_imputed)
    End Sub

    <Fact>
    Public Sub UserDefinedRegionAndCrossHaulingFromTheMenuUnderFederalAndStateDetail()
        Dim f As frmMain = Demo.MainWindow()
        Dim tx = f.bdat.RegStateData.GetState("TX").getGDP, rows As Integer = 0
        f.SetGovLevel(GenDataStatus.dataStatusType.FedStateLocal)
        Modal.WhileModal(Sub(box)
                             If box.Tag IsNot Nothing Then Exit Sub
                             ' Tag marks a box already handled, so if the handler meets the same
                             ' box again it leaves it alone.
                             box.Tag = True
                             If TypeOf box Is FormEditCrosshauling Then
                                 rows = CType(box, FormEditCrosshauling).dgv3.RowCount
                                 CType(box, FormEditCrosshauling).OK_Button.PerformClick()
                                 Exit Sub
                             End If
                             ' Any box that is not the cross-hauling editor is taken to be
                             ' frmRegMethod.
                             Dim r As frmRegMethod = box
                             r.rbUserDefMain.Checked = True
                             r.comboBoxStateSelection.SelectedItem = "Texas"
                             r.tboxRegionName.Text = "My region"
                             r.CheckBox1.Checked = True
                             ' The data entry form is accepted with its values untouched.
                             Modal.WhileModal(Sub(d) CType(d, RegionalDataEntryForm).cmdOK.PerformClick(), Sub() r.cmdOk.PerformClick())
                         End Sub, Sub() f.miRegionalize.PerformClick())
        f.SetGovLevel(GenDataStatus.dataStatusType.ImputedGov)
        f.EditCrosshauling = False
        Assert.Equal("My region", f.bdat.worksum.regby)
        ' With the grid left as it came, the user-defined region's GDP equals Texas's.
        Assert.Equal(tx.toArray, f.bdat.RegionSelected.getGDP.toArray)
        ' The cross-hauling editor must show one row per imputed commodity header.
        Assert.Equal(f.bdat.NTables.getCommHeadersImputed.Length, rows)
    End Sub

    <Fact>
    Public Sub CrossHaulingLowersTheSupplyPercentage()
        Dim f As frmMain = Demo.MainWindow()
        Choose(f, Sub(r) r.RegionComboBox.SelectedItem = "Texas")
        f.EditCrosshauling = False
        f.ApplyRegion()
        ' Cloned so the baseline stays fixed when SupplyPercent changes.
        Dim before = f.bdat.SupplyPercent.Clone
        f.EditCrosshauling = True
        Dim ratio2 As Double, pasted As Double
        Modal.WhileModal(Sub(box)
                            Dim x As FormEditCrosshauling = box
                            x.dgv3(0, 1).Value = "0.9"
                            ' Entering 0.9 in row 1 must set BaseTable(1, 1) to 0.9 times
                            ' BaseTable(1, 2).
                            Assert.Equal(0.9 * x.data.BaseTable(1, 2), x.data.BaseTable(1, 1), 6)
                            ' Text that is not a number is refused with a message and rolled back.
                            ratio2 = x.data.BaseTable(2, 0)
                            Modal.WhileModal(Sub(m) m.Close(), Sub() x.dgv3(0, 2).Value = "abc")
                            ' A difference of zero shows the rejected text left row 2 unchanged.
                            ratio2 -= x.data.BaseTable(2, 0)
                            ' So is a pasted header; a single value pasted with a locked cell
                            ' selected goes to column 0.
                            x.dgv3.CurrentCell = x.dgv3(1, 3)
                            Clipboard.SetText("Ratio" & vbCrLf & "0.5" & vbCrLf)
                            ' The message raised for the header is closed.
                            Modal.WhileModal(Sub(m) m.Close(), Sub() x.Button1.PerformClick())
                            Clipboard.SetText("0.5")
                            x.Button1.PerformClick()
                            pasted = x.data.BaseTable(3, 0)
                            x.OK_Button.PerformClick()
                        End Sub, Sub() f.ApplyRegion())
        ' Text that is not a number must leave the ratio unchanged.
        Assert.Equal(0.0, ratio2)
        ' The single 0.5 must land in column 0 of row 3.
        Assert.Equal(0.5, pasted)
        f.EditCrosshauling = False
        Assert.Equal(0.9, f.bdat.CrossHauling(1))
        ' Only industry 1 is checked for a lower supply share, while industry 0, whose ratio was
        ' not edited, keeps its value exactly.
        Assert.True(f.bdat.SupplyPercent(1) < before(1))
        Assert.Equal(before(0), f.bdat.SupplyPercent(0))
    End Sub

    <Fact>
    Public Sub RegionalizedDataSavesItsIncomesAndLoadsBack()
        Dim f As frmMain = Demo.MainWindow()
        Choose(f, Sub(r) r.RegionComboBox.SelectedItem = "Ohio")
        f.EditCrosshauling = False
        f.ApplyRegion()
        Dim oh = f.bdat.RegStateData.GetState("OH")
        Dim path = IO.Path.GetTempFileName
        f.SaveFile(path)
        Dim p As New String2Beadata
        ' The saved text is parsed back with String2Beadata, not through the window, so the
        ' assertions test the file contents.
        Dim b = p.String2B(IO.File.ReadAllText(path))
        Assert.True(p.isSuccess)
        Assert.Equal("Yes", b.worksum.dataregionalized)
        Assert.Equal("Ohio", b.worksum.regby)
        Assert.Equal(oh.PersonalIncome, b.PersonalIncome, 6)
        Assert.Equal(oh.DisposableIncome, b.DisposableIncome, 6)
        ' One Make cell is sampled to show the regionalized tables, not only the summary, were
        ' saved.
        Assert.Equal(f.bdat.NTables.Make(2, 2), b.NTables.Make(2, 2), 6)
    End Sub
End Class
