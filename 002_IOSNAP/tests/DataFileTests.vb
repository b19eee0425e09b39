Imports System.IO

Public Class DataFileTests
    <Fact>
    Public Sub DemoLoadsWithItsSizesAndValues()
        ' Loads the demo through the same parser the program uses.
        Dim b As BEAData = Demo.Load()
        Assert.Equal(BEAData.DataState.Loaded, b.eDataState)
        Assert.Equal(7, b.N_INDUSTRIES)
        Assert.Equal(9, b.N_COMMODITIES)
        Assert.Equal(3, b.N_INDUSTRIES_BASE)
        Assert.Equal(7, b.NTables.Make.NoRows)
        Assert.Equal(9, b.NTables.Make.NoCols)
        Assert.Equal(376.0, b.NTables.Make(0, 0), 6)
        Assert.Equal({"Agriculture", "Manufacturing", "Services", "Federal general government"}, b.NTables.hdrInd.Take(4))
        ' Commodities 7 and 8, the two beyond the seven industries, are Scrap and Noncomparable
        ' imports.
        Assert.Equal("Scrap", b.hdrComm(7))
        Assert.Equal("Noncomparable imports", b.hdrComm(8))
        Assert.Equal(51, b.RegStateData.getNumberOfStates)
        ' A region added to a copy joins the names the copy had.
        Dim copy As RegionalData = b.RegStateData.Clone
        copy.addState("Region", copy.GetState("TX"))
        ' The 51 states plus the added region give 52 names.
        Assert.Equal(52, copy.getStatesNames.Length)
        ' Scrap is the Make table's second last column, by industry.
        Assert.Equal(4.0, b.NTables.Scrap(0, 0), 6)
        ' Each commodity balances: output + imports = intermediate use + final demand.
        Dim q = Matrix.ColSum(b.NTables.Make), u = b.Use.RowSum, y = b.FinDem.RowSum
        For c As Integer = 0 To 8
            ' Three decimal places allow for rounding of the figures stored in the file.
            Assert.Equal(u(c) + y(c), q(c) + b.Import(0, c), 3)
        Next
    End Sub

    <Fact>
    Public Sub SaveThenLoadGivesTheSameTablesAndStates()
        Dim b As BEAData = Demo.Load()
        Dim p As New String2Beadata
        ' B2String writes the data as text and String2B parses it back, the same path a save and a
        ' reopen take.
        Dim b2 As BEAData = p.String2B(B2String(b))
        Assert.True(p.isSuccess)
        ' Each pair holds the original and the reloaded matrix; row counts are compared first,
        ' then every cell to 9 decimals over the original's rows and columns.
        For Each pair In {({b.NTables.Make, b2.NTables.Make}), ({b.Use, b2.Use}), ({b.FinDem, b2.FinDem}), ({b.Import, b2.Import}), ({b.NTables.VA, b2.NTables.VA})}
            Assert.Equal(pair(0).NoRows, pair(1).NoRows)
            For i As Integer = 0 To pair(0).NoRows - 1
                For j As Integer = 0 To pair(0).NoCols - 1
                    Assert.Equal(pair(0)(i, j), pair(1)(i, j), 9)
                Next
            Next
        Next
        Assert.Equal(b.NTables.Employment_JOBS.toArray, b2.NTables.Employment_JOBS.toArray)
        Assert.Equal(b.NTables.hdrInd, b2.NTables.hdrInd)
        Assert.Equal(b.hdrComm, b2.hdrComm)
        ' The state lists must match in order before each state's vectors are compared by name.
        Assert.Equal(b.RegStateData.States, b2.RegStateData.States)
        For Each st In b.RegStateData.States
            Dim s1 = b.RegStateData.GetState(st), s2 = b2.RegStateData.GetState(st)
            Assert.Equal(s1.getGDP.toArray, s2.getGDP.toArray)
            Assert.Equal(s1.getEmployment.toArray, s2.getEmployment.toArray)
            Assert.Equal(s1.T_FedState_Gov.toArray, s2.T_FedState_Gov.toArray)
            Assert.Equal(s1.PCE_Table.toArray, s2.PCE_Table.toArray)
            Assert.Equal(s1.PersonalIncome, s2.PersonalIncome)
        Next
    End Sub

    <Fact>
    Public Sub SummaryDescribesTheDemoData()
        Dim b As BEAData = Demo.Load()
        Dim s As String = b.worksum.getSummary(b)
        Assert.Contains("Demo data", s)
        ' The summary lines up its labels with runs of tabs, so these strings must match the exact
        ' tab counts.
        Assert.Contains("Year" & vbTab & vbTab & vbTab & vbTab & vbTab & "2012", s)
        Assert.Contains("Number of Industries" & vbTab & vbTab & vbTab & "7", s)
        Assert.Contains("Imputed IO", s)
        Assert.Contains("Data Regionalized" & vbTab & vbTab & vbTab & vbTab & "No", s)
    End Sub
End Class
