' A pump-type value whose choices can be narrowed to the manufacturer chosen in the same
' component.
Imports System.Xml
Imports SmartWare.Library
Imports GaldeRia.SAM.Library.Models.Facilities
Namespace Models.Asset
    Public Class AssetComponentPumpTypeValue
        Inherits AssetComponentValue

#Region "properties"

#End Region
#Region "Methods"
        ''' <summary>
        ''' Takes the first Fabrikant value among the parent's values and replaces filter with " AND
        ''' FLU003 = " and its Value; for example, Value 12 gives " AND FLU003 = 12". Without one,
        ''' the caller's filter is used unchanged. DirectCast throws if the parent is not an
        ''' AssetComponent, including an AssetPumpComponent.
        ''' </summary>
        Public Sub ReloadValues(ByVal filter As String)
            ' get fabrikantid from parent
            For Each value As AssetComponentValue In DirectCast(Parent, AssetComponent).Values
                If TypeOf value Is AssetComponentFabrikantValue Then
                    filter = " AND FLU003 = " & CStr(value.Value)
                    Exit For
                End If
            Next
            LoadValues(filter)
        End Sub
#End Region

#Region "constructors"
        Public Sub New(ByRef parent As Object, ByVal Id As Integer, value As Integer, ByVal freevalue As String, ByVal numvalue As Double, ByVal memoValue As String)
            MyBase.New(parent, Id, value, freevalue, numvalue, memoValue)
        End Sub
        Public Sub New(ByRef parent As Object, ByRef xml As XmlElement)
            MyBase.New(parent, xml)
        End Sub

#End Region
    End Class
End Namespace
