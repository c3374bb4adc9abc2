' Models parts of an inspection that can be filled from the database or from an XML document and
' written back to XML in the same layout. InspectionObject holds read-only data about the
' inspected object, loaded by one joined query or from an "object/fields/field" block.
' InspectionComponentValue and InspectionBRLComponent wrap their editable data in baseModel field
' objects. Their SaveXMLToDB writes only fields flagged changed='1' to the database and then
' resets those flags to '0'. Each class's saveXML hands the save to the owning Inspection.
Option Explicit On

Imports System.Xml
Imports GaldeRia.SAM.Library.Models.BaseModel
Imports System.Windows.Forms

Namespace Models.Inspection

#Region " InspectionObject "
    ''' <summary>
    ''' Read-only data about the inspected object; its fields are set only by the two constructors,
    ''' and soort and soortdesc are kept for the XML round trip but have no public property.
    ''' </summary>
    Public Class InspectionObject
        Inherits InspectionBaseElement

#Region " Properties "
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

#End Region

#Region " Creation / Initialisation "
        ''' <summary>
        ''' Loads one TAB033 row by Id. The nested RIGHT JOINs keep the TAB033 row even when the
        ''' TAB008, TAB023, TAB009 or TAB002 lookup it points to has no match, and ISNULL turns
        ''' those missing lookups into empty strings.
        ''' </summary>
        Public Sub New(ByRef parent As Object, ByVal Id As Object)
            MyBase.New(parent, Id)

            Dim dtrDetail As DataRow = Nothing
            Dim strSQL As String

            'Fill it with the data
            strSQL = "SELECT * FROM TAB033 WHERE TAB033.KEYID = " & Id


            'new
            strSQL = "SELECT TAB033.*, ISNULL(TAB033.FLU004,'') as gpsy, ISNULL(TAB033.FLU003,'') as gpsx, ISNULL(TAB033.FLU006,'') as Postcode, ISNULL(TAB002.FLD_ID,'') AS Soort, ISNULL(TAB002.FLD001,'') AS SoortDesc, ISNULL(TAB023.FLD_OM,'') AS Plaats, ISNULL(TAB009.FLD_OM,'') AS Wijk, ISNULL(TAB008.FLD_OM,'') AS Straat FROM TAB002 RIGHT JOIN (TAB009 RIGHT JOIN (TAB023 RIGHT JOIN (TAB008 RIGHT JOIN TAB033 ON TAB008.KEYID = TAB033.FLD003) ON TAB023.KEYID = TAB033.FLD001) ON TAB009.KEYID = TAB033.FLD002) ON TAB033.FLD006 = TAB002.KEYID WHERE TAB033.KEYID = {0}"

            ' The Id is placed into {0} with String.Format; when GetDataDB returns False nothing
            ' below runs and every field stays Nothing.
            If _server.GetDataDB(dtrDetail, String.Format(strSQL, Id), "TAB033") Then
                _key = CType(dtrDetail.Item("FLD_ID"), String)
                ' Plaats, Wijk, Straat, Postcode, gpsx, gpsy, Soort and SoortDesc are the ISNULL
                ' aliases from the query, so they read as empty strings rather than DBNull when
                ' the source is empty; FLD_ID and FLD_OM come straight from TAB033.*.
                _plaats = CType(dtrDetail.Item("Plaats"), String)
                _description = CType(dtrDetail.Item("FLD_OM"), String)
                _wijk = CType(dtrDetail.Item("wijk"), String)
                _straat = CType(dtrDetail.Item("Straat"), String)
                _postcode = CType(dtrDetail.Item("Postcode"), String)
                _gpsx = CType(dtrDetail.Item("gpsx"), String)
                _gpsy = CType(dtrDetail.Item("gpsy"), String)
                _SoortDesc = CType(dtrDetail.Item("SoortDesc"), String)
                ' Soort and SoortDesc come from the TAB002 row matched through TAB033.FLD006.
                _Soort = CType(dtrDetail.Item("Soort"), String)

            End If
        End Sub

        'voor InspectionDetail(?)
        Public Sub New(ByRef parent As Object, ByRef xml As XmlElement)
            ' Id starts at 0 and is taken from the object's "id" attribute or an "id" field in the XML if one is present.
            MyBase.New(parent, 0)

            loadValueFromXML(xml)

        End Sub

#Region " MetaData Values "
#Region " Key "
        Public ReadOnly Property Key() As String
            Get
                Return _key
            End Get
        End Property
#End Region
#Region " Description "
        Public ReadOnly Property Description() As String
            Get
                Return _description
            End Get
        End Property
#End Region
#Region " Postcode "
        Public ReadOnly Property Postcode() As String
            Get
                Return _postcode
            End Get
        End Property

#End Region
#Region " plaats "
        Public ReadOnly Property plaats() As String
            Get
                Return _plaats
            End Get
        End Property

#End Region
#Region " Wijk "
        Public ReadOnly Property Wijk() As String
            Get
                Return _wijk
            End Get
        End Property

#End Region
#Region " Straat "
        Public ReadOnly Property Straat() As String
            Get
                Return _straat
            End Get
        End Property

#End Region
#Region " GPSX "
        Public ReadOnly Property GPSX() As String
            Get
                Return _gpsx
            End Get
        End Property
#End Region
#Region " GPSY "
        Public ReadOnly Property GPSY() As String
            Get
                Return _gpsy
            End Get
        End Property
#End Region
#End Region

#End Region

        ''' <summary>
        ''' Takes the id from the "id" attribute of the "object" child, then walks
        ''' object/fields/field by each field's name attribute. A field named "id" is read after the
        ''' attribute, so it wins. Names are matched exactly and in lower case, unknown names are
        ''' ignored, and absent fields leave their member Nothing. For example, &lt;object
        ''' id="12"&gt;&lt;fields&gt;&lt;field
        ''' name="key"&gt;A1&lt;/field&gt;&lt;/fields&gt;&lt;/object&gt; gives _id "12" and _key
        ''' "A1".
        ''' </summary>
        Private Sub loadValueFromXML(ByRef xmlEle As XmlElement)
            _xmlElement = xmlEle

            Dim xmlObject As XmlElement = CType(xmlEle.SelectSingleNode("object"), XmlElement)
            If xmlObject IsNot Nothing AndAlso xmlObject.HasAttribute("id") Then Me._id = xmlObject.GetAttribute("id")
            For Each xmlItem As XmlElement In xmlEle.SelectNodes("object/fields/field")
                Dim name As String = xmlItem.GetAttribute("name")
                Select Case name
                    Case "id" : Me._id = xmlItem.InnerText
                    Case "key" : Me._key = xmlItem.InnerText
                    Case "description" : Me._description = xmlItem.InnerText
                    Case "postcode" : Me._postcode = xmlItem.InnerText
                    Case "gpsx" : Me._gpsx = xmlItem.InnerText
                    Case "gpsy" : Me._gpsy = xmlItem.InnerText
                    Case "plaats" : Me._plaats = xmlItem.InnerText
                    Case "wijk" : Me._wijk = xmlItem.InnerText
                    Case "straat" : Me._straat = xmlItem.InnerText
                    Case "soort" : Me._Soort = xmlItem.InnerText
                    Case "soortdesc" : Me._SoortDesc = xmlItem.InnerText
                End Select
            Next

        End Sub

        ''' <summary>
        ''' Appends an "object" element with an id attribute and a "fields" child holding the same
        ''' names loadValueFromXML reads. To reload it, pass the element that received "object"
        ''' (xmlInspection), because the loader looks for "object" below the element it is given.
        ''' The field order here does not matter to the loader, which matches by name.
        ''' </summary>
        Public Sub Save2XML(ByRef xmlInspection As XmlElement)
            Dim xmlItem As XmlElement

            xmlItem = xmlInspection.OwnerDocument.CreateElement("object")
            xmlInspection.AppendChild(xmlItem)
            xmlItem.SetAttribute("id", CStr(Me._id))

            Dim xmlFields As XmlElement

            xmlFields = xmlItem.OwnerDocument.CreateElement("fields")
            xmlItem.AppendChild(xmlFields)

            baseModel.AddXMLReadOnlyField(xmlFields, "key", Me._key)
            baseModel.AddXMLReadOnlyField(xmlFields, "description", Me._description)
            baseModel.AddXMLReadOnlyField(xmlFields, "soort", Me._Soort)
            baseModel.AddXMLReadOnlyField(xmlFields, "soortdesc", Me._SoortDesc)
            baseModel.AddXMLReadOnlyField(xmlFields, "postcode", Me._postcode)
            baseModel.AddXMLReadOnlyField(xmlFields, "plaats", Me._plaats)
            baseModel.AddXMLReadOnlyField(xmlFields, "wijk", Me._wijk)
            baseModel.AddXMLReadOnlyField(xmlFields, "straat", Me._straat)
            baseModel.AddXMLReadOnlyField(xmlFields, "gpsx", Me._gpsx)
            baseModel.AddXMLReadOnlyField(xmlFields, "gpsy", Me._gpsy)

        End Sub

