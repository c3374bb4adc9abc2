Option Explicit On

Imports System.Data
Imports BelmeDex.AldeNor.Library

Public Class InspectionPump
    Inherits baseModel

    Private _description As String
    Private _groupsLoaded As Boolean
    Private _groups As Dictionary(Of String, InspectionGroup)

    Public Sub New(ByRef parent As Object, ByVal id As Integer, ByVal description As String)
        _parent = parent
        _id = id
        _description = description
    End Sub

    Public Sub New(ByRef parent As Object, ByRef xmlPump As Xml.XmlElement)
        _parent = parent

        Me.loadPumpFromXML(xmlPump)
    End Sub

    Private Sub loadPumpFromXML(ByRef xmlPump As Xml.XmlElement)
        Dim group As InspectionGroup
        _xmlElement = xmlPump

        ' load fields
        For Each xmlField As Xml.XmlElement In xmlPump.SelectNodes("fields/field")
            Select Case xmlField.GetAttribute("name")
                Case "id"
                    Me._id = xmlField.InnerText
                Case "description"
                    Me._description = xmlField.InnerText
            End Select
        Next

        ' load groups
        Me._groups = New Dictionary(Of String, InspectionGroup)
        For Each xmlGroup As Xml.XmlElement In xmlPump.SelectSingleNode("groups").ChildNodes
            group = New InspectionGroup(Me, xmlGroup)
            Me._groups.Add(group.Id, group)
        Next

        _groupsLoaded = True
    End Sub

    Public Sub Save2XML(ByRef xmlPumps As Xml.XmlElement)
        Dim xmlPump, xmlFields, xmlGroups As Xml.XmlElement

        ' create structure
        xmlPump = xmlPumps.OwnerDocument.CreateElement("pump")
        xmlPumps.AppendChild(xmlPump)
        xmlFields = CType(xmlPump.AppendChild(xmlPump.OwnerDocument.CreateElement("fields")), Xml.XmlElement)

        ' add fields
        AddXMLReadOnlyField(xmlFields, "id", _id.ToString)
        AddXMLReadOnlyField(xmlFields, "description", _description.ToString)

        ' add groups
        xmlGroups = xmlPump.OwnerDocument.CreateElement("groups")
        xmlPump.AppendChild(xmlGroups)
        For Each item As InspectionGroup In Me.Groups.Values
            item.Save2XML(xmlGroups)
        Next
    End Sub

    Public Sub SaveXMLToDB()
        ' Assure the a pump with changed data has been updates
        If _xmlElement.SelectNodes(".//fields/field[@changed='1']").Count > 0 Then

            For Each item As InspectionGroup In Me.Groups.Values
                item.SaveXMLToDB()
            Next
        End If
    End Sub

    Public ReadOnly Property Description() As String
        Get
            Return _description
        End Get
    End Property

    Public Function Inspection() As InspectionModel
        If TypeOf _parent Is InspectionModel Then
            Return CType(_parent, InspectionModel)
        Else
            Try
                Return CType(_parent.Inspection, InspectionModel)
            Catch ex As Exception
                Return Nothing
            End Try
        End If
    End Function

    Public ReadOnly Property Groups() As Dictionary(Of String, InspectionGroup)
        Get
            If Not _groupsLoaded Then loadGroups()
            Return _groups
        End Get
    End Property

    Private Sub loadGroups()
        Dim sqlStr As String, tbl As DataTable

        sqlStr = "SELECT DISTINCT CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034X.FLU001, TBU001.FLU003) END AS Soort, ISNULL(TAB034X.FLU001,'') AS PumpName FROM TBU005 LEFT OUTER JOIN (TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001 AND TBU010.FLU003 = '2') ON TAB034.KEYID = TBU005.FLU001 LEFT OUTER JOIN TAB034 AS TAB034X ON TAB034X.KEYID = TBU005.FLU001 LEFT OUTER JOIN TBU001 ON TAB034X.FLU004 = TBU001.KEYID WHERE TBU005.FLU004 = {0} AND TAB034X.FLD009 = {1} ORDER BY CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034X.FLU001, TBU001.FLU003) END, ISNULL(TAB034X.FLU001,'') ASC"

        If Main.SW.GetDataDB(tbl, String.Format(sqlStr, Inspection.Id, _id), "TBU005", "") Then
            Me._groups = New Dictionary(Of String, InspectionGroup)

            For Each row As DataRow In tbl.Rows
                ' Only add group to list once
                If Not Me._groups.Keys.Contains(CType(row("Soort"), String)) Then
                    Me._groups.Add(CType(row("Soort"), String), New InspectionGroup(Me, CType(row("Soort"), String), CType(row("PumpName"), String)))
                End If
            Next

            _groupsLoaded = True
        End If
    End Sub

    Protected Overrides Sub saveXML()
        ' Save parents XML load it from database if necessary
        Inspection.saveXML()
    End Sub

End Class
