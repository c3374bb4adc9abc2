Option Strict On
Option Explicit On

Public MustInherit Class InspectionBaseComponent
    Inherits InspectionBaseElement

    Private _componentId As Integer
    ''' <summary>
    ''' Replaced with a new list by LoadValuesFromXML, so any list reference taken before a load no
    ''' longer reflects the component's values afterwards.
    ''' </summary>
    Public Values As List(Of InspectionComponentValue)

    Public Sub New(ByRef parent As Object, ByVal Id As Integer)
        MyBase.New(parent, Id)
        Me.Values = New List(Of InspectionComponentValue)
    End Sub

    Public MustOverride Sub SaveXMLToDB()

    Public Property ComponentId() As Integer
        Get
            Return Me._componentId
        End Get
        Set(ByVal value As Integer)
            Me._componentId = value
        End Set
    End Property

    ''' <summary>
    ''' Adds one "values" element under the component element, and each value writes itself into it
    ''' through its own Save2XML. LoadValuesFromXML reads this same layout back.
    ''' </summary>
    Public Sub SaveValues2XML(ByRef xmlComponent As Xml.XmlElement)
        Dim xmlValues As Xml.XmlElement

        ' create structure
        xmlValues = xmlComponent.OwnerDocument.CreateElement("values")
        xmlComponent.AppendChild(xmlValues)

        ' add components
        For Each Value As InspectionComponentValue In Me.Values
            Value.Save2XML(xmlValues)
        Next
    End Sub

    Public Sub LoadValuesFromXML(ByRef xmlComponent As Xml.XmlElement)
        Me.Values = New List(Of InspectionComponentValue)

        ' The component element must have a "values" child whose children are all elements. Each
        ' child becomes one InspectionComponentValue owned by this component.
        For Each xmlValue As Xml.XmlElement In xmlComponent.SelectSingleNode("values").ChildNodes
            Values.Add(New InspectionComponentValue(Me, xmlValue))
        Next
    End Sub

End Class
