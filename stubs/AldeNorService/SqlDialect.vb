' Stand-in for SQL Server's dialect: the one place where the SQL the program sends is made SQLite's.
' ISNULL( -> IFNULL(, TOP n -> LIMIT n (also in subqueries), string + -> ||, no dbo. prefix,
' DATEADD(part, ...) with the part quoted (SqlFunctions.DateAdd), GETDATE(), LEN(), N'..', and date
' literals 'dd-MM-yyyy[ HH:mm:ss]' or 'dd/MM/yyyy' as the stored 'yyyy-MM-dd HH:mm:ss'.
' Text compares without case through COLLATE NOCASE in the schema.
Public Module SqlDialect
    Private Const Open As Char = ChrW(1), Close As Char = ChrW(2)
    Private ReadOnly DateLiteral As New Regex("^'(\d{1,2})[-/](\d{1,2})[-/](\d{4})(?: (\d{1,2}):(\d{2})(?::(\d{2}))?)?'$")
    Private ReadOnly Top As New Regex("\bSELECT\s+(DISTINCT\s+)?TOP\s*\(?\s*(\d+)\s*\)?\s*", RegexOptions.IgnoreCase)
    ' T-SQL's nested join "A RIGHT JOIN B INNER JOIN C ON x ON y" is "A RIGHT JOIN (B INNER JOIN C ON x) ON y" to SQLite.
    Private ReadOnly NestedJoin As New Regex("\bJOIN\s+(\w+)\s+((?:INNER|LEFT|RIGHT)\s+(?:OUTER\s+)?JOIN\s+\w+\s+ON\s+(?:\([^()]*\)|[^()]+?))\s+ON\b", RegexOptions.IgnoreCase)

    Public Function Translate(ByVal sql As String) As String
        ' String literals are set aside first, so nothing below rewrites their text.
        Dim literals As New List(Of String)
        Dim s = Regex.Replace(sql, "'(?:[^']|'')*'", Function(m)
                                                        literals.Add(DateToIso(m.Value))
                                                        Return Open & (literals.Count - 1).ToString & Close
                                                    End Function)
        s = Regex.Replace(s, "\bN(?=" & Open & ")", "")
        s = Regex.Replace(s, "\bdbo\.", "", RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "\bISNULL\s*\(", "IFNULL(", RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "\bGETDATE\s*\(\s*\)", "datetime('now','localtime')", RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "\bLEN\s*\(", "LENGTH(", RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "\bDATEADD\s*\(\s*(\w+)\s*,", "DATEADD('$1',", RegexOptions.IgnoreCase)
        s = NestedJoin.Replace(s, "JOIN ($1 $2) ON")
        s = TopToLimit(s)
        s = Concatenation(s)
        Return Regex.Replace(s, Open & "(\d+)" & Close, Function(m) literals(CInt(m.Groups(1).Value)))
    End Function

    Private Function DateToIso(ByVal literal As String) As String
        Dim m = DateLiteral.Match(literal)
        If Not m.Success Then Return literal
        Dim g = Function(i As Integer) If(m.Groups(i).Success, CInt(m.Groups(i).Value), 0)
        Return String.Format("'{0:0000}-{1:00}-{2:00} {3:00}:{4:00}:{5:00}'", g(3), g(2), g(1), g(4), g(5), g(6))
    End Function

    ' SELECT TOP n ... becomes SELECT ... LIMIT n at the end of that SELECT: its closing parenthesis, a UNION or the end.
    Private Function TopToLimit(ByVal s As String) As String
        Dim m = Top.Match(s)
        Do While m.Success
            Dim rest = m.Index + m.Length, depth = 0, [end] = s.Length
            For i = rest To s.Length - 1
                If s(i) = "("c Then
                    depth += 1
                ElseIf s(i) = ")"c Then
                    If depth = 0 Then [end] = i : Exit For
                    depth -= 1
                ElseIf depth = 0 AndAlso Regex.IsMatch(s.Substring(i), "^\bUNION\b", RegexOptions.IgnoreCase) AndAlso (i = 0 OrElse Not Char.IsLetterOrDigit(s(i - 1))) Then
                    [end] = i : Exit For
                End If
            Next
            s = s.Substring(0, m.Index) & "SELECT " & m.Groups(1).Value & s.Substring(rest, [end] - rest).TrimEnd & " LIMIT " & m.Groups(2).Value & " " & s.Substring([end])
            m = Top.Match(s)
        Loop
        Return s
    End Function

    ' a + b joins text when a side is a string literal, an IFNULL(..., 'text') or a subquery next to no number.
    Private Function Concatenation(ByVal s As String) As String
        Dim i = s.IndexOf("+"c)
        Do While i >= 0
            If IsText(s, i, -1) OrElse IsText(s, i, 1) Then
                s = s.Substring(0, i) & "||" & s.Substring(i + 1)
                i += 1
            End If
            i = s.IndexOf("+"c, i + 1)
        Loop
        Return s
    End Function

    Private Function IsText(ByVal s As String, ByVal plus As Integer, ByVal direction As Integer) As Boolean
        Dim j = plus + direction
        Do While j >= 0 AndAlso j < s.Length AndAlso Char.IsWhiteSpace(s(j))
            j += direction
        Loop
        If j < 0 OrElse j >= s.Length Then Return False
        If s(j) = Close OrElse s(j) = Open Then Return True
        Dim openAt As Integer, closeAt As Integer
        If direction < 0 AndAlso s(j) = ")"c Then
            closeAt = j : openAt = Match(s, j, -1)
        ElseIf direction > 0 AndAlso s(j) = "("c Then
            openAt = j : closeAt = Match(s, j, 1)
        ElseIf direction > 0 AndAlso Regex.IsMatch(s.Substring(j), "^IFNULL\s*\(", RegexOptions.IgnoreCase) Then
            openAt = s.IndexOf("("c, j) : closeAt = Match(s, openAt, 1)
        Else
            Return False
        End If
        If openAt < 0 OrElse closeAt < 0 Then Return False
        Dim inner = s.Substring(openAt + 1, closeAt - openAt - 1).Trim
        If inner.StartsWith("select", StringComparison.OrdinalIgnoreCase) Then
            Return Not Regex.IsMatch(If(direction < 0, s.Substring(plus + 1), s.Substring(0, plus)), If(direction < 0, "^\s*\d", "\d\s*$"))
        End If
        Return Regex.IsMatch(s.Substring(0, openAt), "\bIFNULL\s*$", RegexOptions.IgnoreCase) AndAlso inner.EndsWith(Close)
    End Function

    ' Index of the parenthesis that matches the one at i, searching in the given direction.
    Private Function Match(ByVal s As String, ByVal i As Integer, ByVal direction As Integer) As Integer
        Dim depth = 0
        Do While i >= 0 AndAlso i < s.Length
            If s(i) = "("c Then depth += direction
            If s(i) = ")"c Then depth -= direction
            If depth = 0 Then Return i
            i += direction
        Loop
        Return -1
    End Function
End Module
