''' <summary>
''' Asks which kind of workbook is loaded: regional data (SelectionStatus 0) or demo data (1).
''' </summary>
Public Class firstForm
    Inherits Form
    Friend WithEvents rbRegional As New RadioButton With {.Text = "Regional data (RegionalData<year>.xls)", .Checked = True, .AutoSize = True, .Location = New Point(12, 12)}
    Friend WithEvents rbDemo As New RadioButton With {.Text = "Demo data (<year>_USA.xls)", .AutoSize = True, .Location = New Point(12, 40)}
    ''' <summary>
    ''' Because cmdOK carries DialogResult.OK, a click closes the shown dialog with OK without any
    ''' handler, and being the AcceptButton, Enter does the same.
    ''' </summary>
    Friend WithEvents cmdOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(12, 76)}
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(100, 76)}

    Public Sub New()
        Text = "Select Data Type"
        ClientSize = New Size(300, 112)
        Controls.AddRange({rbRegional, rbDemo, cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel
    End Sub

    Public ReadOnly Property SelectionStatus As Integer
        Get
            ' The two radio buttons share one container, so exactly one is checked: 0 for
            ' regional, otherwise 1, and 0 if the user never changes the default.
            Return If(rbRegional.Checked, 0, 1)
        End Get
    End Property
End Class
