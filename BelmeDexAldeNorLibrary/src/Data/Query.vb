Option Explicit On
Option Strict Off
Imports System.Xml
Imports BelmeDex.Shared.Library.ConfigFiles
Imports BelmeDex.Shared.Library

Namespace Data
    ''' <summary>
    ''' Wraps one named stored query. Setting QueryName loads its definition and default table, and
    ''' Parameters collects the values to send. GetList, GetListCount and GetListCountPages build
    ''' SQL through createSQL and run it on the connection given to the constructor.
    ''' </summary>
    Public Class Query

        '//part from basedataobject gathered here
        Private m_DBEnvironment As ConnectTo

        Private _tableName As String
        Private _queryName As String

        Private _dt As DataTable

        Private _queryDefinition As Library.Definitions.Query.QueryDefinition
        Private _xmlDefinition As XmlElement

        Private _parameters As Generic.Dictionary(Of String, QueryParameterValue)

        Private _Language As String

        ''' <summary>
        ''' The returned query already has its definition loaded, because assigning QueryName runs
        ''' loadQueryDef.
        ''' </summary>
        Public Shared Function CreateQuery(ByVal dbenv As Connectto, ByVal queryName As String) As Query
            Dim query As Query = Nothing

            query = New Query(dbenv)
            query.QueryName = queryName

            Return query
        End Function

        ''' <summary>
        ''' The argument is untyped and assigned late-bound under Option Strict Off. Definition
        ''' stays Nothing until QueryName is set, so the parameter and list methods need QueryName
        ''' assigned first.
        ''' </summary>
        Public Sub New(ByRef DBEnvironment)
            m_DBEnvironment = DBEnvironment
            _parameters = New Generic.Dictionary(Of String, QueryParameterValue)
        End Sub

        Public Property Language() As String
            Get
                Return _Language
            End Get
            Set(ByVal value As String)
                _Language = value
            End Set
        End Property


        Public ReadOnly Property Definition() As BelmeDex.AldeNor.Library.Definitions.Query.QueryDefinition
            Get
                Return _queryDefinition
            End Get

        End Property

        ''' <summary>
        ''' Callers add values here keyed by parameter name. The keys become XML element names in
        ''' getParameterXML, and that method rewrites Date and DateTime entries to strings in place.
        ''' </summary>
        Public ReadOnly Property Parameters() As Generic.Dictionary(Of String, QueryParameterValue)
            Get
                Return _parameters
            End Get
        End Property


        '//part from basedataobject gathered here
        Protected ReadOnly Property DBEnvironment() As ConnectTo
            Get
                Return m_DBEnvironment
            End Get
        End Property

        Public Property QueryName() As String
            Get
                Return _queryName
            End Get
            Set(ByVal Value As String)
                _queryName = Value
                ' Reloading also overwrites TableName with the definition's table, so a TableName
                ' set earlier is lost; set TableName after QueryName to override it.
                loadQueryDef()
            End Set
        End Property

        Public Property TableName() As String
            Get
                Return _tableName
            End Get
            Set(ByVal Value As String)
                _tableName = Value
            End Set
        End Property

        ''' <summary>
        ''' Asks the connection for the query's base SQL, passing the current parameters as XML,
        ''' then lets SQLBuilder apply table, filter, order, count mode and paging. An empty string
        ''' comes back when GetQuerySQL reports failure.
        ''' </summary>
        Private Function createSQL(ByVal filter As String, ByVal orderBy As String, ByVal page As Integer, ByVal pageSize As Integer, ByVal count As Boolean) As String
            Dim sqlString As String = ""
            Dim tempString As String = ""
            Dim parameterXml As String = ""

            'get sqlstring from defstring
            parameterXml = getParameterXML()

            If m_DBEnvironment.COM.GetQuerySQL(_queryName, sqlString, parameterXml) = True Then
                Dim SQLBuilder = New SQLBuilder
                SQLBuilder.SQL = sqlString
                SQLBuilder.Table = TableName
                SQLBuilder.AddFilter(filter)
                ' The same orderBy text is passed as both arguments.
                SQLBuilder.AddOrder(orderBy, orderBy)

                ' GetListCount relies on count mode to get a single row whose first column is the
                ' total.
                If count = True Then
                    SQLBuilder.Count = True
                End If
                SQLBuilder.AddPaging(page, pageSize)
                Return SQLBuilder.SQL
            End If
            Return ""
        End Function

        ''' <summary>
        ''' Produces XML shaped like &lt;parameters&gt;&lt;Key value="..."
        ''' valuetill="..."/&gt;&lt;/parameters&gt;, with one element per dictionary entry, or an
        ''' empty string when there are no entries.
        ''' </summary>
        Private Function getParameterXML() As String
            Dim querySqlString As String = ""

            Const rootElementName As String = "parameters"

            Dim parametersElement As XElement

            Const ns As String = ""
            Dim xnRoot As XName = ns + rootElementName

            Dim xnValue As XName = ns + "value"
            Dim xnValueTill As XName = ns + "valuetill"

            'replace string-date values to usefull date-format
            For Each param As QueryParameterValue In Parameters.Values
                If Definition.Parameters.ContainsKey(param.name) Then
                    Select Case Definition.Parameters(param.name).DataType
                        Case Library.Definitions.Base.FieldTypeEnum.Date
                            'convert datetime parameter-values to string-date values
                            If IsDate(param.value) Then
                                ' Day-month-year separated by dashes, with no time part.
                                param.value = CDate(param.value).ToString("dd-MM-yyyy")
                            End If
                            If IsDate(param.valuetill) Then
                                param.valuetill = CDate(param.valuetill).ToString("dd-MM-yyyy")
                            End If

                        Case Library.Definitions.Base.FieldTypeEnum.DateTime
                            'convert datetime parameter-values to string-date values
                            If IsDate(param.value) Then
                                ' Adds a 24-hour time, so 2:30 PM is written as 14:30:00.
                                param.value = CDate(param.value).ToString("dd-MM-yyyy HH:mm:ss")
                            End If
                            If IsDate(param.valuetill) Then
                                param.valuetill = CDate(param.valuetill).ToString("dd-MM-yyyy HH:mm:ss")
                            End If
                    End Select
                End If
            Next

            If Parameters.Count > 0 Then
                ' Element names come from the dictionary keys, so each key must be a valid XML
                ' name. XAttribute rejects a null value, so value and valuetill must both be set.
                parametersElement = New XElement(xnRoot, From param In Parameters Select New XElement(param.Key, New XAttribute(xnValue, param.Value.value), New XAttribute(xnValueTill, param.Value.valuetill)))
                querySqlString = parametersElement.ToString
            Else
                querySqlString = ""
            End If

            Return querySqlString
        End Function
        ''' <summary>
        ''' Builds a fresh list of default values from the definition alone, without reading or
        ''' changing the Parameters dictionary.
        ''' </summary>
        Public Function GetParameters() As List(Of QueryParameterValue)
            Dim parameterList As New List(Of QueryParameterValue)
            Dim param As QueryParameterValue
            For Each paramDefinition As Library.Definitions.Query.QueryParameterDefinition In _queryDefinition.Parameters.Values
                param = New QueryParameterValue
                param.name = paramDefinition.Name

                Select Case paramDefinition.DataType
                    Case Library.Definitions.Base.FieldTypeEnum.Date
                        ' A FromTill date uses both defaults joined as "Default1;Default2" for the
                        ' filter mode. If either default is empty, the parameter is added with
                        ' value and valuetill unset.
                        If paramDefinition.Type = Library.Definitions.Base.ParameterTypeEnum.FromTill Then
                            If paramDefinition.DefaultValue1.ToString.Length > 0 And paramDefinition.DefaultValue2.ToString.Length > 0 Then
                                Dim filterMode As String = paramDefinition.DefaultValue1.ToString & ";" & paramDefinition.DefaultValue2.ToString
                                ' param.value and valuetill are still unset here, so CDate
                                ' receives Nothing and yields Date.MinValue. The computed range is
                                ' read back from the two locals after CalculateFilterDates.
                                Dim dateparamFrom As Date = CDate(param.value)
                                Dim dateparamTill As Date = CDate(param.valuetill)
                                Helpers.DateFunctions.CalculateFilterDates(filterMode, dateparamFrom, dateparamTill, 0)
                                param.valuetill = dateparamTill
                                param.value = dateparamFrom
                                ' Moves the computed till one day earlier, so a till on day 10
                                ' becomes day 9.
                                param.valuetill = DirectCast(param.valuetill, Date).AddDays(-1)
                            End If
                        Else
                            ' Single-value date parameters use only DefaultValue1 as the mode and
                            ' set only value; valuetill stays unset.
                            Dim filterMode As String = paramDefinition.DefaultValue1.ToString
                            Dim dateparamFrom As Date = CDate(param.value)
                            Dim dateparamTill As Date = Date.MinValue
                            Helpers.DateFunctions.CalculateFilterDates(filterMode, dateparamFrom, dateparamTill, 0)
                            param.value = dateparamFrom
                        End If
                    Case Library.Definitions.Base.FieldTypeEnum.DateTime
                        If paramDefinition.Type = Library.Definitions.Base.ParameterTypeEnum.FromTill Then
                            If paramDefinition.DefaultValue1.ToString.Length > 0 And paramDefinition.DefaultValue2.ToString.Length > 0 Then
                                Dim filterMode As String = paramDefinition.DefaultValue1.ToString & ";" & paramDefinition.DefaultValue2.ToString
                                Dim dateparamFrom As Date = CDate(param.value)
                                Dim dateparamTill As Date = CDate(param.valuetill)
                                Helpers.DateFunctions.CalculateFilterDates(filterMode, dateparamFrom, dateparamTill, 0)
                                param.valuetill = dateparamTill
                                param.value = dateparamFrom
                                ' DateTime ranges step back one second instead, so a till at
                                ' 00:00:00 becomes 23:59:59 of the previous day.
                                param.valuetill = DirectCast(param.valuetill, Date).AddSeconds(-1)
                            End If
                        Else
                            Dim filterMode As String = paramDefinition.DefaultValue1.ToString
                            Dim dateparamFrom As Date = CDate(param.value)
                            Dim dateparamTill As Date = Date.MinValue
                            Helpers.DateFunctions.CalculateFilterDates(filterMode, dateparamFrom, dateparamTill, 0)
                            param.value = dateparamFrom
                        End If
                    Case Else
                        ' Non-date types copy the defaults exactly as given.
                        param.value = paramDefinition.DefaultValue1
                        param.valuetill = paramDefinition.DefaultValue2
                End Select
                parameterList.Add(param)
            Next

            Return parameterList
        End Function

        ''' <summary>
        ''' Turns the row count into a page count by rounding up. With 45 rows and pageSize "10", 45
        ''' Mod 10 = 5, so the result is 45 \ 10 + 1 = 5 pages; 40 rows gives exactly 4. When the
        ''' count or pageSize is 0, the row count itself is returned. pageSize is a string,
        ''' converted implicitly under Option Strict Off.
        ''' </summary>
        Public Function GetListCountPages(ByRef value As Integer, ByVal pageSize As String, Optional ByVal filter As String = "", Optional ByRef [error] As String = "") As Boolean
            Try
                If GetListCount(value, filter, [error]) Then
                    If value > 0 AndAlso pageSize > 0 Then
                        If value Mod pageSize > 0 Then
                            value = (value \ CType(pageSize, Long)) + 1
                        Else
                            value = (value \ CType(pageSize, Long))
                        End If
                    End If
                    Return True
                End If
            Catch ex As Exception
                ' A pageSize that is not numeric fails in the arithmetic above and lands here, so
                ' the method returns False with the message in error.
                [error] = ex.Message
            End Try

            Return False
        End Function
        ''' <summary>
        ''' Runs the count form of the query with no ordering or paging, and reads the first column
        ''' of the single returned row into value.
        ''' </summary>
        Public Function GetListCount(ByRef value As Integer, Optional ByVal filter As String = "", Optional ByRef [error] As String = "") As Boolean
            Dim row As DataRow = Nothing
            Try
                Dim SQL As String = createSQL(filter, "", 0, 0, True)
                If m_DBEnvironment.GetDataDB(row, SQL, TableName, [error]) Then
                    value = row(0)
                    Return True
                End If
            Catch ex As Exception
                [error] = ex.Message
            End Try

            Return False
        End Function

        ''' <summary>
        ''' Fills dt with the rows of the query. A page and pageSize of 0 are passed unchanged to
        ''' SQLBuilder.AddPaging.
        ''' </summary>
        Public Function GetList(ByRef dt As DataTable, Optional ByVal filter As String = "", Optional ByVal orderBy As String = "", Optional ByVal page As Integer = 0, Optional ByVal pageSize As Integer = 0, Optional ByRef [error] As String = "") As Boolean

            Try
                Dim sql As String = createSQL(filter, orderBy, page, pageSize, False)

                'set items if there are selectable items
                If m_DBEnvironment.GetDataDB(dt, sql, TableName, [error]) Then
                    ' For every field typed as List, the stored values are converted in place
                    ' through BaseListItem.ConvertId, skipping DBNull cells. Each such field name
                    ' must be a column of dt.
                    For Each fieldDef As Library.Definitions.Query.QueryFieldDefinition In _queryDefinition.Fields.Values
                        If fieldDef.DataType = Library.Definitions.Base.FieldTypeEnum.List Then
                            'get selectable items
                            'of items with keys only
                            For Each row As DataRow In dt.Rows
                                If Not IsDBNull(row.Item(fieldDef.FieldName)) Then
                                    row.Item(fieldDef.FieldName) = Definitions.Base.BaseListItem.ConvertId(row.Item(fieldDef.FieldName))
                                End If
                            Next
                        End If
                    Next

                    Return True
                End If
            Catch ex As Exception
                ' The prefix identifies the failing method in the returned error text.
                [error] = "ALTALIX.AldeNor.Library.Query.GetList error: " & ex.Message
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Always parses the definition with "nl", independent of the Language property, and copies
        ''' its table name into _tableName.
        ''' </summary>
        Private Sub loadQueryDef()
            Dim queryDef As String = ""
            m_DBEnvironment.COM.GetQueryDefinition(_queryName, queryDef)

            _queryDefinition = New BelmeDex.AldeNor.Library.Definitions.Query.QueryDefinition
            _queryDefinition.LoadFromDef(queryDef, "nl")

            _tableName = _queryDefinition.TableName
        End Sub
    End Class
End Namespace
