' Maintains supplier records from table TAB022: a list picks a supplier, its columns are copied
' into registered editors, and saving writes them back along with per-function job and ticket
' state selections and a set of object kinds kept in TBU028. LoadData starts the flow, loadGrid
' refreshes the list and can reselect a key, and loadSupplier fills the editors, clearing them
' through resetFields first. Job and ticket selections are kept as '|'-separated strings with one
' segment per function, so saveStates must run for the function being left before loadStates shows
' another. The state and object-kind lists are filled only when the external service module
' setting is above zero.
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win
Imports BelmeDex.Shared.Library.Extensions
Imports BelmeDex.AldeNor.Library

Public Class ConfigSupplierCtrl

    Private combosLoaded As Integer
    Private containersLoaded As Integer
    ''' <summary>
    ''' Editors whose Tag holds a TAB022 column name; loadSupplier and btnSave_Click both walk it by
    ''' position from 1, so adding an editor here makes it load and save with no other change.
    ''' </summary>
    Private _controls As New Collection
    Private dataIsLoading As Boolean

    ''' <summary>
    ''' KEYID of the supplier being edited, or 0 while a new one is entered; btnSave_Click adds a
    ''' record when it is 0, and btnDelete_Click deletes by it.
    ''' </summary>
    Private _key As Long

    Private _buttons As New Collection

    Private ReadOnly Property authorizationForm As String
        Get
            Return "FRA022"
        End Get
    End Property

    Private externalServiceModule As Boolean
    ''' <summary>
    ''' Filled from FLU002, FLU003 and FLU004, and written back to the same columns on save; the job
    ''' and ticket strings hold one '|'-separated segment per function number.
    ''' </summary>
    Private JobStatusTokens As String
    Private TicketStatusTokens As String
    Private InspectionStatusTokens As String
    ''' <summary>
    ''' Function number whose selections the state lists currently show; saveStates writes the lists
    ''' back into that segment.
    ''' </summary>
    Private currentFunction As Integer = 1

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me._controls.Clear()
        Me._controls.Add(Me.txtDescription)
        Me._controls.Add(Me.txtServiceID)
        Me._controls.Add(Me.cmbFilterJobs)
        Me._controls.Add(Me.cmbFilterTickets)
        Me._controls.Add(Me.cmbFilterInspections)
        Me._controls.Add(Me.cmbStatus)

        ' Any admin value that converts to an integer above zero turns the module on; the default
        ' "0" leaves it off, and then the lists below stay empty.
        externalServiceModule = Main.GetAdminInfo("EXTERNALSERVICEMODULE", "0", False).ToInteger > 0

        If externalServiceModule = True Then
            ' The same table variable is reused by the three queries below.
            Dim dataTable As DataTable = Nothing
            If Main.SW.GetDataDB(dataTable, "SELECT * FROM TBU043 WHERE TBU043.FLU001 = '1'", "TBU043", "") Then
                For Each dtRow As DataRow In dataTable.Rows
                    ' A state row is listed only if no row in the same result set points to its
                    ' KEYID through FLU004; rows referenced that way are left out.
                    Dim isPresent As Boolean = False
                    For Each dtr As DataRow In dataTable.Rows
                        If Not IsDBNull(dtr("FLU004")) Then
                            If dtr("FLU004") = dtRow("KEYID") Then
                                isPresent = True
                                Exit For
                            End If
                        End If
                    Next
                    If isPresent = False Then
                        lvJobStates.Items.Add(CStr(dtRow("KEYID")), dtRow("FLD_OM"))
                    End If

                Next
            End If
            ' Same filtering as above, for ticket states (FLU001 = '2').
            If Main.SW.GetDataDB(dataTable, "SELECT * FROM TBU043 WHERE TBU043.FLU001 = '2'", "TBU043", "") Then
                For Each dtRow As DataRow In dataTable.Rows
                    Dim isPresent As Boolean = False
                    For Each dtr As DataRow In dataTable.Rows
                        If Not IsDBNull(dtr("FLU004")) Then
                            If dtr("FLU004") = dtRow("KEYID") Then
                                isPresent = True
                                Exit For
                            End If
                        End If
                    Next
                    If isPresent = False Then
                        lvTicketStates.Items.Add(CStr(dtRow("KEYID")), dtRow("FLD_OM"))
                    End If

                Next
            End If
            ' Object kinds from TAB002 are all listed; their keys are the KEYIDs that
            ' saveObjectSoort stores in TBU028.FLU002.
            lvObjectSoort.Items.Clear()
            If Main.SW.GetDataDB(dataTable, "SELECT * FROM TAB002 ORDER BY FLD_ID", "TAB002", "") Then
                For Each dr As DataRow In dataTable.Rows
                    lvObjectSoort.Items.Add(CStr(dr("KEYID")), dr("FLD_OM"))
                Next
            End If
        End If
    End Sub

    Public Sub LoadData(Optional ByVal supplierId As Integer = 0)

        ' The editors are cleared before the grid loads, so nothing from an earlier supplier
        ' remains if no key is selected.
        dataIsLoading = True
        Me.resetFields()
        dataIsLoading = False
        UltraExplorerBar1.Groups(1).Expanded = False
        lblServiceId.Visible = externalServiceModule
        txtServiceID.Visible = externalServiceModule
        ' Starts on function 1; if the value changes, cmbFunctions_ValueChanged saves the lists
        ' into the old function's segment and loads function 1.
        cmbFunctions.Value = 1
        loadGrid(supplierId)

        btnNew.Enabled = True
    End Sub

    ''' <summary>
    ''' Reloads the supplier list and leaves save and delete off until a supplier is loaded; a key
    ''' of 0 or less only refreshes the list.
    ''' </summary>
    Private Sub loadGrid(Optional ByVal currentKey As Integer = 0)

        btnSave.Enabled = False
        btnDelete.Enabled = False
        Dim sqlQuery As String = "SELECT TAB022.KEYID AS KEYID, TAB022.FLD_OM as Leverancier FROM TAB022 ORDER BY TAB022.FLD_ID"

        ListSupplier.LoadList(sqlQuery, "TAB022")

        With ListSupplier.UltraGrid1.DisplayLayout.Bands(0)
            ' A failure to set the width is ignored so the list still works without the column.
            Try
                .Columns("Leverancier").Width = 200
            Catch ex As Exception

            End Try
        End With


        ' After a save this selects the saved row and loads it again, so the editors show what was
        ' written.
        If currentKey > 0 Then
            ListSupplier.GotoKeyID(currentKey)
            loadSupplier(currentKey)
        End If
    End Sub

    Private Sub loadSupplier(ByVal key As Integer)

        Dim sqlQuery As String
        Dim dataRow As DataRow = Nothing

        dataIsLoading = True

        _key = key

        ' The token strings are emptied here, so a new supplier (key 0) starts with every state
        ' checked and no object kind checked.
        Me.resetFields()

        If key = 0 Then
            btnDelete.Enabled = False
        Else
            sqlQuery = "SELECT TOP 1 TAB022.* FROM TAB022 WHERE TAB022.KEYID = {0}"

            If Main.SW.GetDataDB(dataRow, String.Format(sqlQuery, key), "TAB022", "") Then
                For i As Integer = 1 To Me._controls.Count Step 1
                    ' Each registered editor takes the column named by its Tag.
                    _controls(i).Value = dataRow.Item(_controls(i).Tag)
                Next
                JobStatusTokens = dataRow.Item("FLU002").ToString
                TicketStatusTokens = dataRow.Item("FLU003").ToString
                InspectionStatusTokens = dataRow.Item("FLU004").ToString
                btnDelete.Enabled = True
            End If
        End If
        ' Shows the selections for the function chosen now, not always function 1.
        loadStates(cmbFunctions.Value)
        loadObjectSoort()
        btnSave.Enabled = True
        If UltraExplorerBar1.Groups(1).Expanded = False Then
            UltraExplorerBar1.Groups(1).Expanded = True
        End If
        txtDescription.Enabled = False
        ' A service ID can be typed only while it is empty; once a supplier has one it is locked.
        txtServiceID.Enabled = txtServiceID.TextLength = 0
        dataIsLoading = False
    End Sub


    ''' <summary>
    ''' Checks each object kind with a TBU028 row for the current supplier; resetFields has already
    ''' unchecked the rest.
    ''' </summary>
    Private Sub loadObjectSoort()
        Dim dt As DataTable
        If Main.SW.GetDataDB(dt, String.Format("SELECT * FROM TBU028 WHERE TBU028.FLU001 = {0} AND NOT FLU002 IS NULL", _key), "TBU028", "") Then
            For Each dr As DataRow In dt.Rows
                For Each lvi As Infragistics.Win.UltraWinListView.UltraListViewItem In lvObjectSoort.Items
                    If lvi.Key = dr("FLU002") Then
                        lvi.CheckState = CheckState.Checked
                    End If
                Next

            Next
        End If
    End Sub

    ''' <summary>
    ''' Uses the segment at position state of each token string; an empty segment means no limit and
    ''' checks every item. Inspection tokens are not shown here.
    ''' </summary>
    Private Sub loadStates(ByVal state As Integer)
        Dim currentStates As String = ""
        currentStates = JobStatusTokens.GetToken(state, "|"c)
        For Each lvi As Infragistics.Win.UltraWinListView.UltraListViewItem In Me.lvJobStates.Items
            If currentStates.ContainsToken(lvi.Key) Or currentStates.Length = 0 Then
                lvi.CheckState = CheckState.Checked
            Else
                lvi.CheckState = CheckState.Unchecked
            End If
        Next
        currentStates = TicketStatusTokens.GetToken(state, "|"c)
        For Each lvi As Infragistics.Win.UltraWinListView.UltraListViewItem In Me.lvTicketStates.Items
            If currentStates.ContainsToken(lvi.Key) Or currentStates.Length = 0 Then
                lvi.CheckState = CheckState.Checked
            Else
                lvi.CheckState = CheckState.Unchecked
            End If
        Next
        ' Recorded last so the next saveStates writes back into this function's segment.
        currentFunction = state
    End Sub

    Private Sub resetFields()
        txtDescription.Value = DBNull.Value

        txtServiceID.Value = DBNull.Value
        ' "2" is also the value FilterControl_Validated reverts to when the user declines option
        ' "1".
        cmbFilterTickets.Value = "2"
        cmbFilterJobs.Value = "2"
        cmbFilterInspections.Value = "2"
        JobStatusTokens = ""
        TicketStatusTokens = ""
        InspectionStatusTokens = ""
        For Each lvi As Infragistics.Win.UltraWinListView.UltraListViewItem In Me.lvJobStates.Items
            lvi.CheckState = CheckState.Checked
        Next
        For Each lvi As Infragistics.Win.UltraWinListView.UltraListViewItem In Me.lvTicketStates.Items
            lvi.CheckState = CheckState.Checked
        Next
        For Each lvi As Infragistics.Win.UltraWinListView.UltraListViewItem In Me.lvObjectSoort.Items
            lvi.CheckState = CheckState.Unchecked
        Next
    End Sub

    ''' <summary>
    ''' Clicking a row loads that supplier into the editors.
    ''' </summary>
    Private Sub ListCtrl1_RowClicked(ByVal sender As System.Object, ByVal e As ListCtrl.RowClickedEventArgs) Handles ListSupplier.RowClicked

        Me.loadSupplier(CInt(e.Key))

    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        Dim rec As SWRecord

        Dim msg As String = ""
        Dim cursor As Cursor

        ' Only Nothing is rejected here; the DBNull that resetFields puts in the field is a
        ' different value.
        If Me.txtDescription.Value Is Nothing Then

            MsgBox("Leverancier is een verplicht veld.", MsgBoxStyle.Critical, "Fout bij opslaan")
            Return
        End If

        cursor = Me.Cursor


        rec = Main.SW.GetRecord("TAB022", "")

        ' A new record is added when no supplier is loaded, otherwise the existing one is loaded
        ' and overwritten.
        If _key = 0 Then
            rec.Add()
        Else
            rec.Load(_key)
        End If

        For i As Integer = 1 To Me._controls.Count
            rec.PutField(CStr(_controls(i).Tag), _controls(i).Value)
        Next
        ' The lists still hold unsaved checks for the current function, so they are folded into
        ' the token strings before these are written.
        saveStates(currentFunction)
        rec.PutField("FLU002", JobStatusTokens)
        rec.PutField("FLU003", TicketStatusTokens)
        rec.PutField("FLU004", InspectionStatusTokens)
        rec.PutField("FROMSAM177", "1")
        If Not rec.Save(msg) Then
            MsgBox(msg, MsgBoxStyle.Critical, "Fout bij opslaan")
        Else
            ' Object kinds and the list refresh use the KEYID from the saved record, which also
            ' covers a newly added supplier.
            saveObjectSoort(CInt(rec.GetField("KEYID")))
            loadGrid(CInt(rec.GetField("KEYID")))
        End If


        ' Runs after both outcomes, so the description is locked even when saving failed.
        Me.txtDescription.Enabled = False

        Me.Cursor = cursor

    End Sub

    ''' <summary>
    ''' Replaces the supplier's TBU028 object-kind rows with one row per checked item. If every item
    ''' is checked the list is stored as empty, so with 3 kinds all checked the delete runs and no
    ''' rows are added.
    ''' </summary>
    Private Sub saveObjectSoort(ByVal keyId As Integer)
        Dim objectSoortString As String = ""
        Dim allChecked As Boolean = True
        For Each lvi As Infragistics.Win.UltraWinListView.UltraListViewItem In lvObjectSoort.Items
            If lvi.CheckState = CheckState.Checked Then
                objectSoortString = objectSoortString.AddToken(lvi.Key)
            Else
                allChecked = False
            End If
        Next
        If allChecked Then objectSoortString = ""
        ' New rows are written only if the old ones were deleted.
        If Main.SW.ExecuteDB(String.Format("DELETE FROM TBU028 WHERE FLU001 = {0} AND NOT FLU002 IS NULL", keyId), True) Then
            If objectSoortString.Length > 0 Then
                Dim co As Integer = objectSoortString.CountTokens
                For i As Integer = 1 To co
                    Dim rec_TBU028 As SWRecord = Main.SW.GetRecord("TBU028", "")
                    rec_TBU028.Add()
                    rec_TBU028.PutField("FLU001", keyId)
                    rec_TBU028.PutField("FLU002", objectSoortString.GetToken(i).ToInteger)
                    rec_TBU028.Save("")
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the checked keys of both state lists into segment state of their token strings. If
    ''' every item is checked, or a list is empty, an empty segment is stored, which loadStates
    ''' reads as all checked.
    ''' </summary>
    Private Sub saveStates(ByVal state As Integer)
        Dim goodState As String
        Dim cState As Boolean = True
        goodState = ""
        For Each lvi As Infragistics.Win.UltraWinListView.UltraListViewItem In Me.lvJobStates.Items
            If lvi.CheckState = CheckState.Checked Then
                goodState = goodState.AddToken(lvi.Key)
            Else
                cState = False
            End If
        Next
        If cState Then goodState = ""
        ' Pads the string with empty segments until position state exists, so SetToken can write
        ' there even for a function never saved before.
        Do While JobStatusTokens.CountTokens("|"c) < state
            If JobStatusTokens.Length = 0 Then
                JobStatusTokens = "|"
            Else
                JobStatusTokens = JobStatusTokens.AddToken("", "|"c)
            End If
        Loop

        JobStatusTokens = JobStatusTokens.SetToken(goodState, state, "|"c)
        goodState = ""
        cState = True
        For Each lvi As Infragistics.Win.UltraWinListView.UltraListViewItem In Me.lvTicketStates.Items
            If lvi.CheckState = CheckState.Checked Then
                goodState = goodState.AddToken(lvi.Key)
            Else
                cState = False
            End If
        Next
        If cState Then goodState = ""
        ' Same padding and write for the ticket state string.
        Do While TicketStatusTokens.CountTokens("|"c) < state
            If TicketStatusTokens.Length = 0 Then
                TicketStatusTokens = "|"
            Else
                TicketStatusTokens = TicketStatusTokens.AddToken("", "|"c)
            End If
        Loop

        TicketStatusTokens = TicketStatusTokens.SetToken(goodState, state, "|"c)
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        Dim sCursor As Cursor
        Dim message As String = ""

        If MsgBox("Leverancier wordt verwijderd. Doorgaan?", MsgBoxStyle.ApplicationModal Or MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, "Verwijderen leverancier") = MsgBoxResult.Yes Then

            sCursor = Me.Cursor

            If Not Main.SW.GetRecord("TAB022", "").Delete(_key, message) Then
                MsgBox(message, MsgBoxStyle.Critical, "Fout bij verwijderen")
            Else
                ' No key is passed, so no supplier is reselected and the editors are not reloaded.
                loadGrid()
            End If
            txtDescription.Enabled = False
            txtServiceID.Enabled = False
            Me.Cursor = sCursor
        End If
    End Sub

    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        Dim sCursor As Cursor

        sCursor = Me.Cursor
        ' Loading key 0 clears the editors and keeps delete off; the fields are then opened for
        ' input.
        loadSupplier(0)
        txtDescription.Enabled = True
        txtServiceID.Enabled = True
        Me.Cursor = sCursor
    End Sub

    Private Sub txtServiceID_ValueChanged(sender As Object, e As EventArgs) Handles txtServiceID.ValueChanged
        ' The authorization and filter groups and the state lists are shown only when a service ID
        ' is set and the module is on.
        If Me.txtServiceID.Value IsNot Nothing And externalServiceModule Then
            UltraExplorerBar1.Groups.Item("authorizations").Visible = True
            Me.cmbFunctions.Visible = True
            Me.lblFunctions.Visible = True
            Me.lblJobState.Visible = True
            Me.lblTicketState.Visible = True
            Me.lvJobStates.Visible = True
            Me.lvTicketStates.Visible = True
            UltraExplorerBar1.Groups.Item("filters").Visible = True
        Else
            UltraExplorerBar1.Groups.Item("authorizations").Visible = False
            UltraExplorerBar1.Groups.Item("filters").Visible = False
            Me.cmbFunctions.Visible = False
            Me.lblFunctions.Visible = False
            Me.lblJobState.Visible = False
            Me.lblTicketState.Visible = False
            Me.lvJobStates.Visible = False
            Me.lvTicketStates.Visible = False
        End If
    End Sub

    Private Sub cmbFunctions_ValueChanged(sender As Object, e As EventArgs) Handles cmbFunctions.ValueChanged
        ' Order matters: the checks of the function being left are saved before the new function's
        ' checks replace them in the lists.
        saveStates(currentFunction)
        loadStates(cmbFunctions.Value)
    End Sub

    ''' <summary>
    ''' Choosing "1" in any filter asks for confirmation, since suppliers may then see each other's
    ''' information; answering No sets it back to "2".
    ''' </summary>
    Private Sub FilterControl_Validated(sender As Object, e As EventArgs) Handles cmbFilterJobs.Validated, cmbFilterTickets.Validated, cmbFilterInspections.Validated
        If DirectCast(sender, Infragistics.Win.UltraWinEditors.UltraComboEditor).Value = "1" Then
            If MsgBox("Let op: Bij deze optie kunnen, bij meer dan een leverancier, leveranciers informatie van elkaar zien. Weet U zeker dat U door wilt gaan?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                DirectCast(sender, Infragistics.Win.UltraWinEditors.UltraComboEditor).Value = "2"
            End If
        End If
    End Sub

End Class
