' Base for a group of asset components, built either from an id (with an optional description) or
' from a saved XML group element. An XML-built group takes its components from the XML when it is
' constructed. Any other group gets them from the subclass's loadComponents on the first read of
' Components. Save2XML writes the group and its components back to XML, and SaveXMLToDB copies
' changed XML values onto the matching group of a database-loaded pump or model.
Namespace Models.Asset

    Public MustInherit Class AssetBaseGroup
        Inherits AssetBaseElement

#Region "Progected/private Data"
        Protected _components As List(Of AssetBaseComponent)
        ''' <summary>
        ''' True once _components holds the final list; while it is False, every read of Components
        ''' calls loadComponents again.
        ''' </summary>
        Protected _componentsLoaded As Boolean
        Protected _description As String
#End Region

#Region "Constructors"
        Public Sub New(ByRef parent As Object, ByVal id As String, ByVal description As String)
            MyBase.New(parent, id)
            Me._description = description
        End Sub

        Public Sub New(ByRef parent As Object, ByVal id As String)
            MyBase.New(parent, id)
            Me._description = ""
        End Sub

        Public Sub New(ByRef parent As Object, ByRef xmlGroup As Xml.XmlElement)
            ' Id starts as 0 and is replaced when the XML has an "id" field.
            MyBase.New(parent, 0)
            loadGroupFromXML(xmlGroup)
        End Sub
#End Region


#Region "Private methodes"
        Private Sub loadGroupFromXML(ByRef xmlGroup As Xml.XmlElement)
            Me._xmlElement = xmlGroup
            ' Only the "id" and "description" fields are read; any other field name is ignored.
            For Each xmlField As Xml.XmlElement In xmlGroup.SelectNodes("fields/field")
                Select Case xmlField.GetAttribute("name")
                    Case "id"
                        Me._id = xmlField.InnerText
                    Case "description"
                        Me._description = xmlField.InnerText
                End Select
            Next

            Me._components = New List(Of AssetBaseComponent)

            ' Expects a components child element. Each child becomes an AssetComponent, and
            ' marking the list loaded keeps loadComponents from running for an XML-built group.
            For Each xmlComp As Xml.XmlElement In xmlGroup.SelectSingleNode("components").ChildNodes
                Me._components.Add(New AssetComponent(Me, xmlComp))
            Next

            Me._componentsLoaded = True
        End Sub

        Protected MustOverride Sub loadComponents()


#End Region


#Region "Public methodes"
        ''' <summary>
        ''' Builds group &gt; fields (id, description) and group &gt; components, with each
        ''' component appending its own element; reading Components here may trigger loadComponents.
        ''' </summary>
        Public Sub Save2XML(ByRef xmlGroups As Xml.XmlElement)
            Dim xmlGroup As Xml.XmlElement = xmlGroups.OwnerDocument.CreateElement("group")
            xmlGroups.AppendChild(xmlGroup)
            Dim xmlFields As Xml.XmlElement = xmlGroup.OwnerDocument.CreateElement("fields")
            xmlGroup.AppendChild(xmlFields)
            AddXMLReadOnlyField(xmlFields, "id", Me._id.ToString)
            AddXMLReadOnlyField(xmlFields, "description", Me._description)

            Dim xmlComponents As Xml.XmlElement = xmlGroup.OwnerDocument.CreateElement("components")
            xmlGroup.AppendChild(xmlComponents)
            For Each component As AssetBaseComponent In Me.Components
                component.Save2XML(xmlComponents)
            Next
        End Sub

        Public Sub SaveXMLToDB(ByRef DBInspectionPump As AssetPump)
            ' Does nothing unless some field anywhere under this group's XML element has
            ' changed='1', so _xmlElement, which loadGroupFromXML sets, must be present. The
            ' target is the first group with an equal Id, and each component writes into it.
            If Me._xmlElement.SelectNodes(".//fields/field[@changed='1']").Count > 0 Then
                For Each grp As AssetGroup In DBInspectionPump.Groups.Values
                    If Me.Id = grp.Id Then
                        For Each component In Me.Components
                            component.SaveXMLToDB(grp)
                        Next
                        Exit For
                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Same as the pump overload, but looks the matching group up in an AssetModel.
        ''' </summary>
        Public Sub SaveXMLToDB(ByRef model As AssetModel)
            If Me._xmlElement.SelectNodes(".//fields/field[@changed='1']").Count > 0 Then
                For Each grp As AssetGroup In model.Groups.Values
                    If Me.Id = grp.Id Then
                        For Each component In Me.Components
                            component.SaveXMLToDB(grp)
                        Next
                        Exit For
                    End If
                Next
            End If
        End Sub

#End Region


#Region "Public properties"
        Public Property Description() As String
            Get
                ' A Nothing description reads as an empty string.
                Return CStr(IIf(Me._description Is Nothing, "", _description))
            End Get
            Set(ByVal value As String)
                Me._description = value
            End Set
        End Property

        Public ReadOnly Property Components() As List(Of AssetBaseComponent)
            Get
                If Not Me._componentsLoaded Then
                    loadComponents()
                End If
                Return Me._components
            End Get
        End Property
#End Region


        Protected Friend Overrides Sub saveXML()
            Me.Asset.saveXML()
        End Sub
    End Class



End Namespace
