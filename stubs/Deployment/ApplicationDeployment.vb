' Stand-in for ClickOnce's System.Deployment.Application (Mono's System.Deployment holds none of
' it): the program here is never installed from a deployment server, so it is not network
' deployed and has no deployment to check or update.
Namespace System.Deployment.Application

    Public NotInheritable Class ApplicationDeployment

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property IsNetworkDeployed As Boolean
            Get
                Return False
            End Get
        End Property

        Public Shared ReadOnly Property CurrentDeployment As ApplicationDeployment
            Get
                Throw New InvalidOperationException("The application is not network deployed.")
            End Get
        End Property

        Public Function CheckForDetailedUpdate() As UpdateCheckInfo
            Throw New DeploymentDownloadException("No deployment server.")
        End Function

        Public Function Update() As Boolean
            Throw New DeploymentDownloadException("No deployment server.")
        End Function
    End Class

    Public Class UpdateCheckInfo
        Public ReadOnly Property UpdateAvailable As Boolean
        Public ReadOnly Property AvailableVersion As Version
        Public ReadOnly Property UpdateSizeBytes As Long
    End Class

    Public Class DeploymentDownloadException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace
