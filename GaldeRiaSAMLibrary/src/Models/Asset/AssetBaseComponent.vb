' Holds an asset component whose list of values is filled lazily: each subclass implements
' loadValues to query the database, and loadValue turns each row into a value object. The XML
' constructor instead rebuilds the id, component id, label, document and values from a saved
' "component" element. Save2XML writes that same layout back, so a component can go to XML and
' come back. SaveXMLToDB pushes values only when the stored XML element has fields flagged
' changed='1'. The _valuesLoaded flag stops the database load once values have come from XML.
Imports System.Xml
Imports GaldeRia.SAM.Library.Models.Facilities
Imports SmartWare.Library

Namespace Models.Asset
    Public MustInherit Class AssetBaseComponent
        Inherits AssetBaseElement

#Region "properties"
        Protected _componentId As Integer
        Protected MustOverride Sub loadValues()
        Protected _valuesLoaded As Boolean
        Protected _values As List(Of AssetComponentValue)
        ''' <summary>
        ''' The first read runs loadValues unless the values are already loaded; each loader must
        ''' set _valuesLoaded, or every read would query again and append duplicates.
        ''' </summary>
        Public ReadOnly Property Values As List(Of AssetComponentValue)
            Get
                If Not _valuesLoaded Then loadValues()
                Return _values
            End Get
        End Property
        Private _Document As AssetDocument
#End Region