#Region " Database Functions "
        ''' <summary>
        ''' This element has no storage of its own; saving goes through the owning Inspection.
        ''' </summary>
        Protected Friend Overloads Overrides Sub saveXML()
            Inspection.saveXML()
        End Sub

#End Region

    End Class

#End Region

#Region " InspectionComponentValue "

    ''' <summary>
    ''' One stored value for an inspection detail. In the TBU011 table it is identified by the pair
    ''' of detail id and value type, and holds either the integer value in FLU003 or the free text
    ''' in FLU004.
    ''' </summary>
    Public Class InspectionComponentValue
        Inherits InspectionBaseElement
        Private _inspectionDetailId As Integer 'FLU001
        Private _editor As String
        Private _valueType As Integer 'FLU002
        '********

        '= 01: ValueTypeId    >0 > FLU002
        '= 02: MinValue		 int > FLU003

        '= 10: ValueOfValueListId     >n > FLU02
        '= 11: MinValue<xxx> > FLU04/waarde wordt opgslagen in de desbetreffende veldnaam

        Private _value As baseModelIntegerField
        Private _freeValue As baseModelField

        ''' <summary>
        ''' Allowed list values read from listvalues/listvalue; Save2XML writes them back only when
        ''' the list is not empty.
        ''' </summary>
        Public ValueItems As List(Of baseModelValueItem)

