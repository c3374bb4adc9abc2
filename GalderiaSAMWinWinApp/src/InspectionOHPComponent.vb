' Represents one inspected component whose condition and remarks live in a TAB034 row, as columns
' FLU002 and FLU007, identified by ObjectDetailId. Save2XML writes a componentohp element with
' read-only id, componentid, objectdetailid and labeltext fields plus the editable condition and
' remarks, and the XML constructor reads these back by name. SaveXMLToDB saves the changed fields
' and learns of failures only through _fieldSaveFailed, which saveFieldToDB sets. It then saves
' each nested value.
Imports BelmeDex.AldeNor.Library

Public Class InspectionOHPComponent
    Inherits InspectionBaseComponent


    Private _remarks As baseModelField
    Private _condition As baseModelIntegerField
    ''' <summary>
    ''' Key of the TAB034 row that saveFieldToDB loads and updates.
    ''' </summary>
    Private _ObjectDetailId As Integer
    ''' <summary>
    ''' Set True by saveFieldToDB whenever a field write does not succeed; reset by SaveXMLToDB
    ''' before each pass.
    ''' </summary>
    Private _fieldSaveFailed As Boolean

    Public Sub New(ByRef parent As Object, ByVal Id As Integer, ByVal Condition As Integer, ByVal Remarks As String)
        MyBase.New(parent, Id)

        _condition = New baseModelIntegerField(Me, "condition", "FLU002", Condition)
        _remarks = New baseModelField(Me, "remarks", "FLU007", Remarks)

        Fields.Add("condition", _condition)
        Fields.Add("remarks", _remarks)
        ' Values starts empty here, so SaveXMLToDB can iterate it before any value is added.
        Values = New List(Of InspectionComponentValue)

    End Sub

    Public Sub New(ByRef parent As Object, ByRef xml As Xml.XmlElement)
        MyBase.New(parent, 0)
        loadComponentFromXML(xml)
    End Sub
    Private Sub loadComponentFromXML(ByRef xmlEle As Xml.XmlElement)

        For Each xmlField As Xml.XmlElement In xmlEle.SelectNodes("fields/field")
            Select Case xmlField.GetAttribute("name")
                Case "id"
                    _id = xmlField.InnerText
                Case "componentid"
                    ComponentId = xmlField.InnerText
                Case "objectdetailid"
                    _ObjectDetailId = xmlField.InnerText
                Case "labeltext"
                    LabelText = xmlField.InnerText
                Case "condition"
                    _condition = New baseModelIntegerField(Me, "condition", xmlField)
                    Fields.Add("condition", _condition)
                Case "remarks"
                    _remarks = New baseModelField(Me, "remarks", xmlField)
                    Fields.Add("remarks", _remarks)
            End Select
        Next
        ' _xmlElement is assigned only after the nested values load; SaveXMLToDB reads it to find
        ' changed fields.
        LoadValuesFromXML(xmlEle)
        _xmlElement = xmlEle
    End Sub

    Public Sub Save2XML(ByRef xmlComponents As Xml.XmlElement)

        Dim xmlComponent As Xml.XmlElement
        Dim xmlFields As Xml.XmlElement

        xmlComponent = xmlComponents.OwnerDocument.CreateElement("componentohp")
        xmlComponents.AppendChild(xmlComponent)

        xmlFields = xmlComponent.OwnerDocument.CreateElement("fields")
        xmlComponent.AppendChild(xmlFields)

        AddXMLReadOnlyField(xmlFields, "id", _id.ToString)
        AddXMLReadOnlyField(xmlFields, "componentid", ComponentId)
        AddXMLReadOnlyField(xmlFields, "objectdetailid", _ObjectDetailId)
        AddXMLReadOnlyField(xmlFields, "labeltext", LabelText)

        _condition.Save2XML(xmlFields)
        _remarks.Save2XML(xmlFields)

        SaveValues2XML(xmlComponent)

    End Sub

    Public Overrides Sub SaveXMLToDB()
        If _xmlElement.SelectNodes(".//fields/field[@changed='1']").Count > 0 Then
            ' Reset first so that a failure from an earlier call does not block clearing markers
            ' now; the return values of SaveValue are not used, only this flag.
            _fieldSaveFailed = False
            If _condition.isChanged Then _condition.SaveValue()
            If _remarks.isChanged Then _remarks.SaveValue()

            ' Markers stay set after any failure, so the fields are retried on the next call;
            ' nested values are saved regardless.
            If Not _fieldSaveFailed Then
                For Each xmlfield As Xml.XmlElement In _xmlElement.SelectNodes("fields/field[@changed='1']")
                    xmlfield.SetAttribute("changed", "0")
                Next
            End If

            For Each value As InspectionComponentValue In Values
                value.SaveXMLToDB()
            Next

        End If
    End Sub

    Public Property ObjectDetailId As Integer
        Get
            Return _ObjectDetailId
        End Get
        Set(value As Integer)
            _ObjectDetailId = value
        End Set
    End Property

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
    ''' <summary>
    ''' Loads the TAB034 row by _ObjectDetailId, writes the given column and sets FLU006 to the
    ''' current inspection id, then returns True only when the save succeeds.
    ''' </summary>
    Protected Overrides Function saveFieldToDB(ByVal field As String, ByVal value As Object) As Boolean
        Dim Msg As String = ""
        If Not Me.BaseParent.IsOfflineMode Then
            Dim record As SWRecord = Main.SW.GetRecord("TAB034")
            If record.Load(_ObjectDetailId) Then
                record.PutField("FLU006", Inspection.Id)
                record.PutField(field, value)
                If Not record.Save(Msg) Then
                    _lastError = Msg
                    MsgBox(Msg, MsgBoxStyle.Critical, "Fout bij opslaan")
                Else
                    Return True
                End If
            End If
        End If
        ' Reached in offline mode, when the row cannot be loaded, or when the save fails; the flag
        ' keeps the changed markers set, and the function returns the default False.
        _fieldSaveFailed = True
    End Function

    Protected Overrides Sub saveXML()
        Inspection.saveXML()
    End Sub
End Class
