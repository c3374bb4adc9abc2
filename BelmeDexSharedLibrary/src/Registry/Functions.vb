' Static helpers that read and write string or integer values under the local-machine and
' current-user registry hives. Reads open the subkey read-only and fall back to the caller's
' default whenever the key or the value is absent. Writes create the key path as needed and return
' True once the value is stored. Registry or conversion exceptions are not caught here and reach
' the caller.
Imports Microsoft.Win32

Namespace Registry
Public Class Functions
    ''' <summary>
    ''' With an absent subKey or item the default passes through unchanged, so ReadLMString("X",
    ''' "Y") with no such key returns "".
    ''' </summary>
    Public Overloads Shared Function ReadLMString(ByVal subKey As String, ByVal item As String, Optional ByVal [default] As String = "") As String
        Dim ret As String = [default]
        ' A Using block on a Nothing key skips Dispose, so a missing subkey reaches the check
        ' below without error.
        Using key As RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(subKey)
            If key IsNot Nothing AndAlso key.GetValue(item) IsNot Nothing Then
                ret = CType(key.GetValue(item), String)
            End If
        End Using
        Return ret
    End Function
    Public Overloads Shared Function ReadLMInteger(ByVal subKey As String, ByVal item As String, Optional ByVal [default] As Integer = 0) As Integer
        Dim ret As Integer = [default]
        Using key As RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(subKey)
            If key IsNot Nothing AndAlso key.GetValue(item) IsNot Nothing Then
                ' CType unboxes a stored DWORD directly; a stored value that cannot become an
                ' Integer throws instead of yielding the default.
                ret = CType(key.GetValue(item), Integer)
            End If
        End Using
        Return ret
    End Function
    Public Overloads Shared Function ReadCUString(ByVal subKey As String, ByVal item As String, Optional ByVal [default] As String = "") As String
        Dim ret As String = [default]
        Using key As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(subKey)
            If key IsNot Nothing AndAlso key.GetValue(item) IsNot Nothing Then
                ret = CType(key.GetValue(item), String)
            End If
        End Using
        Return ret
    End Function
    Public Overloads Shared Function ReadCUInteger(ByVal subKey As String, ByVal item As String, Optional ByVal [default] As Integer = 0) As Integer
        Dim ret As Integer = [default]
        Using key As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(subKey)
            If key IsNot Nothing AndAlso key.GetValue(item) IsNot Nothing Then
                ret = CType(key.GetValue(item), Integer)
            End If
        End Using
        Return ret
    End Function
    Public Overloads Shared Function WriteLM(ByVal subKey As String, ByVal item As String, ByVal value As String) As Boolean
        ' CreateSubKey opens an existing key for writing or creates every missing level of the
        ' path.
        Using key As RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(subKey, RegistryKeyPermissionCheck.Default)
            key.SetValue(item, value)
        End Using
        Return True
    End Function
    Public Overloads Shared Function WriteLM(ByVal subKey As String, ByVal item As String, ByVal value As Integer) As Boolean
        Using key As RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(subKey, RegistryKeyPermissionCheck.Default)
            ' An Integer passed to SetValue is stored as a DWORD, the kind the integer readers
            ' unbox.
            key.SetValue(item, value)
        End Using
        Return True
    End Function
    Public Shared Overloads Function WriteCU(ByVal subKey As String, ByVal item As String, ByVal value As String) As Boolean
        Using key As RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(subKey, RegistryKeyPermissionCheck.Default)
            key.SetValue(item, value)
        End Using
        Return True
    End Function
    Public Shared Overloads Function WriteCU(ByVal subKey As String, ByVal item As String, ByVal value As Integer) As Boolean
        Using key As RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(subKey, RegistryKeyPermissionCheck.Default)
            key.SetValue(item, value)
        End Using
        Return True
    End Function
    Public Shared Function DeleteCU(ByVal subKey As String, ByVal item As String) As Boolean
        ' The True argument opens the key writable, which DeleteValue requires; DeleteValue throws
        ' when the item does not exist.
        Using key As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(subKey, True)
            key.DeleteValue(item)
        End Using
        Return True
    End Function
End Class
End Namespace
