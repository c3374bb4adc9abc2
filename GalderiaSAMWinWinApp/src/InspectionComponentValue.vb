' Holds one recorded value of an inspection component: an integer value and a free-text value,
' stored against an inspection detail id and a value type, plus an optional list of selectable
' items. It is built from arguments or from a value XML element, written back in the same shape by
' Save2XML, and persisted by SaveXMLToDB through its two model fields. saveFieldToDB writes a
' given column of one TBU011 row, first reusing or creating that row when this value has no id
' yet.
Imports BelmeDex.AldeNor.Library

Public Class InspectionComponentValue
    Inherits InspectionBaseElement


    Private _inspectionDetailId As Integer
    Private _editor As String
    Private _valueType As Integer

    Private _value As baseModelIntegerField
    Private _freeValue As baseModelField
    ''' <summary>
    ''' Id/description pairs read from listvalues/listvalue; they are written back only when the
    ''' list is non-empty.
    ''' </summary>
    Public ValueItems As List(Of baseModelValueItem)

    ''' <summary>
    ''' New Value with 1 integer value en 1 string value
    ''' </summary>
    ''' <param name="parent"></param>
    ''' <param name="Id"></param>
    ''' <param name="value"></param>
    ''' <param name="freevalue"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef parent As Object, ByVal Id As Integer, ByVal value As Integer, ByVal freevalue As String)
        MyBase.New(parent, Id)

        ' The column codes matter: saveFieldToDB treats FLU004 as the free-text column and any
        ' other code as the integer column FLU003.
        _value = New baseModelIntegerField(Me, "value", "FLU003", value)
        _freeValue = New baseModelField(Me, "freevalue", "FLU004", freevalue)
        ValueItems = New List(Of baseModelValueItem)
    End Sub

    Public Sub New(ByRef parent As Object, ByRef xml As Xml.XmlElement)
        MyBase.New(parent, 0)

        LoadValueFromXML(xml)
    End Sub

 
    Private Sub LoadValueFromXML(ByRef xmlEle As Xml.XmlElement)

        _xmlElement = xmlEle
        For Each xmlField As Xml.XmlElement In xmlEle.SelectNodes("fields/field")
            Select Case xmlField.GetAttribute("name")
                Case "id"
                    _id = xmlField.InnerText
                Case "valuetype"
                    ' InnerText is converted implicitly to Integer, so a non-numeric id, valuetype
                    ' or inspectiondetailid makes loading throw.
                    _valueType = xmlField.InnerText
                Case "inspectiondetailid"
                    _inspectionDetailId = xmlField.InnerText
                Case "editor"
                    _editor = xmlField.InnerText
                Case "value"
                    _value = New baseModelIntegerField(Me, "value", xmlField)
                Case "freevalue"
                    _freeValue = New baseModelField(Me, "freevalue", xmlField)
            End Select
        Next
        ' ValueItems is replaced on every load, so reloading never accumulates items; an element
        ' without listvalues yields an empty list.
        ValueItems = New List(Of baseModelValueItem)

        For Each xmlField As Xml.XmlElement In xmlEle.SelectNodes("listvalues/listvalue")
            ValueItems.Add(New baseModelValueItem(xmlField.GetAttribute("id"), xmlField.InnerText))
        Next
        _xmlElement = xmlEle
    End Sub

    Public Sub Save2XML(ByRef xmlValues As Xml.XmlElement)

        Dim xmlValue As Xml.XmlElement
        Dim xmlFields As Xml.XmlElement

        ' Builds value, its fields child and an optional listvalues child, the same paths that
        ' LoadValueFromXML selects.
        xmlValue = xmlValues.OwnerDocument.CreateElement("value")
        xmlValues.AppendChild(xmlValue)

        xmlFields = xmlValue.AppendChild(xmlValue.OwnerDocument.CreateElement("fields"))
        AddXMLReadOnlyField(xmlFields, "id", _id.ToString)
        AddXMLReadOnlyField(xmlFields, "valuetype", _valueType)
        AddXMLReadOnlyField(xmlFields, "inspectiondetailid", _inspectionDetailId)
        AddXMLReadOnlyField(xmlFields, "editor", _editor)

        _value.Save2XML(xmlFields)
        _freeValue.Save2XML(xmlFields)

        ' An empty ValueItems writes no listvalues element; loading such XML still gives an empty
        ' list, so the round trip holds.
        If Me.ValueItems.Count > 0 Then

            Dim xmlListValues As Xml.XmlElement = xmlValues.OwnerDocument.CreateElement("listvalues")
            xmlValue.AppendChild(xmlListValues)

            For Each listvalue As baseModelValueItem In Me.ValueItems
                Dim xmlListvalue As Xml.XmlElement = xmlValues.OwnerDocument.CreateElement("listvalue")
                xmlListValues.AppendChild(xmlListvalue)
                xmlListvalue.SetAttribute("id", listvalue.Id.ToString)
                xmlListvalue.InnerText = listvalue.Description
            Next

        End If
    End Sub


    Public Sub SaveXMLToDB()
        ' Any changed field under this element triggers the save; each changed model field is
        ' saved, and every changed marker is then cleared whatever the save results were.
        If _xmlElement.SelectNodes(".//fields/field[@changed='1']").Count > 0 Then
            If _value.isChanged Then _value.SaveValue()
            If _freeValue.isChanged Then _freeValue.SaveValue()

            For Each xmlfield As Xml.XmlElement In _xmlElement.SelectNodes("fields/field[@changed='1']")
                xmlfield.SetAttribute("changed", "0")
            Next

        End If
    End Sub

    Public Property InspectionDetailId As Integer
        Get
            Return _inspectionDetailId
        End Get
        Set(value As Integer)
            _inspectionDetailId = value
        End Set
    End Property

    Public Property Editor As String
        Get
            Return _editor
        End Get
        Set(value As String)
            _editor = value
        End Set
    End Property

    Public Property FreeValue As String
        Get
            Return _freeValue.Value
        End Get
        Set(value As String)
            _freeValue.Value = value
        End Set
    End Property

    Public Property ValueType As Integer
        Get
            Return _valueType
        End Get
        Set(value As Integer)
            _valueType = value
        End Set
    End Property

    Public Property Value As Integer
        Get
            Return _value.Value
        End Get
        Set(value As Integer)
            _value.Value = value
        End Set
    End Property

    Protected Overrides Function saveFieldToDB(ByVal dbField As String, ByVal value As Object) As Boolean
        Dim Msg As String = ""
        Dim result As Boolean = True
        ' In offline mode nothing is written and result stays True.
        If Not Me.BaseParent.IsOfflineMode Then
            Dim sWhere As String
            Dim dr As DataRow
            Dim ValueID As Integer = CInt(id)
            ' With no id yet, a row matching this detail and type is reused: for
            ' _inspectionDetailId 12 and _valueType 3 the query reads WHERE FLU001 = 12 AND FLU002
            ' = 3, and a hit with KEYID 40 sends the save down the update path.
            If id = 0 Then
                sWhere = "SELECT KEYID FROM TBU011 WHERE FLU001 = {0} AND FLU002 = {1}"
                If getDataDBFromCache(dr, String.Format(sWhere, _inspectionDetailId, _valueType), "TBU011") Then ValueID = dr.Item("KEYID")
            End If

            Dim record As SWRecord = Main.SW.GetRecord("TBU011")
            ' With no matching row, a new TBU011 row is added carrying the detail id and type; if
            ' Add fails, the method returns False without saving.
            If ValueID = 0 Then
                If record.Add Then
                    record.PutField("FLU001", _inspectionDetailId)
                    record.PutField("FLU002", _valueType)
                    ' A value is either free text or an integer. Writing one column sets the
                    ' other to DBNull; only clearing the free text of a stored row keeps its integer.
                    If dbField = "FLU004" Then
                        record.PutField("FLU003", DBNull.Value)
                        record.PutField("FLU004", value)
                    Else
                        record.PutField("FLU004", DBNull.Value)
                        record.PutField("FLU003", value)
                    End If

                    If Not record.Save(Msg) Then
                        _lastError = Msg
                        MsgBox(Msg, MsgBoxStyle.Critical, "Fout bij opslaan")
                        result = False
                    Else
                        ' The new key becomes this value's id, so later saves load the row
                        ' directly instead of querying.
                        _id = record.GetField("KEYID")
                    End If
                Else
                    result = False
                End If
            Else
                If record.Load(ValueID) Then
                    If dbField = "FLU004" Then
                        If Not IsDBNull(value) Then record.PutField("FLU003", DBNull.Value)
                        record.PutField("FLU004", value)
                    Else
                        record.PutField("FLU004", DBNull.Value)
                        record.PutField("FLU003", value)
                    End If
                    If Not record.Save(Msg) Then
                        _lastError = Msg
                        MsgBox(Msg, MsgBoxStyle.Critical, "Fout bij opslaan")
                        result = False
                    ElseIf id = 0 Then
                        _id = ValueID
                    End If
                Else
                    ' A row that cannot be loaded by ValueID fails the save.
                    result = False

                End If
            End If
        End If
        Return result
    End Function
    Protected Overrides Sub saveXML()
        Inspection.saveXML()
    End Sub


End Class
