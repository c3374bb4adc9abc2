Imports System.Xml

Namespace Helpers
Public Class Translations

    Public Shared Function GetTranslatedAttribute(ByRef element As XmlElement, ByVal attribute As String, ByVal language As String) As String
        attribute = attribute.ToUpper
        Dim result As String = element.GetAttribute(attribute)
        Dim translation As XmlElement = CType(element.SelectSingleNode(String.Format("TRANSLATIONS/TRANSLATION[@ATTRIBUTE='{0}' and @LANGUAGE='{1}']", attribute, language)), XmlElement)
        If Not translation Is Nothing Then
            If Len(translation.Value) > 0 Then
                result = translation.Value
            ElseIf translation.FirstChild.Value.Length > 0 Then
                result = translation.FirstChild.Value
            End If
        End If
        Return result
    End Function

End Class

Public Class DateFunctions
End Class

End Namespace
