'--------------------------------------------------------------------------------
Public Class baseModelValueItem
    Private _Id As Object ' Integer or Interger() for many values
    Private _Description As String
    Public Property Id() As Object
        Set(value As Object)
            _Id = value
        End Set
        Get
            Return _Id
        End Get
    End Property
    Public Property Description() As String
        Set(value As String)
            _Description = value
        End Set
        Get
            Return _Description
        End Get
    End Property
    Sub New(id As Object, description As String)
        ' A database null id becomes an empty string.
        If id Is DBNull.Value Then
            Me.Id = ""
        Else
            Me.Id = id
        End If
        Me.Description = description
    End Sub
End Class
'--------------------------------------------------------------------------------
