' Stand-in for the AldeNor server's record layer (LoadData, SaveData, DeleteData) on the SQLite database.
Partial Public Class Session

    Public Shared Function Checked(ByVal name As String) As String
        If Not Regex.IsMatch(If(name, ""), "^\w+$") Then Throw New ArgumentException("Ongeldige tabelnaam: " & name)
        Return name
    End Function

    ''' <summary>The record with that KEYID; with KEYID 0 every column and one new row of the column defaults.</summary>
    Public Function LoadRecord(ByVal table As String, ByVal keyId As Long) As DataTable
        If keyId <> 0 Then
            Dim found = Query("SELECT * FROM " & Checked(table) & " WHERE KEYID = @p0", table, keyId)
            If found.Rows.Count = 0 Then Throw New InvalidOperationException(String.Format("Record {0} bestaat niet in {1}.", keyId, table))
            Return found
        End If
        Dim empty = Query("SELECT * FROM " & Checked(table) & " WHERE KEYID IS NULL", table)
        Dim row = empty.NewRow
        For Each info As DataRow In Query("PRAGMA table_info(" & table & ")", "C").Rows
            If Not IsDBNull(info("dflt_value")) Then
                row(CStr(info("name"))) = ToColumn(Scalar("SELECT " & CStr(info("dflt_value"))), empty.Columns(CStr(info("name"))).DataType)
            End If
        Next
        empty.Rows.Add(row)
        Return empty
    End Function

    ''' <summary>Inserts each row whose KEYID is empty or 0 (new KEYID and GUID, the session's admin when FLD_AD is empty),
    ''' updates the others, and gives the rows back as stored. Columns the table does not have are left out.</summary>
    Public Function SaveRecords(ByVal data As DataTable, ByVal table As String) As DataTable
        Dim columns = Query("PRAGMA table_info(" & Checked(table) & ")", "C").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("name"))).ToList
        Dim has = Function(n As String) columns.Contains(n, StringComparer.OrdinalIgnoreCase)
        Dim result As DataTable = Nothing
        For Each row As DataRow In data.Rows
            If row.RowState = DataRowState.Deleted Then Continue For
            Dim values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For Each c As DataColumn In data.Columns
                If has(c.ColumnName) AndAlso Not c.ColumnName.Equals("KEYID", StringComparison.OrdinalIgnoreCase) Then values(c.ColumnName) = row(c)
            Next
            ' The server's record rule of personnel: the name (FLD_OM, read-only on the screen) is made of the
            ' first, middle and last name.
            If table.Equals("TAB031", StringComparison.OrdinalIgnoreCase) Then
                Dim name = String.Join(" ", {"FLD001", "FLD010", "FLD012"}.Where(Function(f) values.ContainsKey(f)).Select(Function(f) values(f).ToString.Trim).Where(Function(s) s.Length > 0))
                If name.Length > 0 Then values("FLD_OM") = name
            End If
            Dim key = If(data.Columns.Contains("KEYID") AndAlso Not IsDBNull(row("KEYID")), CLng(row("KEYID")), 0L)
            If key = 0 Then
                If has("GUID") Then values("GUID") = Guid.NewGuid.ToString
                If has("FLD_AD") AndAlso (Not values.ContainsKey("FLD_AD") OrElse IsDBNull(values("FLD_AD"))) Then values("FLD_AD") = AdminId
                If values.Count = 0 Then
                    Execute("INSERT INTO " & table & " DEFAULT VALUES")
                Else
                    Execute(String.Format("INSERT INTO {0} ([{1}]) VALUES ({2})", table, String.Join("], [", values.Keys),
                                          String.Join(", ", values.Keys.Select(Function(k, i) "@p" & i))), values.Values.ToArray)
                End If
                key = CLng(Scalar("SELECT last_insert_rowid()"))
            ElseIf values.Count > 0 Then
                Execute(String.Format("UPDATE {0} SET {1} WHERE KEYID = @p{2}", table, String.Join(", ", values.Keys.Select(Function(k, i) String.Format("[{0}] = @p{1}", k, i))), values.Count),
                        values.Values.Concat({CObj(key)}).ToArray)
            End If
            Dim saved = LoadRecord(table, key)
            If result Is Nothing Then result = saved Else result.Merge(saved)
        Next
        If result Is Nothing Then data.AcceptChanges() : Return data
        Return result
    End Function

    Public Sub DeleteRecord(ByVal table As String, ByVal keyId As Long)
        If Execute("DELETE FROM " & Checked(table) & " WHERE KEYID = @p0", keyId) = 0 Then
            Throw New InvalidOperationException(String.Format("Record {0} bestaat niet in {1}.", keyId, table))
        End If
    End Sub
End Class
