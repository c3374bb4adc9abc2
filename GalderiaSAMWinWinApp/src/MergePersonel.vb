' A dialog that merges chosen personnel records of the current organisation into one target
' record. Callers set NewValue (target key) and NewDesc before showing it, because Load uses them
' to fill the description box and the checkbox list. Clicking OK takes each selected item as an
' old key, repoints its references to the target key and description, and then deletes the old
' record.
Imports BelmeDex.AldeNor.Library
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid

Public Class MergePersonel

    ''' <summary>
    ''' Target key that replacements point to. It is also left out of the list, so the target can't
    ''' be merged into itself.
    ''' </summary>
    Public NewValue As Int64
    Public NewDesc As String

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ok.Click
        Dim listItems As New ArrayList

        ListPersonel.collectSelectedRows(listItems)

        If listItems.Count > 0 Then
            For i = 0 To listItems.Count - 1
                ' Each selected item is passed as the old key to replace.
                replacePerson(listItems(i), NewValue)
            Next
        End If
    End Sub

    Private Sub replacePerson(ByVal oldKey As Integer, ByVal newKey As Integer)
        Dim rec As DataRow = Nothing
        Dim SQL As String

        ' NIEUWE MENTOR
        Dim newDesc As String = ""
        ' If no non-null description is found, newDesc stays empty and the updates below write an
        ' empty string.
        If Main.SW.GetDataDB(rec, String.Format("SELECT FLD_OM FROM TAB031 WHERE NOT FLD_OM IS NULL AND KEYID = {0}", newKey), "TAB031", "") Then
            newDesc = rec(0)
            ' Doubles single quotes so the text fits inside the quoted SQL literals below, e.g.
            ' a'b becomes a''b.
            newdesc = newdesc.Replace("'", "''")
        End If

        ' Update mentor (subvolging) in TAB050
        SQL = String.Format("UPDATE TAB050 SET FLD017 = {0}, FLD003 = '{2}' WHERE FLD017 = {1}", newKey, oldKey, newDesc)
        Main.SW.ExecuteDB(SQL, True)

        ' Update personel in urenregistratie
        SQL = String.Format("UPDATE TBU038 SET FLU004 = {0}, FLU023 = '{2}' WHERE FLU004 = {1}", newKey, oldKey, newDesc)
        Main.SW.ExecuteDB(SQL, True)
        ' Update mentor in urenregistratie
        SQL = String.Format("UPDATE TBU038 SET FLU005 = {0} WHERE FLU005 = {1}", newKey, oldKey)
        Main.SW.ExecuteDB(SQL, True)

        ' Update personel in orders
        SQL = String.Format("UPDATE TBU004 SET FLU006 = {0}, FLU004 = '{2}', FLU005 = NULL WHERE FLU006 = {1}", newKey, oldKey, newDesc)
        Main.SW.ExecuteDB(SQL, True)

        '  Verwijder personeel
        Dim lErrorMsg As String = ""
        ' References are moved before the delete. A failed delete shows the error with the old key
        ' and leaves the dialog open.
        If Main.SW.GetRecord("TAB031", "").Delete(oldKey, lErrorMsg) Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MsgBox(lErrorMsg, vbCritical, "Fout bij verwijderen van medewerker: " & oldKey)
            Exit Sub
        End If

    End Sub


    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub ShowSubRecord_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtDescription.Value = NewDesc
        Dim SQL As String = String.Format("SELECT TAB031.KEYID AS KEYID, TAB031.FLD_ID as Medewerker, TAB031.FLD_OM as Omschrijving FROM TAB031 " & _
                                          "WHERE KEYID <> {0} " & _
                                          " AND TAB031.FLD_AD = {1} " & _
                                          "ORDER BY TAB031.FLD_ID DESC", NewValue, Main.SAMConfig.CurrentOrganisation.Id)
        ListPersonel.CheckBox = True
        ListPersonel.LoadList(SQL, "TAB031")
        Dim band As UltraGridBand = ListPersonel.UltraGrid1.DisplayLayout.Bands(0)
        ' If the column is missing, the exception is ignored and the default width stays.
        Try
            band.Columns.Item("Omschrijving").Width = 200

        Catch ex As Exception

        End Try
        band = Nothing


    End Sub

    Private Sub UltraLabel1_Click(sender As System.Object, e As System.EventArgs) Handles UltraLabel1.Click

    End Sub
End Class
