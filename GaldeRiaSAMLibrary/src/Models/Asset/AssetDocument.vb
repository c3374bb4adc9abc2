' Document model for asset components, created empty for field FLU006 or from an XML element.
Namespace Models.Asset


    Public Class AssetDocument
        Inherits BaseModel.baseModelDocument

        Public Sub New(ByRef server As Server)
            MyBase.New("FLU006", server)
        End Sub

        Public Sub New(ByRef xmlDocument As Xml.XmlElement, ByRef server As Server)
            MyBase.New(xmlDocument, server)
        End Sub

    End Class



End Namespace
