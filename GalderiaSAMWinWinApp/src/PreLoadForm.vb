''' <summary>
''' Form that, when loaded, adds a new ObjectForm to its own controls.
''' </summary>
Public Class PreLoadForm

    Private Sub PreLoadForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim objView As New ObjectForm
        Me.Controls.Add(objView)
    End Sub
End Class
