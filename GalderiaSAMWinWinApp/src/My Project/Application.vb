Namespace My

    Partial Friend Class MyApplication

        ''' <summary>The ClickOnce deployment of the program (stubs/ClickOnce: Mono's run-time has none).</summary>
        Public Shadows ReadOnly Property Deployment As System.Deployment.Application.ApplicationDeployment
            Get
                Return System.Deployment.Application.ApplicationDeployment.CurrentDeployment
            End Get
        End Property

    End Class

End Namespace
