' Stand-in for Infragistics.Win.AppStyling and Infragistics.Win.AppStyling.Runtime (not available here):
' style libraries (.isl) are not applied and there is no runtime styling editor; the controls keep their
' Windows Forms look.
Namespace Infragistics.Win.AppStyling

    Public NotInheritable Class StyleManager
        Private Sub New()
        End Sub

        ' Loading a style library does nothing here.
        Public Shared Function Load(fileName As String) As Boolean
            Return False
        End Function
    End Class

End Namespace

Namespace Infragistics.Win.AppStyling.Runtime

    Public Class AppStylistRuntime
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ' The runtime styling editor does not exist here.
        Public Sub ShowRuntimeApplicationStylingEditor(owner As IWin32Window, caption As String)
            MessageBox.Show(owner, "De stijleditor is niet beschikbaar.", caption, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub
    End Class

End Namespace
