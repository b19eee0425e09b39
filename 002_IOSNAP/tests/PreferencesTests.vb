''' <summary>
''' Checks the main window's government-detail and employment-unit menus on the demo data. It checks
''' the table sizes at each government level and that the grid totals stay the same across levels,
''' how the PCE is grouped in the federal and state layout, and that jobs are shown without the FTE
''' ratios. It also checks that both choices survive reopening a file, and that the decimal buttons
''' change the format. Tab finds a tab by its title and Total adds up the cells it displays, so the
''' comparisons are made on what the grids show rather than on the stored tables.
''' </summary>
Public Class PreferencesTests
    Private Shared Function Tab(ByVal f As frmMain, ByVal title As String) As TabContent
        Return f.TabControl1.TabPages.Cast(Of TabContent).First(Function(t) t.Text = title)
    End Function
    ''' <summary>
    ''' Adds every displayed cell over the BaseTable's column count, skipping the row headed "Column
    ''' Sum" so that totals are not counted twice.
    ''' </summary>
    Private Shared Function Total(ByVal t As TabContent) As Double
        Dim s As Double = 0
        For Each r As DataGridViewRow In t.dgvnn.Rows
            If CStr(r.HeaderCell.Value) = "Column Sum" Then Continue For
            For c As Integer = 0 To t.dispdat.BaseTable.NoCols - 1
                s += CDbl(r.Cells(c).Value)
            Next
        Next
        Return s
    End Function

    <Fact>
    Public Sub EachGovernmentLevelHasItsSizesAndTheSameTotals()
        Dim f As frmMain = Demo.MainWindow()
        Dim titles = {"Make Table", "Use Table", "Value Added", "Final Demand", "Imports", "Employment", "PCE"}
        ' Totals under the starting layout, where Make is 7 by 9.
        Dim totals = titles.Select(Function(t) Total(Tab(f, t))).ToArray
        ' Each tuple gives a menu item, the Make rows and the Make columns at that level; Use has
        ' as many rows as Make has columns, one for each commodity.
        For Each level In {(f.miGovFedState, 5, 7), (f.miGovTotal, 4, 6), (f.miGovImputed, 7, 9)}
            level.Item1.PerformClick()
            Dim make = Tab(f, "Make Table").dispdat.BaseTable
            Assert.Equal(level.Item2, make.NoRows)
            Assert.Equal(level.Item3, make.NoCols)
            Assert.Equal(level.Item3, Tab(f, "Use Table").dispdat.BaseTable.NoRows)
            For k As Integer = 0 To titles.Length - 1
                ' Every level regroups rows and columns but keeps all seven grand totals to 6
                ' decimals.
                Assert.Equal(totals(k), Total(Tab(f, titles(k))), 6)
            Next
        Next
    End Sub

    <Fact>
    Public Sub FedStatePCEKeepsScrapAndNoncomparableImportsApart()
        Dim b As BEAData = Demo.Load()
        Dim pce = b.NTables.PCE.Clone
        ' The PCE is read under the federal and state level, and then the level is set back for
        ' the other tests.
        b.GovernmentAggStatus.setAggLevel(GenDataStatus.dataStatusType.FedStateLocal)
        Dim fs = b.NTables.PCE
        b.GovernmentAggStatus.setAggLevel(GenDataStatus.dataStatusType.ImputedGov)
        Assert.Equal(7, fs.Count)
        ' Entries 3 and 4 merge, as do 5 and 6, while Scrap (7) and Noncomparable imports (8) stay
        ' separate at 5 and 6, giving 7 entries.
        Assert.Equal(pce(3) + pce(4), fs(3))
        Assert.Equal(pce(5) + pce(6), fs(4))
        Assert.Equal(pce(7), fs(5))
        Assert.Equal(pce(8), fs(6))
    End Sub

    <Fact>
    Public Sub JobsUnitsShowEmploymentWithoutTheFTERatios()
        Dim f As frmMain = Demo.MainWindow()
        Dim n = f.bdat.NTables
        ' By default the Employment tab shows jobs times the imputed FTE ratio.
        Assert.Equal(n.Employment_JOBS(1) * n.FTE_Ratio.jobs2fte_ratio_imputed(1), Tab(f, "Employment").dispdat.BaseTable(1, 0), 9)
        f.miUnitsJobs.PerformClick()
        ' Under Jobs units the tab shows the job counts unchanged.
        Assert.Equal(n.Employment_JOBS(1), Tab(f, "Employment").dispdat.BaseTable(1, 0), 9)
        Assert.Equal("Jobs", f.bdat.worksum.EmploymentStatus)
        Assert.Contains("Employment Units" & vbTab & vbTab & vbTab & "Jobs", f.txtSummary.Text)
        f.miUnitsFTE.PerformClick()
        Assert.Equal("FTE", f.bdat.worksum.EmploymentStatus)
    End Sub

    <Fact>
    Public Sub AFileOpenedUnderJobsKeepsItsJobsAndTheUsersChoice()
        Dim f As frmMain = Demo.MainWindow()
        Dim jobs = f.bdat.NTables.Employment_JOBS.Clone
        f.miGovFedState.PerformClick()
        ' Both choices are made before the file is reopened, to check that reopening keeps them.
        f.miUnitsJobs.PerformClick()
        Assert.True(f.OpenFile(Demo.Path))
        Dim n = f.bdat.NTables
        Assert.Equal(jobs.toArray, n.Employment_JOBS.toArray)
        ' Under the federal and state level the employment row 3 is jobs 3 plus 4, the same
        ' grouping as the PCE.
        Assert.Equal(jobs(3) + jobs(4), Tab(f, "Employment").dispdat.BaseTable(3, 0), 9)
        Assert.Equal(5, Tab(f, "Make Table").dispdat.BaseTable.NoRows)
        Assert.True(f.miGovFedState.Checked And f.miUnitsJobs.Checked And Not f.miUnitsFTE.Checked)
        Assert.Contains("Employment Units" & vbTab & vbTab & vbTab & "Jobs", f.txtSummary.Text)
        f.miGovImputed.PerformClick()
        f.miUnitsFTE.PerformClick()
        ' The years opened before, whose region forms read the units from their own summaries, follow too.
        Assert.All(f.years, Sub(y) Assert.Equal("FTE", y.worksum.EmploymentStatus))
    End Sub

    <Fact>
    Public Sub DecimalButtonsChangeTheActiveTabsFormat()
        Dim f As frmMain = Demo.MainWindow()
        Dim t As TabContent = f.TabControl1.SelectedTab
        Dim before = t.dgvnn.DefaultCellStyle.Format
        f.tsIncreaseDecimal.PerformClick()
        ' An increase appends "#" to the format string; after one increase and two decreases the
        ' format is back where it started, so the second decrease changes nothing here.
        Assert.Equal(before & "#", t.dgvnn.DefaultCellStyle.Format)
        f.tsDecreaseDecimal.PerformClick()
        f.tsDecreaseDecimal.PerformClick()
        Assert.Equal(before, t.dgvnn.DefaultCellStyle.Format)
    End Sub
End Class
