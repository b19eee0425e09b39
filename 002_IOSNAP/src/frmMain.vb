Option Compare Text

Imports Matrix_Lib

''' <summary>
''' The main window: one BEAData per loaded year (YearSelect_CBoxTS chooses the active one), its
''' tables as TabContent tabs, the summary at the right, and the menus that start every job.
''' </summary>
Public Class frmMain
    Public bdat As BEAData
    Public years As New List(Of BEAData)
    ''' <summary>
    ''' Personal and disposable income of the regionalized data, one entry per loaded year.
    ''' </summary>
    Public MePersonalIncomeM As New List(Of Double)
    Public MeDisposableIncomeM As New List(Of Double)
    Public EditCrosshauling As Boolean = False
    Public tabStore As New TabStorage
    Public copyHeaders As Boolean = True
    Public AL_cboxChecked, AK_cboxChecked, AZ_cboxChecked, AR_cboxChecked, CA_cboxChecked, CO_cboxChecked, CT_cboxChecked, DC_cboxChecked,
        DE_cboxChecked, FL_cboxChecked, GA_cboxChecked, HI_cboxChecked, ID_cboxChecked, IL_cboxChecked, IN_cboxChecked, IA_cboxChecked,
        KS_cboxChecked, KY_cboxChecked, LA_cboxChecked, ME_cboxChecked, MD_cboxChecked, MA_cboxChecked, MI_cboxChecked, MN_cboxChecked,
        MS_cboxChecked, MO_cboxChecked, MT_cboxChecked, NE_cboxChecked, NV_cboxChecked, NH_cboxChecked, NJ_cboxChecked, NM_cboxChecked,
        NY_cboxChecked, NC_cboxChecked, ND_cboxChecked, OH_cboxChecked, OK_cboxChecked, OR_cboxChecked, PA_cboxChecked, RI_cboxChecked,
        SC_cboxChecked, SD_cboxChecked, TN_cboxChecked, TX_cboxChecked, UT_cboxChecked, VT_cboxChecked, VA_cboxChecked, WA_cboxChecked,
        WV_cboxChecked, WI_cboxChecked, WY_cboxChecked As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Loads a .dat file as a new year and makes it the active data.
    ''' </summary>
    Public Function OpenFile(ByVal path As String) As Boolean
        ' The loader works at the imputed level in FTE; the user's level and units come back after.
        Dim st As New GenDataStatus
        Dim lvl = st.getAggLevel, units = st.getFTE_Type
        st.Initiate()
        Dim pb As New programLoadingProgressBar
        pb.Show()
        pb.Refresh()
        Dim p As New String2Beadata
        Dim bd As BEAData = p.String2B(IO.File.ReadAllText(path))
        pb.Close()
        st.setAggLevel(lvl)
        st.setFTE_TYPE(units)
        If Not p.isSuccess Or bd.eDataState <> BEAData.DataState.Loaded Then Return False
        bd.worksum.EmploymentStatus = If(units = GenDataStatus.dataEmpStatus.FTE_BASED, SummaryDat.EMPLOYMENT_FTE, SummaryDat.EMPLOYMENT_JOBS)
        years.Add(bd)
        MePersonalIncomeM.Add(bd.PersonalIncome)
        MeDisposableIncomeM.Add(bd.DisposableIncome)
        YearSelect_CBoxTS.Items.Add(bd.worksum.datayear)
        YearSelect_CBoxTS.SelectedIndex = YearSelect_CBoxTS.Items.Count - 1
        Return True
    End Function

    ''' <summary>
    ''' Writes the active data, in the imputed government layout that Beadata2String writes.
    ''' </summary>
    Public Sub SaveFile(ByVal path As String)
        IO.File.WriteAllText(path, Imputed(Function() B2String(bdat)))
    End Sub
    ''' <summary>
    ''' Runs job in the imputed layout, the one that NatTables' setters, the edit and region forms
    ''' and the state data work in, and sets the user's government level back after.
    ''' </summary>
    Private Function Imputed(Of T)(ByVal job As Func(Of T)) As T
        Dim lvl = bdat.GovernmentAggStatus.getAggLevel
        bdat.GovernmentAggStatus.setAggLevel(GenDataStatus.dataStatusType.ImputedGov)
        Imputed = job()
        bdat.GovernmentAggStatus.setAggLevel(lvl)
    End Function

    Private Sub YearSelect_CBoxTS_SelectedIndexChanged(sender As Object, e As EventArgs) Handles YearSelect_CBoxTS.SelectedIndexChanged
        bdat = years(YearSelect_CBoxTS.SelectedIndex)
        BuildTabs()
    End Sub

    Public Function AddTab(ByVal title As String, ByVal table As Matrix, ByVal rows As String(), ByVal cols As String(), Optional ByVal totals As Byte = 1) As TabContent
        Dim d As New DispData With {.BaseTable = table, .hdrsRow = rows, .hdrsCol = cols}
        Dim t As New TabContent(title, totals) With {.Text = title}
        t.dispdat = d
        ' The page is added first, so that the grid is sized to the page it fills.
        TabControl1.TabPages.Add(t)
        t.tabsize = t.ClientSize
        t.dispFormatGeneral = "#,##0.00"
        t.dispFormatCoefficients = "#,##0.000"
        t.dispFormatRounded = "#,##0"
        t.setup(bdat.worksum, copyHeaders)
        tabStore.addTab(t)
        TabControl1.SelectedTab = t
        Return t
    End Function

    ''' <summary>
    ''' Shows the active data's tables, at the chosen government level, and its summary.
    ''' </summary>
    Public Sub BuildTabs()
        ' Mono keeps the index of a selected last page while the pages are cleared; the first is selected before.
        TabControl1.SelectedIndex = 0
        TabControl1.TabPages.Clear()
        tabStore = New TabStorage
        Dim n As NatTables = bdat.NTables
        AddTab("Make Table", n.Make, n.hdrInd, n.hdrComm, 0)
        AddTab("Use Table", n.Use, n.hdrComm, n.hdrInd, 0)
        AddTab("Value Added", n.VA, bdat.hdrVA, n.hdrInd, 0)
        AddTab("Final Demand", n.FinDem, n.hdrComm, bdat.hdrFinDem, 0)
        AddTab("Imports", n.Import, {"Imports"}, n.hdrComm)
        AddTab("Employment", n.Employment.toColMatrix, n.hdrInd, {"Employment (" & bdat.worksum.getEmploymentStatus & ")"})
        AddTab("PCE", n.PCE.toColMatrix, n.hdrComm, {"Personal Consumption Expenditures"})
        If bdat.SupplyPercent IsNot Nothing Then
            AddTab("Regional Supply Percentages", bdat.SupplyPercent.toColMatrix, bdat.NTables.getCommHeadersImputed, {"Regional Supply Percentage"})
        End If
        TabControl1.SelectedIndex = 0
        txtSummary.Text = bdat.worksum.getSummary(bdat)
        miEditState.DropDownItems.Clear()
        Dim names As New StateCodeNames
        For Each st As String In bdat.RegStateData.States
            Dim k As Integer = names.StateCodes.IndexOf(st)
            Dim item = miEditState.DropDownItems.Add(If(k < 0, st, names.StatesFullNames(k)), Nothing, AddressOf EditState_Click)
            item.Tag = st
        Next
    End Sub

    ''' <summary>
    ''' After an edit: the dataset records it and the tabs show the new values.
    ''' </summary>
    Private Sub DataChanged()
        bdat.isEdited = True
        bdat.worksum.DataTimeStamp = DateAndTime.Now.ToString
        BuildTabs()
    End Sub

    Private Sub miOpen_Click(sender As Object, e As EventArgs) Handles miOpen.Click
        Dim d As New OpenFileDialog With {.Filter = "IO-SNAP data files (*.dat)|*.dat"}
        If d.ShowDialog = DialogResult.OK Then OpenFile(d.FileName)
    End Sub
    Private Sub miSaveAs_Click(sender As Object, e As EventArgs) Handles miSaveAs.Click
        Dim d As New SaveFileDialog With {.Filter = "IO-SNAP data files (*.dat)|*.dat"}
        If bdat IsNot Nothing AndAlso d.ShowDialog = DialogResult.OK Then SaveFile(d.FileName)
    End Sub
    Private Sub miExit_Click(sender As Object, e As EventArgs) Handles miExit.Click
        Close()
    End Sub
    Private Sub miCloseTab_Click(sender As Object, e As EventArgs) Handles miCloseTab.Click
        Dim t As TabContent = TabControl1.SelectedTab
        If t IsNot Nothing Then RemoveTab(t)
    End Sub
    ' After a tab is removed, the one selected in its place is shown (Mono leaves it hidden);
    ' the last one gives its place to the one before it first, as Mono would keep its index.
    Private Sub RemoveTab(ByVal t As TabContent)
        If TabControl1.SelectedIndex = TabControl1.TabCount - 1 Then TabControl1.SelectedIndex -= 1
        tabStore.removeTab(t)
        TabControl1.TabPages.Remove(t)
        TabControl1.SelectedTab?.Show()
    End Sub
    ''' <summary>
    ''' Moves the current tab into a window of its own.
    ''' </summary>
    Public Function FloatTab() As FloatingWindow
        Dim t As TabContent = TabControl1.SelectedTab
        If t Is Nothing Then Return Nothing
        RemoveTab(t)
        Dim fw As New FloatingWindow With {.Text = t.Text}
        fw.Show()
        fw.TabControl1.TabPages.Add(t)
        fw.TabControl1.SelectedTab = t
        t.dgvnn.PerformLayout()
        Return fw
    End Function
    Private Sub miFloat_Click(sender As Object, e As EventArgs) Handles miFloat.Click
        FloatTab()
    End Sub

    Private Sub miEditMake_Click(sender As Object, e As EventArgs) Handles miEditMake.Click
        If bdat Is Nothing Then Exit Sub
        Imputed(Function() New FormEditMake(bdat).ShowDialog())
        DataChanged()
    End Sub
    Private Sub miEditUse_Click(sender As Object, e As EventArgs) Handles miEditUse.Click
        If bdat Is Nothing Then Exit Sub
        Imputed(Function() New FormEditUse(bdat).ShowDialog())
        DataChanged()
    End Sub
    Private Sub miEditFD_Click(sender As Object, e As EventArgs) Handles miEditFD.Click
        If bdat Is Nothing Then Exit Sub
        If Imputed(Function() New FormEditFD(bdat).ShowDialog()) = DialogResult.OK Then DataChanged()
    End Sub
    Private Sub EditState_Click(sender As Object, e As EventArgs)
        Dim f As FormEditState = Imputed(Function() New FormEditState(bdat, sender.Tag, sender.Text))
        If f.ShowDialog = DialogResult.OK And f.isChangeApproved Then
            bdat.RegStateData.replaceState(sender.Tag, f.newStatData)
            DataChanged()
        End If
    End Sub

    Private Sub miAggregate_Click(sender As Object, e As EventArgs) Handles miAggregate.Click
        If bdat Is Nothing Then Exit Sub
        ' Aggregation works on the imputed layout, where government is last.
        SetGovLevel(GenDataStatus.dataStatusType.ImputedGov)
        Dim f As New frmAgg
        f.BEADat = bdat
        If f.ShowDialog = DialogResult.OK Then BuildTabs()
    End Sub

    Private Sub miRegionalize_Click(sender As Object, e As EventArgs) Handles miRegionalize.Click
        If bdat Is Nothing Then Exit Sub
        Dim f As New frmRegMethod
        f.bdat = bdat
        f.worksum = bdat.worksum
        If Imputed(Function() f.ShowDialog()) = DialogResult.OK Then ApplyRegion()
    End Sub
    ''' <summary>
    ''' Regionalizes the active data to bdat.RegionSelected; with EditCrosshauling the user then
    ''' edits the cross-hauling ratios and the supply percentages are computed again.
    ''' </summary>
    Public Sub ApplyRegion()
        bdat.CrossHauling = Nothing
        bdat.Regionalize()
        If EditCrosshauling Then
            Dim q As Vector = Imputed(Function() Matrix.ColSum(bdat.NTables.Make))
            Dim f As New FormEditCrosshauling
            f.setDialogFrm()
            f.data.BaseTable = New Matrix(q.Count, 3)
            For c As Integer = 0 To q.Count - 1
                f.data.BaseTable(c, 0) = bdat.CrossHauling(c)
                f.data.BaseTable(c, 1) = bdat.CrossHauling(c) * q(c)
                f.data.BaseTable(c, 2) = q(c)
            Next
            f.data.hdrsCol = {"Cross-hauling Ratio", "Cross-hauled Output", "Regional Output"}
            f.data.mainHeader = "Cross-hauling"
            f.setRowHeaders(bdat.NTables.getCommHeadersImputed)
            If f.ShowDialog = DialogResult.OK Then
                For c As Integer = 0 To q.Count - 1
                    bdat.CrossHauling(c) = f.data.BaseTable(c, 0)
                Next
                bdat.Regionalize()
            End If
        End If
        MePersonalIncomeM(YearSelect_CBoxTS.SelectedIndex) = bdat.RegionSelected.PersonalIncome
        MeDisposableIncomeM(YearSelect_CBoxTS.SelectedIndex) = bdat.RegionSelected.DisposableIncome
        bdat.worksum.SetRegionalizationStatus(True)
        DataChanged()
    End Sub

    ''' <summary>
    ''' Adds the direct and total requirements tabs of the active data.
    ''' </summary>
    Public Sub ShowRequirements()
        Dim n As NatTables = bdat.NTables
        Dim r As Matrix() = BEAData.Requirements(n.Make, n.Use)
        bdat.worksum.requirementsTables = SummaryDat.YES
        AddTab("Direct Requirements", r(0), n.hdrComm, n.hdrInd)
        AddTab("Market Share Requirements", r(1), n.hdrInd, n.hdrComm)
        AddTab("Commodity by Commodity Total Requirements", r(2), n.hdrComm, n.hdrComm)
        AddTab("Industry by Commodity Total Requirements", r(3), n.hdrInd, n.hdrComm)
        AddTab("Industry by Industry Total Requirements", r(4), n.hdrInd, n.hdrInd)
        txtSummary.Text = bdat.worksum.getSummary(bdat)
    End Sub
    Private Sub miRequirements_Click(sender As Object, e As EventArgs) Handles miRequirements.Click
        If bdat Is Nothing Then Exit Sub
        ShowRequirements()
    End Sub

    Private Sub miImpacts_Click(sender As Object, e As EventArgs) Handles miImpacts.Click
        If bdat Is Nothing Then Exit Sub
        Dim f As New FormImpacts
        f.Show()
    End Sub

    ''' <summary>
    ''' One handler for the four impact types: Ind/Comm is an industry- or commodity-driven change
    ''' in final demand, 1/2 the Type I or Type II (households closed) model.
    ''' </summary>
    Public Sub ImpactType_1_Click(sender As Object, e As EventArgs) Handles miImpactInd1.Click, miImpactInd2.Click, miImpactComm1.Click, miImpactComm2.Click
        If bdat Is Nothing Then Exit Sub
        Dim nm As String = sender.Name
        Dim byComm As Boolean = nm Like "*Comm*"
        Dim typeII As Boolean = nm.EndsWith("2")
        Dim hdr As String() = If(byComm, bdat.NTables.getCommHeadersImputed, bdat.NTables.getIndustryHeadersImputed)
        Dim d As New dialogImpactEntryForm
        d.setDialogFrm()
        d.data.BaseTable = New Matrix(hdr.Length, 1)
        d.data.hdrsCol = {"Change in Final Demand"}
        d.data.mainHeader = If(typeII, "Type II", "Type I") & If(byComm, " Commodity", " Industry") & " Impacts"
        d.setRowHeaders(hdr)
        If d.ShowDialog <> DialogResult.OK Then Exit Sub
        ShowImpacts(d.data.mainHeader, d.data.BaseTable, byComm, typeII, d.Supply.Checked)
    End Sub
    Public Function ShowImpacts(ByVal title As String, ByVal shocks As Matrix, ByVal byComm As Boolean, ByVal typeII As Boolean, ByVal supply As Boolean) As TabContent
        Dim v As New Vector(shocks.NoRows)
        For k As Integer = 0 To v.Count - 1
            v(k) = shocks(k, 0)
        Next
        Dim r As Matrix = bdat.Impacts(v, byComm, typeII, supply)
        Dim cols As New List(Of String)({"Output", "Employment"})
        cols.AddRange(bdat.hdrVA)
        Return Imputed(Function() AddTab(title, r, bdat.NTables.hdrInd, cols.ToArray, 0))
    End Function

    ''' <summary>
    ''' Government detail is one process-wide setting (GenDataStatus); the tabs are rebuilt in it.
    ''' </summary>
    Public Sub SetGovLevel(ByVal lvl As GenDataStatus.dataStatusType)
        bdat.GovernmentAggStatus.setAggLevel(lvl)
        miGovImputed.Checked = lvl = GenDataStatus.dataStatusType.ImputedGov
        miGovFedState.Checked = lvl = GenDataStatus.dataStatusType.FedStateLocal
        miGovTotal.Checked = lvl = GenDataStatus.dataStatusType.TotalGovernment
        BuildTabs()
    End Sub
    Private Sub miGov_Click(sender As Object, e As EventArgs) Handles miGovImputed.Click, miGovFedState.Click, miGovTotal.Click
        If bdat Is Nothing Then Exit Sub
        SetGovLevel(If(sender Is miGovImputed, GenDataStatus.dataStatusType.ImputedGov,
                    If(sender Is miGovFedState, GenDataStatus.dataStatusType.FedStateLocal, GenDataStatus.dataStatusType.TotalGovernment)))
    End Sub
    Public Sub SetUnits(ByVal u As GenDataStatus.dataEmpStatus)
        bdat.GovernmentAggStatus.setFTE_TYPE(u)
        ' The units are process-wide, so every loaded year records them, as the region forms read them there.
        For Each y As BEAData In years
            y.worksum.EmploymentStatus = If(u = GenDataStatus.dataEmpStatus.FTE_BASED, SummaryDat.EMPLOYMENT_FTE, SummaryDat.EMPLOYMENT_JOBS)
        Next
        miUnitsFTE.Checked = u = GenDataStatus.dataEmpStatus.FTE_BASED
        miUnitsJobs.Checked = Not miUnitsFTE.Checked
        BuildTabs()
    End Sub
    Private Sub miUnits_Click(sender As Object, e As EventArgs) Handles miUnitsFTE.Click, miUnitsJobs.Click
        If bdat Is Nothing Then Exit Sub
        SetUnits(If(sender Is miUnitsFTE, GenDataStatus.dataEmpStatus.FTE_BASED, GenDataStatus.dataEmpStatus.JOB_BASED))
    End Sub

    ''' <summary>
    ''' One more (or one fewer) decimal in the active tab.
    ''' </summary>
    Public Sub StepDecimals(ByVal d As Integer)
        Dim t As TabContent = TabControl1.SelectedTab
        If t Is Nothing Then Exit Sub
        t.view_options.decimalsGenForm = Math.Max(0, t.view_options.decimalsGenForm + d)
        t.SetFormatContent()
        t.dgvnn.Invalidate()
    End Sub
    Private Sub tsIncreaseDecimal_Click(sender As Object, e As EventArgs) Handles tsIncreaseDecimal.Click
        StepDecimals(1)
    End Sub
    Private Sub tsDecreaseDecimal_Click(sender As Object, e As EventArgs) Handles tsDecreaseDecimal.Click
        StepDecimals(-1)
    End Sub
End Class
