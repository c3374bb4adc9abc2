Imports System.Runtime.CompilerServices
Imports System.Xml

Namespace Functions

    Public Module Misc

        ''' <summary>
        ''' Returns the first direct child element with the given tag name, or Nothing.
        ''' </summary>
        <Extension()>
        Public Function GetFirstChildElementByTagName(ByVal e As XmlElement, ByVal tagName As String) As XmlElement
            For Each n As XmlNode In e.ChildNodes
                If TypeOf n Is XmlElement AndAlso n.Name = tagName Then Return n
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns the default value for Nothing and DBNull, otherwise the value itself.
        ''' </summary>
        Public Function GetValue(ByVal value As Object, ByVal defaultValue As Object) As Object
            If value Is Nothing OrElse IsDBNull(value) Then Return defaultValue
            Return value
        End Function

    End Module

End Namespace
