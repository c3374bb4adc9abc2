''' <summary>
''' Holds read-only descriptive data of the inspected object: key, description, Soort, SoortDesc,
''' postcode, plaats, wijk, straat and two GPS values. The Id constructor fills them from one query
''' on TAB033 joined to its lookup tables, and the XML constructor fills them from an object
''' element's fields. Save2XML writes an object element with the id as an attribute and each value
''' as a read-only field. LoadValueFromXML reads that element back when it is given the same parent
''' element. Writing the XML itself is delegated to the owning Inspection.
''' </summary>
Public Class InspectionObject
    Inherits InspectionBaseElement

    Private _key As String

    Private _description As String
    Private _postcode As String
    Private _plaats As String

    Private _gpsx As String
    Private _gpsy As String
    Private _wijk As String
    Private _straat As String
    Private _Soort As String
    Private _SoortDesc As String

    Public Sub New(ByRef parent As Object, ByVal Id As Object)
        MyBase.New(parent, Id)

        Dim dr As DataRow
        Dim sSql As String = "SELECT * FROM TAB033 WHERE TAB033.KEYID = " & Id

        ' Each lookup table is right-joined onto TAB033, so the object row is returned even when a
        ' referenced row is missing; ISNULL turns those gaps, and empty GPS or postcode columns,
        ' into empty strings.
        sSql = "SELECT TAB033.*, ISNULL(TAB033.FLU004,'') as gpsy, ISNULL(TAB033.FLU003,'') as gpsx, ISNULL(TAB033.FLU006,'') as Postcode, ISNULL(TAB002.FLD_ID,'') AS Soort, ISNULL(TAB002.FLD001,'') AS SoortDesc, ISNULL(TAB023.FLD_OM,'') AS Plaats, ISNULL(TAB009.FLD_OM,'') AS Wijk, ISNULL(TAB008.FLD_OM,'') AS Straat FROM TAB002 RIGHT JOIN (TAB009 RIGHT JOIN (TAB023 RIGHT JOIN (TAB008 RIGHT JOIN TAB033 ON TAB008.KEYID = TAB033.FLD003) ON TAB023.KEYID = TAB033.FLD001) ON TAB009.KEYID = TAB033.FLD002) ON TAB033.FLD006 = TAB002.KEYID WHERE TAB033.KEYID = {0}"

        ' When no row is found, every field stays Nothing.
        If Main.SW.GetDataDB(dr, String.Format(sSql, Id), "TAB033") Then
            _key = dr.Item("FLD_ID")
            _plaats = dr.Item("Plaats")
            _description = dr.Item("FLD_OM")
            _wijk = dr.Item("wijk")
            _straat = dr.Item("Straat")
            _postcode = dr.Item("Postcode")
            _gpsx = dr.Item("gpsx")
            _gpsy = dr.Item("gpsy")
            _SoortDesc = dr.Item("SoortDesc")
            _Soort = dr.Item("Soort")
        End If
    End Sub
    
    ''' <summary>
    ''' The base gets id 0 here. The real id, if present, comes from the object's "id" attribute or the "id" field in the XML.
    ''' </summary>
    Public Sub New(ByRef parent As Object, ByRef xml As Xml.XmlElement)
        MyBase.New(parent, 0)

        LoadValueFromXML(xml)
    End Sub

    Public ReadOnly Property Key As String
        Get
            Return _key
        End Get
    End Property

    Public ReadOnly Property Description As String
        Get
            Return _description
        End Get
    End Property

    Public ReadOnly Property Postcode As String
        Get
            Return _postcode
        End Get
    End Property

    Public ReadOnly Property plaats As String
        Get
            Return _plaats
        End Get
    End Property

    Public ReadOnly Property Wijk As String
        Get
            Return _wijk
        End Get
    End Property

    Public ReadOnly Property Straat As String
        Get
            Return _straat
        End Get
    End Property

    Public ReadOnly Property GPSX As String
        Get
            Return _gpsx
        End Get
    End Property

    Public ReadOnly Property GPSY As String
        Get
            Return _gpsy
        End Get
    End Property

    Private Sub LoadValueFromXML(ByRef xmlEle As Xml.XmlElement)

        _xmlElement = xmlEle
        ' The element passed in is the parent of object, not object itself; the id attribute is
        ' read first, and a later id field overrides it.
        Dim xmlObj As Xml.XmlElement = TryCast(xmlEle.SelectSingleNode("object"), Xml.XmlElement)
        If xmlObj IsNot Nothing AndAlso xmlObj.HasAttribute("id") Then
            _id = xmlObj.GetAttribute("id")
        End If
        ' Fields are matched by name, so their order is free and unknown names are ignored; fields
        ' absent from the XML keep their Nothing default.
        For Each xmlField As Xml.XmlElement In xmlEle.SelectNodes("object/fields/field")
            Select Case xmlField.GetAttribute("name")
                Case "id"
                    _id = xmlField.InnerText
                Case "key"
                    _key = xmlField.InnerText
                Case "description"
                    _description = xmlField.InnerText
                Case "postcode"
                    _postcode = xmlField.InnerText
                Case "gpsx"
                    _gpsx = xmlField.InnerText
                Case "gpsy"
                    _gpsy = xmlField.InnerText

                Case "plaats"
                    _plaats = xmlField.InnerText
                Case "wijk"
                    _wijk = xmlField.InnerText
                Case "straat"
                    _straat = xmlField.InnerText

                Case "soort"
                    _Soort = xmlField.InnerText
                Case "soortdesc"
                    _SoortDesc = xmlField.InnerText


            End Select
        Next
    End Sub

    Public Sub Save2XML(ByRef xmlInspection As Xml.XmlElement)

        Dim xmlObject As Xml.XmlElement
        Dim xmlFields As Xml.XmlElement

        xmlObject = xmlInspection.OwnerDocument.CreateElement("object")
        xmlInspection.AppendChild(xmlObject)
        ' The id is written as an attribute, not as an id field, which is the attribute
        ' LoadValueFromXML checks first.
        xmlObject.SetAttribute("id", _id)
        xmlFields = xmlObject.OwnerDocument.CreateElement("fields")
        xmlObject.AppendChild(xmlFields)

        AddXMLReadOnlyField(xmlFields, "key", _key)
        AddXMLReadOnlyField(xmlFields, "description", _description)
        ' Soort and SoortDesc have no public property but are still carried through the XML round
        ' trip.
        AddXMLReadOnlyField(xmlFields, "soort", _Soort)
        AddXMLReadOnlyField(xmlFields, "soortdesc", _SoortDesc)
        AddXMLReadOnlyField(xmlFields, "postcode", _postcode)
        AddXMLReadOnlyField(xmlFields, "plaats", _plaats)
        AddXMLReadOnlyField(xmlFields, "wijk", _wijk)
        AddXMLReadOnlyField(xmlFields, "straat", _straat)
        AddXMLReadOnlyField(xmlFields, "gpsx", _gpsx)
        AddXMLReadOnlyField(xmlFields, "gpsy", _gpsy)

    End Sub

    Protected Overrides Sub saveXML()
        Inspection.saveXML()
    End Sub
End Class
