' Stand-in for the AldeNor ("SmartWare") data web service, namespace http://www.fm-service.example/:
' the operations that ConnectTo calls on its proxy, with the proxy's names and parameters.
Imports System.Drawing
Imports System.Xml.Linq

Public Class AldeNorWebService
    Private ReadOnly _store As DataStore

    Public Sub New(ByVal store As DataStore)
        _store = store
    End Sub

    Public Function TestWebserviceV2(ByVal value As Long) As Long
        Return value + 1
    End Function

    Public Function GetDatabases(ByRef xml As String) As Boolean
        xml = New XElement("databases", _store.Names.Select(Function(n) New XElement("database", New XAttribute("path", n), New XAttribute("description", n)))).ToString
        Return True
    End Function

    Public Function GetDatabase(ByVal name As String, ByRef dataId As Integer) As Boolean
        If String.IsNullOrWhiteSpace(name) Then Return False
        dataId = _store.GetDatabase(name)
        Return True
    End Function

    Public Function GetDataDBSet(ByRef dataSet As DataSet, ByVal sql() As String, ByVal fromTableName() As String, ByRef [error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Dim result As New DataSet
        Dim ok = _store.Run(dataId, userId, [error], Sub(s)
                                                         For i = 0 To sql.Length - 1
                                                             result.Tables.Add(s.Query(SqlDialect.Translate(sql(i)), If(String.IsNullOrEmpty(fromTableName(i)), "X", fromTableName(i))))
                                                         Next
                                                     End Sub)
        If ok Then dataSet = result
        Return ok
    End Function

    Public Function GetDataSys(ByRef dataTable As DataTable, ByVal sql As String, ByRef [error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Return Fill(dataTable, sql, "SYS", [error], dataId, userId)
    End Function

    ' The dictionary tables (WORK*, USER*) are in the same database; there is one admin per database, so filterOnAdmin changes nothing.
    Public Function GetDataDD(ByRef dataTable As DataTable, ByVal sql As String, ByVal filterOnAdmin As Boolean, ByRef [error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Return Fill(dataTable, sql, "DD", [error], dataId, userId)
    End Function

    ''' <summary>The query's SQL from WORKQUERY ([SQL], else every row of its [TABLE]), with the filter added.</summary>
    Public Function GetDataFromQuery(ByRef dataTable As DataTable, ByVal queryName As String, ByVal filter As String, ByRef [error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Dim result As DataTable = Nothing
        Dim ok = _store.Run(dataId, userId, [error], Sub(s)
                                                         Dim query = s.Query("SELECT [TABLE], [SQL] FROM WORKQUERY WHERE [QUERY] = @p0", "Q", queryName)
                                                         If query.Rows.Count = 0 Then Throw New ArgumentException("Onbekende query: " & queryName)
                                                         Dim table = CStr(query.Rows(0)(0))
                                                         Dim sql = If(IsDBNull(query.Rows(0)(1)), "SELECT * FROM " & Session.Checked(table), CStr(query.Rows(0)(1)))
                                                         If Not String.IsNullOrEmpty(filter) Then sql = String.Format("SELECT * FROM ({0}) WHERE {1}", sql, filter)
                                                         result = s.Query(SqlDialect.Translate(sql), table)
                                                     End Sub)
        If ok Then dataTable = result
        Return ok
    End Function

    Private Function Fill(ByRef dataTable As DataTable, ByVal sql As String, ByVal tableName As String, ByRef [error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Dim result As DataTable = Nothing
        Dim ok = _store.Run(dataId, userId, [error], Sub(s) result = s.Query(SqlDialect.Translate(sql), tableName))
        If ok Then dataTable = result
        Return ok
    End Function

    Public Function ExecuteDB(ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Return _store.Run(dataId, userId, "", Sub(s) s.Execute(SqlDialect.Translate(sql)))
    End Function

    Public Function ExecuteDD(ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Return ExecuteDB(sql, filterOnAdmin, dataId, userId)
    End Function

    Public Function ExecuteUserDD(ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Return ExecuteDB(sql, filterOnAdmin, dataId, userId)
    End Function

    Public Function LoadData(ByRef dataTable As DataTable, ByVal tableName As String, ByVal keyid As Long, ByVal formName As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Dim result As DataTable = Nothing
        Dim ok = _store.Run(dataId, userId, "", Sub(s) result = s.LoadRecord(tableName, keyid))
        If ok Then dataTable = result
        Return ok
    End Function

    Public Function SaveData(ByRef dataTable As DataTable, ByVal tableName As String, ByVal formName As String, ByRef resultValue As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Dim input = dataTable, result As DataTable = Nothing
        Dim ok = _store.Run(dataId, userId, resultValue, Sub(s) result = s.SaveRecords(input, tableName))
        If ok Then dataTable = result
        Return ok
    End Function

    Public Function DeleteData(ByVal tableName As String, ByVal keyid As Long, ByVal formName As String, ByRef resultValue As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Return _store.Run(dataId, userId, resultValue, Sub(s) s.DeleteRecord(tableName, keyid))
    End Function

    Public Function GetAuthorization(ByVal app As Integer, ByVal formName As String, ByVal fieldName As String, ByVal dataId As Integer, ByVal userId As Integer) As Integer
        Dim result As Integer
        _store.Run(dataId, userId, "", Sub(s) result = s.Authorization(app, userId, s.AdminId, formName, fieldName))
        Return result
    End Function

    Public Function GetAuthorizations(ByRef results() As Integer, ByVal app As Integer, ByVal formName() As String, ByVal fieldName() As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Dim result(formName.Length - 1) As Integer
        Dim ok = _store.Run(dataId, userId, "", Sub(s)
                                                    For i = 0 To formName.Length - 1
                                                        result(i) = s.Authorization(app, userId, s.AdminId, formName(i), If(fieldName IsNot Nothing AndAlso i < fieldName.Length, fieldName(i), ""))
                                                    Next
                                                End Sub)
        If ok Then results = result
        Return ok
    End Function

    ' Documents: the bytes in <database folder>/Documents/<saved name>, their properties in TBU012.
    Private Shared Function DocumentPath(ByVal s As Session, ByVal savedAs As String) As String
        Dim folder = Path.Combine(s.Folder, "Documents")
        Directory.CreateDirectory(folder)
        Return Path.Combine(folder, savedAs.Substring(savedAs.LastIndexOfAny({"/"c, "\"c}) + 1))
    End Function

    Public Function UploadDocument(ByVal f() As Byte, ByVal fileName As String, ByRef documentId As Integer, ByRef savedAs As String, ByRef [Error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Dim id As Integer, saved As String = ""
        Dim ok = _store.Run(dataId, userId, [Error], Sub(s)
                                                         Dim random As New Random
                                                         Do
                                                             saved = random.Next(100000, 999999).ToString & random.Next(10000, 99999).ToString.Substring(1) & Path.GetExtension(fileName).ToLowerInvariant
                                                         Loop While File.Exists(DocumentPath(s, saved))
                                                         File.WriteAllBytes(DocumentPath(s, saved), f)
                                                         s.Execute("INSERT INTO TBU012 (GUID, FLD_OM, FLD_AD, FLU002, FLU003, FLU004) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                                                                   Guid.NewGuid.ToString, fileName, s.AdminId, saved, fileName, Now)
                                                         id = CInt(s.Scalar("SELECT last_insert_rowid()"))
                                                     End Sub)
        If ok Then documentId = id : savedAs = saved
        Return ok
    End Function

    Public Function DownloadDocument(ByVal documentId As Integer, ByRef f() As Byte, ByRef fileName As String, ByRef [Error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Dim bytes As Byte() = Nothing, name As String = ""
        Dim ok = _store.Run(dataId, userId, [Error], Sub(s)
                                                         Dim saved = SavedName(s, documentId)
                                                         bytes = File.ReadAllBytes(DocumentPath(s, saved))
                                                         name = CStr(s.Scalar("SELECT IFNULL(FLD_OM, FLU002) FROM TBU012 WHERE KEYID = @p0", documentId))
                                                         If Not name.EndsWith(Path.GetExtension(saved), StringComparison.OrdinalIgnoreCase) Then name &= Path.GetExtension(saved)
                                                     End Sub)
        If ok Then f = bytes : fileName = name
        Return ok
    End Function

    Public Function DownloadDocumentImage(ByVal documentId As Integer, ByVal width As Integer, ByVal height As Integer, ByRef f() As Byte, ByRef [Error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Dim bytes As Byte() = Nothing
        Dim ok = _store.Run(dataId, userId, [Error], Sub(s) bytes = Scaled(File.ReadAllBytes(DocumentPath(s, SavedName(s, documentId))), width, height))
        If ok Then f = bytes
        Return ok
    End Function

    Public Function DownloadImage(ByVal fileName As String, ByVal width As Integer, ByVal height As Integer, ByRef f() As Byte, ByRef [Error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Dim bytes As Byte() = Nothing
        Dim ok = _store.Run(dataId, userId, [Error], Sub(s) bytes = Scaled(File.ReadAllBytes(DocumentPath(s, fileName)), width, height))
        If ok Then f = bytes
        Return ok
    End Function

    Private Shared Function SavedName(ByVal s As Session, ByVal documentId As Integer) As String
        Dim saved = s.Scalar("SELECT FLU002 FROM TBU012 WHERE KEYID = @p0", documentId)
        If IsDBNull(saved) Then Throw New FileNotFoundException("Document " & documentId & " bestaat niet.")
        Return CStr(saved)
    End Function

    ''' <summary>The image made to fit width x height (keeping its proportions; 0 keeps the size), as PNG.</summary>
    Private Shared Function Scaled(ByVal bytes As Byte(), ByVal width As Integer, ByVal height As Integer) As Byte()
        Using source = Image.FromStream(New MemoryStream(bytes))
            Dim ratio = If(width > 0 AndAlso height > 0, Math.Min(width / source.Width, height / source.Height), 1)
            Using target As New Bitmap(Math.Max(1, CInt(source.Width * ratio)), Math.Max(1, CInt(source.Height * ratio)))
                Using g = Graphics.FromImage(target)
                    g.DrawImage(source, 0, 0, target.Width, target.Height)
                End Using
                Using ms As New MemoryStream
                    target.Save(ms, Imaging.ImageFormat.Png)
                    Return ms.ToArray
                End Using
            End Using
        End Using
    End Function

    ' Plain files: <database folder>/Files/<name>; UploadFile gives the saved path in Error.
    Public Function DownloadFile(ByVal fileName As String, ByRef f() As Byte, ByRef [Error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Dim bytes As Byte() = Nothing
        Dim ok = _store.Run(dataId, userId, [Error], Sub(s) bytes = File.ReadAllBytes(FilePath(s, fileName)))
        If ok Then f = bytes
        Return ok
    End Function

    Public Function UploadFile(ByVal f() As Byte, ByVal fileName As String, ByRef [Error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Dim saved As String = ""
        Dim ok = _store.Run(dataId, userId, [Error], Sub(s)
                                                         saved = FilePath(s, fileName)
                                                         File.WriteAllBytes(saved, f)
                                                     End Sub)
        If ok Then [Error] = saved
        Return ok
    End Function

    Private Shared Function FilePath(ByVal s As Session, ByVal fileName As String) As String
        Dim folder = Path.Combine(s.Folder, "Files")
        Directory.CreateDirectory(folder)
        Return Path.Combine(folder, fileName.Substring(fileName.LastIndexOfAny({"/"c, "\"c}) + 1))
    End Function
End Class
