' Stand-in for ClickOnce deployment, which can't be had here: the program counts as
' network-deployed when its application manifest (AllaNix.exe.manifest) lies beside it.
Imports System.IO
Imports System.Reflection

Namespace System.Deployment.Application
    Public Class ApplicationDeployment
        Public Shared ReadOnly Property IsNetworkDeployed As Boolean
            Get
                Return File.Exists(Assembly.GetEntryAssembly().Location & ".manifest")
            End Get
        End Property
    End Class
End Namespace
