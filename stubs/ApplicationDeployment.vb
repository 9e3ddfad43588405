' Stand-in for ClickOnce's ApplicationDeployment, which Mono lacks: this program is never
' network deployed, so there is no current deployment.
Namespace System.Deployment.Application
    Public NotInheritable Class ApplicationDeployment
        Public Shared ReadOnly Property IsNetworkDeployed As Boolean
            Get
                Return False
            End Get
        End Property

        Public Shared ReadOnly Property CurrentDeployment As ApplicationDeployment
            Get
                Throw New InvalidOperationException("Application is not network deployed.")
            End Get
        End Property

        Public ReadOnly Property CurrentVersion As Version
            Get
                Return Nothing
            End Get
        End Property
    End Class
End Namespace
