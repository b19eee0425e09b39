''' <summary>
''' Wraps a progress bar in a dialog: callers set its range with setMax, then push and read
''' positions with setValue and getValue, while OK and Cancel close it with the matching
''' DialogResult.
''' </summary>
Public Class DialogProgress
    Dim s As String
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Refresh()
    End Sub

    Public Sub setMax(v As Integer)
        PBar.Maximum = v

    End Sub
    ''' <summary>
    ''' The bar rejects values above the maximum set by setMax, so callers size the range first.
    ''' </summary>
    Public Sub setValue(v As Integer)
        PBar.Value = v
        PBar.Refresh()
    End Sub
    Public Function getValue() As Integer
        Return PBar.Value
    End Function
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
