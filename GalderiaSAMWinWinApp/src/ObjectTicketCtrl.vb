' Lists, edits and saves the tickets (TBU038 rows) that belong to one object key. LoadData stores
' the key, registers the bound editors in _controls, fills the lookup combos and calls LoadGrid,
' which fills the list and can reopen a ticket. A row click or New calls LoadTicket, which copies
' each column named by a control's Tag into that control and sets visibility from authorizations
' and admin settings. Saving snapshots the values in _controls order and writes them back by Tag
' on a BackgroundWorker, then reloads the list on the saved key. Documents, measurements and
' reports are keyed on _key, and dataIsLoading mutes the component, cause and solution cascade
' while values are filled in.
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library.Extensions

Public Class ObjectTicketCtrl
    Private combosLoaded As Integer
    Private containersLoaded As Integer
    ''' <summary>
    ''' Ordered, 1-based Collection of the bound editors. Each control's Tag is read as a TBU038
    ''' column name. LoadTicket, btnSave_Click and the save worker all walk it by index, so the
    ''' snapshot array and the PutField loop rely on the same order.
    ''' </summary>
    Private _controls As New Collection
    ''' <summary>
    ''' True while LoadData or LoadTicket is assigning values, so the ValueChanged handlers for
    ''' component type and cause don't clear fields or reload lists during a load.
    ''' </summary>
    Private dataIsLoading As Boolean
    ''' <summary>
    ''' Key of the object whose tickets are shown. It filters the list (FLU003), the pump combo and
    ''' measurements, and it is written into FLU003 of a new ticket.
    ''' </summary>
    Private _objectKey As Long
    Private _bronCode As String
    ''' <summary>
    ''' KEYID of the ticket on screen, with 0 meaning a new, unsaved ticket. LoadTicket sets it and
    ''' the save worker replaces it with the KEYID the record holds after saving.
    ''' </summary>
    Private _key As Long
    ''' <summary>
    ''' Document buttons currently placed in the Documents group, kept so LoadDocuments and
    ''' ClearDocuments can detach and remove them before building new ones.
    ''' </summary>
    Private _buttons As New Collection
    ''' <summary>
    ''' Set only once the Measurements group has been expanded; the save worker writes measurements
    ''' only when this is True.
    ''' </summary>
    Private measurementsLoaded As Boolean
    ''' <summary>
    ''' Declared WithEvents, so the upload handlers below are attached when a Document is assigned
    ''' here and detached when it is set to Nothing.
    ''' </summary>
    Private WithEvents uploadDocuments As Document
    Private measurements As Measurements

#Region "List"
    ''' <summary>
    ''' Fills ListTickets with the object's tickets, skipping FLU002 = '6' and newest FLD_ID first.
    ''' Placeholder {0} takes the object key and {1} an optional supplier filter. When currentKey is
    ''' above zero, that row is selected and opened.
    ''' </summary>
    Private Sub LoadGrid(Optional currentKey As Integer = 0)
        Dim strSQl As String
        Dim strRestriction As String = ""
        strSQl = "SELECT TBU038.KEYID AS KEYID, TBU038.FLD_ID as Melding, TBU038.FLD_OM as Omschrijving, " &
            "TBU038.FLU001 AS DtDatum, TBU043.FLD_OM As [Status], " &
            "TBU038.FLU026 as [DtStartDatum], " &
            "TBU038.FLU027 as [DtEindDatum], " &
            "TAB031.FLD_OM as [Door], " &
            "TAB022.FLD_OM as [Leverancier] " &
            "FROM TBU038 " &
            "LEFT JOIN TAB031 ON TBU038.FLU004 = TAB031.KEYID " &
            "LEFT JOIN TAB022 ON TBU038.FLU025 = TAB022.KEYID " &
            "LEFT JOIN TBU043 ON TBU038.FLU024 = TBU043.KEYID " &
            "WHERE TBU038.FLU002 <> '6' AND TBU038.FLU003 = {0} {1} " &
            "ORDER BY TBU038.FLD_ID DESC"

        ' Supplier filter by the current supplier's ShowTickets mode. With Id 12:
        ' unassigned-or-own gives " AND (TBU038.FLU025 IS NULL or TBU038.FLU025 = 12)", own-only
        ' gives " AND TBU038.FLU025 = 12", and any other mode leaves {1} empty, so no supplier
        ' filter applies.
        If SAMConfig.CurrentSupplier.ShowTickets = VisibleBy.SHOW_ONLY_JOBS_NOT_ASSIGNED_OR_BY_SUPPLIER Then
            strRestriction = String.Format(" AND (TBU038.FLU025 IS NULL or TBU038.FLU025 = {0})", SAMConfig.CurrentSupplier.Id)
        ElseIf SAMConfig.CurrentSupplier.ShowTickets = VisibleBy.SHOW_ONLY_JOBS_ASSIGNED_BY_SUPPLIER Then
            strRestriction = String.Format(" AND TBU038.FLU025 = {0}", SAMConfig.CurrentSupplier.Id)
        End If
        ListTickets.LoadList(String.Format(strSQl, _objectKey, strRestriction), "XTBU038")
        Dim ugBand As Infragistics.Win.UltraWinGrid.UltraGridBand = ListTickets.UltraGrid1.DisplayLayout.Bands(0)
        ' Each width is set in its own Try, so a missing column does not stop the other width from
        ' being set.
        Try
            ugBand.Columns("Omschrijving").Width = 200
        Catch ex As Exception

        End Try
        Try
            ugBand.Columns("Status").Width = 100
        Catch ex As Exception

        End Try
        ugBand = Nothing

        ' Stays hidden until LoadTicket opens a stored ticket and checks the document
        ' authorization.
        btnAddDocument.Visible = False 'Only after save is available
        ' After a save, LoadGrid(_key) takes this branch, so the saved ticket is selected and
        ' reloaded.
        If currentKey > 0 Then
            ListTickets.GotoKeyID(currentKey)
            LoadTicket(currentKey)
        End If
    End Sub

    ''' <summary>
    ''' The list raises the clicked row's key, which becomes the ticket to show.
    ''' </summary>
    Private Sub ListCtrl1_RowClicked(sender As Object, e As ListCtrl.RowClickedEventArgs) Handles ListTickets.RowClicked
        LoadTicket(e.Key)

    End Sub

    ''' <summary>
    ''' Entry point for an object. It must run before any ticket is opened, because LoadTicket and
    ''' the save path depend on _controls and _objectKey being set here.
    ''' </summary>
    Public Sub LoadData(objectKey As String, Optional ticketId As Integer = 0)
        Dim dtbData As DataTable = Nothing
        _objectKey = objectKey
        dataIsLoading = True
        ListTickets.NoRecordsText = "Er zijn nog geen meldingen gemaakt voor deze voorziening, klik op Nieuw om er 1 toe te voegen"
        'disable groups until clicked on a list item
        UltraExplorerBar1.Groups(1).Visible = False
        ' Groups 1 to 4 stay hidden until LoadTicket shows 1 and 2, chooses 3 and lets
        ' checkMeasurements choose 4.
        UltraExplorerBar1.Groups(2).Visible = False
        UltraExplorerBar1.Groups(3).Visible = False
        UltraExplorerBar1.Groups(4).Visible = False

        resetFields()

        ' Rebuilt on every call so the order stays fixed. Adding an editor here means its Tag must
        ' name a TBU038 column, since load and save both use it.
        _controls.Clear()
        _controls.Add(txtID)
        _controls.Add(txtDescription)
        _controls.Add(txtDate)
        _controls.Add(txtSummary)
        _controls.Add(cmbPersonel)
        _controls.Add(cmbCause)
        _controls.Add(cmbSolution)
        _controls.Add(cmbSupplier)
        _controls.Add(cmbComponentType)
        _controls.Add(txtEmailRequester)
        _controls.Add(txtTelephoneRequester)
        _controls.Add(txtRequester)
        _controls.Add(txtRemark)
        _controls.Add(txtCostsWO) 'UltraExplorerBarContainerControl6
        _controls.Add(txtExtraCosts)
        _controls.Add(txtLoanCosts)
        _controls.Add(txtOverruledCosts)
        _controls.Add(txtTotalCosts)
        _controls.Add(txtHoursWO)
        _controls.Add(txtHoursExtra)
        _controls.Add(txtOverruledHours)
        _controls.Add(txtTotalHours)
        _controls.Add(cmbPump)
        _controls.Add(cmbStatus)
        _controls.Add(cmbProgressState)
        _controls.Add(udtEndDate)
        _controls.Add(udtStartDate)
        dataIsLoading = False

        UltraExplorerBar1.Groups(1).Expanded = False
        'Hide save button becoz title is empty
        btnSave.Visible = False
        'Load pumps in combo
        dtbData = Nothing
        ' Pump choices are only the TAB017 rows whose FLD019 matches this object.
        If Main.SW.GetDataDB(dtbData, String.Format("SELECT KEYID, FLD_OM FROM TAB017 WHERE FLD019 = {0}", _objectKey), "TAB017") Then
            cmbPump.DataSource = dtbData
            cmbPump.ValueMember = "KEYID"
            cmbPump.DisplayMember = "FLD_OM"
        End If
        'Load descriptions
        If Main.SW.GetDataDB(dtbData, String.Format("SELECT FLD_OM FROM TBU017 WHERE FLU001 = '{0}' AND NOT FLD_OM IS NULL", "1"), "TBU017") Then
            ' Value and display are both FLD_OM, so the description text itself is what gets
            ' stored.
            txtDescription.ValueMember = "FLD_OM"
            txtDescription.DisplayMember = "FLD_OM"
            txtDescription.DataSource = dtbData
        End If

        'Load progressstates
        dtbData = Nothing
        ' Progress states are TAB043 rows with FLU001 = '2'.
        If Main.SW.GetDataDB(dtbData, "SELECT * FROM TBU043 WHERE TBU043.FLU001 = '2'", "TBU043") Then
            For Each drwItemState As DataRow In dtbData.Rows
                Dim bFound As Boolean = False
                ' A state is skipped when any row in the same result has it in FLU004.
                For Each drwPresentTicketState As DataRow In dtbData.Rows
                    If Not IsDBNull(drwPresentTicketState("FLU004")) AndAlso drwPresentTicketState("FLU004") = drwItemState("KEYID") Then
                        bFound = True
                        Exit For
                    End If
                Next
                ' An unskipped state is offered when the person's TicketStates token list holds
                ' its KEYID, or when that list is empty, which means no restriction.
                If Not bFound AndAlso (SAMConfig.CurrentPerson.TicketStates.ContainsToken(drwItemState("KEYID")) Or SAMConfig.CurrentPerson.TicketStates.Length = 0) Then
                    cmbProgressState.Items.Add(New Infragistics.Win.ValueListItem(drwItemState("KEYID"), drwItemState("FLD_OM")))
                End If

            Next
        End If

        ' Runs last, because opening a ticket through LoadGrid needs the controls and combos
        ' prepared above.
        LoadGrid(ticketId)
        btnNew.Visible = Main.SW.HasWinAuthorization(4, "FRU044") 'Toevoegen
    End Sub

    ''' <summary>
    ''' Binds the supplier combo to the rows from Main.LoadSupplierForComboDataSource, passing the
    ''' ticket's current supplier id (0 for none). When no rows come back, the combo and label keep
    ''' their previous visibility.
    ''' </summary>
    Private Sub loadSupplier(Optional currentId As Integer = 0)
        Dim dtbData As DataTable = Nothing
        If Main.LoadSupplierForComboDataSource(dtbData, currentId) Then
            If dtbData.Rows.Count > 0 Then
                cmbSupplier.DataSource = dtbData
                cmbSupplier.ValueMember = "KEYID"
                cmbSupplier.DisplayMember = "FLD_OM"
                cmbSupplier.Visible = True
                lblSupplier.Visible = True
                ' The label text comes from the NAMESUPPLIER admin setting, with "Leverancier" as
                ' its default.
                lblSupplier.Text = GetAdminInfo("NAMESUPPLIER", "Leverancier", False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Binds the personnel combo to Main.LoadPersonelForComboDataSource, passing the ticket's
    ''' current person id, or 0 for a new ticket.
    ''' </summary>
    Private Sub loadPersonel(Optional currentId As Integer = 0)
        Dim dtbData As DataTable = Nothing
        If Main.LoadPersonelForComboDataSource(dtbData, currentId) Then
            cmbPersonel.DataSource = dtbData
            cmbPersonel.ValueMember = "KEYID"
            cmbPersonel.DisplayMember = "FLD_OM"
        End If
        dtbData = Nothing
    End Sub

#End Region

#Region ""
    ''' <summary>
    ''' Defaults for a new ticket: the date is now, costs are Decimal zero, hours are zero,
    ''' component type is "1", status is 1 and progress state is 6. The other fields become DBNull,
    ''' so a save writes NULL for them.
    ''' </summary>
    Private Sub resetFields()
        txtID.Value = DBNull.Value
        txtDescription.Value = DBNull.Value
        txtDate.Value = Date.Now
        udtStartDate.Value = DBNull.Value
        udtEndDate.Value = DBNull.Value
        txtSummary.Value = DBNull.Value
        cmbPersonel.Value = DBNull.Value
        cmbSupplier.Value = DBNull.Value

        txtEmailRequester.Value = DBNull.Value
        txtTelephoneRequester.Value = DBNull.Value
        txtRequester.Value = DBNull.Value

        txtRemark.Value = DBNull.Value

        txtCostsWO.Value = 0D
        txtExtraCosts.Value = 0D
        txtLoanCosts.Value = 0D
        txtOverruledCosts.Value = 0D
        txtTotalCosts.Value = 0D
        txtHoursWO.Value = 0
        txtHoursExtra.Value = 0
        txtOverruledHours.Value = 0
        txtTotalHours.Value = 0

        cmbPump.Value = DBNull.Value
        cmbCause.Value = DBNull.Value
        cmbSolution.Value = DBNull.Value
        cmbSolution.Enabled = False
        cmbComponentType.Value = "1"

        cmbStatus.Value = 1
        cmbProgressState.Value = 6

    End Sub

    ''' <summary>
    ''' Shows ticket key, or a blank form when key is 0. It fills and enables the fields, reloads
    ''' documents and combos, resets measurements, and then lays out the optional sections from
    ''' admin settings. Edit rights come from authorization 2 on FRU044.
    ''' </summary>
    Private Sub LoadTicket(key As Integer)
        Dim strSQl As String
        Dim drwData As DataRow = Nothing
        Dim intCountWorkOrders As Integer = 0
        Dim bHasEditAuthorisation As Boolean = HasWinAuthorizationFromCache(2, "FRU044")

        dataIsLoading = True
        _key = key
        Dim bAllowSummary As Boolean

        If key = 0 Then
            resetFields()
            ' A new ticket gets editable fields only with edit authorization.
            For I As Integer = 1 To _controls.Count
                _controls.Item(I).enabled = bHasEditAuthorisation
            Next

            ' A user working for a supplier gets that supplier preset and locked on new tickets.
            If SAMConfig.CurrentSupplier.Id > 0 Then
                cmbSupplier.Value = SAMConfig.CurrentSupplier.Id
                cmbSupplier.Enabled = False
            End If
            If cmbSolution.Value Is Nothing Then
                cmbSolution.Enabled = False
            Else
                cmbSolution.Enabled = True
            End If
            ' Date and time are both entered; the date stays editable only for new tickets.
            txtDate.MaskInput = "{date} {time}"
            ClearDocuments()
            btnAddDocument.Visible = False
            dbtnOutput.Visible = False
            ' Both lists load with id 0 because a new ticket has no current person or supplier.
            loadPersonel()
            loadSupplier()
        Else
            'Load object
            strSQl = "SELECT TOP 1 TBU038.*, (select Count(TAB050.KEYID) from TAB050 where TAB050.FLU003 = TBU038.KEYID) as CountWO FROM TBU038 WHERE TBU038.KEYID = {0}"

            ' The loaded row also carries CountWO, the number of TAB050 rows whose FLU003 points
            ' at this ticket.
            If Main.SW.GetDataDB(drwData, String.Format(strSQl, key), "TBU038") Then
                ' With BLOCKFINISHEDTICKET set to "1", a ticket whose FLU002 is "4" opens
                ' read-only, even for users with edit rights.
                If GetAdminInfo("BLOCKFINISHEDTICKET", "0", False) = "1" AndAlso drwData("FLU002") = "4" Then ' Status (afgehandeld)
                    bHasEditAuthorisation = False
                End If
                intCountWorkOrders = drwData("CountWO")
                ' Each control takes the column named by its Tag and is enabled per the edit
                ' rights worked out above.
                For I As Integer = 1 To _controls.Count
                    _controls.Item(I).Value = drwData.Item(_controls.Item(I).Tag)
                    _controls.Item(I).enabled = bHasEditAuthorisation
                Next
                ' A supplier user cannot move a ticket that already has a supplier.
                If SAMConfig.CurrentSupplier.Id > 0 AndAlso Not IsDBNull(cmbSupplier.Value) Then
                    cmbSupplier.Enabled = False
                End If
                ' The creation date of a stored ticket can no longer be changed.
                txtDate.Enabled = False
                txtDate.MaskInput = "{date} {time}"

            End If
            LoadDocuments()
            ' The combos are rebuilt with the ids that were just loaded, passing 0 when the field
            ' is DBNull.
            loadPersonel(If(IsDBNull(cmbPersonel.Value), 0, cmbPersonel.Value))
            loadSupplier(If(IsDBNull(cmbSupplier.Value), 0, cmbSupplier.Value))
            ' Adding documents needs authorization 64 on FRU044.
            btnAddDocument.Visible = HasWinAuthorizationFromCache(64, "FRU044") 'Document toevoegen/verwijderen/importeren
            dbtnOutput.Visible = True
        End If
        ' Clears the previous ticket's measurement editors so they are never saved against this
        ' ticket.
        checkMeasurements()

        ' SHOWTICKETREQUESTER = "1" shows the requester fields and makes the first container 232
        ' high; otherwise they are hidden and it is 145 high.
        If GetAdminInfo("SHOWTICKETREQUESTER", "0", False) = "1" Then
            lblRequester.Visible = True
            txtRequester.Visible = True
            lblEmailRequester.Visible = True
            lblTelephoneRequester.Visible = True
            txtEmailRequester.Visible = True
            txtTelephoneRequester.Visible = True
            UltraExplorerBarContainerControl1.Size = New Size(UltraExplorerBarContainerControl1.Size.Width, 232)
        Else
            lblRequester.Visible = False
            txtRequester.Visible = False
            lblEmailRequester.Visible = False
            lblTelephoneRequester.Visible = False
            txtEmailRequester.Visible = False
            txtTelephoneRequester.Visible = False
            UltraExplorerBarContainerControl1.Size = New Size(UltraExplorerBarContainerControl1.Size.Width, 145)
        End If
        btnSave.Visible = bHasEditAuthorisation

        'summary alleen zichtbaar met oorzaak afhandeling fase er geen WOs zijn.
        If intCountWorkOrders > 0 Then
            ' With work orders present, the summary is read-only and hidden when empty. Without
            ' work orders it is editable and labelled "Afhandeling". bAllowSummary records whether
            ' it shows, which sets the container heights below.
            If txtSummary.Text.Length = 0 Then
                txtSummary.Visible = False
                lblSummary.Visible = False
                bAllowSummary = False
            Else
                txtSummary.Visible = True
                txtSummary.ReadOnly = True
                lblSummary.Visible = True
                lblSummary.Text = "Samenvatting"
                bAllowSummary = True
            End If
        Else
            txtSummary.Visible = True
            txtSummary.ReadOnly = False
            lblSummary.Visible = True
            lblSummary.Text = "Afhandeling"
            bAllowSummary = True
        End If

        ' SHOWTICKETCOMPSOLUTIONS = "1" shows component, pump, cause and solution. fillCauses and
        ' fillSolutions run in initial mode here, so each combo holds only the stored value until
        ' it gets focus.
        If GetAdminInfo("SHOWTICKETCOMPSOLUTIONS", "0", False) = "1" Then
            lblComponent.Visible = True
            cmbComponentType.Visible = True
            lblPump.Visible = True
            cmbPump.Visible = True
            ' A missing or non-numeric component type falls back to "1", so the comparisons below
            ' work on a numeric value.
            If IsDBNull(cmbComponentType.Value) OrElse Not CStr(cmbComponentType.Value).IsNumeric Then cmbComponentType.Value = "1"
            ' A pump is only chosen for component types 2 and 3.
            If cmbComponentType.Value = 2 Or cmbComponentType.Value = 3 Then
                cmbPump.Enabled = True
            Else
                cmbPump.Enabled = False
            End If

            'Defect (Oorzaak)
            fillCauses(cmbComponentType.Value)

            'Solution (Oplossing)
            fillSolutions(cmbCause.Value)

            ' Cause and solution follow the component combo's enabled state, which reflects the
            ' edit rights.
            cmbCause.Enabled = cmbComponentType.Enabled
            cmbSolution.Enabled = cmbComponentType.Enabled

            lblCause.Visible = True
            cmbCause.Visible = True
            lblSolution.Visible = True
            cmbSolution.Visible = True

            ' Container heights: with these fields 291 (summary shown) or 142; without them the
            ' summary moves up to the component row and the height is 213 or 56.
            lblSummary.Top = 148
            txtSummary.Top = 148

            If bAllowSummary Then
                UltraExplorerBarContainerControl5.Size = New Size(UltraExplorerBarContainerControl5.Size.Width, 291)
            Else
                UltraExplorerBarContainerControl5.Size = New Size(UltraExplorerBarContainerControl5.Size.Width, 142)
            End If

        Else
            lblComponent.Visible = False
            cmbComponentType.Visible = False
            lblPump.Visible = False
            cmbPump.Visible = False
            lblCause.Visible = False
            cmbCause.Visible = False
            lblSolution.Visible = False
            cmbSolution.Visible = False
            lblSummary.Top = lblComponent.Top
            txtSummary.Top = cmbComponentType.Top
            If bAllowSummary Then
                UltraExplorerBarContainerControl5.Size = New Size(UltraExplorerBarContainerControl5.Size.Width, 213)
            Else
                UltraExplorerBarContainerControl5.Size = New Size(UltraExplorerBarContainerControl5.Size.Width, 56)
            End If
        End If

        UltraExplorerBar1.Groups(1).Visible = True
        UltraExplorerBar1.Groups(2).Visible = True
        ' When txtCostsWO is hidden, the totals move up to the work-order row. With lblCostsWO at
        ' Y 10 and lblTotalCosts at Y 90, the label lands at Y 10; otherwise it keeps Y 90.
        lblTotalCosts.Location = New Point(lblTotalCosts.Location.X, IIf(txtCostsWO.Visible, lblTotalCosts.Location.Y, lblCostsWO.Location.Y))
        txtTotalCosts.Location = New Point(txtTotalCosts.Location.X, IIf(txtCostsWO.Visible, txtTotalCosts.Location.Y, txtCostsWO.Location.Y))
        lblTotalHours.Location = New Point(lblTotalHours.Location.X, IIf(txtCostsWO.Visible, lblTotalHours.Location.Y, lblHoursWO.Location.Y))
        txtTotalHours.Location = New Point(txtTotalHours.Location.X, IIf(txtCostsWO.Visible, txtTotalHours.Location.Y, txtHoursWO.Location.Y))

        ' Group 3 is hidden once work-order costs or hours are above zero, or when a supplier user
        ' views a ticket with no supplier or another supplier.
        If (Not IsDBNull(txtCostsWO.Value) AndAlso txtCostsWO.Value > 0) OrElse (Not IsDBNull(txtHoursWO.Value) AndAlso txtHoursWO.Value > 0) OrElse (SAMConfig.CurrentSupplier.Id > 0 AndAlso (IsDBNull(cmbSupplier.Value) OrElse cmbSupplier.Value <> SAMConfig.CurrentSupplier.Id)) Then
            UltraExplorerBar1.Groups(3).Visible = False
        Else
            UltraExplorerBar1.Groups(3).Visible = True
        End If
        If Not UltraExplorerBar1.Groups(1).Expanded Then
            UltraExplorerBar1.Groups(1).Expanded = True 'impact is nested event, waits till groups loaded then closes all and expands from 1 "Meldingscodes".
        End If
        UltraExplorerBar1.Groups(2).Expanded = True
        UltraExplorerBar1.Groups(3).Expanded = True
        ' Cleared only at the end, so every ValueChanged raised while filling above was ignored.
        dataIsLoading = False
    End Sub

#End Region

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Requires a description, which counts as missing when it is Nothing or DBNull. Control values
    ''' are copied into an array on the UI thread in _controls order, because the worker writes them
    ''' by that index and does not read the controls.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim worker As System.ComponentModel.BackgroundWorker

        If txtDescription.Value Is Nothing OrElse IsDBNull(txtDescription.Value) Then
            MsgBox("Omschrijving is een verplicht veld.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Fout bij opslaan")
        Else
            worker = New System.ComponentModel.BackgroundWorker
            AddHandler worker.DoWork, AddressOf bwSaveTicket_DoWork
            AddHandler worker.RunWorkerCompleted, AddressOf bwSaveTicket_RunWorkerCompleted
            Main.MainPG = New ProgressForm
            ' The progress form is closed or turned into an error message by
            ' bwSaveTicket_RunWorkerCompleted.
            Main.MainPG.ShowContinuousProgress("Bezig met opslaan")
            Dim values(_controls.Count - 1) As Object
            For I As Integer = 1 To _controls.Count
                values(I - 1) = _controls.Item(I).Value
            Next
            worker.RunWorkerAsync(values)
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It adds or loads the TBU038 record, writes every snapshot value
    ''' to the column in the matching control's Tag, and saves. A non-Nothing e.Result carries the
    ''' failure text to the completed handler.
    ''' </summary>
    Private Sub bwSaveTicket_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Dim strResults As String = ""
        Dim swrTicket As SWRecord = Main.SW.GetRecord("TBU038", "")

        ' A new ticket also gets the object key and the current time as FLU001.
        If _key = 0 Then
            swrTicket.Add()
            swrTicket.PutField("FLU003", _objectKey)
            swrTicket.PutField("FLU001", Date.Now)
        Else
            swrTicket.Load(_key)
        End If
        For I As Integer = 1 To _controls.Count
            swrTicket.PutField(_controls.Item(I).Tag, CType(e.Argument, Object())(I - 1))
        Next

        If Not swrTicket.Save(strResults) Then
            ' A non-Nothing Result marks failure.
            e.Result = strResults
        Else
            ' _key now holds the stored KEYID, so a new ticket is reopened as existing after the
            ' reload.
            _key = swrTicket.GetField("KEYID")
            ' Measurements are stored under the ticket key, and only when the Measurements group
            ' was opened for this ticket.
            If measurementsLoaded Then
                measurements.SaveMeasurements(_key)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the exception or the save message in the progress form, which then offers a close
    ''' button. On success, LoadGrid(_key) reselects and reloads the saved ticket.
    ''' </summary>
    Private Sub bwSaveTicket_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        If e.Error IsNot Nothing Then
            MainPG.ShowCloseButton("Melding is niet opgeslagen. Reden: " & e.Error.Message)
        ElseIf e.Result IsNot Nothing Then
            MainPG.ShowCloseButton("Melding is niet opgeslagen. Reden: " & e.Result)
        Else
            MainPG.Message = "Bezig met laden"
            LoadGrid(_key)
            MainPG.Hide()
        End If
    End Sub

#Region "Measurements"

    ''' <summary>
    ''' Builds a new Measurements for column "FLU006" and this object, loads the values for _key (0
    ''' for a new ticket) into container 7, and marks measurements as present for the next save.
    ''' </summary>
    Private Sub loadMeasurements(Optional readOnlyMode As Boolean = False)
        measurements = New Measurements("FLU006", _objectKey)
        measurements.LoadMeasurements(_key)
        measurements.DisplayMeasurements(UltraExplorerBarContainerControl7, readOnlyMode)
        measurementsLoaded = True
    End Sub

    ''' <summary>
    ''' Empties the measurement panel and clears the flag, so nothing is saved until the group is
    ''' expanded again. The group shows only with authorization 1 on FRU026 and starts collapsed, so
    ''' expanding it triggers a fresh load.
    ''' </summary>
    Private Sub checkMeasurements()
        UltraExplorerBarContainerControl7.Controls.Clear()
        measurementsLoaded = False
        If HasWinAuthorizationFromCache(1, "FRU026") Then 'tonen van metingen/tellerstanden 
            UltraExplorerBar1.Groups(4).Visible = True
        Else
            UltraExplorerBar1.Groups(4).Visible = False
        End If
        UltraExplorerBar1.Groups(4).Expanded = False
    End Sub

