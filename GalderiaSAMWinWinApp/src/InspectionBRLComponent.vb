''' <summary>
''' Represents one inspected component with an integer condition and free-text remarks, built either
''' from explicit values or from an XML element. Both are registered in Fields by name and bound to
''' columns FLU002 and FLU003 of table TBU005. Save2XML writes them, plus read-only id, componentid
''' and labeltext fields, under a componentbrl element, and the XML constructor reads the same field
''' names back from the element it is given. SaveXMLToDB persists the changed fields, then hands off
''' to each value in Values. Writing the XML itself is delegated to the owning Inspection.
''' </summary>
Public Class InspectionBRLComponent
    Inherits InspectionBaseComponent


    Private _remarks As baseModelField
    Private _condition As baseModelIntegerField

    Public Sub New(ByRef parent As Object, ByVal Id As Integer, ByVal Condition As Integer, ByVal Remarks As String)
        MyBase.New(parent, Id)
        Table = "TBU005"
        _condition = New baseModelIntegerField(Me, "condition", "FLU002", Condition)
        _remarks = New baseModelField(Me, "remarks", "FLU003", Remarks)

        Fields.Add("condition", _condition)
        Fields.Add("remarks", _remarks)

    End Sub

    Public Sub New(ByRef parent As Object, ByRef xml As Xml.XmlElement)
        MyBase.New(parent, 0)

        ' Table is assigned only when Inspection.table is set; otherwise it is left unchanged
        ' here.
        If Not Inspection.table Is Nothing Then
            Table = "TBU005"
        End If
        loadComponentFromXML(xml)

    End Sub
    Private Sub loadComponentFromXML(ByRef xmlEle As Xml.XmlElement)
        _xmlElement = xmlEle
        ' Fields are matched by their name attribute, so their order in the XML does not matter
        ' and unknown names are ignored; condition and remarks are added to Fields only when
        ' present.
        For Each xmlField As Xml.XmlElement In xmlEle.SelectNodes("fields/field")
            Select Case xmlField.GetAttribute("name")
                Case "id"
                    _id = xmlField.InnerText
                Case "condition"
                    _condition = New baseModelIntegerField(Me, "condition", xmlField)
                    Fields.Add("condition", _condition)
                    For Each listvalue As baseModelValueItem In _condition.Values
                        If Len(listvalue.Description) > 0 Then listvalue.Description = String.Format("{1}", listvalue.Id.ToString, listvalue.Description)

                    Next
                Case "remarks"
                    _remarks = New baseModelField(Me, "remarks", xmlField)
                    Fields.Add("remarks", _remarks)
                Case "componentid"
                    ComponentId = xmlField.InnerText
                Case "labeltext"
                    LabelText = xmlField.InnerText

            End Select
        Next

        ' Nested values load after the component's own fields; _xmlElement is assigned again
        ' afterward, so SaveXMLToDB inspects this component's element.
        LoadValuesFromXML(xmlEle)
        _xmlElement = xmlEle

    End Sub

    Public Sub Save2XML(ByRef xmlComponents As Xml.XmlElement)

        Dim xmlComponent As Xml.XmlElement
        Dim xmlFields As Xml.XmlElement

        ' Read-only fields come first, then the editable condition and remarks, then the nested
        ' values through SaveValues2XML.
        xmlComponent = xmlComponents.AppendChild(xmlComponents.OwnerDocument.CreateElement("componentbrl"))
        xmlFields = xmlComponent.AppendChild(xmlComponent.OwnerDocument.CreateElement("fields"))
        AddXMLReadOnlyField(xmlFields, "id", _id.ToString)
        AddXMLReadOnlyField(xmlFields, "componentid", ComponentId)
        AddXMLReadOnlyField(xmlFields, "labeltext", LabelText)
        _condition.Save2XML(xmlFields)
        _remarks.Save2XML(xmlFields)

        SaveValues2XML(xmlComponent)

    End Sub

    Public Overrides Sub SaveXMLToDB()
        ' The descendant path .// also matches changed fields in nested elements, while the
        ' clearing loop below touches only this element's own fields/field children.
        If _xmlElement.SelectNodes(".//fields/field[@changed='1']").Count > 0 Then
            Dim saved As Boolean = True
            If _remarks.isChanged Then saved = _remarks.SaveValue()
            ' Condition is still attempted when remarks failed; for example, remarks succeeding
            ' and condition failing leaves saved False.
            If _condition.isChanged AndAlso Not _condition.SaveValue() Then saved = False

            ' Markers are reset only when every changed field saved, so a failed field stays
            ' marked for the next attempt; nested values are saved either way.
            If saved Then
                For Each xmlfield As Xml.XmlElement In _xmlElement.SelectNodes("fields/field[@changed='1']")
                    xmlfield.SetAttribute("changed", "0")
                Next
            End If

            For Each value As InspectionComponentValue In Values
                value.SaveXMLToDB()
            Next

        End If
    End Sub

    Public Property Remarks As String
        Get
            Return _remarks.Value
        End Get
        Set(value As String)
            _remarks.Value = value
        End Set
    End Property

    Public Property Condition As Integer
        Get
            Return _condition.Value
        End Get
        Set(value As Integer)
            _condition.Value = value
        End Set
    End Property
    Protected Overrides Sub saveXML()
        Inspection.saveXML()
    End Sub
End Class
