Imports System.IO

Public Class MainWindowTests
    <Fact>
    Public Sub OpensTheDemoAndShowsItsTables()
        Dim f As frmMain = Demo.MainWindow()
        ' The year box shows the demo's year, 2012.
        Assert.Equal("2012", f.YearSelect_CBoxTS.SelectedItem)
        Dim titles = f.TabControl1.TabPages.Cast(Of TabPage).Select(Function(t) t.Text).ToArray
        Assert.Equal({"Make Table", "Use Table", "Value Added", "Final Demand", "Imports", "Employment", "PCE"}, titles)
        Dim make As TabContent = f.TabControl1.TabPages(0)
        Assert.Equal(376.0, CDbl(make.dgvnn(0, 0).Value), 6)
        ' The Make grid has one row more than the 7 industries.
        Assert.Equal(7 + 1, make.dgvnn.RowCount)
        Assert.Contains("Demo data", f.txtSummary.Text)
        Assert.Equal(7, f.tabStore.TabsShown.Count)
        f.ShowRequirements()
        ' After the requirements tabs are added, every tab's grid fills its tab's client area.
        Assert.All(f.TabControl1.TabPages.Cast(Of TabContent), Sub(t) Assert.Equal(t.ClientSize, t.dgvnn.Size))
    End Sub

    <Fact>
    Public Sub MenusDoNothingUntilAFileIsOpen()
        ' A new window with no file open: every menu click must be ignored and add no tab.
        Dim f As New frmMain
        For Each m In {f.miEditMake, f.miEditUse, f.miEditFD, f.miAggregate, f.miRegionalize, f.miRequirements, f.miImpacts, f.miImpactInd1}
            m.PerformClick()
        Next
        Assert.Equal(0, f.TabControl1.TabCount)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub TheLastTabClosesFloatsAndRebuildsWhileItHasTheFocus()
        Dim f As frmMain = Demo.MainWindow()
        f.Show()
        ' Each action runs with the last tab selected and its grid focused, and afterwards the
        ' selected tab must still be visible; closing and floating each remove one tab, and
        ' BuildTabs restores the count to 7.
        For Each act As Action In {Sub() f.miCloseTab.PerformClick(), Sub() f.FloatTab().Close(), Sub() f.BuildTabs()}
            f.TabControl1.SelectedIndex = f.TabControl1.TabCount - 1
            f.TabControl1.SelectedTab.Controls(0).Focus()
            act()
            Assert.True(f.TabControl1.SelectedTab.Visible)
        Next
        Assert.Equal(7, f.TabControl1.TabCount)
    End Sub

    <Fact>
    Public Sub SaveFromTheWindowLoadsBackEqual()
        Dim f As frmMain = Demo.MainWindow()
        Dim path As String = IO.Path.GetTempFileName
        ' The file is parsed independently of the window, so the comparison checks what was
        ' written to disk.
        f.SaveFile(path)
        Dim p As New String2Beadata
        Dim b As BEAData = p.String2B(File.ReadAllText(path))
        Assert.True(p.isSuccess)
        Assert.Equal(f.bdat.NTables.Make(1, 1), b.NTables.Make(1, 1))
        Assert.Equal(f.bdat.FinDem(2, 3), b.FinDem(2, 3))
        Assert.Equal(f.bdat.RegStateData.GetState("WY").getGDP.toArray, b.RegStateData.GetState("WY").getGDP.toArray)
    End Sub

    <Fact>
    Public Sub TheFormsNoJobOpensStillOpenWithTheirResources()
        ' Forms the other tests never open still construct, show and load their icons.
        For Each f As Form In {New frmReg, New UserDefinedRegionForm, New DialogProgress, New frmGetYear}
            f.Show()
            Assert.NotNull(f.Icon)
            f.Close()
        Next
    End Sub
End Class
