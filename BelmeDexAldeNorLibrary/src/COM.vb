' Wraps a late-bound COM application object, created from the "SW2_COM.Application" ProgID, to
' handle login, password changes, admin selection, data queries and record editing. The
' constructors and Open overloads create the object, initialise it and open its databases, then
' optionally start logging, log in and select an admin. Query methods ask the COM object to run
' SQL or a named definition, then collect the result either through GetObj, which is handed to
' OleDbDataAdapter.Fill, or through GetData for text and scalar values. Most failures come back as
' False plus a ByRef error string built from GetErrDesc. Dispose terminates and releases the COM
' object.
Imports System.Data.OleDb


Public Class COM
    Implements IDisposable
#Region "Private variables"
    ''' <summary>
    ''' Declared as Object, so every member call on it is resolved at run time. Every method depends
    ''' on it, and it is assigned only in createApp.
    ''' </summary>
    Private _SWApp As Object


#End Region
#Region "Constructors"
    ''' <summary>
    ''' Runs the steps in a fixed order: create and open the databases, then start logging if
    ''' logLevel &gt; 0, then log in if userId &gt; 0, then select the admin. Any exception is
    ''' caught and discarded, so no error text reaches the caller; the Open overloads report errors
    ''' instead.
    ''' </summary>
    Public Sub New(ByVal dataPath As String, ByVal adminId As Integer, Optional ByVal userId As Integer = 0, Optional ByVal logLevel As Integer = 0)

        Try

            createApp(dataPath, "")
            If logLevel > 0 Then
                _SWApp.InitLogging(logLevel, True)
            End If
            If userId > 0 Then
                _SWApp.Login(userId, "")
            End If
            OpenAdmin(adminId)

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Only creates the application and opens its databases; no login or admin selection happens
    ''' here.
    ''' </summary>
    Public Sub New(ByVal dataPath As String)

        Try
            createApp(dataPath, "")
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Leaves _SWApp as Nothing until an Open overload is called.
    ''' </summary>
    Public Sub New()
    End Sub
#End Region
#Region "IDisposable Support"
    ''' <summary>
    ''' Makes sure the terminate-and-release sequence runs at most once per instance.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If

            ' Terminate is attempted first, and its exceptions are swallowed so that the Finally
            ' block still releases the runtime callable wrapper.
            Try
                _SWApp.Terminate()
            Catch ex As Exception


            Finally
                If _SWApp IsNot Nothing Then
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(_SWApp)
                End If


            End Try

        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#Region "COM Functions"
#Region "Open Methods"
    ''' <summary>
    ''' Returns createApp's result. If createApp throws, the message goes into error and the
    ''' function returns its default value, False.
    ''' </summary>
    Public Function Open(ByVal dataPath As String, ByRef [error] As String) As Boolean
        Try
            Return createApp(dataPath, [error])
        Catch ex As Exception
            [error] = ex.Message
        End Try
    End Function
    ''' <summary>
    ''' A userId and logLevel of 0 make the full overload skip the login and logging steps.
    ''' </summary>
    Public Function Open(ByVal dataPath As String, ByVal adminId As Integer, ByRef [error] As String) As Boolean
        Return Open(dataPath, adminId, 0, 0, [error])
    End Function
    Public Function Open(ByVal dataPath As String, ByVal adminId As Integer, ByVal userId As Integer, ByRef [error] As String) As Boolean
        Return Open(dataPath, adminId, userId, 0, [error])
    End Function
    ''' <summary>
    ''' Each step runs only while re is still True, so error holds the text of the first failure.
    ''' For example, if createApp succeeds but Login returns False, re becomes False, error becomes
    ''' "Login error: …" and OpenAdmin is skipped.
    ''' </summary>
    Public Function Open(ByVal dataPath As String, ByVal adminId As Integer, ByVal userId As Integer, ByVal logLevel As Integer, ByRef [error] As String) As Boolean
        Dim re As Boolean

        Try
            re = createApp(dataPath, [error])
            If re And logLevel > 0 Then
                _SWApp.InitLogging(logLevel, True)
            End If
            If re And userId > 0 Then
                Dim result = _SWApp.Login(userId, "")
                If result Then
                    re = True
                Else
                    re = False
                    [error] = "Login error: " & _SWApp.GetErrDesc
                End If

            End If
            If re Then
                re = OpenAdmin(adminId, [error])
            End If

        Catch ex As Exception
            re = False
            [error] = "Open Exception: " & ex.Message
        End Try
        Return re
    End Function
    ''' <summary>
    ''' The error string goes to Init ByRef, so Init may write into it. On failure it is prefixed
    ''' and joined with GetErrDesc. re stays False unless both Init and OpenDataBases succeed.
    ''' </summary>
    Private Function createApp(ByVal dataPath As String, ByRef [error] As String) As Boolean
        Dim re As Boolean
        Try
            ' Passing an empty server name to CreateObject creates the object on the local
            ' machine.
            _SWApp = CreateObject("SW2_COM.Application", "")
            If _SWApp.Init("", [error], dataPath) Then
                If _SWApp.OpenDataBases Then
                    re = True
                Else
                    [error] = "OpenDatabases error: " & _SWApp.GetErrDesc
                End If
            Else
                [error] = "AppInit error: " & [error] & " " & _SWApp.GetErrDesc
            End If
        Catch ex As Exception
            [error] = "Create COM Application error: " & ex.Message
        End Try
        Return re
    End Function
#End Region
    ''' <summary>
    ''' Returns the COM result directly and gives no error text. The overload below also fills error
    ''' from GetErrDesc.
    ''' </summary>
    Public Function OpenAdmin(ByVal adminId As Integer) As Boolean
        Return _SWApp.OpenAdmin(adminId)
    End Function
    Public Function OpenAdmin(ByVal adminId As Integer, ByRef [error] As String) As Boolean
        Dim re As Boolean
        If _SWApp.OpenAdmin(adminId) Then
            re = True
        Else
            [error] = "OpenAdmin error: " & _SWApp.GetErrDesc
        End If
        Return re
    End Function
    Public Function GetAdmin() As Integer
        Return _SWApp.GetAdminID
    End Function
    Public ReadOnly Property DocumentsTable() As String
        Get
            Return _SWApp.DocumentsTable
        End Get
    End Property

    Public ReadOnly Property DocumentsTableField() As String
        Get
            Return _SWApp.DocumentsTableField
        End Get
    End Property
    ''' <summary>
    ''' Returns 1 on success, 0 when the COM call returns False (with error taken from GetErrDesc),
    ''' and -1 when the call throws. password and token are ByRef, so the COM call can write values
    ''' back into them.
    ''' </summary>
    Public Function ResetPassword(ByVal userName As String, ByRef password As String, ByRef token As String, ByVal sendMail As Boolean, Optional ByRef [error] As String = "") As Integer
        Try
            If _SWApp.ResetPassword(userName, password, token, sendMail) Then
                Return 1
            Else
                [error] = _SWApp.GetErrDesc
                Return 0
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Uses the same 1 / 0 / -1 result convention as ResetPassword.
    ''' </summary>
    Public Function ChangePassword(ByVal password As String, ByVal newPassword As String, ByVal byUser As Boolean, Optional ByRef [error] As String = "") As Integer
        Try
            If _SWApp.ChangePassword(password, newPassword, byUser) Then
                Return 1
            Else
                [error] = _SWApp.GetErrDesc
                Return 0
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Uses the same 1 / 0 / -1 result convention as ResetPassword.
    ''' </summary>
    Public Function SetPassword(ByVal token As String, ByVal password As String, Optional ByRef [error] As String = "") As Integer
        Try
            If _SWApp.SetPassword(token, password) Then
                Return 1
            Else
                [error] = _SWApp.GetErrDesc
                Return 0
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Adds "_" in front of the user name before every login call. Returns 0 on failure with error
    ''' set from GetErrDesc, and 1 or 2 on success, with userId filled from GetUserID.
    ''' </summary>
    Public Function Login(ByVal userName As String, ByVal passWord As String, Optional ByRef userId As Integer = 0, Optional ByRef app As Integer = 1, Optional ByRef [error] As String = "", Optional ByVal source As String = "") As Integer
        Dim re As Boolean
        Try
            ' Tries the call with the most arguments first. If a late-bound call throws, the next
            ' call with fewer arguments is tried: LoginAppSource, then LoginApp, then Login.
            re = _SWApp.LoginAppSource("_" & userName, passWord, app, source)
        Catch ex As Exception
            Try
                re = _SWApp.LoginApp("_" & userName, passWord, app)
            Catch ex2 As Exception
                re = _SWApp.Login("_" & userName, passWord)
            End Try
        End Try
        If re Then
            userId = _SWApp.GetUserID
            ' A login that succeeded but leaves GetError negative returns 2 instead of 1, so
            ' callers can tell the two cases apart.
            If _SWApp.GetError < 0 Then
                Return 2
            Else
                Return 1
            End If
        Else
            [error] = _SWApp.GetErrDesc
            Return 0
        End If

    End Function
    ''' <summary>
    ''' If GetAdmins returns False, dataTable is not touched and the function returns its default,
    ''' False.
    ''' </summary>
    Public Function GetAdmins(ByRef dataTable As DataTable) As Boolean

        Dim dataSet As New DataSet()
        Try
            If _SWApp.GetAdmins Then
                dataTable = New DataTable
                Dim da As New OleDbDataAdapter()
                ' This OleDbDataAdapter.Fill overload copies rows from an ADO Recordset or Record
                ' object, here the one exposed by GetObj.
                da.Fill(dataTable, _SWApp.GetObj)
                da = Nothing
                Return True
            End If
        Finally
        End Try
    End Function
    ''' <summary>
    ''' The default value goes to GetDataIniString unchanged. Any exception turns into an empty
    ''' string.
    ''' </summary>
    Public Function GetDataIni(ByVal section As String, ByVal entry As String, Optional ByVal [default] As String = "xxxyyy", Optional ByVal admin As Boolean = False) As String
        Try
            Return _SWApp.GetDataIniString(section, entry, [default], admin)
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Each Get*Definition method follows the same two steps: one COM call prepares the definition,
    ''' then GetData returns its XML text. On failure xml is not touched and the result is False.
    ''' The explorer definition always asks for item 1.
    ''' </summary>
    Public Function GetExplorerDefinition(ByRef xml As String) As Boolean
        If _SWApp.GetExplorerDefinition(1) Then
            xml = _SWApp.GetData
            Return True
        End If

    End Function
    Public Function GetFormDefinition(ByVal formName As String, ByRef xml As String) As Boolean
        If _SWApp.GetFormDefinition(formName) Then
            xml = _SWApp.GetData
            Return True
        End If

    End Function
    Public Function GetQueryDefinition(ByVal queryName As String, ByRef xml As String) As Boolean
        If _SWApp.GetQueryDefinition(queryName) Then
            xml = _SWApp.GetData
            Return True
        End If

    End Function
    Public Function GetTableDefinition(ByVal tableName As String, ByRef xml As String) As Boolean
        If _SWApp.GetTableDefinition(tableName) Then
            xml = _SWApp.GetData
            Return True
        End If

    End Function
    ''' <summary>
    ''' Success means the returned SQL is not empty. Len of Nothing is 0, so a Nothing result also
    ''' gives False.
    ''' </summary>
    Public Function GetQuerySQL(ByVal queryName As String, ByRef sql As String, ByVal parameterXML As String) As Boolean
        sql = _SWApp.GetSQLWithParameters(queryName, parameterXML)
        If Len(sql) > 0 Then
            parameterXML = _SWApp.GetData(3)
            Return True
        End If
    End Function
    Public Function GetQuerySQL(ByVal queryName As String, ByVal filterField As String, ByVal filterValue As Object, ByRef sql As String) As Boolean
        ' DBNull is turned into Nothing before it is passed to the COM object.
        sql = _SWApp.GetSQL(queryName, filterField, If(filterValue Is DBNull.Value, Nothing, filterValue))
        If Len(sql) > 0 Then
            Return True
        End If
    End Function
    ''' <summary>
    ''' Gets the stored SQL for the query and applies the filter, if any. It then looks up the
    ''' query's target table in WORKQUERY and fetches the rows through GetDataDB under that table
    ''' name. Error messages are in Dutch, like the rest of the messages this method produces.
    ''' </summary>
    Public Function GetDataFromQuery(ByRef dataTable As DataTable, ByVal queryName As String, Optional ByVal filter As String = "", Optional ByRef [error] As String = "") As Boolean
        Dim sql As String = _SWApp.GetSQL(queryName)
        If sql IsNot Nothing AndAlso sql.Length > 0 Then
            ' An empty filter leaves the stored SQL unchanged. Otherwise SQLBuilder adds the
            ' filter to the statement.
            If filter.Length > 0 Then
                Dim os As New BelmeDex.Shared.Library.SQLBuilder
                os.SQL = sql
                os.AddFilter(filter)
                sql = os.SQL
            End If
            Dim toTable As String

            ' Single quotes are doubled so the query name stays inside the string literal; a name
            ' such as O'Brien becomes 'O''Brien'. This call passes no admin-filter flag, unlike
            ' the public GetDataDDValue wrapper.
            If _SWApp.GetDataDDValue("SELECT [TABLE] FROM WORKQUERY WHERE [QUERY] = '" & Replace(queryName, "'", "''") & "'", "TABLE") Then
                toTable = _SWApp.GetData
                If GetDataDB(dataTable, sql, toTable, [error]) Then
                    Return True
                Else

                    [error] = String.Format("Data niet kunnen ophalen uit tabel {0} en query {1}" & vbCrLf & "Err: {2}", toTable, queryName, [error])
                End If
            Else
                [error] = _SWApp.GetErrDesc
            End If
        Else
            [error] = String.Format("Geen sql statement uit query {0}!", queryName)
        End If
    End Function
    ''' <summary>
    ''' Fills a DataSet, then removes the table from it. A DataTable can belong to only one DataSet,
    ''' so removing it lets the caller add the returned table to another DataSet.
    ''' </summary>
    Public Function GetDataDB(ByRef dataTable As DataTable, ByVal sql As String, ByVal fromTableName As String, Optional ByRef [Error] As String = "") As Boolean
        Dim ds As DataSet = Nothing
        If GetDataDB(ds, sql, fromTableName, [Error]) Then
            dataTable = ds.Tables(fromTableName)
            dataTable.TableName = fromTableName
            ds.Tables.Remove(fromTableName)
            Return True
        End If
    End Function
    ''' <summary>
    ''' The Fill overload that takes a source table name creates or fills a table named
    ''' fromTableName. This is the name the DataTable overload looks for.
    ''' </summary>
    Public Function GetDataDB(ByRef dataSet As DataSet, ByVal sql As String, ByVal fromTableName As String, Optional ByRef [Error] As String = "") As Boolean
        Dim dataSetLocal As New DataSet()
        Try
            If _SWApp.GetDataDB(sql, fromTableName) Then
                dataSet = New DataSet
                Dim da As New OleDbDataAdapter()
                da.Fill(dataSet, _SWApp.GetObj, fromTableName)
                da = Nothing
                Return True
            Else
                [Error] = _SWApp.GetErrDesc
            End If
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Pairs sql(i) with fromTableName(i) by index, so fromTableName needs at least as many entries
    ''' as sql. res reflects only the last pair processed, while error keeps the text of the most
    ''' recent failure. An empty sql array returns False with an empty DataSet.
    ''' </summary>
    Public Function GetDataDB(ByRef dataSet As DataSet, ByVal sql As String(), ByVal fromTableName As String(), Optional ByRef [Error] As String = "") As Boolean

        Dim dataSetLocal As New DataSet()
        Dim res As Boolean
        Try
            dataSet = New DataSet
            Dim da As New OleDbDataAdapter()
            For i As Integer = 0 To sql.Count - 1
                If _SWApp.GetDataDB(sql(i), fromTableName(i)) Then
                    da.Fill(dataSet, _SWApp.GetObj, fromTableName(i))
                    res = True
                Else
                    res = False
                    [Error] = _SWApp.GetErrDesc

                End If
            Next
            da = Nothing
        Finally
        End Try
        Return res
    End Function
    ''' <summary>
    ''' The COM call receives the inverse of filterOnAdmin. An empty baseTableName makes the result
    ''' table be named "DD".
    ''' </summary>
    Public Function GetDataDD(ByRef dataTable As DataTable, ByVal sql As String, ByVal baseTableName As String, Optional ByVal filterOnAdmin As Boolean = True, Optional ByRef [error] As String = "") As Boolean
        Try
            If _SWApp.GetDataDD(sql, Not filterOnAdmin, baseTableName) Then
                dataTable = New DataTable
                Dim da As New OleDbDataAdapter()
                da.Fill(dataTable, _SWApp.GetObj)
                If baseTableName.Length = 0 Then
                    baseTableName = "DD"
                End If
                dataTable.TableName = baseTableName
                da = Nothing
                Return True
            Else
                [error] = _SWApp.GetErrDesc
            End If
        Catch ex As Exception
            [error] = ex.Message
        Finally
        End Try
    End Function
    Public Function GetDataDD(ByRef dataTable As DataTable, ByVal sql As String, Optional ByVal filterOnAdmin As Boolean = True, Optional ByRef [error] As String = "") As Boolean

        Return GetDataDD(dataTable, sql, "", filterOnAdmin, [error])

    End Function
    ''' <summary>
    ''' GetData is converted to a string. On failure value is not touched and error comes from
    ''' GetErrDesc.
    ''' </summary>
    Public Function GetDataDDValue(ByVal sql As String, ByVal valueName As String, ByRef value As String, Optional ByVal filterOnAdmin As Boolean = True, Optional ByRef [error] As String = "") As Boolean
        If _SWApp.GetDataDDValue(sql, valueName, Not filterOnAdmin) Then
            value = _SWApp.GetData.ToString
            Return True
        Else
            [error] = _SWApp.GetErrDesc
        End If
    End Function
    ''' <summary>
    ''' Result tables are always named "SYS". In the error format, {0} is the error text and {1} is
    ''' the SQL, so the message shows the SQL first.
    ''' </summary>
    Public Function GetDataSys(ByRef dataTable As DataTable, ByVal sql As String, Optional ByRef [error] As String = "") As Boolean
        Try
            If _SWApp.GetDataSys(sql) Then
                dataTable = New DataTable
                Dim da As New OleDbDataAdapter()
                da.Fill(dataTable, _SWApp.GetObj)
                dataTable.TableName = "SYS"
                da = Nothing
                Return True
            Else
                [error] = String.Format("COM.GetDataSys. _SWApp.GetDataSys sql: {1} Error: {0}", _SWApp.GetErrDesc, sql)
            End If
        Catch ex As Exception
            [error] = String.Format("COM.GetDataSys sql: {1} Error: {0}", ex.Message, sql)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' These Execute wrappers return the COM result as is, with no error text, and invert
    ''' filterOnAdmin the same way GetDataDD does.
    ''' </summary>
    Public Function ExecuteDB(ByVal sql As String, Optional ByVal filterOnAdmin As Boolean = True) As Boolean
        Return _SWApp.ExecuteDB(sql, Not filterOnAdmin)
    End Function
    Public Function ExecuteDD(ByVal sql As String, Optional ByVal filterOnAdmin As Boolean = True) As Boolean
        Return _SWApp.ExecuteDD(sql, Not filterOnAdmin)
    End Function
    ''' <summary>
    ''' Works like GetDataSys but calls ExecuteSys, so a statement that returns rows fills dt with a
    ''' table named "SYS".
    ''' </summary>
    Public Function ExecuteSys(ByVal sql As String, ByRef dt As DataTable, Optional ByRef [error] As String = "") As Boolean
        Try
            If _SWApp.ExecuteSys(sql) Then
                dt = New DataTable
                Dim da As New OleDbDataAdapter()
                da.Fill(dt, _SWApp.GetObj)
                dt.TableName = "SYS"
                da = Nothing
                Return True
            Else
                [error] = String.Format("COM.ExecuteSys. _SWApp.ExecuteSys sql: {1} Error: {0}", _SWApp.GetErrDesc, sql)
            End If
        Catch ex As Exception
            [error] = String.Format("COM.ExecuteSys sql: {1} Error: {0}", ex.Message, sql)
        End Try
        Return False
    End Function
    Public Function ExecuteUserDD(ByVal sql As String, Optional ByVal filterOnAdmin As Boolean = True) As Boolean
        Return _SWApp.ExecuteUserDD(sql, Not filterOnAdmin)

    End Function
    ''' <summary>
    ''' Wraps the object returned by CreateDocument in a new Document.
    ''' </summary>
    Public Function CreateDocument() As Document

        Return New Document(_SWApp.CreateDocument)
    End Function
    ''' <summary>
    ''' Returns the raw table object with no declared type. DeleteData, LoadData and SaveData drive
    ''' the same kind of object through its members.
    ''' </summary>
    Public Function OpenTable(ByVal tableName As String)

        Return _SWApp.OpenTable(tableName)
    End Function
    ''' <summary>
    ''' Delete fills tabObject through its ByRef argument, and element 2 of that object supplies the
    ''' error text on failure. The table object is closed whether the delete succeeded or not.
    ''' </summary>
    Public Function DeleteData(ByVal tableName As String, ByVal keyId As Integer, Optional ByVal formName As String = "", Optional ByRef [error] As String = "") As Boolean
        Dim tabObject As Object = Nothing
        Dim res As Boolean
        Dim keyObj As Object
        keyObj = _SWApp.OpenTable(tableName)
        If formName.Length > 0 Then
            keyObj.FormName = formName
        End If
        If keyObj.Delete(keyId, tabObject) Then
            res = True
        Else
            [error] = tabObject(2)
        End If
        keyObj.CloseTable()
        keyObj = Nothing
        Return res

    End Function
    ''' <summary>
    ''' A non-zero recordId selects that row and puts the table object into edit mode. A zero
    ''' recordId adds a new row and calls AddNew. In both cases every column is then filled from the
    ''' table object's fields. For example, table ORDERS with recordId 42 builds "SELECT ORDERS.*
    ''' FROM ORDERS WHERE ORDERS.KEYID= 42".
    ''' </summary>
    Public Function LoadData(ByRef dataTable As DataTable, ByVal tableName As String, ByVal recordId As Integer, Optional ByVal formName As String = "", Optional ByRef [error] As String = "") As Boolean
        dataTable = New DataTable
        Dim keyObj As Object = _SWApp.OpenTable(tableName)
        Dim dataRow As DataRow
        Dim res As Boolean
        If formName.Length > 0 Then
            keyObj.FormName = formName
        End If
        Const sqlPatternId As String = "SELECT {0}.* FROM {0} WHERE {0}.KEYID= {1}"
        Const sqlPFilterIdNull As String = "SELECT {0}.* FROM {0} WHERE {0}.KEYID IS NULL"
        Dim sql As String
        ' An Integer used as a condition is True for any non-zero value.
        If recordId Then
            sql = String.Format(sqlPatternId, tableName, recordId)
        Else
            ' The KEYID IS NULL query supplies the table's columns; the row that is filled is the
            ' one added below.
            sql = String.Format(sqlPFilterIdNull, tableName)
        End If
        Try
            If GetDataDB(dataTable, sql, tableName, [error]) Then

                If recordId Then
                    ' If no row matches the id, Rows(0) throws, and the Finally block still closes
                    ' the table object.
                    dataRow = dataTable.Rows(0)
                    keyObj.edit(recordId)
                Else
                    dataRow = dataTable.NewRow()
                    dataTable.Rows.Add(dataRow)
                    keyObj.AddNew()
                End If
                For Each col As DataColumn In dataTable.Columns
                    ' Field values of Nothing are stored as DBNull, because a DataRow column
                    ' cannot hold Nothing as a value.
                    If keyObj.GetField(col.ColumnName()) Is Nothing Then
                        dataRow(col.ColumnName()) = DBNull.Value
                    Else
                        dataRow(col.ColumnName()) = keyObj.GetField(col.ColumnName())
                    End If
                Next
                res = True
            End If
        Finally
            keyObj.CloseTable()
            keyObj = Nothing
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Only Modified and Added rows are written; every other row state is skipped. After each
    ''' successful save, every column is read back from the table object, so values set during the
    ''' save show up in the row. res becomes True after any successful save and is never reset,
    ''' while error keeps the text of the last failure.
    ''' </summary>
    Public Function SaveData(ByRef dataTable As DataTable, ByVal tableName As String, Optional ByVal formName As String = "", Optional ByRef [error] As String = "") As Boolean
        Dim keyObj As Object
        Dim tabObject As Object = Nothing
        Dim res As Boolean
        keyObj = _SWApp.OpenTable(tableName)
        If formName.Length > 0 Then
            keyObj.FormName = formName
        End If
        For Each dataRow As DataRow In dataTable.Rows
            Select Case dataRow.RowState
                Case DataRowState.Modified
                    ' A KEYID that differs between the Original and Current versions sends the row
                    ' through keyObj.copy with the original key instead of edit.
                    If dataRow("KEYID", DataRowVersion.Original) <> dataRow("KEYID", DataRowVersion.Current) Then
                        keyObj.copy(dataRow("KEYID", DataRowVersion.Original))
                    Else
                        keyObj.edit(dataRow("KEYID"))
                    End If
                Case DataRowState.Added
                    keyObj.addNew()
                Case Else
                    Continue For
            End Select
            For Each col As DataColumn In dataTable.Columns
                ' KEYID is never written with PutField; it is only read back after the save.
                If col.ColumnName <> "KEYID" Then
                    If IsDBNull(dataRow(col.ColumnName)) Then
                        keyObj.PutField(col.ColumnName, DBNull.Value)
                    Else
                        keyObj.PutField(col.ColumnName, dataRow(col.ColumnName))
                    End If
                End If
            Next
            If keyObj.SaveData(tabObject) Then
                For Each col As DataColumn In dataTable.Columns
                    If keyObj.GetField(col.ColumnName) Is Nothing Then
                        dataRow(col.ColumnName) = DBNull.Value
                    Else
                        dataRow(col.ColumnName) = keyObj.GetField(col.ColumnName)
                    End If
                Next
                res = True
            Else
                [error] = tabObject(2)
            End If
        Next
        keyObj.CloseTable()
        keyObj = Nothing
        Return res

    End Function
    ''' <summary>
    ''' On success returns the value from GetData. If GetAuthorization returns False, the function
    ''' returns its default, 0.
    ''' </summary>
    Public Function GetAuthorization(ByVal app As Integer, ByVal formName As String, Optional ByVal fieldName As String = "") As Integer
        If _SWApp.GetAuthorization(app, formName, fieldName) Then
            Return _SWApp.GetData
        End If
    End Function
#End Region
End Class
