Imports BelmeDex.[Shared].Library.Extensions

Public Class SQLBuilder


#Region " Types "

    ''' <summary>
    ''' Each short name (Update, Insert, Delete) has the same value as its st-prefixed name, so code
    ''' that compares _type treats the two names as one type; stSelect has no short name.
    ''' </summary>
    Public Enum SQLTypes
        stSelect = 1
        stUpdate = 2
        stInsert = 3
        stDelete = 4
        Update = stUpdate
        Insert = stInsert
        Delete = stDelete
    End Enum

    ''' <summary>
    ''' The values are 1, 2 and 4, but AddJoin matches only these exact values; a combined value
    ''' such as 5 matches no case and leaves the join text unchanged.
    ''' </summary>
    Public Enum JoinTypes
        jtLeft = 1
        jtRight = 2
        jtInner = 4
    End Enum

#End Region

#Region " Declarations "

    ''' <summary>
    ''' Holds the target table and any joins, which AddJoin wraps around it. buildSQL places this
    ''' text after FROM, UPDATE or INSERT INTO.
    ''' </summary>
    Protected _sqlFrom As String = ""

    ''' <summary>
    ''' The builder keeps two views of one statement. _sql is a text that Top, Table, AddFilter,
    ''' AddOrder, AddPagination and _AddField edit in place. The other fields are clause parts that
    ''' buildSQL joins, and only buildSQL's output is returned by the SQL getter.
    ''' </summary>
    Private _sql As String,
        _sqlFields As String = "",
        _sqlFilter As String = "",
        _sqlGroupBy As String = "",
        _sqlOrder As String = "",
        _type As SQLTypes,
        _table As String = "",
        _returnID As Boolean,
        _idIsGUID As Boolean,
        _top As Long,
        _unique As Boolean,
        _IDColumn As String = "",
        _page As Integer,
        _pageSize As Integer,
        _count As Boolean

#End Region

#Region " Properties "


    ''' <summary>
    ''' When true, buildSQL writes COUNT(*) in place of the field list; fields added before that are
    ''' kept but left out of the statement.
    ''' </summary>
    Public WriteOnly Property Count As Boolean
        Set(ByVal value As Boolean)
            _count = value
        End Set
    End Property

    ''' <summary>
    ''' Ignored unless the type is select. The text " TOP n" is put right after the six letters
    ''' "SELECT" in _sql, so "SELECT * FROM " becomes "SELECT TOP 5 * FROM ". _top drives the TOP
    ''' clause that buildSQL writes.
    ''' </summary>
    Public WriteOnly Property Top As Long
        Set(ByVal value As Long)
            If _type = SQLTypes.stSelect Then
                _top = value
                _sql = _sql.Insert(6, " TOP " & value.ToString)
            End If
        End Set
    End Property

    ''' <summary>
    ''' When true, buildSQL writes SELECT DISTINCT.
    ''' </summary>
    Public WriteOnly Property Unique As Boolean
        Set(ByVal value As Boolean)
            _unique = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps true only for an insert, so SQLType must be set first. The Table setter clears this
    ''' flag again, so set it after Table. When no ID column was named, the column "Id" is used.
    ''' </summary>
    Public WriteOnly Property IDIsGUID As Boolean
        Set(ByVal value As Boolean)
            If _type = SQLTypes.stInsert Then
                _idIsGUID = value
                If _IDColumn.Length = 0 Then
                    _IDColumn = "Id"
                End If
            Else
                _idIsGUID = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Keeps true only for an insert. The SQLType setter resets it to False, so set it after
    ''' choosing the type.
    ''' </summary>
    Public WriteOnly Property ReturnID As Boolean
        Set(ByVal value As Boolean)
            If _type = SQLTypes.stInsert Then
                _returnID = value
                If _returnID Then
                End If
            Else
                _returnID = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Choosing a type clears the clause parts and seeds _sql with a template for that type. For
    ''' select, the field list becomes the placeholder "{0}.*", which buildSQL fills with the table
    ''' name. For insert, it becomes "() VALUES ()", which _AddField fills. _table, _unique, _count,
    ''' paging and _idIsGUID are not reset here and keep their values across a type change.
    ''' </summary>
    Public Property SQLType As SQLTypes
        Get
            Return _type
        End Get
        Set(ByVal value As SQLTypes)
            _type = value
            _IDColumn = ""
            _sqlFrom = ""
            _sqlFields = ""
            _sqlFilter = ""
            _sqlOrder = ""
            _sqlGroupBy = ""
            Select Case _type
                Case SQLTypes.stSelect
                    _sql = "SELECT * FROM "
                    _sqlFields = "{0}.*"
                Case SQLTypes.stUpdate
                    _sql = "UPDATE SET "
                Case SQLTypes.stInsert
                    _sql = "INSERT INTO () VALUES ()"
                    _sqlFields = "() VALUES ()"
                Case SQLTypes.stDelete
                    _sql = "DELETE FROM "
            End Select
            _returnID = False
            _top = 0
        End Set
    End Property

    ''' <summary>
    ''' The getter builds the statement from the clause parts, not from _sql. With ReturnID on an
    ''' insert, it returns a batch that also yields the new key. The setter stores the text and
    ''' splits it into clause parts.
    ''' </summary>
    Public Property SQL As String
        Get
            If Not _returnID Then
                Return buildSQL()
            Else
                Dim returnBuilder As New Text.StringBuilder

                If _idIsGUID Then
                    ' The GUID column is added with the variable @GUID as its value. A second read
                    ' of SQL does not add it twice, because ScanFields finds the column already
                    ' listed.
                    _AddField(_IDColumn, "", "@GUID")
                    returnBuilder.AppendLine("DECLARE @GUID uniqueidentifier")
                    returnBuilder.AppendLine("SET @GUID = NEWID()")
                    returnBuilder.AppendLine(buildSQL())
                    returnBuilder.AppendLine("SELECT @GUID")
                Else
                    returnBuilder.AppendLine(buildSQL())
                    ' @@IDENTITY returns the last identity value made in the session, which
                    ' follows the insert in the same batch.
                    returnBuilder.AppendLine("SELECT @@IDENTITY")
                End If
                Return returnBuilder.ToString
            End If
        End Get
        Set(value As String)
            _sql = value
            ontleedSQL(_sql)
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Clauses are written in the order WHERE, GROUP BY, ORDER BY, and then paging for a select.
    ''' Any error is rethrown with the partial statement added to its message.
    ''' </summary>
    Private Function buildSQL() As String
        Dim sql As String = ""
        Dim sql2 As New Text.StringBuilder
        Try
            Select Case _type
                Case SQLTypes.stSelect

                    sql2.Append("SELECT ")
                    If _unique Then sql2.Append("DISTINCT ")
                    If _top > 0 Then
                        sql2.Append(String.Format("TOP {0} ", _top.ToString))
                    End If
                    ' For a select, the field list is itself a format string. With table Orders
                    ' and no added fields, "{0}.*" becomes "Orders.*", giving "SELECT Orders.*
                    ' FROM Orders".
                    sql2.Append(String.Format("{0} FROM {1}", String.Format(IIf(_count, "COUNT(*)", _sqlFields), _table), _sqlFrom))
                Case SQLTypes.stUpdate
                    sql2.Append(String.Format("UPDATE {0} SET {1}", _sqlFrom, _sqlFields))
                Case SQLTypes.stInsert
                    sql2.Append(String.Format("INSERT INTO {0} {1}", _sqlFrom, _sqlFields))
                Case SQLTypes.stDelete
                    sql2.Append(String.Format("DELETE FROM {0}", _sqlFrom))
            End Select
            If _sqlFilter.Length > 0 Then
                sql2.Append(String.Format(" WHERE {0}", _sqlFilter))
            End If
            If _sqlGroupBy.Length > 0 Then
                sql2.Append(String.Format(" GROUP BY {0}", _sqlGroupBy))
            End If
            If _sqlOrder.Length > 0 Then
                sql2.Append(String.Format(" ORDER BY {0}", _sqlOrder))
            End If
            Select Case _type
                Case SQLTypes.stSelect
                    ' For page 3 with pageSize 20, the offset is (3-1)*20 = 40, giving "OFFSET 40
                    ' ROWS FETCH NEXT 20 ROWS ONLY". OFFSET needs an ORDER BY, so <table>.FLD_ID
                    ' ASC is used when no order was given.
                    If _page > 0 And _pageSize > 0 Then
                        If _sqlOrder.Length = 0 Then sql2.Append(String.Format(" ORDER BY {0}.FLD_ID ASC", _table))
                        sql2.Append(String.Format(" OFFSET {0} ROWS FETCH NEXT {1} ROWS ONLY", ((_page - 1) * _pageSize).ToString, _pageSize.ToString))
                    End If
                Case Else

            End Select

            Return sql2.ToString
        Catch ex As Exception
            Throw New InvalidOperationException(ex.Message & " SQL:" & sql2.ToString, ex)
        End Try
    End Function

    ''' <summary>
    ''' The statement is peeled from its end. ORDER BY, then GROUP BY, then WHERE are cut off in
    ''' turn, each keyword matched in uppercase. Each cut drops the keyword and the character before
    ''' it. The leading keyword (matched in any case) then sets the type and splits out fields and
    ''' FROM text. With an unknown keyword, _type is unchanged and the parts stay empty.
    ''' </summary>
    Private Sub ontleedSQL(ByVal sql As String)

        _top = 0
        _sqlFields = ""
        _sqlFrom = ""
        _sqlFilter = ""
        _sqlOrder = ""
        _sqlGroupBy = ""
        _unique = False

        Dim p As Integer

        ' With "SELECT a FROM T WHERE x=1 ORDER BY a", this step leaves _sqlOrder "a", and the
        ' next steps give _sqlFilter "x=1", _sqlFrom "T" and _sqlFields "a".
        p = sql.IndexOf("ORDER BY ")
        If p >= 0 Then
            _sqlOrder = sql.Substring(p + "ORDER BY ".Length)
            sql = sql.Substring(0, p - 1)
        End If

        p = sql.IndexOf("GROUP BY ")
        If p >= 0 Then
            _sqlGroupBy = sql.Substring(p + "GROUP BY ".Length)
            sql = sql.Substring(0, p - 1)
        End If

        p = sql.IndexOf("WHERE ")
        If p >= 0 Then
            _sqlFilter = sql.Substring(p + "WHERE ".Length)
            sql = sql.Substring(0, p - 1)
        End If

        If sql.ToUpper.StartsWith("SELECT TOP") Then
            _type = SQLTypes.stSelect
            ' The row count is read with GetToken from token 3 of the space-split text. The fields
            ' start after the first three tokens, i.e. after "SELECT TOP n".
            _top = CLng(sql.GetToken(3, " "c))
            p = sql.IndexOf("FROM ")
            If p >= 0 Then
                _sqlFrom = sql.Substring(p + "FROM ".Length)
                sql = sql.Substring(0, p - 1)
            End If
            _sqlFields = sql.Substring(sql.GetFirstTokens(3, " "c).Length + 1)
        Else
            If sql.ToUpper.StartsWith("SELECT DISTINCT") Then
                _type = SQLTypes.stSelect
                _unique = True
                p = sql.IndexOf("FROM ")
                If p >= 0 Then
                    _sqlFrom = sql.Substring(p + "FROM ".Length)
                    sql = sql.Substring(0, p - 1)
                End If
                _sqlFields = sql.Substring("SELECT DISTINCT ".Length)
            Else
                If sql.ToUpper.StartsWith("SELECT") Then
                    _type = SQLTypes.stSelect
                    p = sql.IndexOf("FROM ")
                    If p >= 0 Then
                        _sqlFrom = sql.Substring(p + "FROM ".Length)
                        sql = sql.Substring(0, p - 1)
                    End If
                    _sqlFields = sql.Substring("SELECT ".Length)
                Else
                    If sql.ToUpper.StartsWith("UPDATE") Then
                        _type = SQLTypes.stUpdate
                        p = sql.IndexOf("SET ")
                        If p >= 0 Then
                            _sqlFields = sql.Substring(p + "SET ".Length)
                            sql = sql.Substring(0, p - 1)
                        End If
                        _sqlFrom = sql.Substring("UPDATE ".Length)
                    Else
                        If sql.ToUpper.StartsWith("INSERT INTO") Then
                            _type = SQLTypes.stInsert
                            ' getFieldsInsert shortens sql through ByRef, so the remaining text
                            ' after "INSERT INTO" is the table name, with its leading space kept.
                            _sqlFields = getFieldsInsert(sql)
                            _sqlFrom = sql.Substring("INSERT INTO".Length)
                        Else
                            If sql.ToUpper.StartsWith("DELETE") Then
                                _type = SQLTypes.stDelete
                                p = sql.IndexOf("FROM ")
                                If p >= 0 Then
                                    _sqlFrom = sql.Substring(p + "FROM ".Length)
                                    sql = sql.Substring(0, p - 1)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Starting at the ")" that ends the column list, it walks left and counts: each ")" adds one
    ''' and each "(" removes one, until the matching "(" brings the count to zero. For "INSERT INTO
    ''' T (a, b) VALUES (1, 2)", it returns "(a, b) VALUES (1, 2)" and leaves sql as "INSERT INTO T
    ''' ".
    ''' </summary>
    Private Function getFieldsInsert(ByRef sql As String) As String
        Dim i, c As Integer
        i = sql.IndexOf(") VALUES (") 'Returns values from insert statement
        If i >= 0 Then
            i = i - 1
            c = 1
            Do
                If sql.Substring(i, 1) = ")" Then c += 1
                If sql.Substring(i, 1) = "(" Then c -= 1
                If c = 0 Then Exit Do
                i = i - 1
            Loop
            getFieldsInsert = sql.Substring(i)
            sql = sql.Substring(0, i)
        Else
            getFieldsInsert = ""
        End If
    End Function

    ''' <summary>
    ''' Only a whole-name match counts, and case is ignored: "order" becomes "[order]" with its
    ''' casing kept, while "dbo.Order" or "Order DESC" are returned unchanged.
    ''' </summary>
    Private Function QuoteReservedWord(ByVal statement As String) As String 'Set fields that have reserved words in quotes ([])
    Select Case statement.ToUpper
            Case "TABLE", _
            "MODULE", _
            "INDEX", _
            "COLUMN", _
            "DELETE", _
            "ADD", _
            "VIEW", _
            "DEFAULT", _
            "SQL", _
            "STRING", _
            "GROUP", _
            "PASSWORD", _
            "FORM", _
            "FIELD", _
            "USER", _
            "PRINT", _
            "ORDER", _
            "VALUE", _
            "SELECT", _
            "KEY", _
            "VALUES"
                QuoteReservedWord = "[" & statement & "]"
            Case Else
                QuoteReservedWord = statement
        End Select
    End Function

