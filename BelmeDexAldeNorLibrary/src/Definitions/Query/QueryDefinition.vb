' Builds in-memory query definitions from an XML document. The root element's attributes fill the
' query's own properties. Its FIELDS and PARAMETERS children become QueryFieldDefinition and
' QueryParameterDefinition entries, kept in dictionaries keyed by name. Each entry parses its own
' element through its Friend LoadFromDef, so the query loader only decides which object receives
' which element. Loading again into the same instance merges: entries whose key already exists are
' reused and overwritten attribute by attribute, and entries missing from the new XML stay. Both
' entry types finish by deciding whether a Length 1 text value should become a pick list built
' from its mask tokens.
Imports BelmeDex.AldeNor.Library.Definitions.Base
Imports BelmeDex.Shared.Library.Extensions

Namespace Definitions.Query

    Public Class QueryDefinition

#Region "Private Fields"
        ''' <summary>
        ''' LoadFromDef stores fields under their name with dots turned into underscores. AddField
        ''' uses the name exactly as given, so the two paths can produce different keys for the same
        ''' dotted name.
        ''' </summary>
        Private ReadOnly _fields As Dictionary(Of String, QueryFieldDefinition) = New Dictionary(Of String, QueryFieldDefinition)()
        Private ReadOnly _parameters As Dictionary(Of String, QueryParameterDefinition) = New Dictionary(Of String, QueryParameterDefinition)()
        ''' <summary>
        ''' Keeps the outer XML of the most recently loaded document; each LoadFromDef call replaces
        ''' it.
        ''' </summary>
        Private _xmlDefinition As String = ""
#End Region

#Region "Simple Properties"
        Public Property QueryName() As String
        Public Property FormName() As String
        Public Property TableName() As String
        Public Property Description() As String
        Public Property Name() As String
        Public Property Published() As Date
        Public Property Template() As String
#End Region

#Region "Public methods"
        ''' <summary>
        ''' Builds a new definition and hands it to the other overload. If the name is already
        ''' present, the new object is dropped and the stored one is returned.
        ''' </summary>
        Public Overloads Function AddField(ByVal fieldName As String) As QueryFieldDefinition
            Return AddField(New QueryFieldDefinition(fieldName))
        End Function

        ''' <summary>
        ''' Adds the definition only when its FieldName is not yet a key. Otherwise the caller's
        ''' variable is replaced through ByRef by the stored instance, so the returned object is
        ''' always the one held in Fields.
        ''' </summary>
        Public Overloads Function AddField(ByRef queryFieldDefinition As QueryFieldDefinition) As QueryFieldDefinition
            If Not _fields.ContainsKey(queryFieldDefinition.FieldName) Then
                _fields.Add(queryFieldDefinition.FieldName, queryFieldDefinition)
            Else
                queryFieldDefinition = _fields.Item(queryFieldDefinition.FieldName)
            End If
            Return queryFieldDefinition
        End Function

        ''' <summary>
        ''' Returns the live dictionary, so callers can add or remove entries directly without going
        ''' through AddField.
        ''' </summary>
        Public ReadOnly Property Fields() As Dictionary(Of String, QueryFieldDefinition)
            Get
                Return _fields
            End Get
        End Property

        Public ReadOnly Property Parameters() As Dictionary(Of String, QueryParameterDefinition)
            Get
                Return _parameters
            End Get
        End Property

        Public Sub LoadFromDef(ByVal sXML As String, ByVal language As String)
            ' Parses the text into a DOM and delegates. LoadXml throws on malformed XML before any
            ' property of this instance is changed.
            Dim tableDOM As New Xml.XmlDocument : tableDOM.LoadXml(sXML) : Call LoadFromDef(tableDOM, language)
        End Sub

        Public Sub LoadFromDef(ByVal tableDOM As Xml.XmlDocument, ByVal language As String)
            _xmlDefinition = tableDOM.OuterXml
            Dim attr As Xml.XmlAttribute
            Dim element As Xml.XmlElement
            Dim nodeElement As Xml.XmlElement
            Dim queryElement As Xml.XmlElement = tableDOM.DocumentElement
            Dim fieldDefinition As QueryFieldDefinition
            Dim fieldName As String
            Dim parameterDefinition As QueryParameterDefinition
            Dim parameterName As String
            ' NAME and DESCRIPTION pass through the translation helper with the element and
            ' language. The other recognised attributes are copied as raw text, and unknown
            ' attributes are ignored.
            For Each attr In queryElement.Attributes
                Select Case attr.Name
                    Case "QUERYNAME" : QueryName = attr.Value
                    Case "FORM" : FormName = attr.Value
                    Case "TABLE" : TableName = attr.Value
                    Case "NAME" : Name = Helpers.Translations.GetTranslatedAttribute(queryElement, attr.Name, language)
                    Case "DESCRIPTION" : Description = Helpers.Translations.GetTranslatedAttribute(queryElement, attr.Name, language)
                End Select
            Next attr
            ' Only child elements are read. Comments and other non-element nodes are skipped.
            For Each element In queryElement.SelectNodes("*")
                Select Case element.Name
                    Case "FIELDS"
                        For Each nodeElement In element.SelectNodes("*")
                            ' A dotted name such as T.CODE is stored under T_CODE, and a new field
                            ' is constructed with that replaced name.
                            fieldName = nodeElement.GetAttribute("FIELDNAME").Replace(".", "_")
                            If _fields.ContainsKey(fieldName) Then
                                fieldDefinition = _fields.Item(fieldName)
                            Else
                                fieldDefinition = New QueryFieldDefinition(fieldName)
                                _fields.Add(fieldName, fieldDefinition)
                            End If
                            ' Runs for existing and new fields alike, so a repeated load
                            ' overwrites only the attributes present in the new element.
                            fieldDefinition.LoadFromDef(nodeElement, language)
                        Next nodeElement
                    Case "PARAMETERS"
                        For Each nodeElement In element.SelectNodes("*")
                            ' Parameter names are used unchanged as keys, unlike field names.
                            parameterName = nodeElement.GetAttribute("NAME")
                            If _parameters.ContainsKey(parameterName) Then
                                parameterDefinition = _parameters.Item(parameterName)
                            Else
                                parameterDefinition = New QueryParameterDefinition(parameterName)
                                _parameters.Add(parameterName, parameterDefinition)
                            End If
                            parameterDefinition.LoadFromDef(nodeElement, language)
                        Next nodeElement
                    ' Only TEMPLATE is read from REPORT; if several REPORT elements exist, the
                    ' last one read sets Template.
                    Case "REPORT"
                        For Each attr In element.Attributes
                            Select Case attr.Name
                                Case "TEMPLATE" : Template = attr.Value
                            End Select
                        Next attr
                End Select
            Next element
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Query column definition built on BaseField. It adds width, format, totals and pivot
    ''' settings, which QueryDefinition fills from each child of FIELDS.
    ''' </summary>
    Public Class QueryFieldDefinition
        Inherits BaseField

