Imports System.IO

Namespace ConfigFiles.Ini

    Public Enum IniFileType
        WindowsStyle
    End Enum

    ''' <summary>
    ''' An INI file read into its sections; a key may stand more than once in a section.
    ''' </summary>
    Public Class IniDocument

        Friend ReadOnly Sections As New List(Of KeyValuePair(Of String, List(Of KeyValuePair(Of String, String))))

        Public Sub New(ByVal path As String, ByVal type As IniFileType)
            Dim section As List(Of KeyValuePair(Of String, String)) = Nothing
            For Each line As String In File.ReadAllLines(path)
                line = line.Trim
                If line.Length = 0 OrElse line.StartsWith(";") OrElse line.StartsWith("#") Then Continue For
                If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                    section = New List(Of KeyValuePair(Of String, String))
                    Sections.Add(New KeyValuePair(Of String, List(Of KeyValuePair(Of String, String)))(line.Substring(1, line.Length - 2).Trim, section))
                ElseIf section IsNot Nothing AndAlso line.Contains("=") Then
                    Dim i As Integer = line.IndexOf("=")
                    section.Add(New KeyValuePair(Of String, String)(line.Substring(0, i).Trim, line.Substring(i + 1).Trim))
                End If
            Next
        End Sub

    End Class

End Namespace

Namespace ConfigFiles.Config

    ''' <summary>
    ''' One section of an INI file.
    ''' </summary>
    Public Class IConfig

        Private ReadOnly _items As List(Of KeyValuePair(Of String, String))
        Private ReadOnly _comparison As StringComparison

        Friend Sub New(ByVal items As List(Of KeyValuePair(Of String, String)), ByVal comparison As StringComparison)
            _items = items
            _comparison = comparison
        End Sub

        Public Function GetValues(ByVal key As String) As String()
            Return _items.Where(Function(i) String.Equals(i.Key, key, _comparison)).Select(Function(i) i.Value).ToArray
        End Function

        Public Function GetString(ByVal key As String) As String
            Return GetString(key, Nothing)
        End Function

        Public Function GetString(ByVal key As String, ByVal defaultValue As String) As String
            Dim values = GetValues(key)
            If values.Length = 0 Then Return defaultValue
            Return values(0)
        End Function

        Public Function GetInt(ByVal key As String, ByVal defaultValue As Integer) As Integer
            Dim value As Integer
            If Integer.TryParse(GetString(key, ""), value) Then Return value
            Return defaultValue
        End Function

    End Class

    Public Class IniConfigSource

        Private ReadOnly _document As Ini.IniDocument

        Public Property CaseSensitive As Boolean = True

        Public Sub New(ByVal iniPath As String)
            Me.New(New Ini.IniDocument(iniPath, Ini.IniFileType.WindowsStyle))
        End Sub

        Public Sub New(ByVal document As Ini.IniDocument)
            _document = document
        End Sub

        ''' <summary>
        ''' The section with this name, or Nothing when the file has none.
        ''' </summary>
        Public ReadOnly Property Configs(ByVal name As String) As IConfig
            Get
                Dim comparison = If(CaseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
                For Each s In _document.Sections
                    If String.Equals(s.Key, name, comparison) Then Return New IConfig(s.Value, comparison)
                Next
                Return Nothing
            End Get
        End Property

    End Class

End Namespace
