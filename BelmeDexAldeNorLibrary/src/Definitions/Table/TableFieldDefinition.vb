Imports BelmeDex.AldeNor.Library.Helpers.Translations
Imports BelmeDex.AldeNor.Library.Definitions.Base
Imports System.Xml
Imports BelmeDex.Shared.Library.Extensions

Namespace Definitions.Table
''' <summary>
''' Holds one field definition of a table, filled from an XML field element by LoadFromDef, and adds
''' child-row and display flags to the members inherited from BaseField.
''' </summary>
Public Class TableFieldDefinition
    Inherits BaseField

    Private _Description As String
    Private _ShowTotals As Boolean
    Private _Protected As Boolean
    ''' <summary>
    ''' Holds the inner text of a SQL child element of the definition; it stays Nothing when the
    ''' element has no such child.
    ''' </summary>
    Private _Virtual As String
    Private _DeleteChildRows As Boolean
    Private _CopyChildRows As Boolean
    Private _ClearChildRows As Boolean

    ''' <summary>
    ''' Sets only FieldName; every other property keeps its default until LoadFromDef runs, and a
    ''' FIELDNAME attribute there can replace this name.
    ''' </summary>
    Public Sub New(ByVal fieldName As String)
        Me.FieldName = fieldName
    End Sub

    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property

    Public Property ShowTotals() As Boolean
        Get
            Return _ShowTotals
        End Get
        Set(ByVal value As Boolean)
            _ShowTotals = value
        End Set
    End Property

    Public Property [Protected]() As Boolean
        Get
            Return _Protected
        End Get
        Set(ByVal value As Boolean)
            _Protected = value
        End Set
    End Property

    Public Property [Virtual]() As String
        Get
            Return _Virtual
        End Get
        Set(ByVal value As String)
            _Virtual = value
        End Set
    End Property

    Public Property DeleteChildRows() As Boolean
        Get
            Return _DeleteChildRows
        End Get
        Set(ByVal value As Boolean)
            _DeleteChildRows = value
        End Set
    End Property

    Public Property CopyChildRows() As Boolean
        Get
            Return _CopyChildRows
        End Get
        Set(ByVal value As Boolean)
            _CopyChildRows = value
        End Set
    End Property

    Public Property ClearChildRows() As Boolean
        Get
            Return _ClearChildRows
        End Get
        Set(ByVal value As Boolean)
            _ClearChildRows = value
        End Set
    End Property

    ''' <summary>
    ''' Reads all attributes in document order first, then the child nodes, so a RELATION child
    ''' overrides any data type set from the attributes, including a promotion to List.
    ''' </summary>
    Friend Sub LoadFromDef(ByVal fieldDef As XmlElement, ByVal language As String)
        For Each attribute As XmlAttribute In fieldDef.Attributes
            Dim attributeName As String = attribute.Name
            Select Case attributeName
                Case "FIELDNAME" : Me.FieldName = attribute.Value
                ' Translated attributes use the TRANSLATION entry for the language when it has
                ' text, and otherwise the plain attribute value.
                Case "NAME" : Me.Name = GetTranslatedAttribute(fieldDef, attribute.Name, language)
                Case "DESCRIPTION" : Me.Description = GetTranslatedAttribute(fieldDef, attribute.Name, language)
                Case "TYPE"
                    ' The conversion expects the attribute to hold the enum's numeric value.
                    Me.DataType = CType(attribute.Value, FieldTypeEnum)
                    ' TYPE and LIST both run this promotion check because either attribute may
                    ' come second; whichever is read last sees both values. Length is taken as
                    ' already read, so a LENGTH attribute that comes after both leaves the type
                    ' unchanged. Example: LENGTH 1, then TYPE Text, then a LIST with two tokens
                    ' gives List.
                    If (_listItems.Count > 0 And Me.Length = 1) And Me.DataType = FieldTypeEnum.Text Then
                        Me.DataType = FieldTypeEnum.List
                    End If
                Case "LENGTH" : Me.Length = CType(attribute.Value, Integer)
                Case "MASK" : Me.Mask = attribute.Value
                ' Only the exact string "1" gives True; "0", "true" or a missing attribute leave
                ' or set False.
                Case "VISIBLE" : Me.Visible = (attribute.Value = "1")
                Case "SHOWTOTALS" : Me.ShowTotals = (attribute.Value = "1")
                Case "PROTECTED" : Me.[Protected] = (attribute.Value = "1")
                Case "READONLY" : Me.ReadOnly = (attribute.Value = "1")
                Case "REQUIRED" : Me.Required = (attribute.Value = "1")
                Case "TOOLTIP" : Me.Tooltip = GetTranslatedAttribute(fieldDef, attribute.Name, language)
                Case "GRIDLABEL" : Me.GridLabel = GetTranslatedAttribute(fieldDef, attribute.Name, language)
                Case "FORMLABEL" : Me.FormLabel = GetTranslatedAttribute(fieldDef, attribute.Name, language)
                Case "LIST"
                    ' Clearing first means a repeated call replaces the items instead of appending
                    ' to them.
                    Me._listItems.Clear()
                    Dim list As String = GetTranslatedAttribute(fieldDef, attribute.Name, language)
                    ' An empty translated list adds no items, so the check below cannot promote
                    ' the type.
                    If list.Length > 0 Then
                        ' Each token is passed with its 1-based position as the first constructor
                        ' argument, so the second token is created with 2.
                        For i = 1 To list.CountTokens
                            Dim item As New BaseListItem(i, list.GetToken(i))
                            _listItems.Add(item)
                        Next
                    End If
                    If (_listItems.Count > 0 And Me.Length = 1) And Me.DataType = FieldTypeEnum.Text Then
                        Me.DataType = FieldTypeEnum.List
                    End If
            End Select
        Next

        ' Nodes are late bound as Object; text and comment nodes have names that match neither
        ' case and are skipped.
        For Each node As Object In fieldDef.ChildNodes
            Select Case node.Name
                Case "RELATION"
                    Me.DataType = FieldTypeEnum.Relation

                    ' If several RELATION children exist, later ones overwrite the values from
                    ' earlier ones.
                    For Each relAttribute As Object In node.Attributes
                        Select Case relAttribute.Name
                            Case "TABLE" : Me.Relation = CType(relAttribute.Value, String)
                            Case "DELETE" : Me.DeleteChildRows = (relAttribute.Value = "1")
                            Case "COPY" : Me.CopyChildRows = (relAttribute.Value = "1")
                            Case "CLEAR" : Me.ClearChildRows = (relAttribute.Value = "1")
                            Case "FILTER" : Me.RelationFilter = CType(relAttribute.Value, String)
                        End Select
                    Next
                Case "SQL"
                    ' The SQL element's text, without markup, becomes the Virtual value.
                    Me.[Virtual] = CType(node.InnerText, String)
            End Select
        Next
    End Sub

End Class
End Namespace
