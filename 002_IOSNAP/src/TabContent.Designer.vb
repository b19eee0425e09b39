Partial Class TabContent

    Private Sub InitializeComponent()
        '
        Me.SuspendLayout()
        '
        'TabContent
        '
        Me.Font = New Font("Calibri", 9.0!, FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResumeLayout(False)

    End Sub
End Class
