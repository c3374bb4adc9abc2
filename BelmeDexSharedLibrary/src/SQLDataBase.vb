' Wraps SQL Server access for one server and catalog. Most query, command and stored-procedure
' methods open the shared _connection field, which OpenConnection creates anew when none exists or
' the current one is still open, and which also applies Dutch date session settings. These methods
' then run their statement and close the connection in a Finally block, reporting SqlException
' messages through an optional ByRef error string and a Boolean result. The GetDataDB overloads
' build on one another, from a named DataSet table down to a DataTable, a single DataRow and a
' single field value. ExecuteDB and ExecuteSP_DB copy output parameters back into caller-held
' SQLParameterDef objects. A schema group builds a database, tables and columns from an XML
' description by querying the system catalog and emitting CREATE or ALTER statements, with names
' passed through QuoteIdentifier and QuoteLiteral.
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Text
Imports BelmeDex.[Shared].Library.Extensions
Imports BelmeDex.[Shared].Library.Functions

''' <summary>
''' Holds connection settings and one SqlConnection field that every query method reuses; the nested
''' types carry parameters and column definitions into the methods below.
''' </summary>
Public Class SQLDataBase
#Region "Members"
    ''' <summary>
    ''' These four settings are read on each OpenConnection, so a change made through the write-only
    ''' properties takes effect at the next call.
    ''' </summary>
    Private _server As String
    Private _catalog As String
    Private _username As String
    Private _password As String
    ''' <summary>
    ''' Shared by every method; OpenConnection may replace it with a new object, so code must not
    ''' hold on to an earlier instance across calls.
    ''' </summary>
    Private _connection As SqlConnection
    ''' <summary>
    ''' Set to False on each OpenConnection and never set True in the shown code, so the Not
    ''' _wasOpen test in CloseConnection always lets it close.
    ''' </summary>
    Private _wasOpen As Boolean
    ''' <summary>
    ''' Used when no user name is set: {0} is the catalog and {1} the server, and Windows
    ''' authentication is requested.
    ''' </summary>
    Private TrustedConnectionSQLString As String = "Initial Catalog={0};Data Source={1};Trusted_Connection=yes"
    ''' <summary>
    ''' Used when a user name is set: {0} catalog, {1} server, {2} user, {3} password, placed into
    ''' the string as given without escaping.
    ''' </summary>
    Private ConnectionSQLString As String = "Initial Catalog={0};Data Source={1};User ID={2};Password={3}"
#End Region
#Region "Properties"
    ''' <summary>
    ''' Nothing reads these back; the connection string is rebuilt from the fields each time a
    ''' connection is opened.
    ''' </summary>
    Public WriteOnly Property Server() As String
        Set(ByVal Value As String)
            _server = Value
        End Set
    End Property
    Public WriteOnly Property Catalog() As String
        Set(ByVal Value As String)
            _catalog = Value
        End Set
    End Property
    Public WriteOnly Property UserName() As String
        Set(ByVal Value As String)
            _username = Value
        End Set
    End Property
    Public WriteOnly Property PassWord() As String
        Set(ByVal Value As String)
            _password = Value
        End Set
    End Property