#Region "Methods"
        ''' <summary>
        ''' Appends one "component" element with read-only fields id, componentid and labeltext,
        ''' then the optional document, then a "values" element, which is the layout
        ''' loadComponentFromXML expects. Reading Values here can trigger the database load.
        ''' </summary>
        Public Sub Save2XML(ByRef xmlComponents As XmlElement)
            Dim xmlComponent As XmlElement
            xmlComponent = xmlComponents.AppendChild(xmlComponents.OwnerDocument.CreateElement("component"))

            ' properties
            Dim xmlField As XmlElement = xmlComponent.AppendChild(xmlComponent.OwnerDocument.CreateElement("fields"))
            AddXMLReadOnlyField(xmlField, "id", _id.ToString)
            AddXMLReadOnlyField(xmlField, "componentid", CStr(ComponentId))
            AddXMLReadOnlyField(xmlField, "labeltext", LabelText)
            ' add the document
            If Not Document Is Nothing Then Document.Save2XML(xmlComponent)

            SaveValues2XML(xmlComponent)

        End Sub
        ''' <summary>
        ''' Finds the component in assetGroup with the same Id and hands it to each value's
        ''' SaveXMLToDB. If no field is flagged changed, or no component matches, nothing is saved.
        ''' </summary>
        Public Sub SaveXMLToDB(ByRef assetGroup As AssetBaseGroup)
            ' The ".//" search counts changed fields at any depth, including those inside values,
            ' while the reset below clears only this component's own direct fields.
            If _xmlElement.SelectNodes(".//fields/field[@changed='1']").Count > 0 Then
                For Each component As AssetBaseComponent In assetGroup.Components
                    If Id = component.Id Then
                        ' mark all fields as saved
                        For Each field As XmlElement In _xmlElement.SelectNodes("fields/field[@changed='1']")
                            field.SetAttribute("changed", "0")
                        Next


                        For Each value As AssetComponentValue In Values
                            value.SaveXMLToDB(component)
                        Next
                        Exit Sub
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Starts with an empty list so that loadValues can append to it on first access.
        ''' </summary>
        Public Sub New(ByRef parent As Object, ByVal Id As Integer)
            MyBase.New(parent, Id)
            _values = New List(Of AssetComponentValue)
        End Sub
        ''' <summary>
        ''' The base receives 0 as the id; the real id is read from the "id" field in
        ''' loadComponentFromXML.
        ''' </summary>
        Public Sub New(ByRef parent As Object, ByRef xml As XmlElement)
            MyBase.New(parent, 0)
            loadComponentFromXML(xml)
        End Sub
        ''' <summary>
        ''' Fields with other names are ignored. The id and componentid come from InnerText through
        ''' implicit conversion to Integer, so non-numeric text throws. Keeping xmlEle in
        ''' _xmlElement is what lets SaveXMLToDB find changed flags later.
        ''' </summary>
        Protected Sub loadComponentFromXML(ByRef xmlEle As XmlElement)
            ' first the properties
            ' the id of the component is stored in the attribute keyid
            For Each xmlField As XmlElement In xmlEle.SelectNodes("fields/field")
                Select Case xmlField.GetAttribute("name")
                    Case "id"
                        _id = xmlField.InnerText
                    Case "componentid"
                        ComponentId = xmlField.InnerText
                    Case "labeltext"
                        LabelText = xmlField.InnerText
                End Select
            Next
            ' load document
            LoadDocumentFromXML(xmlEle)
            ' then the values
            LoadValuesFromXML(xmlEle)
            _xmlElement = xmlEle
        End Sub
        Public Property Document As AssetDocument
            Get
                Return _Document
            End Get
            Set(value As AssetDocument)
                _Document = value
            End Set
        End Property
        Public Property ComponentId As Integer
            Get
                Return _componentId
            End Get
            Set(value As Integer)
                _componentId = value
            End Set
        End Property
        ''' <summary>
        ''' An empty list still produces an empty "values" element. LoadValuesFromXML relies on
        ''' this, because it reads SelectSingleNode("values") without a null check.
        ''' </summary>
        Public Sub SaveValues2XML(ByRef xmlComponent As XmlElement)
            Dim xmlValues As XmlElement
            xmlValues = xmlComponent.OwnerDocument.CreateElement("values")
            xmlComponent.AppendChild(xmlValues)
            For Each value As AssetComponentValue In Values
                value.Save2XML(xmlValues)
            Next
        End Sub
        ''' <summary>
        ''' TBU008_KEYID picks the class: 1 gives the Fabrikant value, 6 the pump-type value, and
        ''' any other key the plain value. The same codes as strings pick the classes in
        ''' LoadValuesFromXML. The columns are the aliases from the subclass queries, whose ISNULL
        ''' defaults give a field with no stored entry key 0, value 0 and empty strings.
        ''' </summary>
        Protected Function loadValue(ByRef drComponentValue As DataRow) As AssetComponentValue
            Dim Value As AssetComponentValue
            Select Case drComponentValue("TBU008_KEYID")
                Case 1 ' Fabrikant
                    Value = New AssetComponentFabrikantValue(Me, CInt(drComponentValue("TBU007_KEYID")), CInt(drComponentValue("Value")), CStr(drComponentValue("FreeValue")), CDbl(drComponentValue("NumValue")), CStr(drComponentValue("MemoValue")))
                Case 6 ' Pumptypen
                    Value = New AssetComponentPumpTypeValue(Me, CInt(drComponentValue("TBU007_KEYID")), CInt(drComponentValue("Value")), CStr(drComponentValue("FreeValue")), CDbl(drComponentValue("NumValue")), CStr(drComponentValue("MemoValue")))
                Case Else
                    Value = New AssetComponentValue(Me, CInt(drComponentValue("TBU007_KEYID")), CInt(drComponentValue("Value")), CStr(drComponentValue("FreeValue")), CDbl(drComponentValue("NumValue")), CStr(drComponentValue("MemoValue")))
            End Select

            ' Each value is tied to this component's Id and loads its own data before it is
            ' returned.
            Value.DetailId = Id
            Value.LabelText = CStr(drComponentValue("Label"))
            Value.Editor = CStr(drComponentValue("Editor"))
            Value.ValueType = CInt(drComponentValue("TBU008_KEYID"))
            Value.LoadValues()
            Return Value
        End Function
        ''' <summary>
        ''' Replaces the list outright and picks each class from the "valuetype" field. Setting the
        ''' flag means the Values getter never queries the database for a component built from XML.
        ''' </summary>
        Public Sub LoadValuesFromXML(ByRef xmlComponent As XmlElement)
            _values = New List(Of AssetComponentValue)
            For Each xmlValue As XmlElement In xmlComponent.SelectSingleNode("values").ChildNodes
                Select Case xmlValue.SelectSingleNode("fields/field[@name='valuetype']").InnerText
                    Case "6" ' pumptype
                        _values.Add(New AssetComponentPumpTypeValue(Me, xmlValue))
                    Case "1" ' fabrikant
                        _values.Add(New AssetComponentFabrikantValue(Me, xmlValue))
                    Case Else
                        _values.Add(New AssetComponentValue(Me, xmlValue))
                End Select
            Next
            _valuesLoaded = True
        End Sub
        ''' <summary>
        ''' The document is optional. Without a "document" child, Document keeps its current value.
        ''' </summary>
        Public Sub LoadDocumentFromXML(ByRef xmlComponent As XmlElement)
            If Not xmlComponent.SelectSingleNode("document") Is Nothing Then
                Document = New AssetDocument(xmlComponent.SelectSingleNode("document"), _server)
            End If
        End Sub
        ''' <summary>
        ''' Saving a component saves the XML of the whole owning asset.
        ''' </summary>
        Protected Friend Overrides Sub saveXML()
            Me.Asset().saveXML()
        End Sub
#End Region


    End Class
End Namespace