#Region " Creation / Initialisation "
        ''' <summary>
        ''' Each wrapper gets its XML name and its TBU011 column, and saveFieldToDB below tells the
        ''' two apart by the column name FLU004.
        ''' </summary>
        Public Sub New(ByRef parent As Object, ByVal Id As Integer, ByVal value As Integer, ByVal freevalue As String)
            MyBase.New(parent, Id)
            Me._value = New baseModelIntegerField(Me, "value", "FLU003", value)
            Me._freeValue = New baseModelField(Me, "freevalue", "FLU004", freevalue)
            ValueItems = New List(Of baseModelValueItem)
        End Sub

        'voor inspectionDetail
        Public Sub New(ByRef parent As Object, ByRef xml As XmlElement)
            ' The XML constructor always replaces ValueItems with a new list, even when no
            ' listvalue elements are present.
            MyBase.New(parent, 0)
            loadValueFromXML(xml)
        End Sub

#End Region

#Region " XML load/save methods "
        ''' <summary>
        ''' Reads fields/field directly under the "value" element. The CInt calls throw if valuetype
        ''' or inspectiondetailid is not numeric. The element must contain both a "value" and a
        ''' "freevalue" field, because Save2XML, SaveXMLToDB and the Value and FreeValue properties
        ''' use _value and _freeValue without a null check.
        ''' </summary>
        Private Sub loadValueFromXML(ByRef xmlEle As XmlElement)
            _xmlElement = xmlEle

            For Each xmlItem As XmlElement In xmlEle.SelectNodes("fields/field")
                Dim name As String = xmlItem.GetAttribute("name")
                Select Case name
                    Case "id" : Me._id = xmlItem.InnerText
                    Case "valuetype" : Me._valueType = CInt(xmlItem.InnerText)
                    Case "inspectiondetailid" : Me._inspectionDetailId = CInt(xmlItem.InnerText)
                    Case "editor" : Me._editor = xmlItem.InnerText
                    Case "value" : Me._value = New baseModelIntegerField(Me, "value", xmlItem)
                    Case "freevalue" : Me._freeValue = New baseModelField(Me, "freevalue", xmlItem)
                End Select
            Next
            '********
            ' nieuw in 3.1
            ' ophalen listvalue-controle
            ValueItems = New List(Of baseModelValueItem)
            ' Each listvalue gives its id attribute and its inner text as description; Save2XML
            ' writes them back in the same shape.
            For Each xmlItem As XmlElement In xmlEle.SelectNodes("listvalues/listvalue")
                ValueItems.Add(New baseModelValueItem(xmlItem.GetAttribute("id"), xmlItem.InnerText))
            Next
            '*********
            Me._xmlElement = xmlEle
        End Sub
        ''' <summary>
        ''' Appends a "value" element holding "fields" and, when there are list values,
        ''' "listvalues". This is the layout loadValueFromXML expects, so that "value" element is
        ''' what the XML constructor should receive.
        ''' </summary>
        Public Sub Save2XML(ByRef xmlValues As XmlElement)
            Dim xmlValue As XmlElement
            xmlValue = xmlValues.OwnerDocument.CreateElement("value")
            xmlValues.AppendChild(xmlValue)
            Dim xmlFields As XmlElement
            xmlFields = CType(xmlValue.AppendChild(xmlValue.OwnerDocument.CreateElement("fields")), XmlElement)
            baseModel.AddXMLReadOnlyField(xmlFields, "id", Me._id.ToString)
            baseModel.AddXMLReadOnlyField(xmlFields, "valuetype", CStr(Me._valueType))
            baseModel.AddXMLReadOnlyField(xmlFields, "inspectiondetailid", CStr(Me._inspectionDetailId))
            baseModel.AddXMLReadOnlyField(xmlFields, "editor", Me._editor)

            ' The two wrappers write their own field elements, unlike the plain read-only fields
            ' above.
            Me._value.Save2XML(xmlFields)
            Me._freeValue.Save2XML(xmlFields)

            ' Opslaan van ValueItems
            If ValueItems.Count > 0 Then
                Dim xmlValueItems As XmlElement
                Dim xmlValueItem As XmlElement
                xmlValueItems = xmlValues.OwnerDocument.CreateElement("listvalues")
                xmlValue.AppendChild(xmlValueItems)
                For Each item As baseModelValueItem In ValueItems
                    xmlValueItem = xmlValues.OwnerDocument.CreateElement("listvalue")
                    xmlValueItems.AppendChild(xmlValueItem)
                    xmlValueItem.SetAttribute("id", item.Id.ToString)
                    xmlValueItem.InnerText = item.Description
                Next
            End If

        End Sub

        ''' <summary>
        ''' Does nothing unless some field is flagged changed='1', then calls SaveValue only on the
        ''' wrappers that report a change. The test uses .// and so matches field elements at any
        ''' depth, while the reset loop below clears flags only on direct fields/field children.
        ''' </summary>
        Public Sub SaveXMLToDB()
            If Me._xmlElement.SelectNodes(".//fields/field[@changed='1']").Count > 0 Then
                If Me._value.isChanged Then
                    Me._value.SaveValue()
                End If
                If Me._freeValue.isChanged Then
                    Me._freeValue.SaveValue()
                End If

                For Each xmlItem As System.Xml.XmlElement In Me._xmlElement.SelectNodes("fields/field[@changed='1']")
                    xmlItem.SetAttribute("changed", "0")
                Next
            End If
        End Sub
