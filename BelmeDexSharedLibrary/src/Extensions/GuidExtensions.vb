Namespace Extensions
''' <summary>
''' This class contains a number of extension methods to simplify a range of common tasks.  
''' </summary>
''' <remarks></remarks>
<System.Runtime.CompilerServices.Extension()> _
Public Module GuidExtensions

    ''' <summary>
    ''' Get the String of the Guid enclosed in curly braces and single quotes (for SQL Queries)
    ''' </summary>
    ''' <param name="g"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToSQLString(ByVal g As System.Guid) As String
        ' Guid.ToString gives hyphenated digits without braces, so the braces and single quotes
        ' are added here.
        Return "'{" & g.ToString & "}'"
    End Function

End Module
End Namespace
