' Stand-in for ClickOnce's System.Deployment.Application.ApplicationDeployment, which Mono does
' not have: this program is never network deployed here, so the start-up shortcut check skips.
Namespace Global.System.Deployment.Application
    Public Class ApplicationDeployment
        Public Shared Function IsNetworkDeployed() As Boolean
            Return False
        End Function
        Public Shared ReadOnly Property CurrentDeployment As ApplicationDeployment
            Get
                Throw New InvalidOperationException("Application identity is not set.")
            End Get
        End Property
        Public ReadOnly Property IsFirstRun As Boolean
            Get
                Return False
            End Get
        End Property
    End Class
End Namespace
