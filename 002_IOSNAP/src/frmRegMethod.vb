' Lets the user pick the region for the analysis in one of two ways. One way is a single state or
' a multistate region from a drop list. The other is a user-defined region started from one state,
' from a multistate selection or from an empty template, whose per-industry employment,
' compensation, surplus, taxes and gross regional product are then edited in an entry form. The
' radio and combo handlers keep regiondat and two committed flags up to date, and cmdOk_Click
' checks them before it writes the result into bdat.RegionSelected and bdat.worksum.regby. The
' caller must set bdat and worksum before the form loads. Under Option Compare Text, = and Select
' Case compare strings without regard to case.
Option Compare Text

Public Class frmRegMethod
    Public Const DIGITS As Integer = 7
    ''' <summary>
    ''' The caller must set this before the form is shown. Load and every handler read state data,
    ''' FTE ratios and state codes from it, and an accepted choice is written back into it.
    ''' </summary>
    Public bdat As BEAData
    ''' <summary>
    ''' cmdOk_Click writes the method name here without a null check, so the caller must set this as
    ''' well as bdat.
    ''' </summary>
    Public worksum As SummaryDat
    ''' <summary>
    ''' Placeholder held at index 0 of both drop lists until the list is opened. Tests against it
    ''' decide whether the user has made a real choice.
    ''' </summary>
    Dim PSelect As String = "Please Select ..."
    Dim UserSelectedRegion As String = "User Supplied Data"
    ''' <summary>
    ''' First real entry of RegionComboBox. Choosing it opens the multistate dialog instead of
    ''' looking up a single state.
    ''' </summary>
    Dim multiStateRegion As String = "Multiple State/Region Selection"


    ''' <summary>
    ''' Working region for the user-defined path. cBoxStateSelect and buttonSelectRegion_Click point
    ''' it at an existing StateData, while the state and blank branches of cmdOk_Click replace it
    ''' with a newly built one before editing.
    ''' </summary>
    Public regiondat As StateData

    ''' <summary>
    ''' True once a real state is picked in comboBoxStateSelection. Any change of the state radio or
    ''' a return to the placeholder clears it, and cmdOk_Click refuses to open the entry form for
    ''' the state option while it is False.
    ''' </summary>
    Dim isStateRegionCommitted As Boolean = False
    ''' <summary>
    ''' Set when the multistate dialog is accepted through buttonSelectRegion, or when cmdOk_Click
    ''' rebuilds the region from the chosen state. Leaving the multistate sub-option clears it.
    ''' </summary>
    Dim isRegionCommitted As Boolean = False
    ''' <summary>
    ''' Lets the first check of the state sub-option pass without taking a combo selection. Both
    ''' rbStateSelection_CheckedChanged and rbUDef_CheckedChanged clear it on first use.
    ''' </summary>
    Dim isStateFirstTime = True

    Dim Regionalizer, EC, GOS, T, Employment As Matrix_Lib.Vector
    ''' <summary>
    ''' The order of steps matters. The drop lists are filled before the sub-options are disabled,
    ''' and bdat must already hold the AL entry, whose employment count sizes the first empty
    ''' region.
    ''' </summary>
    Private Sub frmRegMethod_Load(sender As Object, e As EventArgs) Handles Me.Load

        setMainRegionSelectionDropList()

        'making buttons inactive
        buttonSelectRegion.Enabled = False
        comboBoxStateSelection.Enabled = False


        rbUserDefined.Checked = False

        rbSelRegion.Checked = False
        ' Setting this can raise rbStateSelection_CheckedChanged, which enables the state combo.
        ' The Enabled lines further down turn it off again, because the main choice starts as
        ' "select region".
        rbStateSelection.Checked = True
        setUdefStateSelection()


        ' Sized from AL's Employment_base count, while cmdOk_Click later sizes rebuilt regions
        ' from nrec_base of the same state.
        regiondat = New StateData("Region", bdat.RegStateData.GetState("AL").Employment_base.Count)
        regiondat.StateSetup(bdat.NTables.FTE_Ratio)

        tboxRegionName.Text = ""

        'making buttons inactive
        rbSelRegion.Enabled = False
        rbStateSelection.Enabled = False
        rbUserDefined.Enabled = False
        comboBoxStateSelection.Enabled = False
        buttonSelectRegion.Enabled = False

        ' If the button was not already checked, this raises selRegMain_CheckedChanged, which
        ' enables and refills RegionComboBox.
        rbSelRegMain.Checked = True
        rbUserDefMain.Checked = False

        ' The checkbox starts from frmMain's shared cross-hauling flag. Its CheckedChanged handler
        ' writes the flag back, so both stay equal while the form is open.
        If frmMain.EditCrosshauling Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the main list in the order placeholder, multistate entry, then every full state
    ''' name from a new StateCodeNames. Inserting the placeholder after the loop puts it at index 0.
    ''' Selecting it raises RegionComboBox_SelectedIndexChanged, which copies the placeholder text
    ''' into tboxRegionName, so callers blank that box afterwards.
    ''' </summary>
    Private Sub setMainRegionSelectionDropList()
        Dim k As Integer
        Dim stateNames As StateCodeNames
        RegionComboBox.Items.Clear()
        RegionComboBox.Items.Add(multiStateRegion)

        stateNames = New StateCodeNames
        For k = 0 To stateNames.StatesFullNames.Count - 1
            RegionComboBox.Items.Add(stateNames.StatesFullNames.Item(k))
        Next
        RegionComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        RegionComboBox.Items.Insert(0, PSelect)
        RegionComboBox.SelectedItem = PSelect
    End Sub

    ''' <summary>
    ''' Fills the state combo for the user-defined path from bdat.stateCodes rather than a new
    ''' StateCodeNames. Selecting the placeholder at the end raises
    ''' comboBoxStateSelection_SelectedIndexChanged, which clears isStateRegionCommitted.
    ''' </summary>
    Private Sub setUdefStateSelection()

        Dim k As Integer
        Dim stateNames As StateCodeNames
        stateNames = bdat.stateCodes

        comboBoxStateSelection.Items.Clear()

        For k = 0 To stateNames.StatesFullNames.Count - 1
            comboBoxStateSelection.Items.Add(stateNames.StatesFullNames.Item(k))
        Next

        comboBoxStateSelection.DropDownStyle = ComboBoxStyle.DropDownList
        comboBoxStateSelection.Items.Insert(0, PSelect)
        comboBoxStateSelection.SelectedItem = PSelect
    End Sub

    ''' <summary>
    ''' Removing the placeholder when the list opens keeps it from being chosen. If it was the
    ''' selection, the combo is left with no item selected, and cmdOk_Click then sees an empty Text
    ''' and returns focus to the list.
    ''' </summary>
    Private Sub RegionComboBox_DropDown(sender As Object, e As EventArgs) Handles RegionComboBox.DropDown
        RegionComboBox.Items.Remove(PSelect)

    End Sub

    ''' <summary>
    ''' Keeps the name box in step with the main list. When nothing is selected, SelectedItem is
    ''' Nothing and the box is emptied.
    ''' </summary>
    Private Sub RegionComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RegionComboBox.SelectedIndexChanged
        tboxRegionName.Text = RegionComboBox.SelectedItem

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Works in three stages. First, for a user-defined region taken from one committed state, it
    ''' rebuilds regiondat from that state alone. Next, the user-defined path shows the values in an
    ''' entry form and writes the edits back. Last, the select-region path stores a state or runs
    ''' the multistate dialog. Each accepted path sets DialogResult to OK and closes, while a failed
    ''' check leaves the form open for another try.
    ''' </summary>
    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click

        Dim k As Integer
        If rbUserDefMain.Checked = True Then

            ' Runs only for a state that is committed. Building a new empty StateData here means
            ' the later edits go into this new object rather than into the StateData that GetState
            ' returned to cBoxStateSelect.
            If (rbStateSelection.Checked = True And isStateRegionCommitted = True) Then
                Dim select_state As String

                'to clear all state selection checkboxes
                regiondat = New StateData("Multistate Region", bdat.RegStateData.GetState("AL").nrec_base)
                regiondat.StateSetup(bdat.NTables.FTE_Ratio)
                regiondat.setEmptyState()

                ' Clears every per-state flag on frmMain so that only the chosen state is marked
                ' afterwards.
                frmMain.AL_cboxChecked = False
                frmMain.AK_cboxChecked = False
                frmMain.AR_cboxChecked = False
                frmMain.AZ_cboxChecked = False
                frmMain.CA_cboxChecked = False
                frmMain.CO_cboxChecked = False
                frmMain.CT_cboxChecked = False
                frmMain.DC_cboxChecked = False
                frmMain.DE_cboxChecked = False
                frmMain.FL_cboxChecked = False
                frmMain.GA_cboxChecked = False
                frmMain.IA_cboxChecked = False
                frmMain.ID_cboxChecked = False
                frmMain.IL_cboxChecked = False
                frmMain.IN_cboxChecked = False
                frmMain.KS_cboxChecked = False
                frmMain.KY_cboxChecked = False
                frmMain.LA_cboxChecked = False
                frmMain.MA_cboxChecked = False
                frmMain.ME_cboxChecked = False
                frmMain.MI_cboxChecked = False
                frmMain.MN_cboxChecked = False
                frmMain.MD_cboxChecked = False
                frmMain.MO_cboxChecked = False
                frmMain.MS_cboxChecked = False
                frmMain.MT_cboxChecked = False
                frmMain.NE_cboxChecked = False
                frmMain.ND_cboxChecked = False
                frmMain.NC_cboxChecked = False
                frmMain.NH_cboxChecked = False
                frmMain.NJ_cboxChecked = False
                frmMain.NM_cboxChecked = False
                frmMain.NY_cboxChecked = False
                frmMain.NV_cboxChecked = False
                frmMain.HI_cboxChecked = False
                frmMain.OH_cboxChecked = False
                frmMain.OK_cboxChecked = False
                frmMain.OR_cboxChecked = False
                frmMain.PA_cboxChecked = False
                frmMain.RI_cboxChecked = False
                frmMain.SC_cboxChecked = False
                frmMain.SD_cboxChecked = False
                frmMain.TN_cboxChecked = False
                frmMain.TX_cboxChecked = False
                frmMain.UT_cboxChecked = False
                frmMain.VA_cboxChecked = False
                frmMain.VT_cboxChecked = False
                frmMain.WA_cboxChecked = False
                frmMain.WI_cboxChecked = False
                frmMain.WV_cboxChecked = False
                frmMain.WY_cboxChecked = False

                'now regenerate clean statedata for users selected state
                Dim stateNames As StateCodeNames
                stateNames = New StateCodeNames
                Dim select_state_id As String

                ' Maps the full name back to its two-letter ID. The listed IDs are distinct, so at
                ' most one test below matches; it marks that state's flag and adds that state's
                ' data to the empty region.
                select_state = comboBoxStateSelection.SelectedItem
                select_state_id = stateNames.getStateID(select_state)

                ' String.Compare is case-sensitive and is not affected by Option Compare Text, so
                ' the ID must match these codes exactly. An ID that matches none of them adds
                ' nothing and leaves regiondat empty.
                If (String.Compare(select_state_id, "AL") = 0) Then
                    frmMain.AL_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("AL"))
                End If

                If (String.Compare(select_state_id, "AK") = 0) Then
                    frmMain.AK_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("AK"))
                End If
                If (String.Compare(select_state_id, "AR") = 0) Then
                    frmMain.AR_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("AR"))
                End If
                If (String.Compare(select_state_id, "AZ") = 0) Then
                    frmMain.AZ_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("AZ"))
                End If
                If (String.Compare(select_state_id, "CA") = 0) Then
                    frmMain.CA_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("CA"))
                End If
                If (String.Compare(select_state_id, "CO") = 0) Then
                    frmMain.CO_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("CO"))
                End If
                If (String.Compare(select_state_id, "CT") = 0) Then
                    frmMain.CT_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("CT"))
                End If
                If (String.Compare(select_state_id, "DC") = 0) Then
                    frmMain.DC_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("DC"))
                End If
                If (String.Compare(select_state_id, "DE") = 0) Then
                    frmMain.DE_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("DE"))
                End If
                If (String.Compare(select_state_id, "FL") = 0) Then
                    frmMain.FL_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("FL"))
                End If
                If (String.Compare(select_state_id, "GA") = 0) Then
                    frmMain.GA_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("GA"))
                End If
                If (String.Compare(select_state_id, "IA") = 0) Then
                    frmMain.IA_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("IA"))
                End If
                If (String.Compare(select_state_id, "ID") = 0) Then
                    frmMain.ID_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("ID"))
                End If
                If (String.Compare(select_state_id, "IL") = 0) Then
                    frmMain.IL_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("IL"))
                End If
                If (String.Compare(select_state_id, "IN") = 0) Then
                    frmMain.IN_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("IN"))
                End If
                If (String.Compare(select_state_id, "KS") = 0) Then
                    frmMain.KS_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("KS"))
                End If
                If (String.Compare(select_state_id, "KY") = 0) Then
                    frmMain.KY_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("KY"))
                End If
                If (String.Compare(select_state_id, "LA") = 0) Then
                    frmMain.LA_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("LA"))
                End If
                If (String.Compare(select_state_id, "MA") = 0) Then
                    frmMain.MA_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("MA"))
                End If
                If (String.Compare(select_state_id, "ME") = 0) Then
                    frmMain.ME_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("ME"))
                End If
                If (String.Compare(select_state_id, "MI") = 0) Then
                    frmMain.MI_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("MI"))
                End If
                If (String.Compare(select_state_id, "MN") = 0) Then
                    frmMain.MN_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("MN"))
                End If
                If (String.Compare(select_state_id, "MD") = 0) Then
                    frmMain.MD_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("MD"))
                End If
                If (String.Compare(select_state_id, "MO") = 0) Then
                    frmMain.MO_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("MO"))
                End If
                If (String.Compare(select_state_id, "MS") = 0) Then
                    frmMain.MS_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("MS"))
                End If
                If (String.Compare(select_state_id, "MT") = 0) Then
                    frmMain.MT_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("MT"))
                End If
                If (String.Compare(select_state_id, "NE") = 0) Then
                    frmMain.NE_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("NE"))
                End If
                If (String.Compare(select_state_id, "ND") = 0) Then
                    frmMain.ND_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("ND"))
                End If
                If (String.Compare(select_state_id, "NC") = 0) Then
                    frmMain.NC_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("NC"))
                End If
                If (String.Compare(select_state_id, "NH") = 0) Then
                    frmMain.NH_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("NH"))
                End If
                If (String.Compare(select_state_id, "NJ") = 0) Then
                    frmMain.NJ_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("NJ"))
                End If
                If (String.Compare(select_state_id, "NM") = 0) Then
                    frmMain.NM_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("NM"))
                End If
                If (String.Compare(select_state_id, "NY") = 0) Then
                    frmMain.NY_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("NY"))
                End If
                If (String.Compare(select_state_id, "NV") = 0) Then
                    frmMain.NV_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("NV"))
                End If
                If (String.Compare(select_state_id, "HI") = 0) Then
                    frmMain.HI_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("HI"))
                End If
                If (String.Compare(select_state_id, "OH") = 0) Then
                    frmMain.OH_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("OH"))
                End If
                If (String.Compare(select_state_id, "OK") = 0) Then
                    frmMain.OK_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("OK"))
                End If
                If (String.Compare(select_state_id, "OR") = 0) Then
                    frmMain.OR_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("OR"))
                End If
                If (String.Compare(select_state_id, "PA") = 0) Then
                    frmMain.PA_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("PA"))
                End If
                If (String.Compare(select_state_id, "RI") = 0) Then
                    frmMain.RI_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("RI"))
                End If
                If (String.Compare(select_state_id, "SC") = 0) Then
                    frmMain.SC_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("SC"))
                End If
                If (String.Compare(select_state_id, "SD") = 0) Then
                    frmMain.SD_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("SD"))
                End If
                If (String.Compare(select_state_id, "TN") = 0) Then
                    frmMain.TN_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("TN"))
                End If
                If (String.Compare(select_state_id, "TX") = 0) Then
                    frmMain.TX_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("TX"))
                End If
                If (String.Compare(select_state_id, "UT") = 0) Then
                    frmMain.UT_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("UT"))
                End If
                If (String.Compare(select_state_id, "VA") = 0) Then
                    frmMain.VA_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("VA"))
                End If
                If (String.Compare(select_state_id, "VT") = 0) Then
                    frmMain.VT_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("VT"))
                End If
                If (String.Compare(select_state_id, "WA") = 0) Then
                    frmMain.WA_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("WA"))
                End If
                If (String.Compare(select_state_id, "WI") = 0) Then
                    frmMain.WI_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("WI"))
                End If
                If (String.Compare(select_state_id, "WV") = 0) Then
                    frmMain.WV_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("WV"))
                End If
                If (String.Compare(select_state_id, "WY") = 0) Then
                    frmMain.WY_cboxChecked = True
                    regiondat.addState(bdat.RegStateData.GetState("WY"))
                End If
                ' bdat.worksum.regby and bdat.RegionSelected are set only when the custom path below
                ' is accepted, so a cancelled entry form or dialog leaves bdat unchanged.
                ' Under Option Compare Text, this test also matches "fte". The scaling is applied
                ' once, to the freshly built region.
                If (bdat.worksum.EmploymentStatus = "FTE") Then
                    regiondat.scaleEmploymentByFTE(bdat.NTables.FTE_Ratio)
                End If

                ' Marks the rebuilt region as committed. isStateRegionCommitted is already True on
                ' this branch, so the checks below let the entry form open.
                isRegionCommitted = True

            End If
        End If

        'check whether region is selected or state is selected

        Dim selectedRegion As String

        ' Reads Text rather than SelectedItem, so a list left with no selection after the
        ' placeholder is removed reads as "", which the Select Case below handles.
        selectedRegion = RegionComboBox.Text

        ' The method is fixed here on every press of OK. The Select Case statements below
        ' therefore take the ValueAdded branch on this path, and worksum.regmethod records the
        ' same choice as text.
        bdat.RegMethod = BEAData.eMethod.ValueAdded
        worksum.regmethod = "ValueAdded"

        '##########################################################################
        If Me.rbUserDefMain.Checked = True Then
            ' A blank or whitespace-only name stops the user-defined path with a prompt. The
            ' select-region block further down is still evaluated afterwards.
            If (tboxRegionName.Text.Trim.Length > 0) Then

                Dim dispForm As New RegionalDataEntryForm
                Dim disp As New EditRegData
                Dim temp_matrix As Matrix_Lib.Matrix

                Dim nameStr As String
                nameStr = tboxRegionName.Text.Trim
                Dim success As Boolean

                success = True
                If (nameStr.Length < 1) Then
                    success = False
                End If

                'check whether if radio button  state selection is selected true
                If (rbStateSelection.Checked = True) Then
                    If (isStateRegionCommitted = False) Then
                        success = False
                    End If
                End If

                'check whether if radio button  SelRegion is selected true
                If (rbSelRegion.Checked = True) Then
                    If (isRegionCommitted = False) Then
                        success = False
                    End If

                End If


                If (success = True) Then
                    ' For a blank region, starts from an empty StateData sized from the record
                    ' count of the "XX" entry in bdat.RegStateData.
                    If rbUserDefined.Checked = True Then
                        regiondat = New StateData("Region", bdat.RegStateData.GetState("XX").nrec_base)
                        regiondat.StateSetup(bdat.NTables.FTE_Ratio)
                        regiondat.setEmptyState()
                    End If

                    ' One column for the single-measure methods; the five-column methods set it to
                    ' 5.
                    Dim numColumns As Integer = 1

                    Select Case bdat.RegMethod

                        ' The single-column cases size their rows from the national employment or
                        ' EC tables and put one value per industry row, labelled by hdrInd.
                        Case BEAData.eMethod.Employment
                            disp.hdrsCol = {"Employment"}
                            temp_matrix = New Matrix_Lib.Matrix(bdat.NTables.Employment.Count, numColumns)
                            For k = 0 To bdat.NTables.Employment.Count - 1
                                temp_matrix(k, 0) = regiondat.getEmployment().Item(k)
                            Next
                            disp.hdrsRow = bdat.NTables.hdrInd
                            disp.BaseTable = temp_matrix

                        Case BEAData.eMethod.Income
                            disp.hdrsCol = {"Income"}
                            temp_matrix = New Matrix_Lib.Matrix(bdat.EC.Count, numColumns)
                            For k = 0 To bdat.EC.Count - 1
                                temp_matrix(k, 0) = regiondat.getEC().Item(k)
                            Next
                            disp.hdrsRow = bdat.NTables.hdrInd
                            disp.BaseTable = temp_matrix

                        Case BEAData.eMethod.Income2
                            disp.hdrsCol = {"Employment", "Employee Compensation", "Gross Operating Surplus", "Taxes", "Gross Regional product"}
                            numColumns = 5
                            temp_matrix = New Matrix_Lib.Matrix(bdat.EC.Count, numColumns)
                            For k = 0 To regiondat.GDP_imputed.Count - 1
                                temp_matrix(k, 0) = regiondat.getEmployment().Item(k)
                                temp_matrix(k, 1) = regiondat.getEC().Item(k)
                                temp_matrix(k, 2) = regiondat.getGOS().Item(k)
                                temp_matrix(k, 3) = regiondat.getT().Item(k)
                                temp_matrix(k, 4) = regiondat.GDP_imputed.Item(k)
                            Next
                            disp.hdrsRow = bdat.NTables.hdrInd
                            disp.BaseTable = temp_matrix

                        Case BEAData.eMethod.ValueAdded
                            disp.hdrsCol = {"Employment", "Employee Compensation", "Gross Operating Surplus", "Taxes", "Gross Regional product"}
                            numColumns = 5
                            ' Rows are sized from bdat.EC.Count, but only GDP_imputed.Count rows
                            ' are filled. The columns are 0 employment, 1 employee compensation, 2
                            ' gross operating surplus, 3 taxes and 4 gross regional product, and
                            ' the write-back below reads them in the same order.
                            temp_matrix = New Matrix_Lib.Matrix(bdat.EC.Count, numColumns)
                            For k = 0 To regiondat.GDP_imputed.Count - 1
                                temp_matrix(k, 0) = regiondat.getEmployment().Item(k)
                                temp_matrix(k, 1) = regiondat.getEC().Item(k)
                                temp_matrix(k, 2) = regiondat.getGOS().Item(k)
                                temp_matrix(k, 3) = regiondat.getT().Item(k)
                                temp_matrix(k, 4) = regiondat.GDP_imputed.Item(k)
                            Next
                            disp.hdrsRow = bdat.NTables.hdrInd
                            disp.BaseTable = temp_matrix

                        Case BEAData.eMethod.Output
                            disp.hdrsCol = {"Output"}
                            temp_matrix = New Matrix_Lib.Matrix(bdat.EC.Count, numColumns)
                            For k = 0 To regiondat.getEC().Count - 1
                                temp_matrix(k, 0) = regiondat.getEC().Item(k)
                            Next
                            disp.hdrsRow = bdat.NTables.hdrInd
                            disp.BaseTable = temp_matrix
                    End Select

                    ' The entry form edits disp through dispForm.dispdat, and that same object's
                    ' BaseTable is read back after OK.
                    dispForm.dispdat = disp
                    dispForm.testData()

                    If (dispForm.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
                        ' Row k of the edited table goes back to industry k of regiondat. If the
                        ' entry form is closed without OK, this dialog stays open with regiondat
                        ' unchanged.
                        Select Case bdat.RegMethod
                            Case BEAData.eMethod.Employment
                                For k = 0 To regiondat.getEmployment().Count - 1
                                    regiondat.setEmployment_AT(k, dispForm.dispdat.BaseTable.Item(k, 0))
                                Next
                            Case BEAData.eMethod.Income
                                For k = 0 To regiondat.getEC().Count - 1
                                    regiondat.setEC_AT(k, dispForm.dispdat.BaseTable.Item(k, 0))
                                Next
                            Case BEAData.eMethod.Income2
                                Dim diff As Double
                                For k = 0 To regiondat.GDP_imputed.Count - 1
                                    diff = dispForm.dispdat.BaseTable.Item(k, 0) - regiondat.GDP_imputed.Item(k)
                                    regiondat.setEmployment_AT(k, dispForm.dispdat.BaseTable.Item(k, 0))
                                    regiondat.setEC_AT(k, dispForm.dispdat.BaseTable.Item(k, 1))
                                    regiondat.setGOS_AT(k, dispForm.dispdat.BaseTable.Item(k, 2))
                                    regiondat.setT_AT(k, dispForm.dispdat.BaseTable.Item(k, 3))
                                    regiondat.GDP_imputed.Item(k) = dispForm.dispdat.BaseTable.Item(k, 4)
                                    regiondat.setGDP_AT(k, dispForm.dispdat.BaseTable.Item(k, 4))
                                Next
                            Case BEAData.eMethod.Output
                                For k = 0 To regiondat.getEC().Count - 1
                                    regiondat.setEC_AT(k, dispForm.dispdat.BaseTable.Item(k, 0))
                                Next
                            Case BEAData.eMethod.ValueAdded
                                Dim diff As Double
                                ' Column 4 is written both into GDP_imputed and through setGDP_AT,
                                ' so both copies of gross regional product carry the edited value.
                                For k = 0 To regiondat.GDP_imputed.Count - 1
                                    diff = dispForm.dispdat.BaseTable.Item(k, 0) - regiondat.GDP_imputed.Item(k)
                                    regiondat.setEmployment_AT(k, dispForm.dispdat.BaseTable.Item(k, 0))
                                    regiondat.setEC_AT(k, dispForm.dispdat.BaseTable.Item(k, 1))
                                    regiondat.setGOS_AT(k, dispForm.dispdat.BaseTable.Item(k, 2))
                                    regiondat.setT_AT(k, dispForm.dispdat.BaseTable.Item(k, 3))
                                    regiondat.GDP_imputed.Item(k) = dispForm.dispdat.BaseTable.Item(k, 4)
                                    regiondat.setGDP_AT(k, dispForm.dispdat.BaseTable.Item(k, 4))
                                Next
                        End Select

                        ' The trimmed name labels the region in bdat.worksum, and the edited
                        ' regiondat becomes the region the rest of the program reads from bdat.
                        bdat.worksum.regby = nameStr

                        bdat.RegionSelected = regiondat
                        ' Every accepted path clears both user flags, so a newly chosen region
                        ' always starts with userNCI and userScrap False.
                        bdat.userNCI = False
                        bdat.userScrap = False

                        DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    End If
                End If
            Else
                MsgBox("Please Enter Region Name.")
                tboxRegionName.Focus()
            End If
        End If
        '##########################################################################

        If Me.rbSelRegMain.Checked = True Then
            ' Only a real choice goes on; the placeholder sends focus back to the list. Select
            ' Case compares under Option Compare Text, so matching the multistate entry does not
            ' depend on case.
            If (Not selectedRegion.Equals(PSelect)) Then

                Select Case selectedRegion
                    Case multiStateRegion
                        ' The multistate dialog receives bdat. On this path this form writes
                        ' neither RegionSelected nor regby, and sets only the user flags and its
                        ' own result.
                        Dim selForm As MultistateForm = New MultistateForm(bdat)
                        If (selForm.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then


                            bdat.userNCI = False
                            bdat.userScrap = False
                            DialogResult = Windows.Forms.DialogResult.OK
                            Me.Close()
                        End If

                    Case ""
                        RegionComboBox.Focus()
                    Case Else

                        ' get the state ID
                        Dim select_state_id As String
                        ' Uses bdat.StateIDs for the name-to-ID lookup, while the user-defined
                        ' path uses a new StateCodeNames. The StateData returned for the ID
                        ' becomes the selected region as it is, with no FTE scaling applied here.
                        select_state_id = bdat.StateIDs.getStateID(selectedRegion)

                        'get appropriate state data
                        Dim select_state_data As StateData
                        select_state_data = bdat.RegStateData.GetState(select_state_id)

                        bdat.worksum.regby = selectedRegion
                        bdat.RegionSelected = select_state_data
                        bdat.userNCI = False
                        bdat.userScrap = False
                        tboxRegionName.Text = selectedRegion

                        DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                End Select
            Else
                RegionComboBox.Focus()
            End If
        End If


        ' Runs whether or not a step above closed the form, because Close does not end this
        ' handler. The flag therefore follows the main radio even when a check failed and the
        ' dialog stays open.
        If rbUserDefMain.Checked = True Then
            bdat.worksum.IsRegionalizationUserDefined = True
        Else
            bdat.worksum.IsRegionalizationUserDefined = False
        End If


    End Sub

    ''' <summary>
    ''' Opens the multistate dialog from the user-defined path. On OK it takes bdat.RegionSelected
    ''' as the working region and builds the name from bdat.worksum.regby, for example "Modified "
    ''' followed by that label. Any other result leaves regiondat and isRegionCommitted unchanged.
    ''' </summary>
    Private Sub buttonSelectRegion_Click(sender As Object, e As EventArgs) Handles buttonSelectRegion.Click

        Dim selForm As MultistateForm = New MultistateForm(bdat)
        If (selForm.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            regiondat = bdat.RegionSelected
            isRegionCommitted = True
            tboxRegionName.Text = "Modified " & bdat.worksum.regby
        End If


    End Sub

    ''' <summary>
    ''' Same placeholder removal as the main list. A resulting empty selection is caught by
    ''' comboBoxStateSelection_SelectedIndexChanged.
    ''' </summary>
    Private Sub comboBoxStateSelection_DropDown(sender As Object, e As EventArgs) Handles comboBoxStateSelection.DropDown
        comboBoxStateSelection.Items.Remove(PSelect)
    End Sub

    ''' <summary>
    ''' Any change to this radio first drops the state commitment. When the radio is checked again
    ''' and the combo still holds a real state, cBoxStateSelect takes it again, so the user need not
    ''' pick it a second time. The first time through, nothing is taken and isStateFirstTime is
    ''' cleared.
    ''' </summary>
    Private Sub rbStateSelection_CheckedChanged(sender As Object, e As EventArgs) Handles rbStateSelection.CheckedChanged

        isStateRegionCommitted = False
        If rbStateSelection.Checked = True Then
            'make combo box active
            comboBoxStateSelection.Enabled = True
            buttonSelectRegion.Enabled = False
            tboxRegionName.Text = ""
            isRegionCommitted = False

            'set default combo box selection
            If isStateFirstTime Then
                isStateFirstTime = False
            Else
                If (comboBoxStateSelection.SelectedItem = PSelect) Then
                    isStateRegionCommitted = False
                Else
                    cBoxStateSelect()
                    isStateRegionCommitted = True
                End If
            End If

        Else
            comboBoxStateSelection.Enabled = False
            isStateRegionCommitted = False
        End If

    End Sub

    ''' <summary>
    ''' Choosing the multistate sub-option clears the name box and the state commitment. Leaving it
    ''' clears isRegionCommitted, so a region picked earlier must be picked again through the
    ''' button.
    ''' </summary>
    Private Sub rbSelRegion_CheckedChanged(sender As Object, e As EventArgs) Handles rbSelRegion.CheckedChanged
        If rbSelRegion.Checked = True Then
            'making button on
            buttonSelectRegion.Enabled = True
            comboBoxStateSelection.Enabled = False
            tboxRegionName.Text = ""
            isStateRegionCommitted = False

        Else
            'making button off
            buttonSelectRegion.Enabled = False
            isRegionCommitted = False
        End If
    End Sub

    ''' <summary>
    ''' Writes straight to frmMain's shared flag. The dialog has no separate apply step for it, so
    ''' the change remains even if the dialog is cancelled.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        'Advanced users can design their own table cross-hauling estimates for each commodity.
        If CheckBox1.Checked Then
            frmMain.EditCrosshauling = True
        Else
            frmMain.EditCrosshauling = False
        End If
    End Sub

    Private Sub ToolTip1_Popup(sender As Object, e As PopupEventArgs) Handles ToolTip1.Popup

    End Sub

    ''' <summary>
    ''' Programmatic changes also raise this event, for example setUdefStateSelection selecting the
    ''' placeholder, or the placeholder's removal leaving no selection: then no state is committed.
    ''' </summary>
    Private Sub comboBoxStateSelection_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboBoxStateSelection.SelectedIndexChanged
        ' SelectedIndex is tested first with OrElse, so SelectedItem is compared only when an item
        ' is selected.
        If comboBoxStateSelection.SelectedIndex < 0 OrElse comboBoxStateSelection.SelectedItem = PSelect Then
            isStateRegionCommitted = False
            Exit Sub
        End If

        'On state combo selection event
        cBoxStateSelect()

    End Sub

    ''' <summary>
    ''' Maps the combo's full name to an ID with a new StateCodeNames and makes the matching
    ''' StateData from bdat.RegStateData the working region. The name box gets "Modified " followed
    ''' by the full name as listed, and the state counts as committed.
    ''' </summary>
    Private Sub cBoxStateSelect()
        Dim selStateFullName As String    'selected state full name from combo box

        Dim select_state_id As String     ' selected state Id
        Dim select_state_data As StateData 'selected StatData instance
        Dim stateNames As StateCodeNames
        stateNames = New StateCodeNames

        'get the selected state ID
        selStateFullName = comboBoxStateSelection.SelectedItem

        select_state_id = stateNames.getStateID(selStateFullName)

        'get appropriate state data
        select_state_data = bdat.RegStateData.GetState(select_state_id)


        tboxRegionName.Text = "Modified " & selStateFullName
        regiondat = select_state_data
        isStateRegionCommitted = True


    End Sub

    ''' <summary>
    ''' Forces the state sub-option and refills the combo, then repeats the
    ''' rbStateSelection_CheckedChanged logic inline. The refill reselects the placeholder, so after
    ''' this block isStateRegionCommitted stays False until the user picks a state again.
    ''' </summary>
    Private Sub rbUDef_CheckedChanged(sender As Object, e As EventArgs) Handles rbUserDefMain.CheckedChanged
        If rbUserDefMain.Checked = True Then
            rbSelRegion.Enabled = True
            rbStateSelection.Enabled = True
            rbUserDefined.Enabled = True
            rbStateSelection.Checked = True
            setUdefStateSelection()
            tboxRegionName.Text = ""

            'copy code from state based region selection from here
            If rbStateSelection.Checked = True Then
                'make combo box active
                comboBoxStateSelection.Enabled = True
                buttonSelectRegion.Enabled = False
                tboxRegionName.Text = ""
                isRegionCommitted = False

                'set default combo box selection
                If isStateFirstTime Then
                    isStateFirstTime = False
                Else
                    If (comboBoxStateSelection.SelectedItem = PSelect) Then
                        isStateRegionCommitted = False
                    Else
                        cBoxStateSelect()
                        isStateRegionCommitted = True
                    End If
                End If

            Else
                comboBoxStateSelection.Enabled = False
                isStateRegionCommitted = False
            End If


        Else
            ' Turning the main option off disables every sub-control but leaves the committed
            ' flags as they are. cmdOk_Click reads them only when the user-defined option is
            ' checked.
            rbSelRegion.Enabled = False
            rbStateSelection.Enabled = False
            rbUserDefined.Enabled = False
            comboBoxStateSelection.Enabled = False
            buttonSelectRegion.Enabled = False

        End If


    End Sub

    ''' <summary>
    ''' Each time this option is checked, the list is rebuilt with the placeholder selected, so a
    ''' state picked before switching away must be picked again. Blanking the name removes the
    ''' placeholder text that RegionComboBox_SelectedIndexChanged copied into it.
    ''' </summary>
    Private Sub selRegMain_CheckedChanged(sender As Object, e As EventArgs) Handles rbSelRegMain.CheckedChanged
        If rbSelRegMain.Checked Then
            RegionComboBox.Enabled = True
            setMainRegionSelectionDropList()
            tboxRegionName.Text = ""
        Else
            RegionComboBox.Enabled = False
        End If
    End Sub

End Class