#End Region
#Region "Constructor"
    ''' <summary>
    ''' Leaves all settings Nothing; set Server and Catalog before any call, and leave UserName
    ''' empty to get a trusted connection.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Stores the four settings without opening anything; an empty or Nothing sqlUser later selects
    ''' Windows authentication.
    ''' </summary>
    Public Sub New(ByVal sqlServer As String, ByVal sqlDB As String, ByVal sqlUser As String, ByVal sqlPassWord As String)
        _server = sqlServer
        _catalog = sqlDB
        _username = sqlUser
        _password = sqlPassWord
    End Sub
#End Region
#Region "Methodes"
    ''' <summary>
    ''' Prepares _connection for one command and returns a boxed Boolean, which callers test with If
    ''' or CBool; only SqlException is caught, so other failures, such as a malformed connection
    ''' string, propagate to the caller.
    ''' </summary>
    Private Function OpenConnection(Optional ByRef [error] As String = "") As Object
        Try
            If _connection Is Nothing Then _connection = New SqlConnection
            ' An open connection is not reused: the field is pointed at a new SqlConnection, and
            ' the earlier object is no longer referenced through _connection.
            If _connection.State = ConnectionState.Open Then
                ' Nu zal er een nieuwe connectie aangemaakt worden
                _connection = New SqlConnection
            End If

            ' Std is geen connectie was reeds open
            _wasOpen = False
            ' Afhankelijk van type connectie aanmaken
            If _username Is Nothing OrElse _username.Length = 0 Then
                ' Geen gebruikersnaam -> Trusted Connection
                _connection.ConnectionString = String.Format(TrustedConnectionSQLString, _catalog, _server)
            Else
                ' Standaard is connectiestring met gebruikersnaam en wachtwoord
                _connection.ConnectionString = String.Format(ConnectionSQLString, _catalog, _server, _username, _password)
            End If

            ' Open connection
            _connection.Open()

            ' SET DB parameters ivm datum
            With _connection
                ' These settings are per connection, so they are re-sent after each Open; every
                ' command this class runs therefore reads date strings day-month-year and counts
                ' Monday as the first weekday.
                Dim sb As New System.Text.StringBuilder
                sb.AppendLine("SET DATEFORMAT DMY")
                ' SET LANGUAGE also resets the first weekday to the language default, so DATEFIRST
                ' 1 must come after it to hold.
                sb.AppendLine("SET LANGUAGE DUTCH")
                sb.AppendLine("SET DATEFIRST 1")

                ' All three SET statements go in one batch, on a command bound to the connection
                ' that was just opened.
                With .CreateCommand
                    .CommandText = sb.ToString
                    .ExecuteNonQuery()
                End With
            End With

            ' True is boxed into the Object result; on SqlException, False is returned and the
            ' message goes to the ByRef error.
            Return True
        Catch ex As SqlException
            [error] = ex.Message.ToString
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Closes _connection when it is open; since _wasOpen is never True, the default call and
    ''' close:=True behave alike. It requires an earlier OpenConnection, because with _connection
    ''' still Nothing the State check throws.
    ''' </summary>
    Public Sub CloseConnection(Optional ByVal close As Boolean = False)
        If Not _wasOpen Or close Then
            ' Sluit connectie
            If (_connection.State = ConnectionState.Open) Then
                _connection.Close()
            End If
            _wasOpen = False
        End If
    End Sub

    ''' <summary>
    ''' Brackets a name as a SQL Server identifier, doubling any ] so it cannot end the bracket
    ''' early; for example, a]b becomes [a]]b], and Nothing becomes [].
    ''' </summary>
    Private Shared Function QuoteIdentifier(ByVal name As String) As String
        Return "[" & If(name, "").Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Builds a single-quoted string literal and doubles embedded quotes; for example, it's becomes
    ''' 'it''s', and Nothing becomes ''.
    ''' </summary>
    Private Shared Function QuoteLiteral(ByVal value As String) As String
        Return "'" & If(value, "").Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Uses this instance's server and credentials; the argument order differs from the
    ''' five-argument overload, which takes filePath before db. A Nothing user name becomes an empty
    ''' string, so the Length test there picks a trusted connection.
    ''' </summary>
    Public Sub CreateDB(ByVal db As String, ByVal filePath As String)
        CreateDB(_server, filePath, db, If(_username, ""), _password)
    End Sub
    ''' <summary>
    ''' Creates database db when master..sysdatabases has no entry of that name. It works on its own
    ''' connection with no Initial Catalog and without the session SET statements, and it catches no
    ''' SqlException, so open or execute failures reach the caller as exceptions.
    ''' </summary>
    Public Sub CreateDB(ByVal server As String, ByVal filePath As String, ByVal db As String, ByVal userName As String, ByVal password As String)
        Dim connString As String
        Dim conn As SqlConnection
        Dim cmd As SqlCommand
        Dim sql As String

        ' userName must not be Nothing here; an empty string selects Windows authentication.
        If (userName.Length = 0) Then
            connString = "Data Source=" & server & _
            ";Asynchronous Processing=true;Trusted_Connection=yes"
        Else
            ' Server, user and password are concatenated without escaping, unlike the names in the
            ' SQL built below.
            connString = "Data Source=" & server & _
            ";Asynchronous Processing=true;User ID=" & userName & _
            ";Password=" & password
        End If

        conn = New SqlConnection(connString)
        conn.Open()

        'CreateDB
        ' eerst even kijken of die database wel bestaat
        sql = "IF NOT EXISTS(SELECT * FROM master..sysdatabases where Name = " & QuoteLiteral(db) & ") "
        ' The existence check and CREATE DATABASE run as one batch, so a call for an existing
        ' database does nothing and raises no error.
        sql = sql & "CREATE DATABASE " & QuoteIdentifier(db)

        ' Toevoegen file server
        If (Len(filePath) > 0) Then
            ' With a path, the data file gets logical name db_data and physical file db_data.MDF
            ' under filePath after EndWithSlash; for db Sales these are Sales_data and
            ' Sales_data.MDF. Len returns 0 for Nothing or an empty path, and the server's default
            ' file placement is then used.
            sql = sql & " ON (" & _
                "NAME = " & QuoteLiteral(db & "_data") & ", " & _
                    "FILENAME = " & QuoteLiteral(filePath.EndWithSlash() & db & "_data.MDF") & ")"
        End If

        cmd = conn.CreateCommand
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()

        conn.Close()
    End Sub

    ''' <summary>
    ''' Drops the user table (type 'u') if it exists; the ExecuteDB result is discarded, so a
    ''' failure shows only as the table still existing.
    ''' </summary>
    Public Sub DropTable(ByVal tableName As String)
        Dim sql As String

        sql = "IF EXISTS (SELECT * FROM dbo.sysobjects WHERE Name = " & QuoteLiteral(tableName) & " AND TYPE = 'u')" + vbCrLf & _
            "BEGIN" + vbCrLf & _
                "DROP TABLE " & QuoteIdentifier(tableName) + vbCrLf & _
            "END" + vbCrLf
        ExecuteDB(sql)
    End Sub

    ''' <summary>
    ''' Builds a schema from an XML element. Its name attribute names the database, its tables child
    ''' holds one element per table with a name attribute, and each table's columns child holds one
    ''' element per column. Columns are added one at a time through CreateField, which also removes
    ''' the placeholder column that CreateTable adds.
    ''' </summary>
    Public Sub CreateTables(ByRef XMLDoc As XmlElement)
        Dim tables As XmlElement
        Dim colomns As XmlElement
        Dim f As SQLDataBase.FieldDef

        ' eerst even kijken of die database wel bestaat
        CreateDB(XMLDoc.GetAttribute("name"), "")

        ' Tables: aanmaken vna alle tabellen
        tables = XMLDoc.GetFirstChildElementByTagName("tables")
        ' CreateDB runs against the server without a catalog, but CreateTable and CreateField use
        ' this instance's _catalog, so tables land in the XML's database only when Catalog names
        ' it.
        For Each t As XmlElement In tables
            ' Aanmaken tabel
            CreateTable(t.GetAttribute("name"))

            colomns = t.GetFirstChildElementByTagName("columns")
            For Each column As XmlElement In colomns
                ' A fresh FieldDef for each column keeps values from the previous column from
                ' carrying over; PrimaryKey is never set here, so it stays False.
                f = New SQLDataBase.FieldDef
                f.Name = column.GetAttribute("name")
                f.Type = column.GetAttribute("type")
                ' GetAttribute returns an empty string for a missing attribute, so an absent
                ' length, rowguidcol, null or default falls back to zero length, no identity, NOT
                ' NULL and no default.
                If column.GetAttribute("length").Length > 0 Then
                    ' A non-numeric length raises InvalidCastException, which nothing here
                    ' catches.
                    f.Length = CType(column.GetAttribute("length"), Integer)
                End If
                f.Identity = False
                ' rowguidcol="1" sets Identity, which CreateField turns into ROWGUIDCOL for
                ' uniqueidentifier columns and IDENTITY (1,1) for any other type.
                If column.GetAttribute("rowguidcol") = "1" Then
                    f.Identity = True
                End If
                f.Nullable = False
                If column.GetAttribute("null") = "1" Then
                    f.Nullable = True
                End If
                ' The default text is later inserted into the SQL unchanged, so string defaults
                ' must carry their own quotes in the XML.
                If column.GetAttribute("default").Length > 0 Then
                    f.Default = column.GetAttribute("default")
                Else
                    f.Default = Nothing
                End If
                CreateField(t.GetAttribute("name"), f)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Creates the table with a placeholder DUMMY Int column, because a table needs at least one
    ''' column; CreateField drops DUMMY once a real column exists. An existing table is left as it
    ''' is.
    ''' </summary>
    Public Sub CreateTable(ByVal tableName As String)
        Dim sql As String

        sql = "IF NOT EXISTS (SELECT * FROM dbo.sysobjects WHERE Name = " & QuoteLiteral(tableName) & " AND TYPE = 'u')" + vbCrLf & _
            "BEGIN" + vbCrLf & _
                "CREATE TABLE " & QuoteIdentifier(tableName) & " (DUMMY Int NOT NULL)" + vbCrLf & _
            "END" + vbCrLf
        ExecuteDB(sql)
    End Sub

    ''' <summary>
    ''' Returns True only when the catalog query succeeds and finds a user table; otherwise the
    ''' function ends without Return and yields the default False, including on query failure.
    ''' </summary>
    Public Function TableExists(ByVal tableName As String) As Boolean
        Dim dt As DataTable = Nothing
        Dim sql As String = "SELECT ID FROM dbo.sysobjects WHERE Name = " & QuoteLiteral(tableName) & " AND TYPE = 'u'"
        If GetDataDB(sql, dt) Then
            If dt.Rows.Count > 0 Then
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Looks up the table's object id first and then the column by name within that id; a missing
    ''' table, a missing column or a failed query all give False.
    ''' </summary>
    Public Function FieldExists(ByVal tableName As String, ByVal fieldName As String) As Boolean
        Dim dt As DataTable = Nothing
        Dim id As Integer
        Dim sql As String

        sql = "SELECT ID FROM dbo.sysobjects WHERE Name = " & QuoteLiteral(tableName) & " AND TYPE = 'u'"
        ' The Integer id is passed to an Object ByRef parameter, so VB copies the fetched value
        ' back and converts it to Integer.
        If GetDataDB(sql, "ID", id) Then
            sql = "SELECT * FROM dbo.syscolumns WHERE Name = " & QuoteLiteral(fieldName) & " AND id = " & id
            If GetDataDB(sql, dt) Then
                If dt.Rows.Count > 0 Then
                    Return True
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the column's syscolumns xtype code, or 0 when the table or column is not found or a
    ''' query fails, since the function then ends without Return.
    ''' </summary>
    Public Function FieldType(ByVal tableName As String, ByVal fieldName As String) As Integer
        Dim dr As DataRow = Nothing
        Dim id As Integer
        Dim sql As String
        Dim xtype As Object = Nothing

        sql = "SELECT ID FROM dbo.sysobjects WHERE Name = " & QuoteLiteral(tableName) & " AND TYPE = 'u'"
        If GetDataDB(sql, "ID", id) Then
            sql = "SELECT xtype FROM dbo.syscolumns WHERE Name = " & QuoteLiteral(fieldName) & " AND id = " & id
            If GetDataDB(sql, "xtype", xtype) Then
                Return CInt(xtype)
            End If
        End If
    End Function

    ''' <summary>
    ''' Adds a column to an existing table, or brings an existing column to the requested type and
    ''' nullability. fieldDef is a structure passed ByVal, so the adjustments below stay local to
    ''' this call. Nothing happens when the table is not found or the column lookup fails.
    ''' </summary>
    Public Sub CreateField(ByVal tableName As String, ByVal fieldDef As SQLDataBase.FieldDef)
        Dim field As String = ""
        Dim dt As DataTable = Nothing
        Dim sql As String
        Dim id As Integer

        sql = "SELECT ID FROM dbo.sysobjects WHERE Name = " & QuoteLiteral(tableName) & " AND TYPE = 'u'"
        If GetDataDB(sql, "ID", id) Then

            ' Kijken of kolom reeds bestaat
            sql = "SELECT * FROM dbo.syscolumns WHERE Name = " & QuoteLiteral(fieldDef.Name) & " AND id = " & id
            ' dt holds the matching syscolumns row, if any; its row count decides between ADD and
            ' ALTER below, and its PREC and xtype values steer the ALTER choice.
            If GetDataDB(sql, dt) Then

                Select Case fieldDef.Type
                    ' Text types get their length appended; for example, Type varchar with Length
                    ' 50 gives varchar(50). The Memo constant already carries (MAX) and falls
                    ' through to Case Else.
                    Case SQLDataBase.sqlDataType_NText, SQLDataBase.sqlDataType_Text
                        ' Text velden
                        field = fieldDef.Type & "(" & fieldDef.Length.ToString & ")"
                    ' Numeric and money columns always get default 0, replacing any default passed
                    ' in, so a NOT NULL column can still be added to a table that already has
                    ' rows.
                    Case SQLDataBase.sqlDataType_Numeric, SQLDataBase.sqlDataType_Money
                        ' Numerische velden zonder mogelijkheid tot decimalen
                        fieldDef.Default = "0"
                        field = fieldDef.Type
                    ' Datetime columns are forced to be nullable, whatever was requested.
                    Case SQLDataBase.sqlDataType_DateTime
                        ' Datum velden
                        ' Dates hebben altijd lege waarde
                        fieldDef.Nullable = True
                        field = fieldDef.Type
                    Case Else
                        field = fieldDef.Type
                End Select

                ' From here on, field holds a type plus NULL or NOT NULL; identity, default and
                ' primary key are appended only for a new column.
                If fieldDef.Nullable Then
                    field &= " NULL"
                Else
                    field &= " NOT NULL"
                End If

                ' When no column matches, the full definition is assembled and added with a single
                ' ALTER TABLE ADD.
                If dt.Rows.Count = 0 Then
                    ' Toevoeging nieuwe kolom met IDENTITY
                    If fieldDef.Identity Then
                        If fieldDef.Type = SQLDataBase.sqlDataType_Gui Then
                            field &= " ROWGUIDCOL"
                        Else
                            field &= " IDENTITY (1,1)"
                        End If
                    End If
                    ' DEF 'default value';
                    If fieldDef.Default IsNot Nothing Then
                        ' The default constraint is named DF_table_column; for example, column Qty
                        ' on table Orders gets DF_Orders_Qty.
                        field &= " CONSTRAINT " & QuoteIdentifier("DF_" & tableName & "_" & fieldDef.Name) & " DEFAULT (" & fieldDef.Default & ")"
                    End If
                    ' PRIMARY KEY;
                    If fieldDef.PrimaryKey Then
                        ' PRIMARY KEY
                        field &= " PRIMARY KEY"
                    End If

                    If field.Length > 0 Then
                        ' For a numeric Qty on Orders this runs ALTER TABLE [Orders] ADD [Qty]
                        ' numeric NOT NULL CONSTRAINT [DF_Orders_Qty] DEFAULT (0).
                        sql = "ALTER TABLE " & QuoteIdentifier(tableName) & " ADD " & QuoteIdentifier(fieldDef.Name) & " " & field
                        ExecuteDB(sql)
                    End If
                Else
                    ' Veld reeds aanwezig -> Wijzigingen nagaan

                    ' Voor text
                    ' bestaande breedte <> nieuwe breedte
                    If (fieldDef.Type = SQLDataBase.sqlDataType_Text Or fieldDef.Type = SQLDataBase.sqlDataType_NText) AndAlso dt.Rows(0)("PREC") > 0 AndAlso _
                        dt.Rows(0)("PREC") < fieldDef.Length Then
                        ' A text column is widened only when its stored precision is positive and
                        ' smaller than requested; for example, varchar(20) with Length 50 becomes
                        ' varchar(50). A column that is already wide enough goes on to the
                        ' branches below.
                        sql = "ALTER TABLE " & QuoteIdentifier(tableName) & " ALTER COLUMN " & QuoteIdentifier(fieldDef.Name) & " " & field
                        ExecuteDB(sql)
                    ElseIf dt.Rows(0)("xtype") = 48 And fieldDef.Type = SQLDataBase.sqlDataType_SmallInt Then
                        ' Verandering van tinyint -> smallint
                        sql = "ALTER TABLE " & QuoteIdentifier(tableName) & " ALTER COLUMN " & QuoteIdentifier(fieldDef.Name) & " " & field
                        ' This branch matches a stored xtype of 48 when smallint is requested and
                        ' re-declares the column as smallint.
                        ExecuteDB(sql)
                    Else
                        ' Any other existing column is re-declared with the requested type and
                        ' nullability, then given either a primary key or, failing that, the
                        ' default constraint, but never both in one call.
                        If field.Length > 0 Then
                            sql = "ALTER TABLE " & QuoteIdentifier(tableName) & " ALTER COLUMN " & QuoteIdentifier(fieldDef.Name) & " " & field
                            ExecuteDB(sql)
                            If fieldDef.PrimaryKey Then
                                sql = "ALTER TABLE " & QuoteIdentifier(tableName) & " ADD PRIMARY KEY(" & QuoteIdentifier(fieldDef.Name) & ")"
                                ' Adding a constraint that already exists makes ExecuteDB return
                                ' False, which is ignored here, so repeated runs carry on.
                                ExecuteDB(sql)
                            ElseIf fieldDef.Default IsNot Nothing Then
                                ' Here the default goes in without parentheses, for example
                                ' DEFAULT 0 FOR [Qty], under the same DF_table_column name as on
                                ' the ADD path.
                                sql = "ALTER TABLE " & QuoteIdentifier(tableName) & " ADD CONSTRAINT " & QuoteIdentifier("DF_" & tableName & "_" & fieldDef.Name) & " DEFAULT " & fieldDef.Default & " FOR " & QuoteIdentifier(fieldDef.Name)
                                ExecuteDB(sql)
                            End If
                        End If
                    End If
                End If
                ' Removing REDUNDANT field
                If FieldExists(tableName, "DUMMY") Then
                    ' Runs after every field, but DUMMY exists only until the first successful
                    ' add, so later calls just check and skip.
                    sql = ("ALTER TABLE " & QuoteIdentifier(tableName) & " DROP COLUMN DUMMY")
                    ExecuteDB(sql)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' ALL Indexes of one table tablename
    ''' </summary>
    ''' <param name="tableName">Name of table you want to delete his indexes</param>
    ''' <remarks></remarks>
    Public Sub DeleteIndexes(ByVal tableName As String)
        ' Drops the table's foreign keys, then its primary keys, then its default constraints,
        ' then its remaining indexes. Primary keys go before the index loop because their backing
        ' index cannot be removed with DROP INDEX.
        Dim dt As DataTable = Nothing
        Dim dr As DataRow
        Dim sql As String
        Dim id As Integer

        sql = "SELECT ID FROM dbo.sysobjects WHERE Name = " & QuoteLiteral(tableName) & " AND TYPE = 'u'"
        If GetDataDB(sql, "ID", id) Then

            ' Only foreign keys declared on this table are found; constraints in other tables that
            ' reference it are left alone.
            sql = "SELECT constraint_name, table_name FROM information_schema.table_constraints " & _
                  "WHERE constraint_type = 'foreign key' AND table_name = " & QuoteLiteral(tableName)
            ' dt is reused, but each GetDataDB call hands back a new table, so earlier results are
            ' not mixed in.
            If GetDataDB(sql, dt) Then
                ' delete all FK-Constraints
                For Each dr In dt.Rows
                    ExecuteDB("ALTER TABLE " & QuoteIdentifier(tableName) & " DROP CONSTRAINT " & QuoteIdentifier(CStr(dr("constraint_name"))))
                Next
            End If

            ' Kijken PK indexen
            sql = "select constraint_name, table_name from information_schema.table_constraints " & _
                  "where constraint_type = 'primary key' and table_name = " & QuoteLiteral(tableName)
            If GetDataDB(sql, dt) Then
                For Each dr In dt.Rows
                    ExecuteDB("ALTER TABLE " & QuoteIdentifier(tableName) & " DROP CONSTRAINT " & QuoteIdentifier(CStr(dr("constraint_name"))))
                Next
            End If

            ' Kijken naar default constraints
            ' https://msdn.microsoft.com/en-us/library/ms190324(v=sql.105).aspx
            ' The "DF" constraint type corresponds to standalone default constraints but not for inline
            ' default constraints. "D " is used for both types of constraints.
            sql = "select name from sys.objects where parent_object_id = " & id & " and type in ('D ')"
            ' Default constraints are found through the table's object id rather than by name,
            ' using the 'D ' type code with its trailing space.
            If GetDataDB(sql, dt) Then
                For Each dr In dt.Rows
                    ExecuteDB("ALTER TABLE " & QuoteIdentifier(tableName) & " DROP CONSTRAINT " & QuoteIdentifier(CStr(dr("name"))))
                Next
            End If

            ' Kijken naar indexen
            sql = "SELECT * FROM dbo.sysindexes WHERE " & _
                  " id = " & id & " AND indid > 0 AND indid < 255 AND INDEXPROPERTY(id, name, 'IsStatistics') = 0 ORDER BY indid DESC"
            ' Rows with indid 0 or 255 and statistics entries are excluded; descending order drops
            ' higher-numbered indexes first and leaves indid 1 for last.
            If GetDataDB(sql, dt) Then
                For Each dr In dt.Rows
                    ExecuteDB("DROP INDEX " & QuoteIdentifier(tableName) & "." & QuoteIdentifier(CStr(dr("NAME"))))
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Base of the DataSet path: it fills tableName inside the caller's DataSet, which must not be
    ''' Nothing, and closes the connection in Finally. It returns False, with error set, when the
    ''' open or the query fails.
    ''' </summary>
    Public Function GetDataDB(ByVal sql As String, ByVal tableName As String, ByRef dataSet As DataSet, Optional ByRef [error] As String = "") As Boolean
        Try
            Dim adapter As New SqlDataAdapter
            If OpenConnection([error]) Then
                adapter.SelectCommand = New SqlCommand(sql, _connection)
                ' The 120-second limit applies to this query path only; the other command paths
                ' keep the SqlCommand default.
                adapter.SelectCommand.CommandTimeout = 120      'seconden
                ' Removing an existing table of the same name makes Fill build it fresh instead of
                ' merging new rows into the old ones.
                If dataSet.Tables.IndexOf(tableName) >= 0 Then
                    dataSet.Tables.Remove(tableName)
                End If
                adapter.Fill(dataSet, tableName)
                Return True
            End If
        Catch ex As SqlException
            [error] = ex.Message.ToString
        Finally
            CloseConnection()
        End Try
    End Function

    ' Retrieve records from database
    Public Overridable Function GetDataDB(ByVal sql As String, ByRef dt As DataTable, Optional ByRef [error] As String = "") As Boolean
        ' Wraps the query in a new DataSet under the name table1 and hands back that table; dt
        ' stays untouched when the query fails. The DataRow, field and schema lookups all go
        ' through this overridable overload.
        Dim ds As DataSet = New DataSet
        Try
            If GetDataDB(sql, "table1", ds, [error]) Then
                dt = ds.Tables("table1")
                Return True
            End If
        Catch ex As SqlException
            [error] = ex.Message.ToString
        End Try
    End Function

    ' Retrieve records from database
    Public Function GetDataDB(ByVal sql As String, ByRef dr As DataRow, Optional ByRef [error] As String = "") As Boolean
        ' Returns True only for exactly one row; zero rows give False with error unchanged, so a
        ' caller can tell "not found" from a failure by checking error. The SQLBuilder pass sets
        ' Top to 1 on the statement before it runs.
        Dim dt As DataTable = Nothing
        Try
            'We gaan telkens maar 1 record ophalen
            Dim b As New SQLBuilder
            b.SQL = sql
            b.Top = 1
            sql = b.SQL

            If GetDataDB(sql, dt, [error]) Then
                If dt.Rows.Count = 1 Then
                    dr = dt.Rows(0)
                    Return True
                ElseIf dt.Rows.Count > 1 Then
                    ' More than one row is reported in the ByRef error, together with the row
                    ' count.
                    [error] = String.Format("Er zijn {0} records gevonden!", dt.Rows.Count)
                End If
            End If
        Catch ex As SqlException
            [error] = ex.Message.ToString
        End Try
    End Function

    ' Retrieve records from database
    Public Function GetDataDB(ByVal sql As String, ByVal field As String, ByRef value As Object, Optional ByRef [error] As String = "") As Boolean
        ' Fetches a single row through the DataRow overload and returns the named column. A column
        ' name absent from the result raises an exception that is not caught here, because only
        ' SqlException is.
        Dim dr As DataRow = Nothing
        Try
            If GetDataDB(sql, dr, [error]) Then
                value = dr(field)
                Return True
            End If
        Catch ex As SqlException
            [error] = ex.Message.ToString
        End Try
    End Function

    ' Retrieve records from database
    Public Function GetDataDB(ByVal sql As String, ByRef dr As SQLDataReader, Optional ByRef [error] As String = "") As Boolean
        ' Leaves the connection open because the reader needs it. The caller must finish reading
        ' and call CloseConnection before using this instance again, since the next OpenConnection
        ' points _connection at a new object.
        Try
            If Not CBool(Me.OpenConnection([error])) Then Return False
            ' The command is disposed on leaving the Using block, while the reader it produced
            ' stays open inside the SQLDataReader wrapper.
            Using cmd As SqlCommand = _connection.CreateCommand
                cmd.CommandType = CommandType.Text
                cmd.CommandText = sql

                dr = New SQLDataReader(cmd.ExecuteReader)
                Return True
            End Using
        Catch ex As SqlException
            [error] = ex.Message.ToString
        End Try
    End Function

    ' Retrieve records via StoredProcedure from database
    Public Function GetDataSP_DB(ByVal storedProcedure As String, ByRef sqlParameters As SQLParameterCollection, ByRef dr As DataRow, Optional ByRef [error] As String = "") As Boolean
        ' Requires exactly one row; zero rows or several rows return False without an error
        ' message.
        Dim dt As DataTable = Nothing
        Try
            If GetDataSP_DB(storedProcedure, sqlParameters, dt, [error]) Then
                If dt.Rows.Count = 1 Then
                    dr = dt.Rows(0)
                    Return True
                End If
            End If
        Catch ex As SqlException
            [error] = ex.Message.ToString
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fills a new DataSet under the name mytable and hands back that table.
    ''' </summary>
    Public Function GetDataSP_DB(ByVal storedProcedure As String, ByRef sqlParameters As SQLParameterCollection, ByRef dt As DataTable, Optional ByRef [error] As String = "") As Boolean
        Dim ds As DataSet = New DataSet
        Try
            If GetDataSP_DB(storedProcedure, sqlParameters, "mytable", ds, [error]) Then
                dt = ds.Tables("mytable")
                Return True
            End If
        Catch ex As SqlException
            [error] = ex.Message.ToString
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Runs a stored procedure into tableName of the given DataSet; unlike ExecuteSP_DB, it does
    ''' not copy output parameter values back.
    ''' </summary>
    Public Function GetDataSP_DB(ByVal storedProcedure As String, ByRef sqlParameters As SQLParameterCollection, _
                                 ByVal tableName As String, ByRef ds As DataSet, Optional ByRef [error] As String = "") As Boolean
        Try
            If Not CBool(Me.OpenConnection([error])) Then Return False

            Dim sqlCmd As SqlCommand = New SqlCommand(storedProcedure, _connection)
            sqlCmd.CommandType = CommandType.StoredProcedure

            ' Link to all aspects of a parameter as a SQL object
            Dim parameter As SqlParameter

            ' Add the parameters as input, according to whether or not they exist
            If Not sqlParameters Is Nothing Then
                For Each param As SQLParameterDef In sqlParameters.Values
                    ' Names are stored without the @ prefix, which is added here, and a Nothing
                    ' value is sent as DBNull. The SortedList yields parameters in key order,
                    ' while stored procedures bind them by name.
                    parameter = New SqlParameter("@" + param.name, param.type)
                    parameter.Direction = param.direction
                    parameter.Value = IIf(param.value Is Nothing, System.DBNull.Value, param.value)
                    sqlCmd.Parameters.Add(parameter)
                Next
            End If

            ' Preset Datatable to avoid "OLEDB:Table 'Tablename' that was deleted. Column names in each table must be unique."
            If ds.Tables.IndexOf(tableName) >= 0 Then ds.Tables.Remove(tableName)

            Dim da As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
            da.Fill(ds, tableName)

            Return True
        Catch ex As SqlException
            [error] = ex.Message.ToString
        Finally
            Me.CloseConnection()
        End Try
    End Function

    ' Execute a stored procedure
    Public Function ExecuteSP_DB(ByVal storedProcedure As String, ByRef sqlParameters As SQLParameterCollection, Optional ByRef [error] As String = "") As Boolean
        ' Executes a stored procedure without reading rows, then writes Output and InputOutput
        ' values back into the caller's SQLParameterDef objects; ReturnValue parameters are not
        ' read back.
        Try
            If Not CBool(Me.OpenConnection([error])) Then Return False
            Dim sqlCmd As SqlCommand = New SqlCommand(storedProcedure, _connection)
            sqlCmd.CommandType = CommandType.StoredProcedure

            Dim parameter As SqlParameter
            If Not sqlParameters Is Nothing Then
                For Each param As SQLParameterDef In sqlParameters.Values
                    parameter = New SqlParameter("@" + param.name, param.type)
                    parameter.Direction = param.direction
                    parameter.Value = IIf(param.value Is Nothing, System.DBNull.Value, param.value)
                    sqlCmd.Parameters.Add(parameter)
                Next
            End If

            sqlCmd.ExecuteNonQuery()

            If Not sqlParameters Is Nothing Then
                For Each param As SQLParameterDef In sqlParameters.Values
                    If param.direction = ParameterDirection.InputOutput Or param.direction = ParameterDirection.Output Then
                        ' SQLParameterDef is a class, so setting value here changes the object the
                        ' caller still holds in its collection.
                        param.value = sqlCmd.Parameters("@" + param.name).Value
                    End If
                Next
            End If

            Return True
        Catch ex As SqlException
            [error] = ex.Message.ToString
            Return False
        Finally
            Me.CloseConnection()
        End Try
    End Function

    ' Execute sql statement in database
    Public Function ExecuteDB(ByVal sql As String, Optional ByRef [error] As String = "") As Boolean
        ' Shortcut with no parameters; this overload and the single-parameter one both end in the
        ' collection overload.
        Dim params As SQLParameterCollection = Nothing
        Return ExecuteDB(sql, params, [error])
    End Function

    ' Execute sql statement in database
    Public Function ExecuteDB(ByVal sql As String, ByRef sqlParameter As SQLParameterDef, Optional ByRef [error] As String = "") As Boolean
        ' Wraps one parameter in a new collection keyed by its name; Nothing means no parameters.
        Dim params As SQLParameterCollection = Nothing
        If Not sqlParameter Is Nothing Then
            params = New SQLParameterCollection
            params.Add(sqlParameter.name, sqlParameter)
        End If
        Return ExecuteDB(sql, params, [error])
    End Function

    ' Execute sql statement in database
    Public Function ExecuteDB(ByVal sql As String, ByRef sqlParameters As SQLParameterCollection, Optional ByRef [error] As String = "") As Boolean
        ' Runs a statement with optional parameters and copies Output and InputOutput values back
        ' like ExecuteSP_DB. It returns False, with error set, when the open or the execution
        ' fails; the schema methods above call it and ignore that result.
        Try
            If Not CBool(Me.OpenConnection([error])) Then Return False
            ' With no CommandType set the text runs as a batch, so a parameter is used only where
            ' sql refers to it as @name.
            Dim sqlCmd As SqlCommand = New SqlCommand(sql, _connection)

            ' Link to all aspects of a parameter as a SQL object
            Dim parameter As SqlParameter

            ' Add the parameters as input, according to whether or not they exist
            If Not sqlParameters Is Nothing Then
                For Each param As SQLParameterDef In sqlParameters.Values
                    parameter = New SqlParameter("@" + param.name, param.type)
                    parameter.Direction = param.direction
                    parameter.Value = IIf(param.value Is Nothing, System.DBNull.Value, param.value)
                    sqlCmd.Parameters.Add(parameter)
                Next
            End If
            sqlCmd.ExecuteNonQuery()
            If Not sqlParameters Is Nothing Then
                For Each param As SQLParameterDef In sqlParameters.Values
                    If param.direction = ParameterDirection.InputOutput Or param.direction = ParameterDirection.Output Then
                        param.value = sqlCmd.Parameters("@" + param.name).Value
                    End If
                Next
            End If
            Return True
        Catch ex As SqlException
            [error] = ex.Message.ToString
        Finally
            Me.CloseConnection()
        End Try
    End Function

    ' Execute sql statement in database: insert record
    Public Function ExecuteDB(ByVal sql As String, ByRef guid As Guid, Optional ByRef [error] As String = "") As Boolean
        ' Returns the first column of the first result row cast to Guid; a value that is not a
        ' Guid raises InvalidCastException, which is not caught.
        Try
            If Not CBool(Me.OpenConnection([error])) Then Return False
            Dim sqlCmd As SqlCommand = New SqlCommand(sql, _connection)

            guid = CType(sqlCmd.ExecuteScalar, System.Guid)
            Return True
        Catch ex As SqlException
            [error] = ex.Message.ToString
        Finally
            Me.CloseConnection()
        End Try
    End Function

    ' Execute sql statement in database: insert record
    Public Function ExecuteDB(ByVal sql As String, ByRef id As Long, Optional ByRef [error] As String = "") As Boolean
        ' Same pattern for a numeric key; CType converts integer or decimal scalars, such as a
        ' SELECT SCOPE_IDENTITY() result, to Long.
        Try
            If Not CBool(Me.OpenConnection([error])) Then Return False
            Dim sqlCmd As SqlCommand = New SqlCommand(sql, _connection)

            id = CType(sqlCmd.ExecuteScalar, Long)
            Return True
        Catch ex As SqlException
            [error] = ex.Message.ToString
        Finally
            Me.CloseConnection()
        End Try
    End Function
