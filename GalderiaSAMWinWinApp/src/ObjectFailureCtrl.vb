' Lists the TAB050 records for one object, filtered by a source code and by supplier visibility,
' and edits the selected or a new record in an explorer-bar panel with linked documents and
' measurements. LoadData must run first: it sets the object key, fills the combo sources,
' registers the edit controls and calls LoadGrid. A row click or New calls loadFailure, which
' copies record columns into the controls by each control's Tag and sets what may be edited from
' permissions. Saving runs on a BackgroundWorker, then LoadGrid reselects and reopens the saved
' record. _key is shared by save, document upload and measurements, and 0 means a new record.
Imports System.ComponentModel
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library.Extensions
Public Class ObjectFailureCtrl

    Private combosLoaded As Integer
    Private containersLoaded As Integer
    ''' <summary>
    ''' Edit controls registered in LoadData, as a 1-based Collection; loadFailure treats each
    ''' control's Tag as a TAB050 column name when filling values and setting Enabled.
    ''' </summary>
    Private _controls As New Collection
    ''' <summary>
    ''' Set to True while LoadData and loadFailure fill the controls.
    ''' </summary>
    Private dataIsLoading As Boolean
    ''' <summary>
    ''' Object whose records are shown; used as the FLD006 filter, as FLD006 on new records, as the
    ''' pump-list filter and for Measurements.
    ''' </summary>
    Private _objectKey As Long
    ''' <summary>
    ''' "3" selects the failure labels, the pump combo and form FRA050; any other value uses FRA057.
    ''' Also filters FLD050 in the list query and is written to new records.
    ''' </summary>
    Private _bronCode As String
    ''' <summary>
    ''' KEYID of the record in the editor, where 0 means new; set by loadFailure and replaced by the
    ''' saved KEYID after a successful save.
    ''' </summary>
    Private _key As Long
    ''' <summary>
    ''' Document buttons now in group 3's container, kept so they can be removed and their Click
    ''' handlers detached before a rebuild.
    ''' </summary>
    Private _buttons As New Collection
    ''' <summary>
    ''' Declared WithEvents so the upload handlers below fire only while this field refers to the
    ''' live Document instance.
    ''' </summary>
    Private WithEvents uploadDocuments As Document
    Private measurements As Measurements
    ''' <summary>
    ''' Guards SaveMeasurements during save; checkMeasurements clears it whenever a record is
    ''' opened.
    ''' </summary>
    Private measurementsLoaded As Boolean

    ''' <summary>
    ''' The setter also relabels explorer groups 0 and 1 and the id label, and shows the pump combo
    ''' only for "3". LoadGrid calls it when reopening a stored record so the labels follow that
    ''' record's code.
    ''' </summary>
    Public Property Broncode() As String

        Get
            Return _bronCode
        End Get

        Set(ByVal value As String)
            _bronCode = value

            If _bronCode = "3" Then
                UltraExplorerBar1.Groups(0).Text = "Storingen"
                UltraExplorerBar1.Groups(1).Text = "Storingsregistratie"
                lblId.Text = "Storing"
                lblPomp.Visible = True
                cmbPump.Visible = True
            Else
                UltraExplorerBar1.Groups(0).Text = "Acties"
                UltraExplorerBar1.Groups(1).Text = "Werkzaamheden"
                lblId.Text = "Werkorder"
                lblPomp.Visible = False
                cmbPump.Visible = False
            End If
        End Set

    End Property

    ''' <summary>
    ''' Form code passed to HasWinAuthorizationFromCache with the values 2 (editing, writable
    ''' measurements), 4 (New button) and 64 (add document).
    ''' </summary>
    Private ReadOnly Property authorizationForm() As String
        Get
            If _bronCode = "3" Then
                Return "FRA050"
            End If
            Return "FRA057"
        End Get
    End Property

    ''' <summary>
    ''' The list SQL keeps three placeholders, filled at the end: {0} object key, {1} supplier
    ''' clause, {2} source code. A TBU015 row can supply the whole SQL in FLU003 or a table name in
    ''' FLU002; otherwise the built-in query is used. Custom SQL must use the same placeholders.
    ''' </summary>
    Private Sub LoadGrid(Optional ByVal currentKey As Integer = 0)
        Dim sql As String
        Dim row As DataRow = Nothing

        ' Reads the stored record's source code first so the query below filters on that record's
        ' code and the labels match it.
        If currentKey > 0 Then
            If Main.SW.GetDataDB(row, String.Format("SELECT FLD050 FROM TAB050 WHERE KEYID = {0}", currentKey), "TAB050") Then
                Broncode = row("FLD050").ToString
            End If
        End If

        ' Matches either the organisation Id or its BaseId; TOP 1 with ORDER BY FLD_AD DESC keeps
        ' the row with the larger of the two values. FLU001 is "6" for source "3", else "8".
        If Main.SW.GetDataDB(row, String.Format("SELECT TOP 1 * FROM TBU015 WHERE (FLD_AD = {2} OR FLD_AD = {1}) AND FLU007 in ('1', '3') AND FLU001 = '{0}' ORDER BY FLD_AD DESC", IIf(_bronCode = "3", "6", "8"), Main.SAMConfig.CurrentOrganisation.Id, Main.SAMConfig.CurrentOrganisation.BaseId)) Then
            If Not IsDBNull(row("FLU003")) Then
                sql = row("FLU003")
            Else
                ' Only the table name and WHERE text are inserted here, so {0}, {1} and {2}
                ' survive for the format below. FLU002 "X" gives "SELECT * FROM X WHERE
                ' TAB050.FLD006 = {0} AND TAB050.FLD050 = '{2}' {1}".
                sql = String.Format("SELECT * FROM {0} WHERE {1}", row("FLU002"), "TAB050.FLD006 = {0} AND TAB050.FLD050 = '{2}' {1}")
            End If
        Else
            sql = "SELECT TAB050.KEYID AS KEYID, TAB050.FLD_ID as Storing, TAB050.FLD_OM as Omschrijving, TAB050.FLD029 AS Datum, TAB017.FLD_OM AS Pomp, TAB050.FLD003 AS Monteur, TBU043.FLD_OM AS Status " &
                    "FROM TAB050 LEFT JOIN TBU043 ON TAB050.FLU006 = TBU043.KEYID LEFT JOIN TAB017 ON TAB050.FLD005 = TAB017.KEYID " &
                    "WHERE TAB050.FLD006 = {0} AND TAB050.FLD050 = '{2}' {1} ORDER BY TAB050.FLD_ID DESC"
        End If

        ' Stays empty for other ShowJobs settings. For supplier Id 12, the first mode also admits
        ' unassigned rows ("FLD016 IS NULL or FLD016 = 12"), and the second admits only "FLD016 =
        ' 12".
        Dim q As String = ""
        If Main.SAMConfig.CurrentSupplier.ShowJobs = VisibleBy.SHOW_ONLY_JOBS_NOT_ASSIGNED_OR_BY_SUPPLIER Then

            q = String.Format(" AND (TAB050.FLD016 IS NULL or TAB050.FLD016 = {0})", Main.SAMConfig.CurrentSupplier.Id)
        ElseIf Main.SAMConfig.CurrentSupplier.ShowJobs = VisibleBy.SHOW_ONLY_JOBS_ASSIGNED_BY_SUPPLIER Then
            q = String.Format(" AND TAB050.FLD016 = {0}", Main.SAMConfig.CurrentSupplier.Id)

        End If

        ' For object 7, an empty q and code "3", the built-in query gets "WHERE TAB050.FLD006 = 7
        ' AND TAB050.FLD050 = '3'  ORDER BY".
        ListFailures.LoadList(String.Format(sql, _objectKey, q, _bronCode), "XTAB050")

        ' Each width sits in its own Try, so a configured query that lacks one of these columns
        ' still gets the other width set.
        With ListFailures.UltraGrid1.DisplayLayout.Bands(0)
            Try
                .Columns("Omschrijving").Width = 200
            Catch ex As Exception

            End Try
            Try
                .Columns("Status").Width = 100
            Catch ex As Exception

            End Try
        End With

        ' Stays hidden until a stored record is opened; loadFailure then shows it under permission
        ' 64.
        btnAddDocument.Visible = False

        ' Selects the row again and reopens it in the editor, as happens after a save.
        If currentKey > 0 Then
            ListFailures.GotoKeyID(currentKey)
            loadFailure(currentKey)
        End If

    End Sub


    Private Sub ListCtrl1_RowClicked(ByVal sender As Object, ByVal e As ListCtrl.RowClickedEventArgs) Handles ListFailures.RowClicked

        loadFailure(e.Key)

    End Sub

    ''' <summary>
    ''' Document raises the events handled below. The field is cleared after Show returns, which
    ''' also detaches those handlers.
    ''' </summary>
    Private Sub btnAddDocument_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddDocument.Click

        uploadDocuments = New Document(Me.Cursor)
        uploadDocuments.Title = "Open File"
        uploadDocuments.Filter = "All Files|*.*"
        uploadDocuments.InitialDirectory = "C:\Temp"
        uploadDocuments.MultipleFiles = True
        uploadDocuments.Show()
        uploadDocuments = Nothing

    End Sub

    ''' <summary>
    ''' Links each uploaded document to the current record through a new TBU013 row with FLU002 "2".
    ''' After saving, every other link of the same record is set to "1", so only the newest link
    ''' keeps "2". The buttons are then rebuilt.
    ''' </summary>
    Private Sub uploadDocuments_DocumentUploaded(ByVal sender As Object, ByVal document As String, ByVal documentId As Integer) Handles uploadDocuments.DocumentUploaded

        Dim SWRecord1 As SWRecord
        Dim err As String = ""

        SWRecord1 = Main.SW.GetRecord("TBU013", "")

        If SWRecord1.Add Then
            SWRecord1.PutField("FLU001", documentId)
            SWRecord1.PutField("FLU002", "2")
            SWRecord1.PutField("FLU007", _key)

            If SWRecord1.Save(err) Then
                Main.SW.ExecuteDB(String.Format("UPDATE TBU013 SET FLU002 = '1' WHERE FLU007 = {0} AND KEYID <> {1}", SWRecord1.GetField("FLU007"), SWRecord1.GetField("KEYID")), False)
                LoadDocuments()
            End If
        End If

    End Sub

    Private Sub uploadDocuments_AllDocumentsUploaded(ByVal documents As Integer) Handles uploadDocuments.AllDocumentsUploaded
        MsgBox(String.Format("Er zijn {0} bestand(en) geupload.", documents))
    End Sub

    Private Sub uploadDocuments_ErrorDuringUploading(ByVal [error] As String, ByVal document As String) Handles uploadDocuments.ErrorDuringUploading
        ' The error text serves as the format string, with the document name as {0}.
        MsgBox(String.Format([error], document), MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Rebuilds one button per document linked to _key in group 3. The group is reset to height 82
    ''' and hidden, and shown again only once a row is added. Buttons go five per row, 160 px apart,
    ''' in rows 33 px apart. iCol starts at 0, so the 6th document wraps to column 1 of row 2 and
    ''' the 7th sits at (160, 35).
    ''' </summary>
    Private Sub LoadDocuments()
        Dim sql As String
        Dim dt As DataTable = Nothing
        Dim group As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim container As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl = Nothing
        Dim button As Infragistics.Win.Misc.UltraButton
        Dim tooltip As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
        group = UltraExplorerBar1.Groups(3)
        With group
            container = .Container
            container.Size = New Size(699, 82)
            .Settings.ContainerHeight = 82
            .Text = "Documenten"
            .Visible = False
        End With

        Dim i As Integer
        Dim iRow As Integer
        Dim iCol As Integer

        ' Walks backwards over the 1-based Collection and detaches Click so the discarded buttons
        ' do not stay wired to this control.
        For i = _buttons.Count To 1 Step -1
            container.Controls.Remove(_buttons(i))
            RemoveHandler DirectCast(_buttons(i), Infragistics.Win.Misc.UltraButton).Click, AddressOf ButtonDocument_Click
        Next
        _buttons.Clear()
        iRow = 1
        ' RIGHT JOIN keeps a link even when its TBU012 row is missing; DocType and FileName are
        ' then DBNull. The TBU013 description overrides the TBU012 one.
        sql = "SELECT  TBU013.KEYID, TBU012.KEYID AS DocumentId, TBU012.FLU001 As DocType, ISNULL(TBU013.FLD_OM, TBU012.FLD_OM) AS Omschrijving, TBU012.FLU002 AS FileName " &
                " FROM TBU012 RIGHT JOIN TBU013 ON TBU012.KEYID = TBU013.FLU001 WHERE TBU013.FLU007 = {0}"

        If Main.SW.GetDataDB(dt, String.Format(sql, _key), "TBU013") AndAlso dt.Rows.Count > 0 Then
            For Each row As DataRow In dt.Rows
                iCol += 1
                If iCol = 6 Then
                    iCol = 1
                    iRow += 1
                End If
                button = New Infragistics.Win.Misc.UltraButton
                With button
                    ' DocType codes other than 1, 2, 3 and 5 get the generic image.
                    Select Case row("DocType")
                        Case "1"
                            .Appearance.Image = My.Resources.Image
                        Case "2"
                            .Appearance.Image = My.Resources.Word
                        Case "3"
                            .Appearance.Image = My.Resources.Excel
                        Case "5"
                            .Appearance.Image = My.Resources.Pdf
                        Case Else
                            .Appearance.Image = My.Resources.Others
                    End Select
                    .ImageTransparentColor = Color.White
                    tooltip = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                    ' IIf evaluates both arms, so the file-name fallback built with GetLastToken
                    ' and GetFirstToken is computed even when a description exists.
                    tooltip.ToolTipText = IIf(IsDBNull(row("Omschrijving")), row("FileName").ToString.GetLastToken("\"c).GetFirstToken("."c), row("Omschrijving"))
                    UltraToolTipManager1.SetUltraToolTip(button, tooltip)
                    .Text = IIf(IsDBNull(row("Omschrijving")), row("FileName").ToString.GetLastToken("\"c).GetFirstToken("."c), row("Omschrijving"))
                    ' ButtonDocument_Click passes this document id to DownloadShowFile.
                    .Tag = row("DocumentId").ToString
                    Dim p As New Point(0 + ((iCol - 1) * 160), ((iRow - 1) * 33) + 2)
                    .Location = p
                    .Anchor = AnchorStyles.Left Or AnchorStyles.Top
                    .Size = New Size(150, 25)
                    container.Controls.Add(button)
                    AddHandler button.Click, AddressOf ButtonDocument_Click
                    .Visible = True
                    ' The delete menu item carries the TBU013 link key, which documentDelete reads
                    ' from its Tag.
                    If row("KEYID") > 0 Then
                        button.ContextMenu = New ContextMenu
                        With button.ContextMenu.MenuItems.Add("Verwijderen", AddressOf documentDelete)
                            .Tag = row("KEYID")
                        End With
                    End If
                End With
                ' Height follows the row count: one row gives 28, two rows give 61.
                container.Size = New Size(container.Size.Width, ((iRow - 1) * 33) + 28)
                group.Visible = True
                _buttons.Add(button)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Does the same reset and button removal as LoadDocuments, without reading data, for when no
    ''' stored record is open.
    ''' </summary>
    Private Sub ClearDocuments()

        Dim container As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        With UltraExplorerBar1.Groups(3)
            container = .Container
            container.Size = New Size(699, 82)
            .Settings.ContainerHeight = 82
            .Text = "Documenten"
            .Visible = False
        End With


        For i As Integer = _buttons.Count To 1 Step -1
            container.Controls.Remove(_buttons(i))
            RemoveHandler DirectCast(_buttons(i), Infragistics.Win.Misc.UltraButton).Click, AddressOf ButtonDocument_Click
        Next
        _buttons.Clear()

    End Sub

    ''' <summary>
    ''' sender is the menu item, and its Tag is the link key. On success only the button is hidden,
    ''' through the menu's SourceControl, so _buttons still holds it until the next rebuild.
    ''' </summary>
    Private Sub documentDelete(ByVal sender As Object, ByVal e As System.EventArgs)

        uploadDocuments = New Document(Me.Cursor)

        If uploadDocuments.DeleteFromDocuments(sender.tag) Then
            sender.parent.sourcecontrol.visible = False
        End If

        uploadDocuments = Nothing

    End Sub

    ''' <summary>
    ''' A description is required. Each click wires a new BackgroundWorker and shows a progress form
    ''' that the completion handler closes or turns into an error message.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        If txtDescription.Value Is Nothing OrElse IsDBNull(txtDescription.Value) Then
            MsgBox("Omschrijving is een verplicht veld.", 16, "Fout bij opslaan")
            Exit Sub
        End If

        Dim threadBackground As New BackgroundWorker

        AddHandler threadBackground.DoWork, AddressOf bwSaveTicket_DoWork
        AddHandler threadBackground.RunWorkerCompleted, AddressOf bwSaveTicket_RunWorkerCompleted

        MainPG = New ProgressForm
        MainPG.ShowContinuousProgress("Bezig met opslaan", False)

        threadBackground.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Runs off the UI thread. A new record gets the object key and source code, while an existing
    ''' one is loaded by _key. On failure the error text goes to e.Result. On success _key takes the
    ''' saved KEYID, and measurements are saved under it if they were loaded.
    ''' </summary>
    Private Sub bwSaveTicket_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Dim SWRecord1 As SWRecord
        Dim err As String = ""

        SWRecord1 = Main.SW.GetRecord("TAB050", "")

        If _key = 0 Then
            SWRecord1.Add()
            SWRecord1.PutField("FLD006", _objectKey)
            SWRecord1.PutField("FLD050", _bronCode)
        Else
            SWRecord1.Load(_key)
        End If

        ' Control values must be read on the UI thread; Invoke blocks until the lambda has run, so
        ' every field is set before Save.
        Me.Invoke(New MethodInvoker(Sub()
            SWRecord1.PutField(txtDescription.Tag, txtDescription.Value)
            SWRecord1.PutField(txtBy.Tag, txtBy.Value)
            SWRecord1.PutField(txtCosts.Tag, txtCosts.Value)
            SWRecord1.PutField(txtDate.Tag, txtDate.Value)
            SWRecord1.PutField(txtHours.Tag, txtHours.Value)
            SWRecord1.PutField(txtInternalCosts.Tag, txtInternalCosts.Value)
            SWRecord1.PutField(txtRemarks.Tag, txtRemarks.Value)
            SWRecord1.PutField(cmbStatus.Tag, cmbStatus.Value)
            SWRecord1.PutField(cmbSupplier.Tag, cmbSupplier.Value)
            SWRecord1.PutField(cmbProgressState.Tag, cmbProgressState.Value)
            SWRecord1.PutField(cmbPump.Tag, cmbPump.Value)
        End Sub))

        If Not SWRecord1.Save(err) Then
            e.Result = err
        Else
            ' After the first save of a new record, _key changes from 0 to the new KEYID, so the
            ' next save loads that record instead of adding another.
            _key = SWRecord1.GetField("KEYID")

            If measurementsLoaded Then
                measurements.SaveMeasurements(_key)
            End If

        End If

    End Sub

    ''' <summary>
    ''' An exception thrown in DoWork arrives as e.Error. On success LoadGrid(_key) reselects and
    ''' reopens the saved record before the progress form hides.
    ''' </summary>
    Private Sub bwSaveTicket_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        ' DoWork sets Result only when saving fails, so Nothing without an error means success.
        If e.Error IsNot Nothing Then
            MainPG.ShowCloseButton("Actie is niet opgeslagen. Reden: " & e.Error.Message)
        ElseIf e.Result IsNot Nothing Then
            MainPG.ShowCloseButton("Actie is niet opgeslagen. Reden: " & e.Result)
        Else
            MainPG.Message = "Bezig met laden"
            LoadGrid(_key)
            MainPG.Hide()
        End If

    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim currentCursor As Cursor = Cursor
        ' Key 0 clears the editor for a new record; the cursor is restored afterwards.
        loadFailure(0)
        Cursor = currentCursor
    End Sub

    ''' <summary>
    ''' Entry point. objectKey arrives as a String and is stored in a Long field. The editor and
    ''' measurement groups stay hidden until a record is opened, and the document buttons are
    ''' cleared.
    ''' </summary>
    Sub LoadData(ByVal objectKey As String, Optional ByVal failureId As Integer = 0)

        Dim dtable As DataTable = Nothing

        _objectKey = objectKey
        dataIsLoading = True

        UltraExplorerBar1.Groups(1).Visible = False
        UltraExplorerBar1.Groups(2).Visible = False

        resetFields()
        _controls.Clear()
        _controls.Add(txtID)
        _controls.Add(txtDescription)
        _controls.Add(txtDate)
        _controls.Add(txtBy)
        _controls.Add(txtCosts)
        _controls.Add(txtDate)
        _controls.Add(txtHours)
        _controls.Add(txtInternalCosts)
        _controls.Add(txtRemarks)
        _controls.Add(cmbPump)
        _controls.Add(cmbSupplier)
        _controls.Add(cmbStatus)
        _controls.Add(cmbProgressState)

        dataIsLoading = False

        btnSave.Visible = False

        UltraExplorerBar1.Groups(1).Expanded = False

        ClearDocuments()

        ' The supplier label text comes from admin setting NAMESUPPLIER, with "Leverancier" as the
        ' default.
        If Main.GetDataDBFromCache(dtable, "SELECT KEYID, FLD_OM FROM TAB022 WHERE NOT FLD_OM IS NULL", "TAB022") Then

            If dtable.Rows.Count > 0 Then
                With cmbSupplier
                    .DataSource = dtable
                    .ValueMember = "KEYID"
                    .DisplayMember = "FLD_OM"
                End With
                lblSupplier.Visible = True
                lblSupplier.Text = Main.GetAdminInfo("NAMESUPPLIER", "Leverancier")
                cmbSupplier.Visible = True

            End If


        End If

        dtable = Nothing

        If Main.GetDataDBFromCache(dtable, String.Format("SELECT KEYID, FLD_OM FROM TAB017 WHERE FLD019 = {0}", _objectKey), "TAB017") Then
            With cmbPump
                .DataSource = dtable
                .ValueMember = "KEYID"
                .DisplayMember = "FLD_OM"
            End With
        End If

        dtable = Nothing

        ' LoadGrid may change _bronCode when failureId is above 0, so the empty-list text and the
        ' description list below use the code of that record.
        LoadGrid(failureId)
        ListFailures.NoRecordsText = String.Format("Er zijn nog geen {0} gemaakt voor deze voorziening, klik op Nieuw om er 1 toe te voegen", IIf(_bronCode = "3", "storingen", "acties"))

        ' Description suggestions come from TBU017 with FLU001 "1" for source "3", else "3".
        If Main.GetDataDBFromCache(dtable, String.Format("SELECT FLD_OM FROM TBU017 WHERE FLU001 = '{0}' AND NOT FLD_OM IS NULL", IIf(_bronCode = "3", "1", "3")), "TBU017") Then
            txtDescription.ValueMember = "FLD_OM"
            txtDescription.DisplayMember = "FLD_OM"
            txtDescription.DataSource = dtable
        End If

        dtable = Nothing

        If Main.GetDataDBFromCache(dtable, "SELECT * FROM TBU043 WHERE TBU043.FLU001 = '1'", "TBU043") Then

            ' A status is left out when another status points to it through FLU004. If row B has
            ' FLU004 equal to A's KEYID, A is skipped.
            For Each row As DataRow In dtable.Rows
                Dim b As Boolean = False
                For Each rowStatus As DataRow In dtable.Rows
                    If Not IsDBNull(rowStatus.Item("FLU004")) AndAlso rowStatus.Item("FLU004") = row("KEYID") Then
                        b = True
                        Exit For
                    End If
                Next

                ' Or does not short-circuit, so all three tests run. For source "3" every status
                ' that nothing points to is added; otherwise the person's JobStates must contain
                ' it or be empty.
                If Not b AndAlso (Main.SAMConfig.CurrentPerson.JobStates.ContainsToken(row("KEYID")) Or Main.SAMConfig.CurrentPerson.JobStates.Length = 0 Or _bronCode = "3") Then
                    cmbProgressState.Items.Add(New Infragistics.Win.ValueListItem(row("KEYID"), row("FLD_OM")))
                End If

            Next

        End If


        ' The New button appears only with permission 4 on the form.
        btnNew.Visible = Main.HasWinAuthorizationFromCache(4, authorizationForm)

    End Sub

    ''' <summary>
    ''' currentId is handed to LoadPersonelForComboDataSource, and the combo is rebound only when
    ''' that call succeeds.
    ''' </summary>
    Private Sub loadPersonal(Optional ByVal currentId As Integer = 0)

        Dim table As DataTable = Nothing

        If Main.LoadPersonelForComboDataSource(table, currentId) Then
            With txtBy
                .DataSource = table
                .ValueMember = "KEYID"
                .DisplayMember = "FLD_OM"
            End With
        End If

        table = Nothing

    End Sub


    ''' <summary>
    ''' When the call fails or returns no rows, the supplier combo keeps its previous source and
    ''' visibility.
    ''' </summary>
    Private Sub loadSupplier(Optional ByVal currentId As Integer = 0)

        Dim table As DataTable = Nothing

        If Main.LoadSupplierForComboDataSource(table, currentId) Then
            If table.Rows.Count > 0 Then
                With cmbSupplier
                    .DataSource = table
                    .ValueMember = "KEYID"
                    .DisplayMember = "FLD_OM"
                End With
                cmbSupplier.Visible = True
                lblSupplier.Visible = True
                lblSupplier.Text = Main.GetAdminInfo("NAMESUPPLIER", "Leverancier")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Measurements are read-only without permission 2. A new Measurements instance is loaded for
    ''' _key into container 4, and the flag lets save store them.
    ''' </summary>
    Private Sub loadMeasurements()

        Dim onlyRead As Boolean = Not Main.HasWinAuthorizationFromCache(2, authorizationForm)

        measurements = New Measurements("FLU001", _objectKey)

        measurements.LoadMeasurements(_key)

        measurements.DisplayMeasurements(UltraExplorerBarContainerControl4, onlyRead)

        measurementsLoaded = True

    End Sub

    ''' <summary>
    ''' The container and the flag are cleared first, so measurements of a previous record are not
    ''' saved under the key just opened. The group is shown only with permission 1 on FRU026.
    ''' </summary>
    Private Sub checkMeasurements()

        UltraExplorerBarContainerControl4.Controls.Clear()
        measurementsLoaded = False

        If Main.HasWinAuthorizationFromCache(1, "FRU026") Then
            UltraExplorerBar1.Groups(2).Visible = True
            ' Measurements load at once only with SHOWMEASUREMENTSINJOB set to "1". Otherwise they
            ' load when the group is expanded, or at once if it already is.
            If Main.GetAdminInfo("SHOWMEASUREMENTSINJOB", "0") = "1" Then

                loadMeasurements()
                UltraExplorerBar1.Groups(2).Expanded = True
            ElseIf UltraExplorerBar1.Groups(2).Expanded Then
                loadMeasurements()
            End If
        Else
            UltraExplorerBar1.Groups(2).Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Key 0 resets the fields, enables them per canEdit, and locks the supplier to the current
    ''' supplier if there is one. Otherwise the record is read and its columns are copied into the
    ''' controls. The editor group is then opened and the measurements are checked for the new _key.
    ''' </summary>
    Private Sub loadFailure(ByVal key As Integer)

        Dim SQL As String
        Dim dtRecord As DataRow = Nothing
        Dim canEdit As Boolean = Main.HasWinAuthorizationFromCache(2, authorizationForm)

        dataIsLoading = True

        _key = key

        If key = 0 Then
            resetFields()
            For i As Integer = 1 To _controls.Count
                _controls(i).enabled = canEdit
            Next
            loadPersonal()
            loadSupplier()
            If Main.SAMConfig.CurrentSupplier.Id > 0 Then
                cmbSupplier.Value = Main.SAMConfig.CurrentSupplier.Id
                cmbSupplier.Enabled = False
            End If
            ClearDocuments()
            btnAddDocument.Visible = False
        Else
            SQL = "SELECT TOP 1 TAB050.* FROM TAB050 WHERE TAB050.KEYID = {0}"

            If Main.SW.GetDataDB(dtRecord, String.Format(SQL, key), "TAB050") Then

                ' With BLOCKFINISHEDJOB "1", a source other than "3" and FLD002 "8", every field
                ' becomes read-only and Save stays hidden.
                If Main.GetAdminInfo("BLOCKFINISHEDJOB", "0") = "1" And Not _bronCode = "3" AndAlso dtRecord("FLD002") = "8" Then
                    canEdit = False
                End If

                For i As Integer = 1 To _controls.Count
                    ' Each registered control's Tag must name a TAB050 column, or the lookup
                    ' fails.
                    _controls(i).value = dtRecord(_controls(i).Tag)
                    _controls(i).Enabled = canEdit
                Next

                ' A supplier user cannot reassign a record that already has a supplier.
                If Main.SAMConfig.CurrentSupplier.Id > 0 AndAlso Not IsDBNull(cmbSupplier.Value) Then
                    cmbSupplier.Enabled = False
                End If

                ' With current supplier 12, a record assigned to 9 or to nobody hides hours and
                ' costs, and one assigned to 12 shows them. With no current supplier (Id 0) they
                ' are always shown.
                txtHours.Visible = Not (Main.SAMConfig.CurrentSupplier.Id > 0 AndAlso (IsDBNull(cmbSupplier.Value) OrElse cmbSupplier.Value <> Main.SAMConfig.CurrentSupplier.Id))
                txtInternalCosts.Visible = Not (Main.SAMConfig.CurrentSupplier.Id > 0 AndAlso (IsDBNull(cmbSupplier.Value) OrElse cmbSupplier.Value <> Main.SAMConfig.CurrentSupplier.Id))
                txtCosts.Visible = Not (Main.SAMConfig.CurrentSupplier.Id > 0 AndAlso (IsDBNull(cmbSupplier.Value) OrElse cmbSupplier.Value <> Main.SAMConfig.CurrentSupplier.Id))


                LoadDocuments()

                ' The lists are rebound with the record's current ids after the values have been
                ' set.
                loadPersonal(If(IsDBNull(txtBy.Value), 0, txtBy.Value))
                loadSupplier(If(IsDBNull(cmbSupplier.Value), 0, cmbSupplier.Value))

                btnAddDocument.Visible = Main.HasWinAuthorizationFromCache(64, authorizationForm)

            End If
        End If

        ' Applies to new records too, so Save needs permission 2 for both.
        btnSave.Visible = canEdit

        txtID.Enabled = False
        UltraExplorerBar1.Groups(1).Visible = True

        If Not UltraExplorerBar1.Groups(1).Expanded Then
            UltraExplorerBar1.Groups(1).Expanded = True
        End If

        ' Runs after _key is set, so measurements load for this record.
        checkMeasurements()

        dataIsLoading = False

    End Sub

    ''' <summary>
    ''' Defaults for a new record: the current date, zero amounts, status "1" and progress state 1.
    ''' </summary>
    Private Sub resetFields()

        txtID.Value = DBNull.Value
        txtBy.Value = DBNull.Value
        cmbSupplier.Value = DBNull.Value
        txtCosts.Value = 0
        txtDate.Value = DateTime.Now
        txtHours.Value = 0
        txtInternalCosts.Value = 0
        txtRemarks.Value = DBNull.Value
        cmbStatus.Value = "1"
        cmbProgressState.Value = 1
        cmbPump.Value = DBNull.Value
        txtDescription.Value = DBNull.Value

    End Sub

    ''' <summary>
    ''' Also handles btnReport. sender.Tag is a document id, and holding Ctrl passes False as the
    ''' second argument.
    ''' </summary>
    Private Sub ButtonDocument_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReport.Click

        Main.DownloadShowFile(sender.tag, Not Control.ModifierKeys = Keys.Control)

    End Sub

    ''' <summary>
    ''' Defaults to source "3" without running the Broncode setter, so the labels keep their
    ''' designer text until LoadGrid reopens a record.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        _bronCode = "3"

    End Sub

    ''' <summary>
    ''' Sets the code directly. The setter's relabelling runs only when LoadGrid is given a key.
    ''' </summary>
    Public Sub New(ByVal bronCode As String)

        ' This call is required by the designer.
        InitializeComponent()

        _bronCode = bronCode


    End Sub

    Private Sub UltraExplorerBar1_GroupExpanding(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.CancelableGroupEventArgs) Handles UltraExplorerBar1.GroupExpanding
        ' Each expansion of the Measurements group creates and loads a fresh Measurements
        ' instance.
        If e.Group.Key = "Measurements" Then
            loadMeasurements()
        End If

    End Sub
End Class
