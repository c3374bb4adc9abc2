' Pairs an id with a description, storing an empty string when the id is a database null.
Namespace Models.BaseModel
Public Class baseModelValueItem

    Sub New(id As Object, description As String)
        If (id Is DBNull.Value) Then
            Me.Id = ""
        Else
            Me.Id = id
        End If
        Me.Description = description
    End Sub

    Public Property Id As Object
    Public Property Description As String
End Class
End Namespace
