' Stand-in for System.Deployment.Application.ApplicationDeployment (ClickOnce), which Mono lacks.
' The program is never installed by ClickOnce here, so it is never network deployed.
Namespace System.Deployment.Application

    Public Class ApplicationDeployment

        Public Shared ReadOnly Property IsNetworkDeployed As Boolean
            Get
                Return False
            End Get
        End Property

        Public Shared ReadOnly Property CurrentDeployment As ApplicationDeployment
            Get
                Throw New InvalidOperationException("Application identity is not set.")
            End Get
        End Property

        Public ReadOnly Property CurrentVersion As Version
    End Class

End Namespace