#End Region

#Region " Table "


    ''' <summary>
    ''' The name is bracketed if it is a listed word and spliced into _sql at the spot for the
    ''' current type. _sqlFrom takes it only when empty, so set Table before AddJoin or the joins
    ''' lose the base table.
    ''' </summary>
    Public Property Table As String
        Get
            Table = _table
        End Get
        Set(ByVal value As String)

            value = QuoteReservedWord(value)

            _idIsGUID = False
            Select Case _type
                Case SQLTypes.stSelect, SQLTypes.stDelete
                    Dim p As Integer = _sql.IndexOf("FROM"), p2 As Integer

                    ' This branch is taken when no table follows FROM yet: _sql ends just after
                    ' "FROM " or FROM is followed directly by WHERE or ORDER BY. Otherwise the old
                    ' table name up to WHERE or ORDER BY is replaced.
                    If _sql.Length = p + "FROM".Length + 1 OrElse _sql.Substring(p + 4, 5) = "WHERE" OrElse _sql.Substring(p + 5, 8) = "ORDER BY" Then
                        If _sql.Length = p + "FROM".Length + 1 Then
                            _sql = _sql & " " & value
                        Else
                            _sql = _sql.Substring(0, p + 4) & " " & value & _sql.Substring(p + 4)
                        End If
                    Else
                        p2 = _sql.IndexOf("WHERE")
                        If p2 < 0 Then
                            p2 = _sql.IndexOf("ORDER BY")
                        End If
                        _sql = _sql.Substring(0, p + 4) & " " & value & " " & _sql.Substring(p2)
                    End If
                Case SQLTypes.stUpdate
                    ' From the fresh template "UPDATE SET ", this gives "UPDATE Orders SET ". On
                    ' later calls, the text between UPDATE and SET is swapped out.
                    If _sql.IndexOf("UPDATE SET") = 0 Then
                        _sql = "UPDATE " & value & _sql.Substring("UPDATE".Length)
                    Else
                        Dim p As Integer = _sql.IndexOf("SET")

                        _sql = _sql.Substring(0, 6) & " " & value & " " & _sql.Substring(p)
                    End If
                Case SQLTypes.stInsert

                    Dim p As Integer = _sql.IndexOf("(")

                    ' The first 11 characters are "INSERT INTO", so the name goes between them and
                    ' the column list's opening "(".
                    _sql = _sql.Substring(0, 11) & " " & value & " " & _sql.Substring(p)

            End Select

            If _sqlFrom.Length = 0 Then
                _sqlFrom = value
            End If

            _table = value
        End Set
    End Property

#End Region

#Region " Paging "

    ''' <summary>
    ''' Only stores the values, which buildSQL applies to selects. A page or size of zero or less
    ''' turns paging off.
    ''' </summary>
    Public Sub AddPaging(page As Integer, pageSize As Integer)
        _page = page
        _pageSize = pageSize
    End Sub

#End Region

#Region " Filter "

    ''' <summary>
    ''' Each new filter goes in front, joined to the earlier ones by AND. AddFilter("a") then
    ''' AddFilter("b") leaves _sqlFilter as "(b) AND (a)". An empty filter is ignored.
    ''' </summary>
    Public Sub AddFilter(filter As String)
        If filter.Length > 0 Then
            If _sqlFilter.Length = 0 Then
                _sqlFilter = "(" & filter & ")"
            Else
                _sqlFilter = "(" & filter & ") AND " & _sqlFilter
            End If

            Dim p As Integer = _sql.IndexOf("WHERE")
            If p >= 0 Then
                p += "WHERE".Length
                ' Appended text is placed right after the existing WHERE keyword, ahead of the
                ' earlier conditions.
                _sql = _sql.Substring(0, p) & " " & filter & " AND " & _sql.Substring(p + 1)
            Else
                p = _sql.IndexOf("GROUP BY")
                If p < 0 Then
                    p = _sql.IndexOf("ORDER BY")
                    If p < 0 Then
                        _sql = _sql & " WHERE " & filter
                    Else
                        ' The WHERE clause is placed before GROUP BY or ORDER BY, so the clause
                        ' order stays valid.
                        _sql = _sql.Substring(0, p - 1) & " WHERE " & filter & _sql.Substring(p - 1)
                    End If
                Else
                    _sql = _sql.Substring(0, p - 1) & " WHERE " & filter & _sql.Substring(p - 1)
                End If
            End If
        End If
    End Sub

#End Region

#Region " Order "

    ''' <summary>
    ''' The name argument is not used; the call goes to the overload by field name.
    ''' </summary>
    Public Sub AddOrder(name As Object, fieldName As String, Optional order As String = "ASC")
        AddOrder(fieldName, order)
    End Sub

    Public Sub AddOrder(fieldName As String, Optional order As String = "ASC")

        If fieldName.Length > 0 Then

            Dim oField As String
            ' Text with more than one space-separated or comma-separated token, such as "Name
            ' DESC" or "a, b", is used as written and the order argument is ignored. A single name
            ' like "Order" becomes "[Order] ASC".
            If fieldName.CountTokens(" "c) > 1 Or fieldName.CountTokens(","c) > 1 Then

                oField = fieldName

            Else

                fieldName = QuoteReservedWord(fieldName)

                oField = fieldName & " " & order

            End If

            ' Each later call adds another sort key after a comma, in both _sql and _sqlOrder.
            If Not _sql.Contains("ORDER BY") Then
                _sql = _sql & " ORDER BY " & oField
            Else
                _sql = _sql & ", " & oField
            End If

            If _sqlOrder.Length = 0 Then
                _sqlOrder = oField
            Else
                _sqlOrder = _sqlOrder & ", " & oField
            End If
        End If
    End Sub

