''' <summary>
''' Exposes a form's progress bar to callers, which set its maximum and then push values that
''' repaint it at once; call setMax first, since ProgressBar rejects values above its maximum.
''' </summary>
Public Class programLoadingProgressBar
    Dim s As String



    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Public Sub setMax(ByVal v As Integer)
        Me.PBar.Maximum = v
    End Sub

    Public Sub setValue(ByVal v As Integer)
        Me.PBar.Value = v
        Me.PBar.Refresh()

    End Sub

    Public Function getValue() As Integer
        Return Me.PBar.Value
    End Function

    Private Sub RichTextBox1_TextChanged(sender As Object, e As EventArgs)

    End Sub
End Class
