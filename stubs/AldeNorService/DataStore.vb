' Stand-in for the SQL Server databases behind the AldeNor data web service: one SQLite database
' (Mono.Data.Sqlite on the system libsqlite3) per data name, in <data folder>/<data name>/data.sqlite,
' created from GaldeRiaSAM.sql the first time the name is asked for. Documents live beside it.
Imports System.Globalization

Public Class DataStore
    Public ReadOnly Folder As String
    Private ReadOnly _names As New List(Of String)
    Private ReadOnly _locks As New List(Of Object)

    Shared Sub New()
        SqlFunctions.Register()
    End Sub

    Public Sub New(ByVal folder As String)
        Me.Folder = folder
        Directory.CreateDirectory(folder)
        If File.Exists(ListFile) Then
            For Each name In File.ReadAllLines(ListFile)
                If name.Length > 0 Then _names.Add(name) : _locks.Add(New Object)
            Next
        End If
    End Sub

    Private ReadOnly Property ListFile As String
        Get
            Return Path.Combine(Folder, "databases.txt")
        End Get
    End Property

    Public ReadOnly Property Names As String()
        Get
            SyncLock _names
                Return _names.ToArray
            End SyncLock
        End Get
    End Property

    ''' <summary>Id (1, 2, ...) of the data name; its database is made from the schema when it does not exist yet.</summary>
    Public Function GetDatabase(ByVal name As String) As Integer
        SyncLock _names
            Dim i = _names.FindIndex(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
            If i < 0 Then
                If name.IndexOfAny(Path.GetInvalidFileNameChars) >= 0 Then Throw New ArgumentException("Ongeldige naam: " & name)
                _names.Add(name)
                _locks.Add(New Object)
                File.WriteAllLines(ListFile, _names)
                i = _names.Count - 1
            End If
            Dim dbFile = DatabaseFile(i + 1)
            If Not File.Exists(dbFile) Then
                Directory.CreateDirectory(Path.GetDirectoryName(dbFile))
                Dim schema = File.ReadAllText(Path.Combine(Path.GetDirectoryName(GetType(DataStore).Assembly.Location), "GaldeRiaSAM.sql"))
                Using connection As New SqliteConnection("Data Source=" & dbFile)
                    connection.Open()
                    Using cmd As New SqliteCommand(schema, connection)
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
            End If
            Return i + 1
        End SyncLock
    End Function

    Public Function DatabaseFolder(ByVal dataId As Integer) As String
        SyncLock _names
            If dataId < 1 OrElse dataId > _names.Count Then Throw New ArgumentException("Onbekende database: " & dataId)
            Return Path.Combine(Folder, _names(dataId - 1))
        End SyncLock
    End Function

    Private Function DatabaseFile(ByVal dataId As Integer) As String
        Return Path.Combine(DatabaseFolder(dataId), "data.sqlite")
    End Function

    ''' <summary>Runs work on the database; False with the message in [error] when it fails.</summary>
    Public Function Run(ByVal dataId As Integer, ByVal userId As Integer, ByRef [error] As String, ByVal work As Action(Of Session)) As Boolean
        Try
            Using s = Open(dataId, userId)
                work(s)
            End Using
            [error] = ""
            Return True
        Catch ex As Exception
            [error] = ex.Message
            Return False
        End Try
    End Function

    Public Function Open(ByVal dataId As Integer, ByVal userId As Integer) As Session
        Dim file = DatabaseFile(dataId)
        Return New Session(file, _locks(dataId - 1), userId, _names(dataId - 1))
    End Function
End Class

