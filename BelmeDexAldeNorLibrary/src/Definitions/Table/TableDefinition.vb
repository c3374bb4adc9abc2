' Builds a table definition from an XML document. Root attributes set the table's name and
' translated display text. Each child of a FIELDS element becomes a TableFieldDefinition stored
' under its FIELDNAME attribute. Field objects parse their own elements, and reloading into the
' same instance reuses existing entries by name, so definitions merge across loads.
Imports BelmeDex.AldeNor.Library.Definitions.Base

Namespace Definitions.Table

    Public Class TableDefinition

#Region "Private Fields"
        Private ReadOnly _fields As Dictionary(Of String, TableFieldDefinition) = New Dictionary(Of String, TableFieldDefinition)()
        ''' <summary>
        ''' Holds the outer XML of the last document loaded; each LoadFromDef call replaces it.
        ''' </summary>
        Private _xmlDefinition As String = ""
#End Region

#Region "Simple Properties"
        Public Property TableName() As String
        Public Property FormName() As String
        Public Property Description() As String
        Public Property Name() As String
        ''' <summary>
        ''' De mask die in het geval dat deze tabel geen uniek opgebouwden sleutelwaarde
        ''' is maar een getalsmatig autonummering heeft, gebruikt wordt om zeker te zijn
        ''' dat alle getallen een gelijk aantal cijfers hebben. Dit in het voordeel van 
        ''' de sortering en indexatie.
        ''' </summary>
        Public Property AutoNumberMask() As String
        Public Property Published() As Date
#End Region

#Region "Public methods"
        ''' <summary>
        ''' Returns the live dictionary, so changes made through it affect this definition directly.
        ''' </summary>
        Public ReadOnly Property Fields() As Dictionary(Of String, TableFieldDefinition)
            Get
                Return _fields
            End Get
        End Property

        Public Sub LoadFromDef(ByVal sXML As String, ByVal language As String)
            ' Parses the text and delegates; malformed XML throws from LoadXml before anything is
            ' changed.
            Dim tableDOM As New Xml.XmlDocument : tableDOM.LoadXml(sXML) : Call LoadFromDef(tableDOM, language)
        End Sub

        Public Sub LoadFromDef(ByVal tableDOM As Xml.XmlDocument, ByVal language As String)
            _xmlDefinition = tableDOM.OuterXml
            Dim attr As Xml.XmlAttribute
            Dim element As Xml.XmlElement
            Dim nestedElement As Xml.XmlElement
            Dim tableElement As Xml.XmlElement = tableDOM.DocumentElement
            Dim fieldDefinition As TableFieldDefinition
            Dim fieldName As String
            ' Only TABLENAME is taken raw, while NAME and DESCRIPTION go through the translation
            ' helper for the requested language. Other attributes are ignored.
            For Each attr In tableElement.Attributes
                Select Case attr.Name
                    Case "TABLENAME" : TableName = attr.Value
                    Case "NAME" : Name = Helpers.Translations.GetTranslatedAttribute(tableElement, attr.Name, language)
                    Case "DESCRIPTION" : Description = Helpers.Translations.GetTranslatedAttribute(tableElement, attr.Name, language)
                End Select
            Next attr
            ' Only FIELDS children are processed; any other child name falls through the Select
            ' and is skipped.
            For Each element In tableElement.ChildNodes
                Select Case element.Name
                    Case "FIELDS"
                        For Each nestedElement In element.ChildNodes
                            ' Names are used exactly as written, without the dot replacement the
                            ' query loader applies.
                            fieldName = nestedElement.GetAttribute("FIELDNAME")
                            If _fields.ContainsKey(fieldName) Then
                                fieldDefinition = _fields.Item(fieldName)
                            Else
                                fieldDefinition = New TableFieldDefinition(fieldName)
                                _fields.Add(fieldName, fieldDefinition)
                            End If
                            ' Also called for reused entries, so a second load updates fields in
                            ' place instead of replacing them.
                            fieldDefinition.LoadFromDef(nestedElement, language)
                        Next nestedElement
                End Select
            Next element
        End Sub

#End Region

    End Class

End Namespace
