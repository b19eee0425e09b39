''' <summary>
''' Lets the user pick an impact type and passes the choice to frmMain.ImpactType_1_Click by
''' renaming the Next button (sender) to the checked option's name, since the handler is given the
''' button rather than the option; Cancel instead closes with DialogResult.Cancel.
''' </summary>
Public Class FormImpacts
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'Next button, sends you to frmMain and chooses impact type then
        Close()
        ' Each checked option renames sender and calls the handler separately, so several checked
        ' options mean several calls, in this order.
        If miImpactInd1.Checked Then
            sender.name = "miImpactInd1"
            frmMain.ImpactType_1_Click(sender, e)
        End If

        If miImpactInd2.Checked Then
            sender.name = "miImpactInd2"
            frmMain.ImpactType_1_Click(sender, e)
        End If

        If miImpactComm1.Checked Then
            sender.name = "miImpactComm1"
            frmMain.ImpactType_1_Click(sender, e)
        End If

        If miImpactComm2.Checked Then
            sender.name = "miImpactComm2"
            frmMain.ImpactType_1_Click(sender, e)
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        'cancel
        Me.DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
