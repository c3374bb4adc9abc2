Namespace Definitions.Base
Public Class BaseListItem
    ''' <summary>
    ''' Ids 1 to 35 map by position to one character: "1"–"9" first, then "A"–"Z".
    ''' </summary>
    Private Const alphabet As String = "123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
    Public Id As Integer
    Public Value As String

    ''' <summary>
    ''' For example, "A" is at index 9, so it returns 10. A string that is not found returns 0.
    ''' </summary>
    Public Shared Function ConvertId(ByVal id As String) As Integer
        Return alphabet.IndexOf(id) + 1
    End Function

    ''' <summary>
    ''' id must lie from 1 to 35, or Substring throws. For example, 10 returns "A".
    ''' </summary>
    Public Shared Function ConvertId(ByVal id As Integer) As String
        Return alphabet.Substring(id - 1, 1)
    End Function

    Public Sub New(ByVal id As Integer, ByVal value As String)
        Me.Id = id
        Me.Value = value
    End Sub

    Public Sub New(ByVal id As String, ByVal value As String)
        ' Uses the same mapping as ConvertId(String): an unknown code gives Id 0.
        Me.Id = alphabet.IndexOf(id) + 1
        Me.Value = value
    End Sub
End Class
End Namespace