#End Region

#Region " Properties "

        Public Property InspectionDetailId() As Integer
            Get
                Return Me._inspectionDetailId
            End Get
            Set(ByVal Value As Integer)
                Me._inspectionDetailId = Value
            End Set
        End Property
        Public Property Editor() As String
            Get
                Return Me._editor
            End Get
            Set(ByVal Value As String)
                Me._editor = Value
            End Set
        End Property
        Public Property FreeValue() As String
            Get
                Return CType(Me._freeValue.Value, String)
            End Get
            Set(ByVal Value As String)
                Me._freeValue.Value = Value
            End Set
        End Property
        Public Property ValueType() As Integer
            Get
                Return Me._valueType
            End Get
            Set(ByVal Value As Integer)
                Me._valueType = Value
            End Set
        End Property
        Public Property Value() As Integer
            Get
                Return CInt(Me._value.Value)
            End Get
            Set(ByVal Value As Integer)
                Me._value.Value = Value
            End Set
        End Property

#End Region

#Region " Database Functions "
        ''' <summary>
        ''' Writes one value to TBU011 and reports success. In offline mode nothing is written and
        ''' True is returned. Writing FLU004 sets FLU003 to DBNull and any other column sets FLU004
        ''' to DBNull, so after a save a row holds either the number or the free text. A failed Save
        ''' records _lastError, shows a critical message box and returns False, while a failed Add
        ''' or Load returns False silently.
        ''' </summary>
        Protected Overrides Function saveFieldToDB(ByVal dbField As String, ByVal value As Object) As Boolean
            Dim saved As Boolean
            Dim strError As String = ""
            saved = True
            If Not BaseParent.IsOfflineMode Then
                Dim objId As Integer = CInt(Id)
                ' With no Id yet, an existing row for the same detail and value type is reused
                ' instead of adding a second one. For example, detail 15, type 3 and an existing
                ' KEYID 40 give objId 40, so that row is loaded and updated. _id is not set from
                ' this lookup, so it repeats on every save while Id is 0.
                If Id = 0 Then
                    Dim strSQL As String
                    Dim dtrResult As DataRow = Nothing

                    strSQL = "SELECT KEYID FROM TBU011 WHERE FLU001 = {0} AND FLU002 = {1}"
                    If _server.GetDataDB(dtrResult, String.Format(strSQL, _inspectionDetailId, _valueType), "TBU011") Then
                        objId = CInt(dtrResult.Item("KEYID"))
                    End If
                End If
                ' The same record object serves both the Add branch and the Load branch.
                Dim rcdValue As BelmeDex.AldeNor.Library.SWRecord = _server.GetRecord("TBU011")

                'Add inspection if has no keyid
                If objId = 0 Then
                    'new record
                    If rcdValue.Add Then
                        rcdValue.PutField("FLU001", _inspectionDetailId)
                        rcdValue.PutField("FLU002", _valueType)
                        If dbField = "FLU004" Then
                            rcdValue.PutField("FLU003", DBNull.Value)
                            rcdValue.PutField("FLU004", value)
                        Else
                            rcdValue.PutField("FLU004", DBNull.Value)
                            rcdValue.PutField("FLU003", value)
                        End If
                        If Not rcdValue.Save(strError) Then
                            _lastError = strError
                            MsgBox(strError, MsgBoxStyle.Critical, "Fout bij opslaan")
                            saved = False
                        Else
                            ' Storing the new KEYID makes later saves take the Load branch instead
                            ' of adding again.
                            _id = rcdValue.GetField("KEYID")
                        End If
                    Else
                        saved = False
                    End If
                Else
                    If rcdValue.Load(objId) Then
                        If dbField = "FLU004" Then
                            rcdValue.PutField("FLU003", DBNull.Value)
                            rcdValue.PutField("FLU004", value)
                        Else
                            rcdValue.PutField("FLU004", DBNull.Value)
                            rcdValue.PutField("FLU003", value)
                        End If
                        If Not rcdValue.Save(strError) Then
                            _lastError = strError
                            MsgBox(strError, MsgBoxStyle.Critical, "Fout bij opslaan")
                            saved = False
                        End If
                    Else
                        saved = False
                    End If
                End If

            End If
            Return saved
        End Function

        ''' <summary>
        ''' Saving goes through the owning Inspection, as in the other classes.
        ''' </summary>
        Protected Friend Overloads Overrides Sub saveXML()
            Inspection.saveXML()
        End Sub

