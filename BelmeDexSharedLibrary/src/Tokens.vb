' Keeps a list of tokens as one string joined by a separator character, which defaults to a
' semicolon. Most methods pass that string to extension methods of the same name, using either the
' stored separator or one given by the caller. AddToken and InsertToken replace the stored string
' and also return it. GetEnumerator splits the current string into an array and hands it to the
' nested TokenEnum, so later edits do not change an enumeration already under way.
Imports BelmeDex.[Shared].Library.Extensions
Imports System.Text

Public Class Tokens
    Implements System.Collections.IEnumerable

    Private _tokensString As String
    ''' <summary>
    ''' True only after the parameterless constructor, so the first AddToken writes the token
    ''' without a separator in front; the string constructors leave this False.
    ''' </summary>
    Private _tokensIsEmpty As Boolean
    Private _separator As Char = ";"c

    ''' <summary>
    ''' Leaves the token string as Nothing; only GetEnumerator checks for that case.
    ''' </summary>
    Public Sub New()
        _tokensIsEmpty = True
    End Sub
    ''' <summary>
    ''' An empty string here still counts as non-empty, so AddToken("x") then gives ";x".
    ''' </summary>
    Public Sub New(ByVal tokens As String)
        _tokensString = tokens
    End Sub
    Public Sub New(ByVal tokens As String, ByVal separator As Char)
        _separator = separator
        _tokensString = tokens
    End Sub

    ''' <summary>
    ''' Exposed as a String, but only one character is stored: CChar keeps just the first character
    ''' of the value that is set.
    ''' </summary>
    Public Property Separator() As String
        Get
            Return _separator
        End Get
        Set(ByVal value As String)
            _separator = CChar(value)
        End Set
    End Property

    Public Function Length() As Integer
        Return Length(_separator)
    End Function
    Public Function Length(ByVal separator As Char) As Integer
        Return _tokensString.CountTokens(separator)
    End Function
    Public Function GetToken(ByVal position As Integer) As String
        Return GetToken(position, _separator)
    End Function
    ''' <summary>
    ''' The separator comes in as a String and is turned back into a Char with CChar, so the
    ''' one-argument overload widens the stored Char and then narrows it again.
    ''' </summary>
    Public Function GetToken(ByVal position As Integer, ByVal separator As String) As String
        Return _tokensString.GetToken(position, CChar(separator))
    End Function
    Public Function InsertToken(ByVal token As String, ByVal position As Integer) As String
        Return InsertToken(token, position, _separator)
    End Function
    Public Function InsertToken(ByVal token As String, ByVal position As Integer, ByVal separator As Char) As String
        _tokensString = _tokensString.InsertToken(token, position, separator)
        Return _tokensString
    End Function
    Public Function AddToken(ByVal token As String) As String
        Return AddToken(token, _separator)
    End Function
    ''' <summary>
    ''' Stores the joined result, so later calls see the added token.
    ''' </summary>
    Public Function AddToken(ByVal token As String, ByVal separator As Char) As String
        _tokensString = add(_tokensString, token, separator, _tokensIsEmpty)
        Return _tokensString
    End Function
    ''' <summary>
    ''' Clears the caller's flag through ByRef, so only the first call after the parameterless
    ''' constructor skips the separator. For example, adding "a" and then "b" gives "a", then "a;b".
    ''' </summary>
    Private Function add(ByVal tokens As String, ByVal token As String, ByVal separator As Char, ByRef tokensIsEmpty As Boolean) As String
        Dim output As New StringBuilder
        If tokensIsEmpty Then
            tokensIsEmpty = False
            Return token
        Else
            output.Append(tokens)
            output.Append(separator)
            output.Append(token)
        End If

        Return output.ToString
    End Function
    Public Function GetFirstToken() As String
        Return _tokensString.GetFirstToken(_separator)
    End Function
    Public Function GetFirstToken(ByVal separator As Char) As String
        Return _tokensString.GetFirstToken(separator)
    End Function
    Public Function GetFirstTokens(ByVal number As Integer) As String
        Return GetFirstTokens(number, _separator)
    End Function
    Public Function GetFirstTokens(ByVal number As Integer, ByVal separator As Char) As String
        Return _tokensString.GetFirstTokens(number, separator)
    End Function
    Public Function GetLastToken() As String
        Return GetLastToken(_separator)
    End Function
    Public Function GetLastToken(ByVal separator As Char) As String
        Return _tokensString.GetLastToken(separator)
    End Function
    Public Function GetLastTokens(ByVal number As Integer) As String
        Return GetLastTokens(number, _separator)
    End Function
    Public Function GetLastTokens(ByVal number As Integer, ByVal separator As Char) As String
        Return _tokensString.GetLastTokens(number, separator)
    End Function
    Public Function FindToken(ByVal token As String, ByVal separator As Char, ByVal caseSensitive As Boolean) As Integer
        Return _tokensString.FindToken(token, separator, caseSensitive)
    End Function
    ''' <summary>
    ''' The overloads without a caseSensitive argument search case-insensitively.
    ''' </summary>
    Public Function FindToken(ByVal token As String, ByVal caseSensitive As Boolean) As Integer
        Return _tokensString.FindToken(token, _separator, caseSensitive)
    End Function

    Public Function FindToken(ByVal token As String, ByVal separator As Char) As Integer
        Return _tokensString.FindToken(token, separator, False)
    End Function
    Public Function FindToken(ByVal token As String) As Integer
        Return _tokensString.FindToken(token, _separator, False)
    End Function

    ''' <summary>
    ''' Walks a fixed array of tokens. Current is Nothing until the first successful MoveNext.
    ''' </summary>
    Public Class TokenEnum
        Implements System.Collections.IEnumerator


        Private Tokens() As String
        Private TokenIndex As Integer
        Private CurrentToken As String

        Public Sub New(ByVal Tokens() As String)
            Me.Tokens = Tokens
            Reset()
        End Sub

        Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
            Get
                Return CurrentToken
            End Get
        End Property

        ''' <summary>
        ''' TokenIndex counts the tokens already returned. With three tokens, the first three calls
        ''' raise it to 1, 2 and 3 and return elements 0 to 2. The fourth call raises it to 4, which
        ''' is more than Length, so it returns False.
        ''' </summary>
        Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            TokenIndex += 1
            If Tokens.Length >= TokenIndex Then
                CurrentToken = Tokens(TokenIndex - 1)
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Only rewinds the index; CurrentToken keeps the last value it returned.
        ''' </summary>
        Public Sub Reset() Implements System.Collections.IEnumerator.Reset
            TokenIndex = 0
        End Sub
    End Class

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' A Nothing string gives no tokens. Split keeps empty entries, so "a;;b" yields three
        ' tokens, the middle one empty.
        Dim parts() As String = If(_tokensString Is Nothing, New String() {}, _tokensString.Split(New Char() {_separator}))

        Return New Tokens.TokenEnum(parts)
    End Function

End Class
