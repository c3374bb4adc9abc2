' Binds a table to a form described in the WORKFORM and WORKFORMS tables. Assigning FormName
' resolves the matching table or form, sets TableName, and passes the form name to the table
' definition. loadFormDef then loads the form's field settings into _tableDefinition.Fields, and
' CreateForm does all of this in one call. Captions come from the held form definition XML when it
' has a column for the field, and otherwise from Table. Authorisation checks go to the database
' environment together with the current form name.
Imports BelmeDex.Shared.Library.Extensions

Namespace Data

    Public Class Form

        Inherits Table

#Region "Members"
        Private _formDefinition As System.Xml.XmlElement
#End Region

#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByRef DBEnvironment As Object)
            MyBase.New(DBEnvironment)
        End Sub
#End Region

#Region "Methods"
        Public Shared Function CreateForm(ByVal dbenv As ConnectTo, ByVal formName As String) As Form
            Dim newForm As Form = Nothing
            ' Setting FormName on the new form runs the table lookup and the field loading, so the
            ' form comes back ready to use.
            newForm = New Form(dbenv)
            newForm.FormName = formName
            Return newForm
        End Function

        ''' <summary>
        ''' Both overloads pass the current FormName to the environment, one for a single field and
        ''' one for the whole form.
        ''' </summary>
        Overridable Function GetAuthorization(ByVal app As Integer, ByVal fieldName As String) As Integer
            Return m_DBEnvironment.GetAuthorization(app, FormName, fieldName)
        End Function

        Overridable Function GetAuthorization(ByVal app As Integer) As Integer
            Return m_DBEnvironment.GetAuthorization(app, FormName)
        End Function
#End Region

