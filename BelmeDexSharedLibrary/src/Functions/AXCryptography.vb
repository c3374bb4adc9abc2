Imports System.Security.Cryptography
Imports System.Text

Namespace Functions

    ''' <summary>
    ''' Encrypts the passwords kept in the registry for the current Windows user.
    ''' </summary>
    Public Class AXCryptography

        Public Shared Function Encrypt(ByVal plain As String) As String
            If String.IsNullOrEmpty(plain) Then Return ""
            Return Convert.ToBase64String(ProtectedData.Protect(Encoding.UTF8.GetBytes(plain), Nothing, DataProtectionScope.CurrentUser))
        End Function

        Public Shared Function Decrypt(ByVal cipher As String) As String
            If String.IsNullOrEmpty(cipher) Then Return ""
            Try
                Return Encoding.UTF8.GetString(ProtectedData.Unprotect(Convert.FromBase64String(cipher), Nothing, DataProtectionScope.CurrentUser))
            Catch ex As Exception
                Return ""
            End Try
        End Function

    End Class

End Namespace
