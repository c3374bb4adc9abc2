' Models a document attached to an entity: the link row in TBU013 is joined to the document row in
' TBU012 to give its description, type, file name and active state. Instances are filled from a
' cached query row, from explicit values, or from an XML "fields" element, and Save2XML writes the
' same field names back out. GetDocuments builds one instance per row for a type and entity, while
' LoadActiveDocument fills an existing instance. The entity column name is kept per instance and
' bracket-quoted before it goes into SQL. State "2" means active.
Imports BelmeDex.[Shared].Library.Extensions

'--------------------------------------------------------------------------------
Public Class baseModelDocument
    Inherits baseModel
    Private _type As Integer
    Private _documentId As Integer
    Private _description As String
    Private _fileName As String
    Private _entityField As String
    Private _isActive As Boolean

    ''' <summary>
    ''' The type is inserted as a quoted literal and the entity id as a bare number. Sorting on
    ''' FLU002 descending puts state "2" rows before "1" rows, then by key. If the cache lookup
    ''' returns False, the list comes back empty.
    ''' </summary>
    Shared Function GetDocuments(ByVal docType As Integer, ByVal entityField As String, ByVal entityId As Integer) As List(Of baseModelDocument)
        Dim result As New List(Of baseModelDocument)
        Dim sqlf As String = "SELECT ISNULL(TBU013.FLD_OM,'') AS Description, TBU013.FLU001 AS DocumentId, ISNULL(TBU012.FLU002,'') as fileName, TBU013.KEYID as Id, TBU012.FLU001 AS [Type], ISNULL(TBU013.FLU002,'1') AS [State] FROM TBU013 LEFT OUTER JOIN TBU012 ON TBU013.FLU001 = TBU012.KEYID WHERE TBU012.FLU001 = '{0}' AND TBU013.{1} = {2} ORDER BY TBU013.FLU002 DESC, TBU013.KEYID ASC"
        Dim Dt As DataTable
        Dim doc As baseModelDocument
        If Main.GetDataDBFromCache(Dt, String.Format(sqlf, docType.ToString, QuoteColumnName(entityField), entityId), "TBU013") Then
            For Each dr As DataRow In Dt.Rows
                doc = New baseModelDocument(entityField)
                doc.LoadDocument(dr)
                result.Add(doc)
            Next
        End If
        Return result
    End Function

    ''' <summary>
    ''' Wraps the name in brackets and doubles any closing bracket, so "a]b" becomes "[a]]b]" and
    ''' Nothing becomes "[]".
    ''' </summary>
    Private Shared Function QuoteColumnName(ByVal columnName As String) As String
        Return "[" & If(columnName, "").Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' The stored column name is what LoadActiveDocument and Save2XML use later.
    ''' </summary>
    Sub New(ByVal entityField As String)
        _entityField = entityField
        _description = ""
    End Sub

    Sub New(ByRef xmlDocument As System.Xml.XmlElement)
        loadFromXML(xmlDocument)
    End Sub


    ''' <summary>
    ''' Reads each fields/field child by its name attribute and ignores unknown names. Numeric
    ''' fields are converted implicitly from InnerText. Both "state" and "stat" are accepted, and
    ''' only "2" makes the document active.
    ''' </summary>
    Private Sub loadFromXML(ByRef xmlDocument As System.Xml.XmlElement)
        _xmlElement = xmlDocument
        For Each xmlf As System.Xml.XmlElement In xmlDocument.SelectNodes("fields/field")
            Select Case xmlf.GetAttribute("name")
                Case "id"
                    _id = xmlf.InnerText
                Case "description"
                    _description = xmlf.InnerText
                Case "documentid"
                    _documentId = xmlf.InnerText
                Case "type"
                    _type = xmlf.InnerText
                Case "filename"
                    _fileName = xmlf.InnerText
                Case "entityfield"
                    _entityField = xmlf.InnerText
                Case "state", "stat"
                    _isActive = (xmlf.InnerText = "2")
            End Select
        Next
    End Sub

    ReadOnly Property Type() As Integer
        Get
            Return _type
        End Get
    End Property

    ReadOnly Property DocumentId() As Integer
        Get
            Return _documentId
        End Get
    End Property
    ReadOnly Property Description() As String
        Get
            Return _description
        End Get
    End Property

    ReadOnly Property FileName() As String
        Get
            Return _fileName
        End Get
    End Property

    Sub LoadActiveDocument(ByVal entityId As Integer)
        ' Note the reversed placeholders: {0} is the entity id and {1} is the quoted column. Only
        ' a row whose state is "2" matches. If nothing is found, the instance keeps its previous
        ' values.
        Dim sqlFileName As String = "SELECT TOP 1 ISNULL(TBU013.FLD_OM,'') AS Description, TBU013.FLU001 AS DocumentId, ISNULL(TBU012.FLU002,'') as FileName, TBU013.KEYID as Id, TBU012.FLU001 AS [Type], ISNULL(TBU013.FLU002,'1') AS [State] FROM TBU012 RIGHT JOIN TBU013 ON TBU012.KEYID = TBU013.FLU001 WHERE TBU013.{1} = {0} AND TBU013.FLU002 = '2'"
        Dim dr As DataRow
        If Main.GetDataDBFromCache(dr, String.Format(sqlFileName, entityId, QuoteColumnName(_entityField)), "TBU013") Then
            ' fill
            LoadDocument(dr)
        End If
    End Sub

    Sub LoadDocument(ByVal Id As Integer, ByVal documentId As Integer, ByVal Type As Integer, ByVal fileName As String, ByVal description As String, ByVal isActive As Boolean)
        _id = Id
        _documentId = documentId
        _type = Type
        _fileName = fileName
        _description = description
        _isActive = isActive
    End Sub

    ''' <summary>
    ''' The column names must match the aliases in both queries. State "2" sets active, and any
    ''' other value clears it.
    ''' </summary>
    Sub LoadDocument(ByRef drDocument As DataRow)
        _id = drDocument("Id")
        _documentId = drDocument("DocumentId")
        _type = drDocument("Type")
        _fileName = drDocument("FileName")
        _description = drDocument("Description")
        _isActive = (drDocument("State") = "2")
    End Sub

    ''' <summary>
    ''' Deletes the TBU013 row by _id, and result receives the message from Delete. The function
    ''' returns False when Delete fails, because that is the default return value.
    ''' </summary>
    Function DeleteDocument(Optional ByRef result As String = "") As Boolean
        If Main.SW.GetRecord("TBU013", "").Delete(_id, result) Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' Appends document/fields under the given element, using the names loadFromXML reads, so the
    ''' output can be loaded again.
    ''' </summary>
    Sub Save2XML(ByRef xmlEle As System.Xml.XmlElement)
        Dim xmlDoc As System.Xml.XmlElement
        Dim xmlFields As System.Xml.XmlElement

        xmlDoc = xmlEle.OwnerDocument.CreateElement("document")
        xmlEle.AppendChild(xmlDoc)

        xmlFields = xmlDoc.OwnerDocument.CreateElement("fields")
        xmlDoc.AppendChild(xmlFields)


        AddXMLReadOnlyField(xmlFields, "id", _id.ToString)
        AddXMLReadOnlyField(xmlFields, "description", _description)
        AddXMLReadOnlyField(xmlFields, "documentid", _documentId)
        AddXMLReadOnlyField(xmlFields, "type", _type)
        AddXMLReadOnlyField(xmlFields, "filename", _fileName)
        AddXMLReadOnlyField(xmlFields, "entityfield", _entityField)
        AddXMLReadOnlyField(xmlFields, "state", IIf(_isActive, "2", "1"))
    End Sub
End Class
