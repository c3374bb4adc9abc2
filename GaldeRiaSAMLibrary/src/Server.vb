Imports BelmeDex.AldeNor.Library

''' <summary>
''' The connection the models work through: records, queries, admin settings and images over one
''' ConnectTo. Queries asked with useCache are kept in Cache under their SQL text, tagged with the
''' table, so ClearWithTag(table) drops them after a save. The last Server created is Current,
''' which a model uses when it is handed none.
''' </summary>
Public Class Server

    Private _sw As ConnectTo
    Private _cache As New CacheCollection

    Public Shared Property Current As Server

    Public Sub New(ByRef sw As ConnectTo)
        _sw = sw
        Current = Me
    End Sub

    Public ReadOnly Property Cache() As CacheCollection
        Get
            Return _cache
        End Get
    End Property

    Public Function GetRecord(ByVal table As String, Optional ByVal form As String = "") As SWRecord
        Return _sw.GetRecord(table, form)
    End Function

    Public Function GetDataDB(ByRef dt As DataTable, ByVal sql As String, ByVal table As String, Optional ByVal useCache As Boolean = False) As Boolean
        If useCache AndAlso _cache.ContainsValidKey(sql, table) Then
            dt = CType(_cache(sql).value, DataTable)
            Return True
        End If
        If _sw.GetDataDB(dt, sql, table) Then
            If useCache Then _cache.Add(sql, New CacheItem(dt, table))
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The first row of the query; False when there is none.
    ''' </summary>
    Public Function GetDataDB(ByRef dr As DataRow, ByVal sql As String, ByVal table As String, Optional ByVal useCache As Boolean = False) As Boolean
        Dim dt As DataTable = Nothing
        If GetDataDB(dt, sql, table, useCache) AndAlso dt.Rows.Count > 0 Then
            dr = dt.Rows(0)
            Return True
        End If
        Return False
    End Function

    Public Function ExecuteDB(ByVal sql As String, Optional ByVal filterOnAdmin As Boolean = True) As Boolean
        Return _sw.ExecuteDB(sql, filterOnAdmin)
    End Function

    ''' <summary>
    ''' An admin setting from TBU016: FLD_OM, or the memo FLU001 when memo is True; defaultValue
    ''' when the key is not there. All settings come in one cached query and the key is looked up
    ''' here.
    ''' </summary>
    Public Function GetAdminInfo(ByVal key As String, ByVal defaultValue As String, ByVal memo As Boolean) As String
        Dim dt As DataTable = Nothing
        If GetDataDB(dt, "SELECT FLD_ID, FLD_OM, FLU001 FROM TBU016", "TBU016", True) Then
            For Each dr As DataRow In dt.Rows
                If String.Compare(dr("FLD_ID").ToString, key, True) = 0 Then Return dr(If(memo, "FLU001", "FLD_OM")).ToString
            Next
        End If
        Return defaultValue
    End Function

    Public Function DownloadImage(ByVal fileName As String, ByVal size As Drawing.Size, ByRef ms As IO.MemoryStream, ByRef [error] As String) As Boolean
        Dim f As Byte() = Nothing
        If _sw.DownloadImage(fileName, size, f, [error]) AndAlso f IsNot Nothing Then
            ms = New IO.MemoryStream(f)
            Return True
        End If
        Return False
    End Function

End Class