#End Region

#Region " Join "

    ''' <summary>
    ''' Each call wraps the current _sqlFrom, so joins chain in call order. With _sqlFrom "Orders",
    ''' AddJoin("Customers", "Customers.Id", "Orders.CustomerId") gives "Orders LEFT JOIN Customers
    ''' ON Orders.CustomerId = Customers.Id". Only _sqlFrom changes, so joins show up only through
    ''' buildSQL.
    ''' </summary>
    Public Sub AddJoin(joinTable As String, joinTableField As String, baseTableField As String, Optional joinType As JoinTypes = JoinTypes.jtLeft)
        Select Case joinType
            Case JoinTypes.jtRight
                _sqlFrom = String.Format("{3} RIGHT JOIN {0} ON {1} = {2}", joinTable, baseTableField, joinTableField, _sqlFrom)
            Case JoinTypes.jtLeft
                _sqlFrom = String.Format("{3} LEFT JOIN {0} ON {1} = {2}", joinTable, baseTableField, joinTableField, _sqlFrom)
            Case JoinTypes.jtInner
                _sqlFrom = String.Format("{3} INNER JOIN {0} ON {1} = {2}", joinTable, baseTableField, joinTableField, _sqlFrom)
        End Select

    End Sub

    ''' <summary>
    ''' This overload takes the whole ON condition as one text, for conditions other than a single
    ''' equality.
    ''' </summary>
    Public Sub AddJoin(joinTable As String, onJoinClause As String, Optional joinType As JoinTypes = JoinTypes.jtLeft)
        Select Case joinType
            Case JoinTypes.jtRight
                _sqlFrom = String.Format("{2} RIGHT JOIN {0} ON {1}", joinTable, onJoinClause, _sqlFrom)
            Case JoinTypes.jtLeft
                _sqlFrom = String.Format("{2} LEFT JOIN {0} ON {1}", joinTable, onJoinClause, _sqlFrom)
            Case JoinTypes.jtInner
                _sqlFrom = String.Format("{2} INNER JOIN {0} ON {1}", joinTable, onJoinClause, _sqlFrom)
        End Select
    End Sub

    ''' <summary>
    ''' Unlike AddPaging, this also writes the paging into _sql. When no ORDER BY exists yet,
    ''' orderBy is added first.
    ''' </summary>
    Public Sub AddPagination(page As Integer, pageSize As Integer, orderBy As String)
        AddPaging(page, pageSize)
        If _page > 0 And _pageSize > 0 Then
            If Not _sql.Contains("ORDER BY") Then
                AddOrder(orderBy, "ASC")  '  sql has to be ordered by something or there will be error
            End If

            _sql = _sql & " OFFSET " & ((_page - 1) * _pageSize).ToString & " ROWS FETCH NEXT " & _pageSize & " ROWS ONLY"
        End If
    End Sub