#Region "Properties"
        Overrides Property FormName() As String
            Get
                Return Me._formName
            End Get
            Set(ByVal Value As String)
                Me._formName = Value
                Dim sql As String
                Dim foundTable As String = ""
                Dim cmdError As String = ""

                ' A name starting with T is read as a table name. The form marked as master sheet
                ' (Mastersheet -1 or 1) for that table is looked up into _formName, which is
                ' cleared first so the table name is not kept as a form name. Any other name is
                ' treated as a form whose table is looked up.
                If Me._formName.Left(1) = "T" Then
                    ' Quotes are doubled for the SQL literal, e.g. A'B becomes A''B.
                    sql = String.Format("SELECT [Form] FROM WORKFORM WHERE [Table] = '{0}' AND (Mastersheet = -1 or MasterSheet = 1)", Me._formName.Replace("'", "''"))
                    foundTable = Me._formName
                    Me._formName = ""
                    m_DBEnvironment.COM.GetDataDDValue(sql, "form", Me._formName, True, cmdError)
                Else
                    sql = String.Format("SELECT [Table] FROM WORKFORM WHERE FORM = '{0}'", Me._formName.Replace("'", "''"))
                    m_DBEnvironment.COM.GetDataDDValue(sql, "table", foundTable, True, cmdError)
                End If
                ' The order matters here: TableName is set before the form name goes to
                ' _tableDefinition. loadFormDef then adds to or updates whatever fields
                ' _tableDefinition holds at that point.
                Me.TableName = foundTable
                _tableDefinition.FormName = Me._formName
                loadFormDef()

            End Set
        End Property

        Private Sub loadFormDef()
            Dim dt As DataTable = Nothing
            Dim row As DataRow
            Dim tableField As BelmeDex.AldeNor.Library.Definitions.Table.TableFieldDefinition
            Dim sql As String
            Dim listvalues As String
            Dim index As Integer
            Dim cmdError As String = ""

            ' With an empty form name no field settings are loaded.
            If Me._formName.Length > 0 Then
                ' ISNULL gives these columns a text or zero default, so the later casts and Length
                ' calls do not meet DBNull. The upper-case aliases still match the mixed-case
                ' names read below because DataRow column lookup ignores case.
                sql = "SELECT Field, ISNULL(Name, '') AS NAME, ISNULL(Relation, '') AS RELATION, ISNULL(Mask, '') AS MASK, " & _
                    "ISNULL([SQL], '') AS [SQL], " & _
                    "ISNULL(RefFilter, '') AS REFFILTER, " & _
                    "ISNULL(List, '') AS LIST, " & _
                    "ISNULL(Tooltip, '') AS TOOLTIP, " & _
                    "ISNULL(Formlabel, '') AS FORMLABEL, " & _
                    "ISNULL([Type], 0) AS FIELDTYPE, " & _
                    "ISNULL(Length,0) as LENGTH, " & _
                    "ISNULL(ReadOnly,0) AS READONLY, " & _
                    "ISNULL(Obliged,0) AS REQUIRED " & _
                    "FROM WORKFORMS WHERE FORM = '{0}'"

                ' If the query does not succeed, the fields are left as they were.
                If m_DBEnvironment.COM.GetDataDD(dt, String.Format(sql, Me._formName.Replace("'", "''")), True, cmdError) Then
                    For Each row In dt.Rows
                        ' Only a field not yet defined is built from the form row. A field already
                        ' in Fields keeps its type, length, list and relation and only gets the
                        ' settings in the second With block, so a repeated field row only updates
                        ' the first one.
                        If Not _tableDefinition.Fields.ContainsKey(row.Item("Field")) Then
                            tableField = New Definitions.Table.TableFieldDefinition(row.Item("Field"))
                            _tableDefinition.Fields.Add(row.Item("Field"), tableField)

                            With tableField
                                .FieldName = row.Item("Field")
                                .Name = row.Item("Name")
                                .DataType = row.Item("FieldType")
                                .Length = row.Item("Length")
                                .Mask = row.Item("Mask")
                                .Visible = True
                                ' Any non-zero ReadOnly value makes the field read-only; Required
                                ' follows the same rule with Obliged.
                                .ReadOnly = Not (row.Item("ReadOnly") = 0)

                                .ListItems.Clear()
                                listvalues = row.Item("List")
                                If listvalues.Length > 0 Then
                                    'in some cases, in the form, the list could be define but the field tpe is set to text
                                    'we correct this problem
                                    If listvalues.CountTokens > 1 And .Length = 1 And .DataType = Definitions.Base.FieldTypeEnum.Text Then
                                        .DataType = Definitions.Base.FieldTypeEnum.List
                                    End If


                                    ' Items are numbered from 1 in token order, so no list item
                                    ' has the id 0.
                                    For index = 1 To listvalues.CountTokens
                                        .ListItems.Add(New Definitions.Base.BaseListItem(index, listvalues.GetToken(index)))
                                    Next
                                End If
                                ' A relation overrides any type set above, including the list
                                ' correction.
                                If row.Item("Relation").ToString.Length > 0 Then
                                    .Relation = row.Item("Relation")
                                    .DataType = Definitions.Base.FieldTypeEnum.Relation
                                End If
                                If row.Item("SQL").ToString.Length > 0 Then
                                    .Virtual = row.Item("SQL")
                                End If
                            End With
                        Else
                            tableField = _tableDefinition.Fields(row.Item("Field"))
                        End If
                        With tableField
                            ' Required is always replaced by the form's value. Tooltip, label and
                            ' relation filter are replaced only when the form gives a non-empty
                            ' one.
                            .Required = Not (row.Item("Required") = 0)
                            If row.Item("Tooltip").ToString.Length > 0 Then .Tooltip = row.Item("Tooltip")
                            If row.Item("FormLabel").ToString.Length > 0 Then .FormLabel = row.Item("FormLabel")
                            If row.Item("RefFilter").ToString.Length > 0 Then .RelationFilter = row.Item("RefFilter")
                        End With
                    Next row
                End If

            End If
        End Sub

        ''' <summary>
        ''' The COLUMN whose FIELD attribute matches the field name, in any tab page row, gives the
        ''' caption in the current language. With no definition or no such column, the Table caption
        ''' is used.
        ''' </summary>
        Protected Overrides Function getCaption(ByVal fieldName As String) As String

            Dim node As System.Xml.XmlElement = Nothing
            If _formDefinition IsNot Nothing Then
                node = _formDefinition.SelectSingleNode(String.Format("/FORM/TABPAGES/TABPAGE/ROWS/ROW/COLUMN[@FIELD='{0}']", fieldName))
            End If
            If node IsNot Nothing Then
                Return Helpers.Translations.GetTranslatedAttribute(node, "CAPTION", Me.Language)
            Else
                Return MyBase.getCaption(fieldName)
            End If
        End Function

        ''' <summary>
        ''' Same lookup as getCaption, reading the AFTERCAPTION attribute instead.
        ''' </summary>
        Protected Overrides Function getAfterCaption(ByVal fieldName As String) As String
            Dim node As System.Xml.XmlElement = Nothing
            If _formDefinition IsNot Nothing Then
                node = _formDefinition.SelectSingleNode(String.Format("/FORM/TABPAGES/TABPAGE/ROWS/ROW/COLUMN[@FIELD='{0}']", fieldName))
            End If
            If node IsNot Nothing Then
                Return Helpers.Translations.GetTranslatedAttribute(node, "AFTERCAPTION", Me.Language)
            Else
                Return MyBase.getAfterCaption(fieldName)
            End If
        End Function

#End Region

    End Class
End Namespace
