''' <summary>
''' Form whose OK button click handler runs no statements.
''' </summary>
Public Class UserDefinedRegionForm

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click

    End Sub
End Class
