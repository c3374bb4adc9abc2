Namespace Extensions
''' <summary>
''' This class contains a number of extension methods to simplify a range of common tasks.  
''' </summary>
''' <remarks></remarks>
<System.Runtime.CompilerServices.Extension()> _
Public Module DecimalExtensions

    ''' <summary>
    ''' Get the string of the decimal in which the decimal separator is replaced with a static value.
    ''' </summary>
    ''' <param name="d">Decimal to process</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToSQLString(ByVal d As Decimal) As String
        ' ToString follows the current culture. Swapping a comma for a dot gives a SQL decimal
        ' point: 1,5 becomes 1.5.
        Return d.ToString.Replace(",", ".")
    End Function

End Module
End Namespace
