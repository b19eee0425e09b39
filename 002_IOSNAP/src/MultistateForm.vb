''' <summary>
''' Builds a region from several states: one check box per state, kept between openings in
''' frmMain's &lt;ST&gt;_cboxChecked flags. On OK the region is the sum of the checked states.
''' </summary>
Public Class MultistateForm
    Inherits Form
    Friend WithEvents clbStates As New CheckedListBox With {.Location = New Point(12, 12), .Size = New Size(260, 400), .CheckOnClick = True}
    ''' <summary>
    ''' Unlike cmdCancel, cmdOK has no DialogResult, so the form closes with OK only at the end of
    ''' cmdOK_Click; with no state checked the click returns and the form stays open.
    ''' </summary>
    Friend WithEvents cmdOK As New Button With {.Text = "OK", .Location = New Point(12, 420)}
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(100, 420)}
    Private bdat As BEAData
    Private names As New StateCodeNames

    Public Sub New(ByRef b As BEAData)
        bdat = b
        Text = "Multiple State/Region Selection"
        ClientSize = New Size(284, 455)
        Controls.AddRange({clbStates, cmdOK, cmdCancel})
        CancelButton = cmdCancel
        For k As Integer = 0 To names.StateCodes.Count - 1
            ' Item k shows state k of StateCodes, and its check is read late-bound from frmMain's
            ' "<code>_cboxChecked" property; cmdOK_Click relies on this same index order.
            clbStates.Items.Add(names.StatesFullNames(k), CallByName(frmMain, names.StateCodes(k) & "_cboxChecked", CallType.Get))
        Next
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If clbStates.CheckedItems.Count = 0 Then Exit Sub
        ' The region takes its record count from the loaded AL state, is set up with the national
        ' FTE ratios and is emptied before the checked states are added into it.
        Dim regiondat As New StateData("Multistate Region", bdat.RegStateData.GetState("AL").nrec_base)
        regiondat.StateSetup(bdat.NTables.FTE_Ratio)
        regiondat.setEmptyState()
        Dim chosen As New List(Of String)
        For k As Integer = 0 To names.StateCodes.Count - 1
            Dim st As String = names.StateCodes(k)
            Dim isChecked As Boolean = clbStates.GetItemChecked(k)
            ' Every box, checked or not, is written back to frmMain so the next opening shows the
            ' same choice.
            CallByName(frmMain, st & "_cboxChecked", CallType.Let, isChecked)
            If isChecked Then
                regiondat.addState(bdat.RegStateData.GetState(st))
                chosen.Add(st)
            End If
        Next
        ' With FTE status the summed employment is scaled; BEAData.Regionalize then multiplies a
        ' region that is not one of RegStateData's states by fte2jobs_ratio_imputed.
        If (bdat.worksum.EmploymentStatus = "FTE") Then
            regiondat.scaleEmploymentByFTE(bdat.NTables.FTE_Ratio)
        End If
        bdat.worksum.regby = String.Join(", ", chosen)
        bdat.RegionSelected = regiondat
        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
