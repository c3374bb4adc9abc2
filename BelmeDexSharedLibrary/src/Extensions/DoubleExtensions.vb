Namespace Extensions
''' <summary>
''' This class contains a number of extension methods to simplify a range of common tasks.  
''' </summary>
''' <remarks></remarks>
<System.Runtime.CompilerServices.Extension()> _
Public Module DoubleExtensions

    ''' <summary>
    ''' Get the string of the double in which the decimal separator is replaced with a static value.
    ''' </summary>
    ''' <param name="d">Double to process</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToSQLString(ByVal d As Double) As String
        ' Same swap as the Decimal version. Default Double formatting can produce exponent form
        ' such as 1E-05, which passes through unchanged.
        Return d.ToString.Replace(",", ".")
    End Function

End Module
End Namespace
