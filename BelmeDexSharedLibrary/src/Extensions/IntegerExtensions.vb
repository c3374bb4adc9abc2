Namespace Extensions
''' <summary>
''' This class contains a number of extension methods to simplify a range of common tasks.  
''' </summary>
''' <remarks></remarks>
Public Module IntegerExtensions

    ''' <summary>
    ''' Get the Char from the specified Integer
    ''' </summary>
    ''' <param name="i">Integer to process</param>
    ''' <returns>Char</returns>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToChar(ByVal i As Integer) As Char
        ' Chr maps 0 to 255 through the current ANSI code page, so 128 to 255 may differ from
        ' ChrW. In the ChrW range, negatives wrap: -1 gives U+FFFF. Other values return character
        ' 0.
        If i >= 0 And i <= 255 Then
            Return Chr(i)
        ElseIf i >= -32768 And i <= 65535 Then
            Return ChrW(i)
        End If
    End Function

    ''' <summary>
    ''' Check if bit i, i.e. mask, samples true
    ''' </summary>
    ''' <param name="i">Integer to compare</param>
    ''' <param name="mask">Integer to check</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function BitWiseAnd(ByVal i As Integer, ByVal mask As Integer) As Boolean
        ' True only when every bit of mask is set in i: 6 with mask 2 is True, 6 with mask 3 is
        ' False. A mask of 0 is always True.
        Return ((i And mask) = mask)
    End Function

End Module
End Namespace
