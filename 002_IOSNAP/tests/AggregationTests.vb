''' <summary>
''' Drives the aggregation form frmAgg through its own buttons on the demo data. It checks that
''' merging industries sums every table and the state data, that aggregated data saves and opens
''' again, and that a saved scheme file loads back the same groups. AddGoods answers the name prompt
''' through Modal.WhileModal. MergeFirstTwo builds a Goods group from Agriculture and Manufacturing
''' and applies it with cmdSet. The tests then compare the changed BEAData with clones taken before
''' the merge, or with a copy written to text and parsed back.
''' </summary>
Public Class AggregationTests
    ''' <summary>
    ''' Adds an aggregate through frmAgg's button; the InputBox that asks for its name is
    ''' answered "Goods".
    ''' </summary>
    Private Shared Sub AddGoods(ByVal f As frmAgg)
        ' WhileModal's timer hands each newly opened form, here the name prompt, to the lambda
        ' while PerformClick is blocked on it; setting DialogResult to OK closes the box as if the
        ' user pressed OK.
        Modal.WhileModal(Sub(box)
                             For Each c As Control In Modal.AllControls(box)
                                 ' The prompt's text box is found by walking its control tree
                                 ' rather than by name, so every TextBox in it is given the name.
                                 If TypeOf c Is TextBox Then c.Text = "Goods"
                             Next
                             box.DialogResult = DialogResult.OK
                         End Sub, Sub() f.cmdAddAgg.PerformClick())
    End Sub
    ''' <summary>
    ''' Merges Agriculture and Manufacturing into Goods.
    ''' </summary>
    Private Shared Sub MergeFirstTwo(ByVal b As BEAData)
        Dim f As New frmAgg
        f.BEADat = b
        f.Show()
        AddGoods(f)
        ' Goods is selected in lbAggs before the two sectors are added, the order this helper
        ' relies on.
        f.lbAggs.SelectedItem = "Goods"
        For Each s In {"Agriculture", "Manufacturing"}
            f.lbMaster.SelectedItem = s
            f.cmdAddSect.PerformClick()
        Next
        ' cmdSet applies the scheme to the BEAData held by the form, which is the same object the
        ' caller passed in.
        f.cmdSet.PerformClick()
    End Sub
    <Fact>
    Public Sub MergingTwoIndustriesSumsEveryTableAndKeepsTotals()
        Dim b As BEAData = Demo.Load()
        ' Clones are taken first because the merge replaces b's tables, and the asserts compare
        ' new cells with sums of the old ones.
        Dim make = b.NTables.Make.Clone, use = b.Use.Clone, va = b.NTables.VA.Clone, y = b.FinDem.Clone
        Dim jobs = b.NTables.Employment_JOBS.Clone, al = b.RegStateData.GetState("AL").getGDP
        MergeFirstTwo(b)
        Assert.Equal({"Goods", "Services"}, b.NTables.hdrInd.Take(2))
        ' One industry and one commodity fewer than the demo's 7 and 9, since two sectors became
        ' one.
        Assert.Equal(6, b.N_INDUSTRIES)
        Assert.Equal(8, b.N_COMMODITIES)
        Assert.Equal("Yes", b.worksum.dataaggregated)
        ' The merged cell is the sum of the old 2x2 block over rows and columns 0 and 1; 6 is the
        ' number of decimal places compared.
        Assert.Equal(make(0, 0) + make(0, 1) + make(1, 0) + make(1, 1), b.NTables.Make(0, 0), 6)
        Assert.Equal(use(0, 0) + use(0, 1) + use(1, 0) + use(1, 1), b.Use(0, 0), 6)
        ' Value added merges only its industry columns and keeps row 2, while final demand merges
        ' only its commodity rows and keeps column 3.
        Assert.Equal(va(2, 0) + va(2, 1), b.NTables.VA(2, 0), 6)
        Assert.Equal(y(0, 3) + y(1, 3), b.FinDem(0, 3), 6)
        Assert.Equal(jobs(0) + jobs(1), b.NTables.Employment_JOBS(0), 6)
        ' Grand totals stay the same: merging moves values between cells but neither adds nor
        ' drops any.
        Assert.Equal(Vector.sum(make.RowSum), Vector.sum(b.NTables.Make.RowSum), 6)
        Assert.Equal(Vector.sum(use.RowSum), Vector.sum(b.Use.RowSum), 6)
        Assert.Equal(Vector.sum(jobs), Vector.sum(b.NTables.Employment_JOBS), 6)
        ' The state data aggregate the same way.
        Dim al2 = b.RegStateData.GetState("AL").getGDP
        ' Alabama's GDP vector drops from 7 entries to 6: entries 0 and 1 are summed, and the old
        ' last entry at index 6 moves to index 5.
        Assert.Equal(6, al2.Count)
        Assert.Equal(al(0) + al(1), al2(0), 6)
        Assert.Equal(al(6), al2(5), 6)
    End Sub

    <Fact>
    Public Sub AggregatedDataSavesAndOpensAgain()
        Dim b As BEAData = Demo.Load()
        MergeFirstTwo(b)
        Dim p As New String2Beadata
        ' Writes the aggregated data to text with B2String and parses it back, as a save followed
        ' by an open would.
        Dim b2 = p.String2B(B2String(b))
        Assert.True(p.isSuccess)
        Assert.Equal(b.NTables.Make(0, 0), b2.NTables.Make(0, 0), 9)
        Assert.Equal(b.NTables.hdrInd, b2.NTables.hdrInd)
        Assert.Equal(b.RegStateData.GetState("AL").getGDP()(0), b2.RegStateData.GetState("AL").getGDP()(0), 9)
    End Sub

    <Fact>
    Public Sub SavedSchemeLoadsBackTheSameGroups()
        Dim b As BEAData = Demo.Load()
        ' Now.Ticks makes the file name differ between runs.
        Dim path = IO.Path.Combine(IO.Path.GetTempPath, "scheme" & Now.Ticks & ".agg")
        Dim f As New frmAgg
        f.BEADat = b
        f.Show()
        AddGoods(f)
        f.lbAggs.SelectedItem = "Goods"
        f.lbMaster.SelectedItem = "Services"
        f.cmdAddSect.PerformClick()
        ' ChooseFile types the path into the save dialog and presses its Save button.
        Modal.WhileModal(Sub(box) Modal.ChooseFile(box, path), Sub() f.cmdSave.PerformClick())
        Dim g As New frmAgg
        ' A freshly loaded demo has no groups, so any group seen afterwards came from the file.
        g.BEADat = Demo.Load()
        g.Show()
        ' Button1 opens a file dialog, which is answered with the same path that was saved.
        Modal.WhileModal(Sub(box) Modal.ChooseFile(box, path), Sub() g.Button1.PerformClick())
        Assert.Equal({"Goods"}, g.lbAggs.Items.Cast(Of String))
        g.lbAggs.SelectedItem = "Goods"
        Assert.Equal({"Services"}, g.lbSectInAgg.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub LoadAggReadsASchemeFile()
        Dim b As BEAData = Demo.Load()
        Dim path = IO.Path.GetTempFileName
        ' The hand-written scheme has tab-separated rows: Agg65 with one 1-based group number for
        ' each of the seven industries, then hdrInd and hdrIndAbbr with the group names and their
        ' abbreviations.
        IO.File.WriteAllText(path, "Agg65" & vbTab & "1" & vbTab & "1" & vbTab & "2" & vbTab & "3" & vbTab & "4" & vbTab & "5" & vbTab & "6" & vbCrLf &
                             "hdrInd" & vbTab & "Goods" & vbTab & "Services" & vbCrLf & "hdrIndAbbr" & vbTab & "G" & vbTab & "S" & vbCrLf)
        Dim f As New frmAgg
        f.BEADat = b
        Assert.True(f.LoadAgg(path))
        ' The file's numbers 1,1,2,...,6 come back 0-based, and Agg67 is filled for the nine
        ' commodities, its two extra entries continuing the count to 6 and 7.
        Assert.Equal({0, 0, 1, 2, 3, 4, 5}, f.Agg65)
        Assert.Equal({0, 0, 1, 2, 3, 4, 5, 6, 7}, f.Agg67)
    End Sub
End Class