#End Region
#Region "Structures and classes"
    ''' <summary>
    ''' Parameters keyed by a string and kept in sorted key order; adding the same key twice throws
    ''' ArgumentException.
    ''' </summary>
    Public Class SQLParameterCollection
        Inherits SortedList(Of String, SQLParameterDef)
        ''' <summary>
        ''' Adds the parameter and returns the same object, so the caller keeps a reference for
        ''' reading output values after the call.
        ''' </summary>
        Public Function AddSQLParam(ByVal key As String, ByRef sqlParam As SQLParameterDef) As SQLParameterDef
            MyBase.Add(key, sqlParam)
            Return sqlParam
        End Function
    End Class
    ''' <summary>
    ''' A class rather than a structure, so the Execute methods can write output values into the
    ''' caller's instance; name excludes the @ prefix, and direction defaults to Input.
    ''' </summary>
    Public Class SQLParameterDef
        Public type As SqlDbType
        Public name As String
        Public value As Object
        Public direction As ParameterDirection = ParameterDirection.Input
        Public Sub New()
        End Sub
        Public Sub New(ByVal name As String, ByVal type As SqlDbType)
            Me.name = name
            Me.type = type
        End Sub
        Public Sub New(ByVal name As String, ByVal type As SqlDbType, ByVal direction As ParameterDirection)
            Me.name = name
            Me.type = type
            Me.direction = direction
        End Sub
    End Class
    ''' <summary>
    ''' Column description consumed by CreateField. As a structure it is copied on each call, so the
    ''' changes CreateField makes to Default and Nullable do not reach the caller.
    ''' </summary>
    Public Structure FieldDef
        Public Name As String
        Public Type As String
        Public FullType As String
        Public Length As Integer
        Public Nullable As Boolean
        Public [Default] As String
        Public Identity As Boolean
        Public PrimaryKey As Boolean
    End Structure
#End Region
#Region "SQL Type"
    'Constantes voor conversie sql database - DB2
    Public Const sqlDataType_NText As String = "nvarchar"
    ''' <summary>
    ''' CreateField's Select Case matches FieldDef.Type against these strings; any other type string
    ''' passes through Case Else without length handling.
    ''' </summary>
    Public Const sqlDataType_Text As String = "varchar"
    Public Const sqlDataType_Int As String = "int"
    Public Const sqlDataType_SmallInt As String = "smallint"
    Public Const sqlDataType_TinyInt As String = "tinyint"
    Public Const sqlDataType_Real As String = "real"
    Public Const sqlDataType_Numeric As String = "numeric"
    Public Const sqlDataType_Money As String = "money"
    Public Const sqlDataType_DateTime As String = "datetime"
    ''' <summary>
    ''' Already includes (MAX), so it is not among the text cases that append a length.
    ''' </summary>
    Public Const sqlDataType_Memo As String = "varchar(MAX)"
    ''' <summary>
    ''' Identity on this type yields ROWGUIDCOL instead of IDENTITY (1,1).
    ''' </summary>
    Public Const sqlDataType_Gui As String = "uniqueidentifier"
#End Region
End Class
