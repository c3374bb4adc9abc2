' Stand-in for ClickOnce's System.Deployment.Application.ApplicationDeployment (Mono's System.Deployment
' holds no types): the deployment of the running program, read from the deployment manifest (*.application)
' that ClickOnce keeps beside it. Only UpdateLocation is read by the program, and only when it is network
' deployed, which a program started here never is.
Namespace System.Deployment.Application

    Public Class ApplicationDeployment

        Private Sub New(ByVal updateLocation As Uri)
            Me.UpdateLocation = updateLocation
        End Sub

        ''' <summary>Where the program looks for its updates: the deployment provider of its manifest.</summary>
        Public ReadOnly Property UpdateLocation As Uri

        ''' <summary>The deployment of the running program; an error when it has no deployment manifest.</summary>
        Public Shared ReadOnly Property CurrentDeployment As ApplicationDeployment
            Get
                Dim manifest As String = IO.Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.application").FirstOrDefault
                If manifest Is Nothing Then Throw New InvalidOperationException("The program is not deployed through ClickOnce.")
                Dim asmv2 As XNamespace = "urn:schemas-microsoft-com:asm.v2"
                Dim provider = XDocument.Load(manifest).Descendants(asmv2 + "deploymentProvider").FirstOrDefault
                Return New ApplicationDeployment(New Uri(If(provider Is Nothing, manifest, provider.Attribute("codebase").Value)))
            End Get
        End Property

    End Class

End Namespace
