''' <summary>
''' Asks for the data year that DataHandler_OLD loads.
''' </summary>
Public Class frmGetYear
    Inherits Form
    Friend WithEvents nudYear As New NumericUpDown With {.Minimum = 1900, .Maximum = 2100, .Value = Now.Year, .Location = New Point(12, 12)}
    Friend WithEvents cmdOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(12, 44)}
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(100, 44)}

    Public Sub New()
        Text = "Select Year"
        ClientSize = New Size(200, 80)
        Controls.AddRange({nudYear, cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel
    End Sub

    ''' <summary>
    ''' The year chosen, or 0 when cancelled.
    ''' </summary>
    Public Function GetYear() As Integer
        Return If(ShowDialog() = DialogResult.OK, CInt(nudYear.Value), 0)
    End Function
End Class