#End Region

#Region " Fields "

    ''' <summary>
    ''' For a select, the name is appended to the field list, with " AS alias" when an alias is
    ''' given.
    ''' </summary>
    Public Sub AddField(ByVal fieldName As String, Optional ByVal aliasName As String = "")
        _AddField(fieldName, aliasName, Nothing)
    End Sub

    Public Sub AddFieldValue(ByVal fieldName As String, ByVal value As Date)

        Dim NewValue As String
        ' A value at midnight is written as a quoted date only ('yyyyMMdd'). Otherwise it is
        ' written as quoted 'yyyy-MM-ddTHH:mm:ss'. Milliseconds are dropped, and the invariant
        ' culture keeps the digits and separators fixed.
        If value.Hour = 0 And value.Minute = 0 And value.Second = 0 Then
            NewValue = String.Format(System.Globalization.CultureInfo.InvariantCulture, "'{0:yyyyMMdd}'", value)
        Else
            NewValue = String.Format(System.Globalization.CultureInfo.InvariantCulture, "'{0:yyyy-MM-dd'T'HH:mm:ss}'", value)
        End If
        _AddField(fieldName, "", NewValue)

    End Sub

    Public Sub AddFieldValue(ByVal fieldName As String, ByVal value As Long)

        _AddField(fieldName, "", value.ToString)

    End Sub

    Public Sub AddFieldValue(ByVal fieldName As String, ByVal value As String)

        ' The text is wrapped by the Quotes extension before it goes into the statement.
        _AddField(fieldName, "", value.Quotes())

    End Sub

    Public Sub AddFieldValue(ByVal fieldName As String, ByVal value As Guid)

        _AddField(fieldName, "", value.ToSQLString)

    End Sub

    Public Sub AddFieldValue(ByVal fieldName As String, ByVal value As Decimal)
        _AddField(fieldName, "", value.ToSQLString)
    End Sub

    Public Sub AddFieldValue(ByVal fieldName As String, ByVal value As Double)
        _AddField(fieldName, "", value.ToSQLString)
    End Sub

    Public Sub AddFieldValue(ByVal fieldName As String, ByVal value As Boolean)
        Dim NewValue As String

        If value Then
            ' True is written as -1 and false as 0.
            NewValue = "-1"
        Else
            NewValue = "0"
        End If

        _AddField(fieldName, "", NewValue)
    End Sub

    ''' <summary>
    ''' Nothing or DBNull becomes NULL for update and select. For an insert, the field is left out,
    ''' so the column gets its default. Other values go to the typed overload by runtime type. Types
    ''' without one, such as Integer or Short, fall to the last case and are written unquoted as
    ''' invariant text.
    ''' </summary>
    Public Sub AddFieldValue(ByVal fieldName As String, ByVal value As Object)
        If IsDBNull(value) Or value Is Nothing Then
            If _type <> SQLTypes.stInsert Then
                _AddField(fieldName, "", "NULL")
            End If
        Else
            Select Case True
                Case TypeOf value Is String
                    AddFieldValue(fieldName, value.ToString)
                Case TypeOf value Is Date
                    AddFieldValue(fieldName, DirectCast(value, Date))
                Case TypeOf value Is Long
                    AddFieldValue(fieldName, DirectCast(value, Long))
                Case TypeOf value Is Guid
                    AddFieldValue(fieldName, DirectCast(value, Guid))
                Case TypeOf value Is Decimal
                    AddFieldValue(fieldName, DirectCast(value, Decimal))
                Case TypeOf value Is Double
                    AddFieldValue(fieldName, DirectCast(value, Double))
                Case TypeOf value Is Boolean
                    AddFieldValue(fieldName, DirectCast(value, Boolean))
                Case Else
                    _AddField(fieldName, "", Convert.ToString(value, System.Globalization.CultureInfo.InvariantCulture))
            End Select
        End If
    End Sub

    ''' <summary>
    ''' A field already in the list is skipped, so adding it again does not change its value. On an
    ''' insert, each field and value is put at the front of its parenthesized list, so both lists
    ''' stay aligned. Adding A=1 then B=2 gives "(B, A) VALUES (2, 1)".
    ''' </summary>
    Protected Sub _AddField(ByVal fieldName As String, ByVal aliasName As String, ByVal value As String)

        Dim p As Integer

        fieldName = QuoteReservedWord(fieldName)
        If Not ScanFields(fieldName) Then

            Select Case _type
                Case SQLTypes.stSelect  'Select

                    ' The first field replaces the "*" or "{0}.*" placeholder; later fields follow
                    ' after commas.
                    If _sqlFields = "*" OrElse _sqlFields = "{0}.*" Then
                        _sqlFields = fieldName
                    Else
                        _sqlFields = _sqlFields & ", " & fieldName
                    End If

                    If aliasName.Length > 0 Then
                        _sqlFields = _sqlFields & " AS " & aliasName
                    End If

                    p = _sql.IndexOf("FROM")

                    ' In _sql, the "*" two characters before FROM is replaced by the first field.
                    ' Later fields are inserted with a comma just before the space ahead of FROM.
                    If _sql.Substring(p - 2, 1) = "*" Then
                        _sql = _sql.Remove(p - 2, 1)
                        _sql = _sql.Insert(p - 2, fieldName)
                    Else
                        _sql = _sql.Insert((p - 1), ", " & fieldName)
                    End If
                Case SQLTypes.stUpdate  'Update

                    If _sqlFields.Length = 0 Then
                        _sqlFields = fieldName & " = " & value
                    Else
                        _sqlFields = _sqlFields & ", " & fieldName & " = " & value
                    End If

                    p = _sql.IndexOf("SET") 'Locate position of 'SET' key word

                    ' The new assignment goes right after "SET ", so in _sql the newest assignment
                    ' comes first, while _sqlFields keeps the order of the calls.
                    If _sql.Length = (p + 4) Or _sql.IndexOf("WHERE") = p + 5 Then
                        _sql = _sql.Insert(p + 4, fieldName & " = " & value & " ")
                    Else
                        _sql = _sql.Insert(p + 4, fieldName & " = " & value & ", ")
                    End If
                Case SQLTypes.stInsert   'Insert

                    p = _sqlFields.IndexOf("(")

                    If _sqlFields.IndexOf(")") = p + 1 Then
                        _sqlFields = _sqlFields.Insert(p + 1, fieldName)
                    Else
                        _sqlFields = _sqlFields.Insert(p + 1, fieldName & ", ")
                    End If

                    p = _sqlFields.IndexOf("VALUES")

                    p = _sqlFields.IndexOf("(", p)

                    If _sqlFields.IndexOf(")", p) = p + 1 Then
                        _sqlFields = _sqlFields.Insert(p + 1, value)
                    Else
                        _sqlFields = _sqlFields.Insert(p + 1, value & ", ")
                    End If

                    p = _sql.IndexOf("(")

                    If _sql.IndexOf(")") = p + 1 Then
                        _sql = _sql.Insert(p + 1, fieldName)
                    Else
                        _sql = _sql.Insert(p + 1, fieldName & ", ")
                    End If

                    p = _sql.IndexOf("VALUES")

                    p = _sql.IndexOf("(", p)

                    If _sql.IndexOf(")", p) = p + 1 Then
                        _sql = _sql.Insert(p + 1, value)
                    Else
                        _sql = _sql.Insert(p + 1, value & ", ")
                    End If
            End Select

        End If
    End Sub

    ''' <summary>
    ''' The name is bracketed if it is a listed word and then uppercased. A select is matched
    ''' against its comma-separated field list with spaces removed. An update or insert is matched
    ''' against the names in _sqlFields, ignoring case. A delete or an empty name always gives
    ''' False.
    ''' </summary>
    Public Function ScanFields(ByVal fieldName As String) As Boolean

        Dim fld As String, t As Tokens
        Dim pi As Long

        fieldName = QuoteReservedWord(fieldName).ToUpper
        If fieldName.Length = 0 Then
            Return False
        End If

        Dim fields As String = ""

        Select Case _type
            Case SQLTypes.stSelect
                Return _sqlFields.Replace(" ", "").ContainsToken(fieldName, ","c)
            Case SQLTypes.stUpdate 'Update
                pi = _sql.IndexOf("SET") 'Locate position of 'SET' key word
                If _sql.Length = (pi + 1) Or _sql.IndexOf("WHERE") = pi + 5 Then
                    fields = ""
                Else
                    If (_sql.IndexOf("WHERE") < 0) Then
                        fields = _sql.Substring(pi + 3)
                    Else
                        fields = _sql.Substring(pi + 3, _sql.IndexOf("WHERE") - (pi + 3))
                    End If
                End If
                ' The entries checked for an update are the "name = value" pairs in _sqlFields.
                ' Only the part before "=" is compared.
                fields = _sqlFields
            Case SQLTypes.stInsert 'Insert
                pi = _sqlFields.IndexOf("(") 'Locate position of first '(' key word, thereafter fields
                If _sqlFields.IndexOf(")") = pi + 1 Then
                    fields = ""
                Else
                    ' For an insert, only the column names inside the first pair of parentheses
                    ' are checked, not the values.
                    fields = _sqlFields.Substring(pi + 1, _sqlFields.IndexOf(")") - pi - 1)
                End If
        End Select

        If fields.Length > 0 Then
            t = New Tokens(fields, ","c)
            For Each fld In t

                'remove value part
                If fld.GetFirstToken("="c).Trim.Equals(fieldName, StringComparison.OrdinalIgnoreCase) Then
                    Return True
                End If

            Next
        End If

        Return False
    End Function

    ''' <summary>
    ''' Returns the combined filter text built by AddFilter or parsed from the SQL setter, without
    ''' the WHERE keyword.
    ''' </summary>
    Public ReadOnly Property SQLFilter As String
        Get
            Return _sqlFilter
        End Get
    End Property

    ''' <summary>
    ''' Names the key column that the SQL getter fills with a new GUID when both ReturnID and
    ''' IDIsGUID are set.
    ''' </summary>
    Public WriteOnly Property IDColumn As String
        Set(ByVal value As String)
            _IDColumn = value
        End Set
    End Property

#End Region


 
End Class