''' <summary>One call's connection to one database, for one user; calls on a database take turns.</summary>
Partial Public Class Session
    Implements IDisposable

    <ThreadStatic> Public Shared Current As Session
    Public ReadOnly Connection As SqliteConnection
    Public ReadOnly UserId As Integer
    Public ReadOnly AdminId As Integer
    Public ReadOnly Folder As String
    Private ReadOnly _lock As Object

    Friend Sub New(ByVal file As String, ByVal lock As Object, ByVal userId As Integer, ByVal dataName As String)
        _lock = lock
        Threading.Monitor.Enter(_lock)
        Me.UserId = userId
        Folder = Path.GetDirectoryName(file)
        Connection = New SqliteConnection("Data Source=" & file)
        Try
            Connection.Open()
            Current = Me
            ' The organisation is the data name's last word ("GaldeRia SAM base" -> Admins.Name 'Base'); else the base admin 1.
            Dim org = dataName.Substring(dataName.LastIndexOf(" "c) + 1)
            Dim admin = Query("SELECT [Key] FROM Admins WHERE Name = @p0", "Admins", org)
            AdminId = If(admin.Rows.Count > 0, CInt(admin.Rows(0)(0)), 1)
        Catch
            Dispose()
            Throw
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Current = Nothing
        Connection.Dispose()
        Threading.Monitor.Exit(_lock)
    End Sub

    Private Function Command(ByVal sql As String, ByVal args As Object()) As SqliteCommand
        Dim cmd As New SqliteCommand(sql, Connection)
        For i = 0 To args.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, ToDb(args(i)))
        Next
        Return cmd
    End Function

    Public Function Execute(ByVal sql As String, ByVal ParamArray args As Object()) As Integer
        Using cmd = Command(sql, args)
            Return cmd.ExecuteNonQuery
        End Using
    End Function

    ''' <summary>Runs a SELECT into a table of that name; columns keep their type (from the schema, else from the values) when there are no rows.</summary>
    Public Function Query(ByVal sql As String, ByVal tableName As String, ByVal ParamArray args As Object()) As DataTable
        Dim table As New DataTable(tableName)
        Using cmd = Command(sql, args), reader = cmd.ExecuteReader
            Dim n = reader.FieldCount
            Dim declared(n - 1) As String
            For i = 0 To n - 1
                declared(i) = reader.GetDataTypeName(i)
            Next
            Dim rows As New List(Of Object())
            Do While reader.Read
                Dim values(n - 1) As Object
                For i = 0 To n - 1
                    Try
                        values(i) = reader.GetValue(i)
                    Catch
                        values(i) = reader.GetString(i)
                    End Try
                Next
                rows.Add(values)
            Loop
            For i = 0 To n - 1
                ' SQLite marks a repeated result name with ":n", at times on the column after the repeat.
                Dim name = Regex.Replace(reader.GetName(i), ":\d+$", ""), unique = name, k = 1
                Do While table.Columns.Contains(unique)
                    unique = name & k : k += 1
                Loop
                Dim type = ColumnType(declared(i), rows.Select(Function(r) r(i)))
                If declared(i) = "" AndAlso (type Is GetType(Double) OrElse type Is GetType(Integer) OrElse type Is GetType(Long) OrElse rows.All(Function(r) IsDBNull(r(i)))) AndAlso
                    ReadsDecimal(sql, name, args) Then type = GetType(Decimal)
                table.Columns.Add(unique, type)
            Next
            For Each values In rows
                Dim row = table.NewRow
                For i = 0 To n - 1
                    row(i) = ToColumn(values(i), table.Columns(i).DataType)
                Next
                table.Rows.Add(row)
            Next
        End Using
        table.AcceptChanges()
        Return table
    End Function

    ''' <summary>SQL Server gives a numeric expression over a decimal column (ISNULL(TBU007.FLU006, 0), SUM(TAB028.FLU006)) as
    ''' decimal: True when the select item of that name reads a column that is NUMERIC in the query's own FROM.</summary>
    Private Function ReadsDecimal(ByVal sql As String, ByVal name As String, ByVal args As Object()) As Boolean
        Dim s = Regex.Replace(sql, "'(?:[^']|'')*'", "''")
        Dim head = Regex.Match(s, "^\s*SELECT\s+(DISTINCT\s+)?", RegexOptions.IgnoreCase)
        If Not head.Success Then Return False
        Dim items As New List(Of String), depth = 0, start = head.Length, from = -1, [end] = s.Length
        For i = start To s.Length - 1
            If s(i) = "("c Then depth += 1
            If s(i) = ")"c Then depth -= 1
            If depth <> 0 Then Continue For
            Dim word = Regex.Match(s.Substring(i, Math.Min(10, s.Length - i)), "^\s(FROM|ORDER\s+BY)\s", RegexOptions.IgnoreCase).Groups(1).Value.ToUpperInvariant
            If from < 0 AndAlso (s(i) = ","c OrElse word = "FROM") Then items.Add(s.Substring(start, i - start).Trim) : start = i + 1
            If from < 0 AndAlso word = "FROM" Then from = i
            If from >= 0 AndAlso word.StartsWith("ORDER") Then [end] = i : Exit For
        Next
        If from < 0 Then Return False
        ' The columns the expression names are looked up through SQLite, so that aliases and views resolve as in the query.
        For Each item In items
            Dim m = Regex.Match(item, "^(.+?)\s+(?:AS\s+)?(\[[^\]]+\]|\w+)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim expression = If(m.Success AndAlso m.Groups(2).Value.Trim("["c, "]"c) = name, m.Groups(1).Value, If(item = name, item, Nothing))
            If expression Is Nothing Then Continue For
            For Each column As Match In Regex.Matches(expression, "\[[^\]]+\]|\b[A-Za-z_]\w*(\.\w+)?\b(?!\s*\()")
                Try
                    Using cmd = Command("SELECT " & column.Value & s.Substring(from, [end] - from), args), reader = cmd.ExecuteReader(CommandBehavior.SchemaOnly)
                        If ColumnType(reader.GetDataTypeName(0), New Object() {}) Is GetType(Decimal) Then Return True
                    End Using
                Catch ex As SqliteException
                End Try
            Next
        Next
        Return False
    End Function

    Private Shared ReadOnly DatePattern As New Regex("^\d{4}-\d{2}-\d{2}([ T]\d{2}:\d{2}(:\d{2}(\.\d+)?)?)?$")

    Private Shared Function ColumnType(ByVal declared As String, ByVal values As IEnumerable(Of Object)) As Type
        Dim d = If(declared, "").ToUpperInvariant
        If d.Contains("INT") Then Return GetType(Integer)
        If d.Contains("DATE") OrElse d.Contains("TIME") Then Return GetType(DateTime)
        If d.Contains("NUM") OrElse d.Contains("DEC") OrElse d.Contains("MONEY") Then Return GetType(Decimal)
        If d.Contains("REAL") OrElse d.Contains("FLOA") OrElse d.Contains("DOUB") Then Return GetType(Double)
        If d.Contains("BLOB") Then Return GetType(Byte())
        If d.Contains("CHAR") OrElse d.Contains("TEXT") OrElse d.Contains("CLOB") Then Return GetType(String)
        ' An expression: its type follows from the values it gave.
        Dim present = values.Where(Function(v) v IsNot Nothing AndAlso Not IsDBNull(v)).ToList
        If present.Count = 0 Then Return GetType(String)
        If present.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Integer) Then
            Return If(present.All(Function(v) CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue), GetType(Integer), GetType(Long))
        End If
        If present.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Double OrElse TypeOf v Is Decimal) Then Return GetType(Double)
        If present.All(Function(v) TypeOf v Is DateTime OrElse (TypeOf v Is String AndAlso DatePattern.IsMatch(CStr(v)))) Then Return GetType(DateTime)
        If present.All(Function(v) TypeOf v Is Byte()) Then Return GetType(Byte())
        Return GetType(String)
    End Function

    Private Shared Function ToColumn(ByVal value As Object, ByVal type As Type) As Object
        If value Is Nothing OrElse IsDBNull(value) Then Return DBNull.Value
        Try
            If type Is GetType(DateTime) AndAlso TypeOf value Is String Then
                Return DateTime.Parse(CStr(value), CultureInfo.InvariantCulture)
            ElseIf type Is GetType(String) AndAlso TypeOf value Is DateTime Then
                Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss")
            End If
            Return Convert.ChangeType(value, type, CultureInfo.InvariantCulture)
        Catch
            Return DBNull.Value
        End Try
    End Function

    ''' <summary>Values as they are stored: dates as 'yyyy-MM-dd HH:mm:ss' text, which the translated date literals compare with.</summary>
    Public Shared Function ToDb(ByVal value As Object) As Object
        If value Is Nothing Then Return DBNull.Value
        If TypeOf value Is DateTime Then Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        If TypeOf value Is Boolean Then Return If(CBool(value), 1, 0)
        If TypeOf value Is Decimal Then Return CDbl(value)
        If TypeOf value Is Guid Then Return value.ToString
        Return value
    End Function

    Public Function Scalar(ByVal sql As String, ByVal ParamArray args As Object()) As Object
        Dim table = Query(sql, "X", args)
        Return If(table.Rows.Count > 0, table.Rows(0)(0), DBNull.Value)
    End Function

    ''' <summary>The user and every role it is in, directly or through other roles (UserRole).</summary>
    Public Function Roles(ByVal user As Integer) As List(Of Integer)
        Dim table = Query("WITH RECURSIVE r(k) AS (SELECT @p0 UNION SELECT UserRole.[Role] FROM UserRole JOIN r ON UserRole.[User] = r.k) SELECT k FROM r", "R", user)
        Return table.Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToList
    End Function

    ''' <summary>Granted bits of the user's and its roles' Authorizations rows, less their denied bits. No form: the admin's own rows.</summary>
    Public Function Authorization(ByVal app As Integer, ByVal user As Integer, ByVal admin As Integer, ByVal form As String, Optional ByVal field As String = "") As Integer
        Dim granted, denied As Integer
        Dim sql = "SELECT Granted, Denied FROM Authorizations WHERE [Application] = @p0 AND Admin = @p1 AND UserRole IN (" & String.Join(",", Roles(user)) & ") AND " &
            If(form Is Nothing, "[Form] IS NULL", "[Form] = @p2 AND SubForm IS NULL AND [Action] IS NULL AND IFNULL([Field], '') = @p3")
        For Each row As DataRow In Query(sql, "A", app, admin, form, If(field, "")).Rows
            If Not IsDBNull(row(0)) Then granted = granted Or CInt(row(0))
            If Not IsDBNull(row(1)) Then denied = denied Or CInt(row(1))
        Next
        Return granted And Not denied
    End Function
End Class
