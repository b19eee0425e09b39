''' <summary>
''' The licence this copy runs under. No licence file or key ships with it, so it is the demo
''' licence.
''' </summary>
Public Class LicenseDat
    Public ReadOnly Property LicenseType As String
        Get
            Return "Demo"
        End Get
    End Property
End Class
