Imports System.Runtime.InteropServices

Namespace Registry

    ''' <summary>
    ''' Specifies the kinds of changes to watch for in a registry key.
    ''' </summary>
    <Flags()> _
    Public Enum RegChangeNotifyFilter
        ''' <summary>changes to the name, or security descriptor of any subkeys of the key</summary>
        Key = 1
        ''' <summary>changes to any attribute of any subkeys of the key</summary>
        Attribute = 2
        ''' <summary>changes to any value of any subkeys of the key</summary>
        Value = 4
        ''' <summary>changes to the security descriptor of any subkeys of the key</summary>
        Security = 8
    End Enum

End Namespace
