' Stand-in for ClickOnce's ApplicationDeployment, with only the members FrmMobileScreen calls.
' ClickOnce can't be had under Mono: the program here is never installed over the network.
Namespace System.Deployment.Application
    Public NotInheritable Class ApplicationDeployment
        Public Shared ReadOnly Property IsNetworkDeployed As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>Only a network-deployed program has one, so this always throws.</summary>
        Public Shared ReadOnly Property CurrentDeployment As ApplicationDeployment
            Get
                Throw New InvalidOperationException("The application is not network deployed.")
            End Get
        End Property

        Public ReadOnly Property CurrentVersion As Version
            Get
                Return Nothing
            End Get
        End Property
    End Class
End Namespace
