' Loads, holds and writes out document links stored in TBU013 for one entity. Each link is joined
' to TBU012 for its file name and type, and the entity is matched through a TBU013 column that the
' caller names. GetDocuments creates one instance per matching row and fills it through
' LoadDocument. LoadActiveDocument fills an existing instance from the single row whose state is
' '2'. Save2XML writes the fields as document/fields elements, and loadFromXML, run by the XML
' constructor, reads them back by field name.
Imports System.Xml
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library

Namespace Models.BaseModel
Public Class baseModelDocument
    Inherits baseModel

    Private _type As Integer
    Private _documentId As Integer
    Private _description As String
    Private _fileName As String
    Private _entityField As String
    Private _isActive As Boolean

    Public Shared Function GetDocuments(ByRef server As Server, docType As Integer, entityField As String, entityId As Integer) As List(Of baseModelDocument)
        ' Placeholders are {0} for the document type, {1} for the bracketed entity column and {2}
        ' for the entity id. Rows sort with state '2' before '1', then by KEYID.
        Dim sqlGetDocuments = "SELECT " &
                              "ISNULL(TBU013.FLD_OM,'') AS Description, " &
                              "TBU013.FLU001 AS DocumentId, " &
                              "ISNULL(TBU012.FLU002,'') as fileName, " &
                              "TBU013.KEYID as Id, " &
                              "TBU012.FLU001 AS [Type], " &
                              "ISNULL(TBU013.FLU002,'1') AS [State] " &
                              "FROM TBU013 " &
                              "LEFT OUTER JOIN TBU012 ON TBU013.FLU001 = TBU012.KEYID " &
                              "WHERE TBU012.FLU001 = '{0}' " &
                              "AND TBU013.{1} = {2} " &
                              "ORDER BY TBU013.FLU002 DESC, TBU013.KEYID ASC"

        Dim documents As New List(Of baseModelDocument)
        Dim dtDocuments As DataTable
        ' The table is read only when GetDataDB returns True; otherwise the empty list is
        ' returned.
        If (server.GetDataDB(dtDocuments,
                             String.Format(sqlGetDocuments, docType.ToString(), QuoteIdentifier(entityField), entityId),
                             "TBU013", True)) Then

            For Each drDocument As DataRow In dtDocuments.Rows()
                ' Each row keeps the caller's entityField, so a later LoadActiveDocument on that
                ' instance filters by the same column.
                Dim document = New baseModelDocument(entityField, server)
                document.LoadDocument(drDocument)
                documents.Add(document)
            Next
        End If
        Return documents
    End Function

    ''' <summary>
    ''' Wraps a column name in brackets and doubles any closing bracket, so "a]b" becomes "[a]]b]"
    ''' and Nothing becomes "[]".
    ''' </summary>
    Private Shared Function QuoteIdentifier(name As String) As String
        Return "[" & If(name, "").Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' The entity column set here is the one LoadActiveDocument later filters on.
    ''' </summary>
    Public Sub New(entityField As String, ByRef server As Server)
        Me._server = server
        Me._entityField = entityField
        Me._Description = ""
    End Sub

    Public Sub New(ByRef xmlDocument As XmlElement, ByRef server As Server)
        Me._server = server
        loadFromXML(xmlDocument)
    End Sub

    ''' <summary>
    ''' Reads each fields/field element by its name attribute, the same names Save2XML writes.
    ''' Unknown names are ignored, and numeric fields take their text through implicit conversion.
    ''' </summary>
    Private Sub loadFromXML(ByRef xmlDocument As XmlElement)
        Me._xmlElement = xmlDocument
        For Each xmlElementProp As XmlElement In xmlDocument.SelectNodes("fields/field")
            Select Case xmlElementProp.GetAttribute("name")
                Case "id"
                    Me._id = xmlElementProp.InnerText
                Case "description"
                    Me._description = xmlElementProp.InnerText
                Case "documentid"
                    Me._documentId = xmlElementProp.InnerText
                Case "type"
                    Me._Type = xmlElementProp.InnerText
                Case "filename"
                    Me._fileName = xmlElementProp.InnerText
                Case "entityfield"
                    Me._entityField = xmlElementProp.InnerText
                Case "state"
                    ' Only "2" marks the document active, matching the state value Save2XML
                    ' writes.
                    Me._isActive = (xmlElementProp.InnerText = "2")
            End Select
        Next
    End Sub

    Public ReadOnly Property Type As Integer
        Get
            Return Me._Type
        End Get
    End Property

    Public ReadOnly Property DocumentId As Integer
        Get
            Return Me._documentId
        End Get
    End Property

    Public ReadOnly Property Description As String
        Get
            Return Me._Description
        End Get
    End Property

    Public ReadOnly Property FileName As String
        Get
            Return Me._fileName
        End Get
    End Property


    '--------------------------------------------------------
    '----------------------------Public functions------------
    '--------------------------------------------------------
    Public Sub LoadActiveDocument(entityId As Integer)
        ' Unlike GetDocuments, {0} here is the entity id and {1} is the bracketed column. Only a
        ' row with state '2' can match, and TOP 1 keeps one of them.
        Dim sqlLoadActiveDocument = "SELECT TOP 1 " & _
                                    "ISNULL(TBU013.FLD_OM,'') AS Description, " & _
                                    "TBU013.FLU001 AS DocumentId, " & _
                                    "ISNULL(TBU012.FLU002,'') as FileName, " & _
                                    "TBU013.KEYID as Id, " & _
                                    "TBU012.FLU001 AS [Type], " & _
                                    "ISNULL(TBU013.FLU002,'1') AS [State] " & _
                                    "FROM TBU012 " & _
                                    "RIGHT JOIN TBU013 ON TBU012.KEYID = TBU013.FLU001 " & _
                                    "WHERE TBU013.{1} = {0} " & _
                                    "AND TBU013.FLU002 = '2'"

        Dim drActiveDocument As DataRow
        ' When GetDataDB returns False, the instance keeps its current values.
        If (_server.GetDataDB(drActiveDocument, String.Format(sqlLoadActiveDocument, entityId, QuoteIdentifier(_entityField)), "TBU013", True)) Then
            Me.LoadDocument(drActiveDocument)
        End If
    End Sub

    Public Sub LoadDocument(Id As Integer, documentId As Integer, Type As Integer, fileName As String, description As String, isActive As Boolean)
        Me._id = Id
        Me._documentId = documentId
        Me._type = Type
        Me._fileName = fileName
        Me._Description = description
        Me._isActive = isActive
    End Sub

    ''' <summary>
    ''' Column names match the aliases in both queries. ISNULL there keeps Description and FileName
    ''' from being null before CStr.
    ''' </summary>
    Public Sub LoadDocument(ByRef drDocument As DataRow)
        Me._id = drDocument.Item("Id")
        Me._documentId = CInt(drDocument.Item("DocumentId"))
        Me._type = CInt(drDocument.Item("Type"))
        Me._fileName = CStr(drDocument.Item("FileName"))
        Me._Description = CStr(drDocument.Item("Description"))
        ' A null state arrives as '1' through ISNULL, so it reads as inactive.
        Me._isActive = drDocument.Item("State") = "2"
    End Sub

    Public Function DeleteDocument(Optional ByRef result As String = "") As Boolean
        Dim deleteResult = False

        ' Removes the TBU013 record keyed by this instance's id. result is passed by reference to
        ' Delete.
        Dim ResultDeleted = Me._server.GetRecord("TBU013").Delete(Me._Id, result)

        If (ResultDeleted) Then
            deleteResult = True
        End If

        Return deleteResult
    End Function

    Public Sub Save2XML(ByRef xmlEle As XmlElement)
        Dim xmlDocument As XmlElement
        Dim xmlProperties As XmlElement
        xmlDocument = xmlEle.OwnerDocument.CreateElement("document")
        xmlEle.AppendChild(xmlDocument)
        xmlProperties = xmlDocument.OwnerDocument.CreateElement("fields")
        xmlDocument.AppendChild(xmlProperties)
        baseModel.AddXMLReadOnlyField(xmlProperties, "id", Me._id.ToString())
        baseModel.AddXMLReadOnlyField(xmlProperties, "description", Me._Description)
        baseModel.AddXMLReadOnlyField(xmlProperties, "documentid", Me._documentId)
        baseModel.AddXMLReadOnlyField(xmlProperties, "type", Me._Type)
        baseModel.AddXMLReadOnlyField(xmlProperties, "filename", Me._fileName)
        baseModel.AddXMLReadOnlyField(xmlProperties, "entityfield", Me._entityField)
        ' Active is written as "2" and inactive as "1", so loadFromXML restores the same flag.
        baseModel.AddXMLReadOnlyField(xmlProperties, "state", IIf(Me._isActive, "2", "1"))
    End Sub
End Class
End Namespace
