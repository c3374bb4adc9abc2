''' <summary>
''' Holds the reader of SQLDataBase.GetDataDB; the connection stays open until CloseConnection.
''' </summary>
Public Class SQLDataReader

    Public ReadOnly Property Reader As Global.System.Data.SqlClient.SqlDataReader

    Public Sub New(ByVal r As Global.System.Data.SqlClient.SqlDataReader)
        Reader = r
    End Sub

End Class