#End Region

    End Class

#End Region

#Region " InspectionBRLComponent "
    ''' <summary>
    ''' A component stored in TBU005 with a condition (FLU002) and remarks (FLU003). Both are
    ''' registered in the base Fields collection under "condition" and "remarks", and the
    ''' component's values are loaded, written and saved through the base class members
    ''' LoadValuesFromXML, SaveValues2XML and Values.
    ''' </summary>
    Public Class InspectionBRLComponent
        Inherits InspectionBaseComponent

#Region " Declarations "
#Region " Properties "
        Private _remarks As baseModelField
        Private _condition As baseModelIntegerField
#End Region

#End Region

#Region " Creation / Initialisation "
        ''' <summary>
        ''' The table name and the two field wrappers are set here, and each wrapper is registered
        ''' in Fields under the same key as its XML name.
        ''' </summary>
        Public Sub New(ByRef parent As Object, ByVal Id As Integer, ByVal Condition As Integer, ByVal Remarks As String)
            MyBase.New(parent, Id)
            table = "TBU005" ' tabel van BRL
            Me._condition = New baseModelIntegerField(Me, "condition", "FLU002", Condition)
            Me._remarks = New baseModelField(Me, "remarks", "FLU003", Remarks)
            Me.Fields.Add("condition", Me._condition)
            Me.Fields.Add("remarks", Me._remarks)
        End Sub

        'voor InspectionDetail  (and others)
        Public Sub New(ByRef parent As Object, ByRef xml As XmlElement)
            ' The table is set to TBU005 only when the owning inspection has a table; otherwise it
            ' keeps what the base constructor gave it.
            MyBase.New(parent, 0)
            'bij object relaties.
            If Me.Inspection.table IsNot Nothing Then
                table = "TBU005"
            End If
            loadComponentFromXML(xml)
        End Sub

