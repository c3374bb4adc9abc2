Imports System.Xml
Imports SmartWare.Library
Imports GaldeRia.SAM.Library.Models.Facilities

Namespace Models.Asset
    ''' <summary>
    ''' Value class for type 1 (Fabrikant). AssetComponentPumpTypeValue.ReloadValues reads its Value
    ''' to filter pump types.
    ''' </summary>
    Public Class AssetComponentFabrikantValue
        Inherits AssetComponentValue

#Region "properties"
    
#End Region
#Region "Methods"
   
#End Region

#Region "constructors"
        ''' <summary>
        ''' Builds the value from separate fields and passes every argument unchanged to the
        ''' AssetComponentValue constructor, so any checks or storage happen there.
        ''' </summary>
        Public Sub New(ByRef parent As Object, ByVal Id As Integer, value As Integer, ByVal freevalue As String, ByVal numvalue As Double, ByVal memoValue As String)
            MyBase.New(parent, Id, value, freevalue, numvalue, memoValue)
        End Sub
        ''' <summary>
        ''' Builds the value from an XML element; reading the element is left entirely to the base
        ''' class.
        ''' </summary>
        Public Sub New(ByRef parent As Object, ByRef xml As XmlElement)
            MyBase.New(parent, xml)
        End Sub
#End Region

        ''' <summary>
        ''' Overrides the base hook with an empty body, so a change of value does nothing extra
        ''' here.
        ''' </summary>
        Protected Overrides Sub ValueChanged()

        End Sub
    End Class
End Namespace
