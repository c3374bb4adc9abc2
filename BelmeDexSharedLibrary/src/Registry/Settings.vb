Namespace Registry
Public Class Settings
    Private registryBasePath As String ' Basic/Root-Key for all registry settings

    ' Constructor
    Sub New(ByVal basePath As String)
        registryBasePath = basePath
    End Sub

    ' Function to read registry entry from multiple hives
    '   First 	HKEY_LOCAL_MACHINE
    '   Second	HKEY_CURRENT_USER !!! Will overwrite HKEY_LOCAL_MACHINE !!!
    Function getSetting(ByVal parameter As String, Optional ByVal [default] As String = "") As String
        Return getSetting("", parameter, [default])
    End Function
    Function getSetting(ByVal registryPath As String, ByVal parameter As String, Optional ByVal [default] As String = "") As String
        Dim result As String = ""
        If registryPath.Length = 0 Then ' If registryPath is not set, we use the base path
            registryPath = registryBasePath
        ElseIf registryPath.StartsWith("\") Then ' If registryPath is relative, we append it to the base path
            ' A leading backslash marks a path relative to the base: "Software\App" and "\Sub"
            ' give "Software\App\Sub". Any other non-empty path is used as given.
            registryPath = registryBasePath & registryPath
        End If
        Try
            Try
                result = Functions.ReadLMString(registryPath, parameter, [default]) ' Try to read entry from HKEY_LOCAL_MACHINE
            Catch
                result = [default]
            End Try
            ' The machine value, or the default, is the fallback for this read, so a user value
            ' wins.
            result = Functions.ReadCUString(registryPath, parameter, result) ' Try to read entry from HKEY_CURRENT_USER
        Catch
        Finally
            ' An empty stored value also falls back to the default.
            If result.Length = 0 Then result = [default] ' Set failed entries to given default!
        End Try
        Return result
    End Function

End Class
End Namespace