#End Region

#Region " SmartWare Document Management"

    ''' <summary>
    ''' Opens the multi-file upload dialog. Its events reach the handlers below through the
    ''' WithEvents field while it is assigned.
    ''' </summary>
    Private Sub btnAddDocument_Click(sender As Object, e As EventArgs) Handles btnAddDocument.Click
        uploadDocuments = New Document(Cursor)
        uploadDocuments.Title = "Open File"
        uploadDocuments.Filter = "All Files|*.*"
        uploadDocuments.InitialDirectory = "C:\Temp"
        uploadDocuments.MultipleFiles = True
        uploadDocuments.Show()
        uploadDocuments = Nothing  'Hack zonder dit merk je niet dat een document is toegevoegd.
    End Sub

    ''' <summary>
    ''' Each uploaded document is linked to this ticket through a new TBU013 row (FLU001 document
    ''' id, FLU008 ticket key, FLU002 "2"). After saving, every other link of the ticket is set to
    ''' '1', so the newest link is the only one holding '2'; the buttons are then rebuilt.
    ''' </summary>
    Private Sub uploadDocuments_DocumentUploaded(sender As Object, document As String, documentId As Integer) Handles uploadDocuments.DocumentUploaded
        Dim strResult As String = ""
        Dim swrObjectUTD As SWRecord
        swrObjectUTD = Main.SW.GetRecord("TBU013")
        If swrObjectUTD.Add Then
            swrObjectUTD.PutField("FLU001", documentId)
            swrObjectUTD.PutField("FLU002", "2") 'default 
            swrObjectUTD.PutField("FLU008", _key)
            If swrObjectUTD.Save(strResult) Then
                Main.SW.ExecuteDB(String.Format("UPDATE TBU013 SET FLU002 = '1' WHERE FLU008 = {0} AND KEYID <> {1}", swrObjectUTD.GetField("FLU008"), swrObjectUTD.GetField("KEYID")))
                LoadDocuments()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shown once with the number of files reported by the dialog.
    ''' </summary>
    Private Sub uploadDocuments_AllDocumentsUploaded(documents As Integer) Handles uploadDocuments.AllDocumentsUploaded
        MsgBox(String.Format("Er zijn {0} bestand(en) geupload.", documents))
    End Sub

    ''' <summary>
    ''' The error text is used as a format string with the document name as {0}.
    ''' </summary>
    Private Sub uploadDocuments_ErrorDuringUploading([error] As String, document As String) Handles uploadDocuments.ErrorDuringUploading
        MsgBox(String.Format([error], document), MsgBoxStyle.Information)
    End Sub

#End Region

#Region "Documents"

    ''' <summary>
    ''' Rebuilds the document buttons in explorer group 7 from the TBU013 links of _key. The group
    ''' stays hidden when the ticket has no links. The RIGHT JOIN keeps links whose TBU012 row is
    ''' missing, and those get the fallback icon.
    ''' </summary>
    Private Sub LoadDocuments()
        Dim strSQl As String
        Dim dtbData As DataTable = Nothing
        Dim expGroup As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim expContainer As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl = Nothing


        expGroup = UltraExplorerBar1.Groups(7)
        With expGroup.Container
            .Size = New Size(699, 82)
            expGroup.Settings.ContainerHeight = 82
            expGroup.Text = "Documenten"
            expContainer = expGroup.Container
            expGroup.Visible = False
        End With

        'Un-Load tree
        Dim btn As Infragistics.Win.Misc.UltraButton
        Dim ttp As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo

        ' Old buttons are removed from last to first, their click handler detached and their menu
        ' and button disposed, before new ones are added.
        For b As Integer = _buttons.Count To 1 Step -1
            expContainer.Controls.Remove(_buttons.Item((b)))
            RemoveHandler CType(_buttons.Item(b), Infragistics.Win.Misc.UltraButton).Click, AddressOf ButtonDocument_Click
            If CType(_buttons.Item(b), Control).ContextMenu IsNot Nothing Then CType(_buttons.Item(b), Control).ContextMenu.Dispose()
            CType(_buttons.Item(b), Control).Dispose()
        Next
        _buttons.Clear()

        Dim intGroepVerzameling As Integer = 1 'var met groeperings van maximaal 5 documenten
        strSQl = "SELECT  TBU013.KEYID, TBU012.KEYID AS DocumentId, TBU012.FLU001 As DocType, ISNULL(TBU013.FLD_OM, TBU012.FLD_OM) AS Omschrijving, TBU012.FLU002 AS FileName " &
        " FROM TBU012 RIGHT JOIN TBU013 ON TBU012.KEYID = TBU013.FLU001 WHERE TBU013.FLU008 = {0}"

        If Main.SW.GetDataDB(dtbData, String.Format(strSQl, _key), "TBU013") AndAlso dtbData.Rows.Count > 0 Then
            Dim intObjectCount As Integer = 0
            For Each drwData In dtbData.Rows
                intObjectCount += 1
                ' Five buttons per row, 160 px apart, rows 33 px apart. The 7th document gets
                ' count 2 in row 2, so X = 160 and Y = 33 + 2 = 35, and the container becomes 33 +
                ' 28 = 61 high.
                If intObjectCount = 6 Then 'Reset de regel
                    intObjectCount = 1
                    intGroepVerzameling += 1
                End If
                btn = New Infragistics.Win.Misc.UltraButton
                With btn
                    ' The icon follows DocType; any unlisted type gets the Others image.
                    Select Case drwData.Item("DocType")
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
                    'Building tooltiptext
                    ttp = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                    ' Tooltip and caption use the link's description when present; otherwise they
                    ' use FileName cut with GetLastToken on backslash and then GetFirstToken on
                    ' dot.
                    ttp.ToolTipText = IIf(IsDBNull(drwData.Item("Omschrijving")), drwData.Item("FileName").ToString().GetLastToken("\"c).GetFirstToken("."c), drwData.Item("Omschrijving"))
                    UltraToolTipManager1.SetUltraToolTip(btn, ttp)
                    .Text = IIf(IsDBNull(drwData.Item("Omschrijving")), drwData.Item("FileName").ToString().GetLastToken("\"c).GetFirstToken("."c), drwData.Item("Omschrijving"))
                    ' The document id in Tag is what ButtonDocument_Click passes to
                    ' DownloadShowFile.
                    .Tag = drwData.Item("DocumentId").ToString
                    .Location = New Point(0 + (intObjectCount - 1) * 160, ((intGroepVerzameling - 1) * 33) + 2)
                    .Anchor = AnchorStyles.Left Or AnchorStyles.Top
                    .Size = New Size(150, 25)
                    expContainer.Controls.Add(btn)
                    AddHandler btn.Click, AddressOf ButtonDocument_Click
                    .Visible = True
                    ' Only links with a positive KEYID get a delete menu, and the menu item's Tag
                    ' holds that TBU013 KEYID for documentDelete.
                    If drwData.Item("KEYID") > 0 Then 'Only option for stored document
                        btn.ContextMenu = New ContextMenu()
                        btn.ContextMenu.MenuItems.Add("Verwijderen", AddressOf documentDelete).Tag = drwData.Item("KEYID")
                    End If
                End With

                expContainer.Size = New Size(expContainer.Size.Width, ((intGroepVerzameling - 1) * 33) + 28)
                expGroup.Visible = True
                _buttons.Add(btn)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Empties group 7 for a new ticket: resets its size and title, hides it, and removes the
    ''' buttons from the container with their click handlers detached.
    ''' </summary>
    Private Sub ClearDocuments()
        Dim expGroup As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim expContainer As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl

        expGroup = UltraExplorerBar1.Groups(7)
        With expGroup.Container
            .Size = New Size(699, 82)
            expGroup.Settings.ContainerHeight = 82
            expGroup.Text = "Documenten"
            expContainer = expGroup.Container
            expGroup.Visible = False
        End With

        For b As Integer = _buttons.Count To 1 Step -1
            expContainer.Controls.Remove(_buttons.Item((b)))
            RemoveHandler CType(_buttons.Item(b), Infragistics.Win.Misc.UltraButton).Click, AddressOf ButtonDocument_Click
        Next
        _buttons.Clear()
    End Sub


    ''' <summary>
    ''' Late-bound: sender is the menu item whose Tag holds the link KEYID. On a successful delete
    ''' only the button is hidden; the list is not rebuilt.
    ''' </summary>
    Private Sub documentDelete(sender As Object, e As EventArgs)
        uploadDocuments = New Document(Cursor)
        If uploadDocuments.DeleteFromDocuments(sender.tag) Then
            sender.parent.sourcecontrol.visible = False 'Applicaties groeperen buttons in 1 container alleen removecontrol forceert layout opnieuw.
        End If
        uploadDocuments = Nothing
    End Sub

    ''' <summary>
    ''' Holding Ctrl passes False as the second argument of DownloadShowFile.
    ''' </summary>
    Private Sub ButtonDocument_Click(sender As Object, e As EventArgs)
        DownloadShowFile(sender.tag, Not (ModifierKeys = Keys.Control))
    End Sub


#End Region

    ''' <summary>
    ''' Opens a blank ticket and puts back the cursor that was active before.
    ''' </summary>
    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        Dim cursor As Cursor = Me.Cursor
        LoadTicket(0)
        Me.Cursor = cursor
    End Sub

    ''' <summary>
    ''' Only a user's pick that is in the list clears the solution and loads the full solution list
    ''' for the new cause.
    ''' </summary>
    Private Sub cmbOorzaak_Validated(sender As Object, e As EventArgs) Handles cmbCause.ValueChanged
        If Not dataIsLoading AndAlso cmbCause.IsItemInList Then
            cmbSolution.Value = Nothing
            fillSolutions(cmbCause.Value, False)
        End If
    End Sub

    ''' <summary>
    ''' fillSolutions only tests this argument for Nothing; its query always uses cmbCause.Value.
    ''' </summary>
    Private Sub cmbSolution_GotFocus(sender As Object, e As EventArgs) Handles cmbSolution.GotFocus
        fillSolutions(cmbComponentType.Value, False)
    End Sub

    ''' <summary>
    ''' In initial mode with a stored solution, only that TAB041 row is bound, so the combo can show
    ''' it. Otherwise it binds the solutions linked to cmbCause through TBU046, ordered by FLU003
    ''' with NULL as '0'. If none are linked it binds every described TAB041 row. An empty result, a
    ''' failed query or no cause disables the combo.
    ''' </summary>
    Private Sub fillSolutions(cause As Object, Optional initialLoading As Boolean = True)
        Dim dtbData As DataTable = Nothing

        If initialLoading And Not IsNothing(cmbSolution.Value) AndAlso Not IsDBNull(cmbSolution.Value) Then
            If GetDataDBFromCache(dtbData, String.Format("SELECT TAB041.KEYID, TAB041.FLD_OM FROM TAB041 WHERE KEYID = {0}", cmbSolution.Value), "TAB041") AndAlso dtbData.Rows.Count > 0 Then
                cmbSolution.ValueMember = "KEYID"
                cmbSolution.DisplayMember = "FLD_OM"
                cmbSolution.DataSource = dtbData
                cmbSolution.Enabled = True
            End If
        Else
            If Not cause Is Nothing Then
                If GetDataDBFromCache(dtbData, String.Format("SELECT TAB041.KEYID, TAB041.FLD_OM FROM TBU046 LEFT JOIN TAB041 ON TBU046.FLU002 = TAB041.KEYID WHERE NOT TAB041.FLD_OM IS NULL AND TBU046.FLU001 = {0} ORDER BY ISNULL(TBU046.FLU003,'0')", cmbCause.Value), "TAB041") Then
                    If dtbData.Rows.Count = 0 Then
                        GetDataDBFromCache(dtbData, "SELECT TAB041.KEYID, TAB041.FLD_OM FROM TAB041 WHERE NOT TAB041.FLD_OM IS NULL", "TAB041")
                    End If
                    If dtbData.Rows.Count > 0 Then
                        cmbSolution.ValueMember = "KEYID"
                        cmbSolution.DisplayMember = "FLD_OM"
                        cmbSolution.DataSource = dtbData
                        cmbSolution.Enabled = True
                    Else
                        cmbSolution.Value = Nothing
                        cmbSolution.Enabled = False
                    End If
                Else
                    cmbSolution.Enabled = False
                End If
            Else
                cmbSolution.Value = Nothing
                cmbSolution.Enabled = False
            End If

        End If


    End Sub

    Private Sub UltraExplorerBarContainerControl5_Paint(sender As Object, e As PaintEventArgs) Handles UltraExplorerBarContainerControl5.Paint

    End Sub

    ''' <summary>
    ''' The pump enable rule runs on every change; only user changes clear cause and solution and
    ''' reload the cause list.
    ''' </summary>
    Private Sub cmbComponentType_Validated(sender As Object, e As EventArgs) Handles cmbComponentType.ValueChanged
        If cmbComponentType.IsItemInList Then
            If cmbComponentType.Value = 2 Or cmbComponentType.Value = 3 Then
                cmbPump.Enabled = True
            Else
                cmbPump.Enabled = False
            End If
            If Not (dataIsLoading) Then
                cmbCause.Value = Nothing
                cmbSolution.Value = Nothing
                cmbSolution.Enabled = False
                fillCauses(cmbComponentType.Value, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' In initial mode with a stored cause, only that TAB029 row is bound. Otherwise it binds the
    ''' causes whose FLU001 equals the component or is '6'; component 2, for example, gives FLU001 =
    ''' '2' OR '6'. With no match it falls back to rows where FLU001 is NULL. If that is empty too,
    ''' cause and solution are both cleared and disabled.
    ''' </summary>
    Private Sub fillCauses(component As Object, Optional initialLoaded As Boolean = True)
        Dim dtbData As DataTable = Nothing

        If initialLoaded And Not IsNothing(cmbCause.Value) AndAlso Not IsDBNull(cmbCause.Value) Then
            If GetDataDBFromCache(dtbData, String.Format("SELECT KEYID, FLD_OM FROM TAB029 WHERE NOT FLD_OM IS NULL AND KEYID = {0} ORDER BY FLU002", cmbCause.Value), "TAB029") AndAlso dtbData.Rows.Count > 0 Then
                cmbCause.ValueMember = "KEYID"
                cmbCause.DisplayMember = "FLD_OM"
                cmbCause.DataSource = dtbData
                cmbCause.Enabled = True
            End If
        Else
            If GetDataDBFromCache(dtbData, String.Format("SELECT KEYID, FLD_OM FROM TAB029 WHERE NOT FLD_OM IS NULL AND (FLU001 = '{0}' OR FLU001 = '6') ORDER BY FLU002", component), "TAB029") Then
                If dtbData.Rows.Count = 0 Then
                    GetDataDBFromCache(dtbData, "SELECT KEYID, FLD_OM FROM TAB029 WHERE NOT FLD_OM IS NULL AND FLU001 IS NULL ORDER BY FLU002", "TAB029")
                End If
                If dtbData.Rows.Count > 0 Then
                    cmbCause.ValueMember = "KEYID"
                    cmbCause.DisplayMember = "FLD_OM"
                    cmbCause.DataSource = dtbData
                    cmbCause.Enabled = True
                Else
                    cmbCause.Value = Nothing
                    cmbCause.Enabled = False
                    cmbSolution.Value = Nothing
                    cmbSolution.Enabled = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Measurements load lazily when their group expands: editable for a new ticket, otherwise
    ''' read-only without edit authorization 2 on FRU044. Each expansion builds a new Measurements
    ''' instance.
    ''' </summary>
    Private Sub UltraExplorerBar1_GroupExpanding(sender As Object, e As Infragistics.Win.UltraWinExplorerBar.CancelableGroupEventArgs) Handles UltraExplorerBar1.GroupExpanding
        If e.Group.Key = "Measurements" Then
            If _key = 0 Then
                loadMeasurements()
            Else
                loadMeasurements(Not HasWinAuthorizationFromCache(2, "FRU044"))
            End If
        End If
    End Sub

#Region "Reporting"

    ''' <summary>
    ''' Output 1 prints the current ticket; any other value publishes it through PublishReport with
    ''' an empty file path.
    ''' </summary>
    Private Sub CreateReport(output As Integer)
        Dim objReport As ReportTicket = New ReportTicket()
        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)
        Select Case output
            Case 1
                objReport.PrintReport(_key)
            Case Else
                Dim strFile As String = ""
                objReport.PublishReport(_key, False, strFile)
        End Select
    End Sub

    ''' <summary>
    ''' The toolbar keys "To PDF" and "To Printer" pick the output passed to CreateReport.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Select Case e.Tool.Key
            Case "To PDF"
                CreateReport(2)
            Case "To Printer"
                CreateReport(1)
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Gaining focus replaces the single stored cause with the full list for the current component
    ''' type.
    ''' </summary>
    Private Sub cmbCause_GotFocus(sender As Object, e As EventArgs) Handles cmbCause.GotFocus
        fillCauses(cmbComponentType.Value, False)
    End Sub

End Class