#End Region
#Region " Database Functions "

        ''' <summary>
        ''' Condition and remarks are added to Fields only when their field element is present, so a
        ''' missing element leaves both the member and the Fields entry absent. componentid goes
        ''' through CInt and must be numeric. The component's values are then read from the same
        ''' element by LoadValuesFromXML.
        ''' </summary>
        Private Sub loadComponentFromXML(ByRef xmlEle As XmlElement)
            _xmlElement = xmlEle
            For Each xmlItem As XmlElement In xmlEle.SelectNodes("fields/field")
                Dim name As String = xmlItem.GetAttribute("name")
                Select Case name
                    Case "id" : Me._id = xmlItem.InnerText
                    Case "condition" : Me._condition = New baseModelIntegerField(Me, "condition", xmlItem)
                        Me.Fields.Add("condition", Me._condition)
                    Case "remarks" : Me._remarks = New baseModelField(Me, "remarks", xmlItem)
                        Me.Fields.Add("remarks", Me._remarks)
                    Case "componentid" : ComponentId = CInt(xmlItem.InnerText)
                    Case "labeltext" : LabelText = xmlItem.InnerText
                End Select
            Next
            Me.LoadValuesFromXML(xmlEle)
            Me._xmlElement = xmlEle
        End Sub

        ''' <summary>
        ''' Writes a "componentbrl" element holding its fields and then its values, the layout
        ''' loadComponentFromXML reads when given that element.
        ''' </summary>
        Public Sub Save2XML(ByRef xmlComponents As XmlElement)
            Dim xmlComponent As XmlElement
            xmlComponent = CType(xmlComponents.AppendChild(xmlComponents.OwnerDocument.CreateElement("componentbrl")), XmlElement)
            Dim xmlFields As XmlElement
            xmlFields = CType(xmlComponent.AppendChild(xmlComponent.OwnerDocument.CreateElement("fields")), XmlElement)
            baseModel.AddXMLReadOnlyField(xmlFields, "id", Me._id.ToString)
            baseModel.AddXMLReadOnlyField(xmlFields, "componentid", CStr(Me.ComponentId))
            baseModel.AddXMLReadOnlyField(xmlFields, "labeltext", Me.LabelText)
            Me._condition.Save2XML(xmlFields)
            Me._remarks.Save2XML(xmlFields)
            Me.SaveValues2XML(xmlComponent)
        End Sub

        ''' <summary>
        ''' Because the test uses .//, a changed field anywhere below this component's element
        ''' counts, not only the component's own fields. The values are saved only inside this
        ''' check, and each value then applies its own changed test.
        ''' </summary>
        Public Overrides Sub SaveXMLToDB()
            If Me._xmlElement.SelectNodes(".//fields/field[@changed='1']").Count > 0 Then
                If Me._condition.isChanged Then
                    Me._condition.SaveValue()
                End If
                If Me._remarks.isChanged Then
                    Me._remarks.SaveValue()
                End If

                For Each xmlItem As System.Xml.XmlElement In Me._xmlElement.SelectNodes("fields/field[@changed='1']")
                    xmlItem.SetAttribute("changed", "0")
                Next
                ' Each value resets its own flags, so a value saved here is not saved again on the
                ' next call unless it changes.
                For Each objValue As InspectionComponentValue In Me.Values
                    objValue.SaveXMLToDB()
                Next
            End If
        End Sub

#End Region
#Region " Properties "
        '***** baseModel *******
        Public Property Remarks() As String
            Get
                Return CStr(Me._remarks.Value)
            End Get
            Set(ByVal Value As String)
                Me._remarks.Value = Value
            End Set
        End Property
        ''' <summary>
        ''' The stored value goes through CInt, so a condition that is not numeric throws on read.
        ''' </summary>
        Public Property Condition() As Integer
            Get
                Return CInt(Me._condition.Value)
            End Get
            Set(ByVal Value As Integer)
                Me._condition.Value = Value
            End Set
        End Property

#End Region

#Region " Database Functions "
        ''' <summary>
        ''' Saving goes through the owning Inspection, as in the other classes.
        ''' </summary>
        Protected Friend Overloads Overrides Sub saveXML()
            Inspection.saveXML()
        End Sub
#End Region

    End Class
#End Region

End Namespace
