Option Explicit On

Imports System.Globalization
Imports System.Runtime.CompilerServices
Imports System.Text

Namespace Extensions
''' <summary>
''' This class contains a number of extension methods to simplify a range of common tasks.  
''' </summary>
''' <remarks></remarks>
<Extension()> _
Public Module StringExtensions

    ''' <summary>
    ''' Executes more than one Replace at once.
    ''' </summary>
    ''' <param name="s">The string to send</param>
    ''' <param name="f">The array of "search for"</param>
    ''' <param name="r">The array of "replace"</param>
    ''' <returns>The processed string</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function Replace(ByVal s As String, ByVal f() As String, ByVal r() As String) As String
        ' Replacements run in array order, so each pass sees the result of the earlier ones:
        ' "a"→"b" then "b"→"c" turns "a" into "c". r must have at least as many entries as f.
        For i As Integer = 0 To f.Length - 1
            s = s.Replace(f(i), r(i))
        Next
        Return s
    End Function

    ''' <summary>
    ''' Replaces every occurrence of f in s by r, as VB's Replace does.
    ''' </summary>
    <Extension()> _
    Public Function Replace(ByVal s As String, ByVal f As String, ByVal r As String) As String
        Return Strings.Replace(s, f, r)
    End Function

    ''' <summary>
    ''' Get the AsciiCode of the string's first character
    ''' </summary>
    ''' <param name="s">String to send</param>
    ''' <returns>Integer</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function GetAscII(ByVal s As String) As Integer
        ' An empty string skips the Return, so the function gives the Integer default of 0. AscW
        ' reads only the first character.
        If s.Length > 0 Then
            Return AscW(s)
        End If
    End Function

    ''' <summary>
    ''' Check if the string is a numeric long (no scientific notation and no comma)
    ''' </summary>
    ''' <param name="s">String to send</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function IsLong(ByVal s As String) As Boolean
        ' TryParse uses the current culture and integer number style, so decimals and thousands
        ' separators return False. Nothing or empty also returns False.
        Dim i As Long
        Return Long.TryParse(s, i)
    End Function

    ''' <summary>
    ''' Check if the string is a numeric integer (no scientific notation and no comma)
    ''' </summary>
    ''' <param name="s">String to send</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function IsInteger(ByVal s As String) As Boolean
        ' Same rules as IsLong, but the range is Integer's, so "3000000000" returns False here and
        ' True in IsLong.
        Dim i As Integer
        Return Integer.TryParse(s, i)
    End Function

    ''' <summary>
    ''' Check if the string is numeric (no scientific notation)
    ''' </summary>
    ''' <param name="s">String to send</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function IsNumeric(ByVal s As String) As Boolean
        ' Decimals and signs in the current culture, as ToDouble reads them; no exponent.
        Dim d As Decimal
        Return Decimal.TryParse(s, NumberStyles.Number, CultureInfo.CurrentCulture, d)
    End Function

    ''' <summary>
    ''' Parse the string to the relative type
    ''' </summary>
    ''' <param name="s">String to send</param>
    ''' <returns>Integer</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function ToInteger(ByVal s As String) As Integer
        ' Parse throws on Nothing, non-numeric or out-of-range text rather than returning a
        ' default. Check with IsInteger first where that matters.
        Return Integer.Parse(s)
    End Function

    ''' <summary>
    ''' Parse the string to the relative type
    ''' </summary>
    ''' <param name="s">String to send</param>
    ''' <returns>Double</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function ToDouble(ByVal s As String) As Double
        ' Parsed with the current culture. Where the comma is the decimal separator, "1,5" is 1.5,
        ' while "1.5" reads the dot as a group separator and gives 15.
        Return Double.Parse(s)
    End Function

    ''' <summary>
    ''' Parse the string to the relative type
    ''' </summary>
    ''' <param name="s">String to send</param>
    ''' <returns>Long</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function ToLong(ByVal s As String) As Long
        ' Throws on Nothing, non-numeric or out-of-range text, like ToInteger.
        Return Long.Parse(s)
    End Function

    ''' <summary>
    ''' Set ' before and after the string parameter (for SQL Queries)
    ''' <para>hello -->> 'hello'</para>
    ''' </summary>
    ''' <param name="s">The string to send</param>
    ''' <returns>The processed string</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function Quotes(ByVal s As String) As String
        ' Doubling each single quote keeps the literal closed: O'Brien becomes 'O''Brien'. This
        ' must run before the outer quotes are added, or those would be doubled too.
        s = s.Replace("'", "''")
        Return "'" & s & "'"
    End Function

    ''' <summary>
    ''' Add a backslash if the string parameter doesn't have it
    ''' <para>this_directory -->> this_directory\</para>
    ''' </summary>
    ''' <param name="s">The string to send</param>
    ''' <returns>The processed string</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function EndWithSlash(ByVal s As String) As String
        ' Only a backslash is checked, so an empty string becomes a lone backslash.
        If s.EndsWith("\") Then
            Return s
        Else
            Return (s & "\")
        End If
    End Function

    ''' <summary>
    ''' Returns the first characters of s, or with a negative count drops that many from the end.
    ''' </summary>
    <Extension()> _
    Public Function Left(ByVal s As String, ByVal characters As Integer) As String
        ' A negative count keeps all but the last |count| characters: Left("abcdef", -2) is
        ' "abcd". If the negative count is larger than the length, Substring throws.
        If characters < 0 Then
            Return s.Substring(0, s.Length + characters)
        ElseIf (s.Length >= characters) Then
            Return s.Substring(0, characters)
        Else
            Return s
        End If
    End Function

    ''' <summary>
    ''' Returns the last characters of s, or all of s when the count is longer than the string.
    ''' </summary>
    <Extension()> _
    Public Function Right(ByVal s As String, ByVal characters As Integer) As String
        ' Right("abc", 5) is "abc". With a negative count the test still passes and Substring
        ' throws.
        If (s.Length >= characters) Then
            Return s.Substring(s.Length - characters)
        Else
            Return s
        End If
    End Function

    ''' <summary>
    ''' Test whether the string is lowercase. 
    ''' <para>Like StrComp except that i'was' can't be tested, i.e. doesn't return 0 OR -1</para>
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function IsLower(ByVal Value As String) As Boolean
        ' This is the plain negation of IsUpper, so text with no letters ("123") is upper and not
        ' lower. "aBC" is lower because one a-z character is enough.
        Return Not IsUpper(Value)
    End Function

    ''' <summary>
    ''' Test whether the string is uppercase. 
    ''' <para>Like StrComp except that 'was' can't be tested, i.e. doesn't return -1 OR 0</para>
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function IsUpper(ByVal Value As String) As Boolean
        ' Mid is 1-based. Only characters in the a-to-z range mark the text as not upper. Digits,
        ' punctuation and an empty string leave the result True.
        Dim i As Integer
        Dim hasLower As Boolean
        For i = 1 To Len(Value)
            Select Case Mid(Value, i, 1)
                Case "a" To "z"
                    hasLower = True
            End Select
        Next i
        Return Not (hasLower)
    End Function

    ''' <summary>
    ''' Delete all spaces or space char (like 160) before and after the string
    ''' </summary>
    ''' <param name="sValue">The string to trim</param>
    ''' <returns>Processed string</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function TrimComplete(ByVal sValue As String) As String
        ' Only characters whose Asc code is 32 or below are removed, from both ends. Nothing comes
        ' back as Nothing because Len of Nothing is 0.
        Dim i, il As Long
        Dim sResult, sChar As String
        sResult = sValue
        il = Len(sValue)
        If il > 0 Then
            For i = 1 To il
                sChar = Mid$(sResult, i, 1)
                ' Asc maps through the current ANSI code page. Any character it returns above 32
                ' for stops the scan and is kept.
                Select Case Asc(sChar)
                    Case Is > 32
                        Exit For
                End Select
            Next
            ' i is now the first kept position. It is il + 1 when every character was trimmed, and
            ' then Mid$ returns an empty string.
            sResult = Mid$(sResult, i)
            il = Len(sResult)
            ' An all-blank input is empty by now and skips the backward scan. The Left$ below then
            ' cuts an empty string.
            If il > 0 Then
                For i = il To 1 Step -1
                    sChar = Mid$(sResult, i, 1)
                    Select Case Asc(sChar)
                        Case Is > 32
                            Exit For
                    End Select
                Next
            End If
            ' i is the position of the last kept character, so this cuts off the trailing run.
            sResult = Left$(sResult, i)
        End If
        Return sResult
    End Function

    ''' <summary>
    ''' Convert all char of the string parameter to all similar diacritical wide chars
    ''' for testing and localization issues (left and right brackets will delineate the parameter).
    ''' </summary>
    ''' <param name="s">The string to send</param>
    ''' <returns>Processed string</returns>
    ''' <remarks>MS's Pseudo Language does the same, but converts similar chars of all languages and not diacritical only</remarks>
    <Extension()> _
    Public Function ConvertToFakeInternationalized(ByVal s As String) As String
        ' Surrounds the result with brackets and appends " !!!" padding. Its length comes from
        ' appendLength below.
        Dim sLength As Integer = s.Length
        Dim wholeLength As Integer
        Dim appendLength As Integer = 0
        ' Short strings get five times their length, longer ones 1.3 times: 5 characters give 25,
        ' 20 characters give CInt(6.0) + 20 = 26.
        If sLength < 10 Then
            appendLength = sLength * 4 + sLength
        Else
            appendLength = CInt(sLength * 0.3) + sLength
        End If

        ' appendLength is both the builder's starting capacity and the target used to size the
        ' padding.
        Dim sb As New StringBuilder(appendLength)
        sb.Append("[")
        Dim insideBraceSet As Boolean = False
        Dim insideMarkupSet As Boolean = False
        Dim ch As Char
        Dim i As Integer

        ' Text inside {...} and <...> is copied unchanged, so format placeholders and markup keep
        ' working. Nesting is not counted: the first closing brace ends the protected run.
        For Each ch In s
            Select Case ch
                Case "{"c
                    insideBraceSet = True
                Case "}"c
                    insideBraceSet = False
                Case "<"c
                    insideMarkupSet = True
                Case ">"c
                    insideMarkupSet = False
            End Select
            ' The opening brace or angle bracket sets its flag before this test, so it is copied
            ' as is. A closing one clears the flag first and reaches Case Else, so it is copied
            ' unchanged too.
            If insideBraceSet OrElse insideMarkupSet Then
                sb.Append(ch)
            Else
                ' Letters with no accented form chosen (C, F, M, P, Q, V, X, m, p, q, v, y) map to
                ' themselves. Everything outside A-Z and a-z passes through.
                Select Case ch
                    Case "A"c
                        sb.Append("Å"c)
                    Case "B"c
                        sb.Append("ß"c)
                    Case "C"c
                        sb.Append("C"c)
                    Case "D"c
                        sb.Append("Đ"c)
                    Case "E"c
                        sb.Append("Ē"c)
                    Case "F"c
                        sb.Append("F"c)
                    Case "G"c
                        sb.Append("Ğ"c)
                    Case "H"c
                        sb.Append("Ħ"c)
                    Case "I"c
                        sb.Append("Ĩ"c)
                    Case "J"c
                        sb.Append("Ĵ"c)
                    Case "K"c
                        sb.Append("Ķ"c)
                    Case "L"c
                        sb.Append("Ŀ"c)
                    Case "M"c
                        sb.Append("M"c)
                    Case "N"c
                        sb.Append("Ń"c)
                    Case "O"c
                        sb.Append("Ø"c)
                    Case "P"c
                        sb.Append("P"c)
                    Case "Q"c
                        sb.Append("Q"c)
                    Case "R"c
                        sb.Append("Ŗ"c)
                    Case "S"c
                        sb.Append("Ŝ"c)
                    Case "T"c
                        sb.Append("Ŧ"c)
                    Case "U"c
                        sb.Append("Ů"c)
                    Case "V"c
                        sb.Append("V"c)
                    Case "W"c
                        sb.Append("Ŵ"c)
                    Case "X"c
                        sb.Append("X"c)
                    Case "Y"c
                        sb.Append("Ÿ"c)
                    Case "Z"c
                        sb.Append("Ż"c)
                    Case "a"c
                        sb.Append("ä"c)
                    Case "b"c
                        sb.Append("þ"c)
                    Case "c"c
                        sb.Append("č"c)
                    Case "d"c
                        sb.Append("đ"c)
                    Case "e"c
                        sb.Append("ę"c)
                    Case "f"c
                        sb.Append("ƒ"c)
                    Case "g"c
                        sb.Append("ģ"c)
                    Case "h"c
                        sb.Append("ĥ"c)
                    Case "i"c
                        sb.Append("į"c)
                    Case "j"c
                        sb.Append("ĵ"c)
                    Case "k"c
                        sb.Append("ĸ"c)
                    Case "l"c
                        sb.Append("ľ"c)
                    Case "m"c
                        sb.Append("m"c)
                    Case "n"c
                        sb.Append("ŉ"c)
                    Case "o"c
                        sb.Append("ő"c)
                    Case "p"c
                        sb.Append("p"c)
                    Case "q"c
                        sb.Append("q"c)
                    Case "r"c
                        sb.Append("ř"c)
                    Case "s"c
                        sb.Append("ş"c)
                    Case "t"c
                        sb.Append("ŧ"c)
                    Case "u"c
                        sb.Append("ū"c)
                    Case "v"c
                        sb.Append("v"c)
                    Case "w"c
                        sb.Append("ŵ"c)
                    Case "x"c
                        sb.Append("χ"c)
                    Case "y"c
                        sb.Append("y"c)
                    Case "z"c
                        sb.Append("ž"c)
                    Case Else
                        sb.Append(ch)
                End Select
            End If
        Next ch

        ' Number of " !!!" blocks is (appendLength - sLength - 2) / 4, rounded by CInt to even,
        ' with a minimum of 2. For 5 characters, 18 / 4 = 4.5 gives 4. For 20 characters, 4 / 4 =
        ' 1 is raised to 2. An empty string gives "[ !!! !!!]".
        wholeLength = CInt(((appendLength - sLength) - 2) / " !!!".Length)
        If wholeLength < 2 Then
            wholeLength = 2
        End If
        For i = 0 To (wholeLength) - 1
            sb.Append(" !!!")
        Next i

        sb.Append("]")
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Return the token at the specified position
    ''' </summary>
    ''' <param name="tokens">Semicolon separated list of tokens</param>
    ''' <param name="position">The position of the token</param>
    ''' <param name="separator">The chararter used to separate the tokens.</param>
    ''' <returns>The token at the specifed position</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function GetToken(ByVal tokens As String, ByVal position As Integer, ByVal separator As Char) As String
        ' Positions are 1-based. Beyond the count the result is "". 0 or a negative position
        ' indexes outside the array. An empty list splits into one empty token, so position 1
        ' gives "".
        Dim tks() As String = tokens.Split(separator)
        If position <= tks.Length Then
            Return tks(position - 1)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Return the token at the specified position
    ''' </summary>
    ''' <param name="tokens">Semicolon separated list of tokens</param>
    ''' <param name="position">The position of the token</param>
    ''' <returns>The token at the specifed position</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function GetToken(ByVal tokens As String, ByVal position As Integer) As String
        Return GetToken(tokens, position, ";")
    End Function

    ''' <summary>
    ''' Return the first token in a list of separated tokens
    ''' </summary>
    ''' <param name="tokens">List of (semicolon by default) separated tokens  (Ex. Italy;Hungary;Japan)</param>
    ''' <param name="separator">The chararter used to separate the tokens.</param>
    ''' <returns>The first token without separator</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function GetFirstToken(ByVal tokens As String, ByVal separator As Char) As String
        ' Goes through GetFirstTokens with a count of 1, so this returns the text before the first
        ' separator, or the whole string if there is none.
        Return GetFirstTokens(tokens, 1, separator)
    End Function

    ''' <summary>
    ''' Return the first token in a list of semicolon separated tokens
    ''' </summary>
    ''' <param name="tokens">List of semicolon separated tokens (Ex. Italy;Hungary;Japan)</param>
    ''' <returns>The first token without separator</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function GetFirstToken(ByVal tokens As String) As String
        Return GetFirstToken(tokens, ";")
    End Function

    ''' <summary>
    ''' Return the specified number of elements at the begining of a list of semicolon separated tokens
    ''' </summary>
    ''' <param name="tokens">List of semicolon separated tokens (Ex. Italy;Hungary;Japan)</param>
    ''' <param name="number">Number of token to return</param>
    ''' <returns>A list of semicolon separated tokens containing the first tokens from the original list</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function GetFirstTokens(ByVal tokens As String, ByVal number As Integer) As String
        Return firstTokens(tokens, number, ";")
    End Function

    ''' <summary>
    ''' Return the specified number of elements at the begining of a list of separated tokens
    ''' </summary>
    ''' <param name="tokens">List of separated tokens (Ex. Italy;Hungary;Japan)</param>
    ''' <param name="number">Number of token to return</param>
    ''' <param name="separator">The chararter used to separate the tokens.</param>
    ''' <returns>A list of separated tokens containing the first tokens from the original list</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function GetFirstTokens(ByVal tokens As String, ByVal number As Integer, ByVal separator As Char) _
        As String
        Return firstTokens(tokens, number, separator)
    End Function

    ''' <summary>
    ''' Return all tokens but the last of a path (Ex. C:\Data\inspections.xml gives C:\Data)
    ''' </summary>
    <Extension()> _
    Public Function GetFirstTokens(ByVal tokens As String) As String
        Return firstTokens(tokens, -1, "\"c)
    End Function

    ''' <summary>
    ''' Return the specified number of elements at the begining of a list of separated tokens
    ''' </summary>
    ''' <param name="tokens">List of separated tokens (Ex. Italy;Hungary;Japan)</param>
    ''' <param name="number">Number of token to return</param>
    ''' <param name="separator">The chararter used to separate the tokens.</param>
    ''' <returns>A list of separated tokens containing the first tokens from the original list</returns>
    ''' <remarks></remarks>
    Private Function firstTokens(ByVal tokens As String, ByVal number As Integer, ByVal separator As Char) As String
        ' A negative number counts back from the end: -1 on "a;b;c" keeps "a;b". Zero, or a
        ' negative reaching past the start, returns an empty string.
        If (number < 0) Then
            number = CountTokens(tokens, separator) + number
        End If
        If (number <= 0) Then
            Return ""
        End If

        Dim tks() As String = tokens.Split(separator)
        Dim i As Integer
        Dim sb As New StringBuilder()
        ' number must not exceed the token count; a larger value runs tks(i) past the array.
        For i = 0 To number - 1
            sb.Append(tks(i))
            sb.Append(separator)
        Next
        ' Drops the trailing separator from the last pass. number is at least 1 here, so the
        ' builder is never empty.
        Return sb.ToString().Substring(0, sb.ToString().Length - 1)
    End Function

    ''' <summary>
    ''' Return the last token in a list of separated tokens
    ''' </summary>
    ''' <param name="tokens">List of separated tokens (Ex. Italy;Hungary;Japan)</param>
    ''' <param name="separator">The chararter used to separate the tokens.</param>
    ''' <returns>The last token without separator</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function GetLastToken(ByVal tokens As String, ByVal separator As Char) As String
        Return lastTokens(tokens, 1, separator)
    End Function

    ''' <summary>
    ''' Return the last token in a list of semicolon separated tokens
    ''' </summary>
    ''' <param name="tokens">List of semicolon separated tokens (Ex. Italy;Hungary;Japan)</param>
    ''' <returns>The last token without separator</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function GetLastToken(ByVal tokens As String) As String
        Return GetLastToken(tokens, ";")
    End Function

    ''' <summary>
    ''' Return the specified number of elements at the end of a list of semicolon separated tokens
    ''' </summary>
    ''' <param name="tokens">List of semicolon separated tokens (Ex. Italy;Hungary;Japan)</param>
    ''' <param name="number">Number of token to return</param>
    ''' <returns>A list of semicolon separated tokens containing the last tokens from the original list</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function GetLastTokens(ByVal tokens As String, ByVal number As Integer) As String
        Return GetLastTokens(tokens, number, ";")
    End Function

    ''' <summary>
    ''' Return the specified number of elements at the end of a list of separated tokens
    ''' </summary>
    ''' <param name="tokens">List of separated tokens (Ex. Italy;Hungary;Japan)</param>
    ''' <param name="number">Number of token to return</param>
    ''' <param name="separator">The chararter used to separate the tokens.</param>
    ''' <returns>A list of separated tokens containing the last tokens from the original list</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function GetLastTokens(ByVal tokens As String, ByVal number As Integer, ByVal separator As Char) As String
        Return lastTokens(tokens, number, separator)
    End Function

    ''' <summary>
    ''' Return all tokens but the first of a space separated text (Ex. 12 Vuilwaterpomp gives Vuilwaterpomp)
    ''' </summary>
    <Extension()> _
    Public Function GetLastTokens(ByVal tokens As String) As String
        Return lastTokens(tokens, -1, " "c)
    End Function

    ''' <summary>
    ''' Return the specified number of elements at the end of a list of separated tokens
    ''' </summary>
    ''' <param name="tokens">List of separated tokens (Ex. Italy;Hungary;Japan)</param>
    ''' <param name="number">Number of token to return</param>
    ''' <param name="separator">The chararter used to separate the tokens.</param>
    ''' <returns>A list of separated tokens containing the last tokens from the original list</returns>
    ''' <remarks></remarks>
    Private Function lastTokens(ByVal tokens As String, ByVal number As Integer, ByVal separator As Char) As String
        ' A negative number means all but that many from the front: -1 on "a;b;c" gives "b;c".
        If (number < 0) Then
            number = CountTokens(tokens, separator) + number
        End If
        If (number <= 0) Then
            Return ""
        End If

        Dim tks() As String = tokens.Split(separator)
        Dim i As Integer
        Dim sb As New StringBuilder()
        ' Walks backwards from the last token and inserts each one at the front, so the original
        ' order is kept. number 2 on "a;b;c" visits c then b and builds "b;c;" before the trim.
        For i = tks.Length To tks.Length - (number - 1) Step -1
            sb.Insert(0, separator)
            sb.Insert(0, tks(i - 1))
        Next
        Return sb.ToString().Substring(0, sb.ToString().Length - 1)
    End Function

    ''' <summary>
    ''' Return the index of the first occurrence of a token in a list of semicolon separated tokens
    ''' </summary>
    ''' <param name="tokens">List of token to search into</param>
    ''' <param name="token">Token to search</param>
    ''' <param name="caseSensitive">True if token is Case Sensitive</param>
    ''' <returns>Returns the position of the first token that matches otherwise zero</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function FindToken(ByVal tokens As String, ByVal token As String, ByVal caseSensitive As Boolean) As Integer
        Return scan(tokens, token, ";", caseSensitive)
    End Function

    ''' <summary>
    ''' Return the index of the first occurrence of a token in a list of separated tokens
    ''' </summary>
    ''' <param name="tokens">List of tokens to search into</param>
    ''' <param name="token">Token to search</param>
    ''' <param name="separator">The chararter used to separate the tokens.</param>
    ''' <param name="caseSensitive">True if token is Case Sensitive</param>
    ''' <returns>Returns the position of the first token that matches otherwise zero</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function FindToken(ByVal tokens As String, ByVal token As String, ByVal separator As Char, _
                              ByVal caseSensitive As Boolean) As Integer
        Return scan(tokens, token, separator, caseSensitive)
    End Function

    ''' <summary>
    ''' Return the index of the first occurrence of a token in a list of separated tokens. 
    ''' Search is case insensitive form
    ''' </summary>
    ''' <param name="tokens">List of tokens to search into</param>
    ''' <param name="token">Token to search</param>
    ''' <param name="separator">The chararter used to separate the tokens.</param>
    ''' <returns>Returns the position of the first token that matches otherwise zero</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function FindToken(ByVal tokens As String, ByVal token As String, ByVal separator As Char) As Integer
        Return scan(tokens, token, separator, False)
    End Function

    ''' <summary>
    ''' Return the index of the first occurrence of a token in a list of semicolon separated tokens. 
    ''' Search is case insensitive form
    ''' </summary>
    ''' <param name="tokens">List of tokens to search into</param>
    ''' <param name="token">Token to search</param>
    ''' <returns>Returns the position of the first token that matches otherwise zero</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function FindToken(ByVal tokens As String, ByVal token As String) As Integer
        Return scan(tokens, token, ";", False)
    End Function

    ''' <summary>
    ''' Determine whether or not a token is contained in a list of semicolon separated tokens
    ''' </summary>
    ''' <param name="tokens">List of semicolon separated tokens</param>
    ''' <param name="token">The token to search for</param>
    ''' <param name="caseSensitive">True if search must be case sensitive</param>
    ''' <returns>True or False</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function ContainsToken(ByVal tokens As String, ByVal token As String, ByVal caseSensitive As Boolean) _
        As Boolean
        Return scan(tokens, token, ";", caseSensitive) > 0
    End Function

    ''' <summary>
    ''' Determine whether or not a token is contained in a list of separated tokens
    ''' </summary>
    ''' <param name="tokens">List of separated tokens</param>
    ''' <param name="token">The token to search for</param>
    ''' <param name="separator">The chararter used to separate the tokens.</param>
    ''' <param name="caseSensitive">True if search must be case sensitive</param>
    ''' <returns>True or False</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function ContainsToken(ByVal tokens As String, ByVal token As String, ByVal separator As Char, _
                                  ByVal caseSensitive As Boolean) As Boolean
        Return scan(tokens, token, separator, caseSensitive) > 0
    End Function

    ''' <summary>
    ''' Determine whether or not a token is contained in a list of separated tokens
    ''' Search is case insensitive
    ''' </summary>
    ''' <param name="tokens">List of separated tokens</param>
    ''' <param name="token">The token to search for</param>
    ''' <param name="separator">The chararter used to separate the tokens.</param>
    ''' <returns>True or False</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function ContainsToken(ByVal tokens As String, ByVal token As String, ByVal separator As Char) As Boolean
        Return scan(tokens, token, separator, False) > 0
    End Function

    ''' <summary>
    ''' Determine whether or not a token is contained in a list of semicolon separated tokens
    ''' Search is case insensitive
    ''' </summary>
    ''' <param name="tokens">List of semicolon separated tokens</param>
    ''' <param name="token">The token to search for</param>
    ''' <returns>True or False</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function ContainsToken(ByVal tokens As String, ByVal token As String) As Boolean
        Return scan(tokens, token, ";", False) > 0
    End Function

    ''' <summary>
    ''' Search a token in a list of separated tokens
    ''' </summary>
    ''' <param name="tokens">List of separated tokens</param>
    ''' <param name="tokenToFind">The token to search for</param>
    ''' <param name="separator">The chararter used to separate the tokens.</param>
    ''' <param name="caseSensitive">True if search must be case sensitive</param>
    ''' <returns>Returns the position of the first token that matches otherwise zero</returns>
    ''' <remarks></remarks>
    Private Function scan(ByVal tokens As String, ByVal tokenToFind As String, ByVal separator As Char, _
                          ByVal caseSensitive As Boolean) As Integer
        Dim pos As Integer
        Dim count As Integer

        ' Positions are 1-based and 0 means not found, so callers test > 0. Tokens are compared
        ' whole and untrimmed, so " b" does not match "b". FindToken("Italy;Japan", "japan") is 2.
        Dim toks() As String = tokens.Split(separator)
        For Each token As String In toks
            pos += 1
            If Not caseSensitive Then
                ' OrdinalIgnoreCase compares characters without culture rules, so results do not
                ' change with the current culture.
                If token.Equals(tokenToFind, StringComparison.OrdinalIgnoreCase) Then
                    count = pos
                    Exit For
                End If
            Else
                If token.Equals(tokenToFind, StringComparison.Ordinal) Then
                    count = pos
                    Exit For
                End If
            End If
        Next
        Return count
    End Function

    ''' <summary>
    ''' Count number of tokens in a string. Tokens must be separated by a separator.
    ''' </summary>
    ''' <param name="tokens">The input string</param>
    ''' <param name="separator">The chararter used to separate the tokens.</param>
    ''' <returns>The number of tokens</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function CountTokens(ByVal tokens As String, ByVal separator As Char) As Integer
        ' Empty pieces count: "" is 1 token and "a;;b;" is 4.
        Dim tks() As String = tokens.Split(separator)
        Return tks.Length
    End Function

    ''' <summary>
    ''' Count number of tokens in a string. Tokens must be separated by a semicolon.
    ''' </summary>
    ''' <param name="tokens">The input string</param>
    ''' <returns>The number of tokens</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function CountTokens(ByVal tokens As String) As Integer
        Return CountTokens(tokens, ";")
    End Function

    ''' <summary>
    ''' Insert a token in a list of semicolon separated tokens in the specified position
    ''' </summary>
    ''' <param name="tokens">The token list</param>
    ''' <param name="token">The token to insert</param>
    ''' <param name="position">The position where it will be inserted</param>
    ''' <returns>A new list of separated tokens with the new token added</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function InsertToken(ByVal tokens As String, ByVal token As String, ByVal position As Integer) As String
        Return InsertToken(tokens, token, position, ";")
    End Function

    ''' <summary>
    ''' Insert a token in a list of separated tokens in the specified position
    ''' </summary>
    ''' <param name="tokens">The token list</param>
    ''' <param name="token">The token to insert</param>
    ''' <param name="Position">The position where it will be inserted</param>
    ''' <param name="separator">The chararter used to separate the tokens.</param>
    ''' <returns>A new list of separated tokens with the new token added</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function InsertToken(ByVal tokens As String, ByVal token As String, ByVal Position As Integer, _
                                ByVal separator As Char) As String
        Dim toks As String()
        toks = tokens.Split(separator)
        ' Growing by one and shifting items from Position onward puts the new token at 1-based
        ' Position: inserting x at 2 in "a;b;c" gives "a;x;b;c".
        Array.Resize(toks, toks.Length + 1)

        Dim i As Integer
        ' Copying from the end moves each item before its old slot is overwritten. Position equal
        ' to count + 1 runs no pass and appends. Position 0 reaches toks(-1).
        For i = toks.Length - 1 To Position Step -1
            toks.SetValue(toks(i - 1), i)
        Next

        toks.SetValue(token, Position - 1)
        tokens = buildTokens(toks, separator)

        Return tokens
    End Function

    ''' <summary>
    ''' Replaces the token at the specified position in a list of semicolon separated tokens
    ''' </summary>
    ''' <param name="tokens">The token list</param>
    ''' <param name="token">The token to be set</param>
    ''' <param name="position">The position where the token will be replaced</param>
    ''' <returns>A new list with the selected token value replaced</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function SetToken(ByVal tokens As String, ByVal token As String, ByVal position As Integer) As String
        Return SetToken(tokens, token, position, ";")
    End Function

    ''' <summary>
    ''' Replaces the token at the specified position in a list of separated tokens
    ''' </summary>
    ''' <param name="tokens">The token list</param>
    ''' <param name="token">The token to be set</param>
    ''' <param name="Position">The position where the token will be replaced</param>
    ''' <param name="separator">The chararter used to separate the tokens.</param>
    ''' <returns>A new list with the selected token value replaced</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function SetToken(ByVal tokens As String, ByVal token As String, ByVal Position As Integer, _
                             ByVal separator As Char) As String
        Dim toks As String()
        toks = tokens.Split(separator)

        ' Position is 1-based and must be within the existing count. This only replaces and never
        ' adds a token.
        toks.SetValue(token, Position - 1)
        tokens = buildTokens(toks, separator)

        Return tokens
    End Function

    ''' <summary>
    ''' Add a new token to a list of semicolon separated tokens
    ''' </summary>
    ''' <param name="tokens">The token list</param>
    ''' <param name="token">The token to be inserted into the list</param>
    ''' <returns>The new list with the added token</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function AddToken(ByVal tokens As String, ByVal token As String) As String
        Return AddToken(tokens, token, ";")
    End Function

    ''' <summary>
    ''' Add a new token to a list of separated tokens
    ''' </summary>
    ''' <param name="tokens">The token list</param>
    ''' <param name="token">The token to be inserted into the list</param>
    ''' <param name="separator">The chararter used to separate the tokens.</param>
    ''' <returns>The new list with the added token</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function AddToken(ByVal tokens As String, ByVal token As String, ByVal separator As Char) As String
        ' An empty list takes the new token alone, with no leading separator. If both are empty,
        ' the result is the separator alone: AddToken("", "") is ";".
        If tokens.Length = 0 And token.Length > 0 Then
            Return token
        Else
            Return tokens & separator & token
        End If
    End Function

    ''' <summary>
    ''' Parses with an exact format, treating an empty string as "no date".
    ''' </summary>
    <Extension()> _
    Public Function ToDate(ByVal [date] As String, ByVal format As String) As Date
        ' An empty string returns the Date default, equal to Date.MinValue, instead of throwing.
        If [date].Length = 0 Then
            Return New Date()
        Else
            ' A Nothing provider means the current culture's names and separators apply.
            ' AssumeLocal marks a value without zone information as local time.
            Return Date.ParseExact([date], format, Nothing, DateTimeStyles.AssumeLocal)
        End If
    End Function

    ''' <summary>
    ''' ********  PRIVATE METHOD UTILS ********
    ''' </summary>
    ''' <remarks></remarks>

    Private Function buildTokens(ByRef _tokens() As String, ByVal separator As Char) As String
        ' Split always yields at least one element, so at least one separator is appended and the
        ' trim below never runs on an empty builder.
        Dim sb As New StringBuilder()
        For Each token As String In _tokens
            sb.Append(token)
            sb.Append(separator)
        Next
        Return sb.ToString().Substring(0, sb.ToString().Length - 1)
    End Function
End Module
End Namespace
