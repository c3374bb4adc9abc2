Imports System.Runtime.CompilerServices

Namespace Extensions
    ''' <summary>
    ''' This class contains a number of extension methods to simplify a range of common tasks.  
    ''' </summary>
    ''' <remarks></remarks>
    Public Module CharExtensions

        ''' <summary>
        ''' Get the AsciiCode of the Char
        ''' </summary>
        ''' <param name="c">Char to process</param>
        ''' <returns>Integer</returns>
        ''' <remarks></remarks>
        <Extension()> _
        Public Function GetAscII(ByVal c As Char) As Integer
            ' AscW returns the UTF-16 code unit, 0 to 65535, so values are not limited to ASCII or
            ' ANSI codes.
            Return AscW(c)
        End Function

    End Module
End Namespace
