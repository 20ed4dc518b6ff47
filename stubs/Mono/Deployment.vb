' Stand-in for ClickOnce deployment (System.Deployment and My.Application.Deployment), which Mono
' does not have: Tablero.GetVersion names them, and without these types it cannot be compiled at
' run time. Under Mono the application is never network-deployed (My.Application.IsNetworkDeployed
' is False), so, as on Windows for such an application, asking for the deployment fails.

Namespace Global.System.Deployment.Application

    Public Class ApplicationDeployment

        Public ReadOnly Property CurrentVersion As Version
            Get
                Throw New InvalidOperationException("The application is not network-deployed.")
            End Get
        End Property

    End Class

End Namespace

Namespace My

    Partial Friend Class MyApplication

        Public Shadows ReadOnly Property Deployment As New System.Deployment.Application.ApplicationDeployment

    End Class

End Namespace