#Region "Properties"
        Public Property Description As String
        Public Property ShowTotals As Integer
        Public Property [Virtual] As String
        Public Property Width As Integer
        Public Property Format As String
        Public Property PivotFieldType As Integer
#End Region

#Region "Constructors"
        Public Sub New(ByVal fieldName As String)
            Me.FieldName = fieldName
        End Sub
#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Walks the element's attributes once. Integer attributes go through CInt, which throws on
        ''' non-numeric text.
        ''' </summary>
        Friend Overloads Sub LoadFromDef(ByVal fieldDef As Xml.XmlElement, ByVal language As String)
            Dim attr As Xml.XmlAttribute
            Dim listValue As String
            Dim listRead As Boolean = False
            For Each attr In fieldDef.Attributes
                Select Case attr.Name
                    ' The constructor has already set the name, so FIELDNAME only applies when
                    ' that name is empty. This keeps the underscore form chosen by
                    ' QueryDefinition.
                    Case "FIELDNAME" : If Me.FieldName.Length = 0 Then Me.FieldName = attr.Value
                    Case "NAME" : Me.Name = Helpers.Translations.GetTranslatedAttribute(fieldDef, attr.Name, language)
                    Case "DESCRIPTION" : Me.Description = Helpers.Translations.GetTranslatedAttribute(fieldDef, attr.Name, language)
                    Case "FIELDTYPE" : Me.DataType = CType(CInt(attr.Value), FieldTypeEnum)
                    Case "LENGTH" : Me.Length = CInt(attr.Value)
                    Case "WIDTH" : Me.Width = CInt(attr.Value)
                    Case "MASK" : Me.Mask = attr.Value
                    Case "FORMAT" : Me.Format = attr.Value
                    Case "VIRTUALFIELD" : Me.Virtual = attr.Value
                    ' Only the exact text 1 makes the field visible; any other value hides it.
                    Case "VISIBLE" : Me.Visible = (attr.Value = "1")
                    Case "TOTALS" : Me.ShowTotals = CInt(attr.Value)
                    Case "CAPTION" : Me.GridLabel = Helpers.Translations.GetTranslatedAttribute(fieldDef, attr.Name, language)
                    Case "PIVOT" : Me.PivotFieldType = CInt(attr.Value)
                    ' Replaces the item list with one item per token of the translated value,
                    ' numbered from 1; for example, three tokens give items 1, 2 and 3. An empty
                    ' translation leaves the list empty.
                    Case "LIST"
                        ' Laad de lijst definitie in
                        Me._listItems.Clear()
                        listRead = True
                        listValue = Helpers.Translations.GetTranslatedAttribute(fieldDef, attr.Name, language)
                        If listValue.Length > 0 Then
                            For tlus As Integer = 1 To listValue.CountTokens
                                Me._listItems.Add(New BaseListItem(tlus, listValue.GetToken(tlus)))
                            Next tlus
                        End If
                End Select
            Next attr
            ' Als we 1 teken in de Length attribuut terugvinden, dan betekent dit dat we een LIST type hebben
            ' Verder willen we dat het deze keer niet gebeurt van 2 of meerdere begin en eind waardes te suggeren, maar
            ' voor elke waarde een volledig nieuw ListItem toe te voegen
            If Mask.CountTokens > 1 And
               Length = 1 And
               DataType = FieldTypeEnum.Text Then DataType = FieldTypeEnum.List
            ' Mask tokens are added after any LIST items read in this load; without a LIST
            ' attribute the list is cleared first. Their numbering starts again at 1. A field
            ' typed List directly by FIELDTYPE also gets them. A one-character mask adds none.
            If DataType = FieldTypeEnum.List AndAlso Mask.Length > 1 Then
                ' Keeps the LIST items read in this call, while a list left over from an earlier
                ' load without LIST is discarded.
                If Not listRead Then Me._listItems.Clear()
                ' For example, a List field whose mask has three tokens, loaded with a LIST
                ' attribute of two tokens, ends with five items numbered 1, 2, 1, 2, 3.
                For tlus As Integer = 1 To Mask.CountTokens
                    Me._listItems.Add(New BaseListItem(tlus, Mask.GetToken(tlus)))
                Next tlus

            End If
        End Sub
#End Region
    End Class

    ''' <summary>
    ''' Does not inherit BaseField, so it carries its own list, mask and type properties, filled
    ''' from each child of PARAMETERS.
    ''' </summary>
    Public Class QueryParameterDefinition
        Protected _listItems As New List(Of BaseListItem)

#Region "Properties"
        ''' <summary>
        ''' The property is read-only but returns the live list, which LoadFromDef clears and
        ''' refills.
        ''' </summary>
        Public Overridable ReadOnly Property ListItems() As List(Of BaseListItem)
            Get
                Return _listItems
            End Get
        End Property
        Public Property Name As String
        ''' <summary>
        ''' Starts as an empty string, so a parameter without CAPTION still has a non-null label.
        ''' </summary>
        Public Property Label As String = ""
        Public Property DataType As FieldTypeEnum
        Public Property Type As ParameterTypeEnum
        Public Property Length As Integer
        Public Property Mask() As String
        ''' <summary>
        ''' DEFAULT1 and DEFAULT2 are stored as the attribute strings, with no conversion to
        ''' DataType.
        ''' </summary>
        Public Property DefaultValue1 As Object
        Public Property DefaultValue2 As Object
        Public Property Relation As String
        Public Property RelationForm As String
        Public Property RelationQuery As String
        Public Property RelationFilter As String
        Public Property Tooltip As String
#End Region

#Region "Constructors"
        Public Sub New(ByVal parameterName As String)
            Me.Name = parameterName
        End Sub
#End Region

#Region "Public methods"
        ''' <summary>
        ''' Unlike the field loader, MASK is translated here. A single mask token is enough to turn
        ''' a Length 1 text parameter into a list.
        ''' </summary>
        Friend Sub LoadFromDef(ByVal parameterDef As Xml.XmlElement, ByVal language As String)
            Dim attr As Xml.XmlAttribute
            Dim listValue As String
            For Each attr In parameterDef.Attributes
                Select Case attr.Name
                    Case "CAPTION" : Me.Label = Helpers.Translations.GetTranslatedAttribute(parameterDef, attr.Name, language)
                    Case "TOOLTIP" : Me.Tooltip = Helpers.Translations.GetTranslatedAttribute(parameterDef, attr.Name, language)
                    Case "FIELDTYPE" : Me.DataType = CType(CInt(attr.Value), FieldTypeEnum)
                    Case "LENGTH" : Me.Length = CInt(attr.Value)
                    Case "MASK" : Me.Mask = Helpers.Translations.GetTranslatedAttribute(parameterDef, attr.Name, language)
                    Case "TABLE" : Me.Relation = attr.Value
                    Case "FORM" : Me.RelationForm = attr.Value
                    Case "QUERY" : Me.RelationQuery = attr.Value
                    Case "FILTER" : Me.RelationFilter = attr.Value
                    ' Sets Type by casting the integer value of FROMTILL to ParameterTypeEnum.
                    Case "FROMTILL" : Me.Type = CType(CInt(attr.Value), ParameterTypeEnum)
                    Case "DEFAULT1" : Me.DefaultValue1 = attr.Value
                    Case "DEFAULT2" : Me.DefaultValue2 = attr.Value
                End Select
            Next attr
            ' Als we 1 teken in de Length attribuut terugvinden, dan betekent dit dat we een LIST type hebben
            ' Verder willen we dat het deze keer niet gebeurt van 2 of meerdere begin en eind waardes te suggeren, maar
            ' voor elke waarde een volledig nieuw ListItem toe te voegen
            If Mask.CountTokens > 0 And
               Length = 1 And
               DataType = FieldTypeEnum.Text Then
                DataType = FieldTypeEnum.List
                ' Earlier items are dropped, so each conversion rebuilds the list only from the
                ' current mask.
                Me._listItems.Clear()
                listValue = Mask
                If listValue.Length > 0 Then
                    For tlus As Integer = 1 To listValue.CountTokens
                        Me._listItems.Add(New BaseListItem(tlus, listValue.GetToken(tlus)))
                    Next tlus
                End If
                ' The mask is used up into list items and then cleared. DataType stays List, so
                ' later loads skip this block unless FIELDTYPE sets it back to Text.
                Mask = ""
            End If
        End Sub

#End Region

    End Class

End Namespace
