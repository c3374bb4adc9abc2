' Lets a user edit, create, close, copy and save an inspection held in the shared _inspection
' object, and manage the documents attached to it. Each Validated handler copies one edited
' control value into _inspection, but only when _dataIsLoading and _inspectionIsClosed are both
' False. Creating, closing and online saving run on BackgroundWorkers; the ProgressForm is stored
' in the shared pg field first so the completion handler can hide it or leave it open with a
' message. Document buttons are built in the explorer bar's document group from a database query,
' tracked in _documentButtons and torn down by ClearDocuments before each rebuild. Other explorer
' bar groups are filled only the first time they expand, and reports are printed or published from
' the toolbar.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports BelmeDex.AldeNor.Library
Imports System.ComponentModel
Imports Galderia.SAM.Win.Library
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinToolTip

Partial Public Class ObjectInspectionV2Ctrl
    Inherits System.Windows.Forms.UserControl

#Region "Private Const"



#End Region


#Region "Private Stuff"

    ''' <summary>
    ''' Late-bound on sender, so it only works while the handled control exposes a BorderStyle
    ''' property; LostFocus undoes it with ResetBorderStyle.
    ''' </summary>
    Private Sub control_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInspectionDate.GotFocus

        sender.BorderStyle = 13

    End Sub

    Private Sub control_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInspectionDate.LostFocus

        sender.ResetBorderStyle()

    End Sub

    ''' <summary>
    ''' Not wired with Handles; the control's Tag must hold a comboBoxTag whose Group sits in an
    ''' explorer bar, or the cast or member access fails.
    ''' </summary>
    Private Sub inspectionControl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        CType(sender.tag, comboBoxTag).Group.ExplorerBar.EnsureActiveControlInView(True)

    End Sub

    ''' <summary>
    ''' For the last control of a group, expands the next group and keeps the current group and the
    ''' control visible. Example: if the tag's group is at index 2 of 4 groups, group 3 is expanded;
    ''' at index 3 of 4 there is no next group and only the scrolling runs.
    ''' </summary>
    Private Sub lastInspectionControl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim _n As Integer

        _n = CType(sender.tag, comboBoxTag).Group.ExplorerBar.Groups.IndexOf(CType(sender.tag, comboBoxTag).Group)

        If _n + 1 < CType(sender.tag, comboBoxTag).Group.ExplorerBar.Groups.Count Then
            CType(sender.tag, comboBoxTag).Group.ExplorerBar.Groups(_n + 1).Expanded = True
            If Not (CType(sender.tag, comboBoxTag).Group.IsInView) Then
                CType(sender.tag, comboBoxTag).Group.EnsureGroupInView()
            End If
        End If

        ' Runs whether or not a next group exists, so the focused control is always scrolled into
        ' its group's container.
        CType(CType(sender.tag, comboBoxTag).Group.Container, ScrollableControl).ScrollControlIntoView(sender)

    End Sub

    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click

        ' Stays False, and nothing is created, only when an unsaved inspection exists and the user
        ' answers Yes to going back to save it.
        Dim _processPending As Boolean

        If Not (_inspection Is Nothing) Then

            If _inspection.IsChanged Then

                ' DefaultButton2 makes No the default, so pressing Enter discards the unsaved
                ' changes and goes on creating.
                If MsgBox("De inspectie is nog NIET opgeslagen, wilt u teruggaan om de gegevens alsnog op te slaan?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                    _processPending = True
                End If

            Else
                _processPending = True
            End If

        Else
            _processPending = True
        End If

        If _processPending Then
            Dim _bwLoadMeasurements As New BackgroundWorker
            AddHandler _bwLoadMeasurements.DoWork, AddressOf bwCreateInpspection_DoWork
            AddHandler _bwLoadMeasurements.RunWorkerCompleted, AddressOf bwCreateInpspection_RunWorkerCompleted

            ' pg must be assigned before RunWorkerAsync, because the completion handler hides this
            ' same form.
            pg = New ProgressForm
            pg.ShowContinuousProgress("Inspectie wordt aangemaakt", False)
            _bwLoadMeasurements.RunWorkerAsync()

        End If


    End Sub

    ''' <summary>
    ''' Runs on a worker thread, so it must not touch controls; _inspection and the message are
    ''' passed to CreateInspection and the message becomes the result.
    ''' </summary>
    Private Sub bwCreateInpspection_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Dim _message = ""


        ' Both branches store the same message, so the completion handler tells success from
        ' failure only by whether that message is empty.
        If InspectionModel.CreateInspection(_objectId, _inspection, _message) Then
            e.Result = _message
            Exit Sub
        End If

        e.Result = _message

    End Sub

    Private Sub bwCreateInpspection_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        pg.Hide()

        ' A zero-length message counts as success: the new inspection and its grid are loaded; any
        ' text is shown as the error.
        If e.Result.ToString.Length = 0 Then

            LoadInspection()
            loadGrid(_inspection.Id, False)

        Else
            MsgBox(e.Result, MsgBoxStyle.Critical, "Fout bij maken van een nieuwe inspectie")

        End If

    End Sub

    ''' <summary>
    ''' Starts a multi-file upload through the Document helper; the Handles clauses on
    ''' _uploadDocuments below receive its DocumentUploaded, AllDocumentsUploaded and
    ''' ErrorDuringUploading events.
    ''' </summary>
    Private Sub btnAddDocument_Click(sender As Object, e As EventArgs) Handles btnAddDocument.Click

        _uploadDocuments = New Document(Me.Cursor)

        _uploadDocuments.Title = "Open File"
        _uploadDocuments.Filter = "All Files|*.*"

        _uploadDocuments.InitialDirectory = "C:\Temp"
        _uploadDocuments.MultipleFiles = True

        _uploadDocuments.Show()
        _uploadDocuments = Nothing

    End Sub

    ''' <summary>
    ''' Links each uploaded document's id to the current inspection as soon as that single upload
    ''' completes.
    ''' </summary>
    Private Sub uploadDocuments_DocumentUploaded(sender As Object, document As String, documentId As Integer) Handles _uploadDocuments.DocumentUploaded

        _inspection.AddDocument(documentId)

    End Sub

    ''' <summary>
    ''' Rebuilds the document buttons once the whole batch is done, then reports how many files were
    ''' uploaded.
    ''' </summary>
    Private Sub uploadDocuments_AllDocumentsUploaded(documents As Integer) Handles _uploadDocuments.AllDocumentsUploaded

        LoadDocuments()

        MsgBox($"Er zijn {documents} bestand(en) geupload.")

    End Sub

    Private Sub uploadDocuments_ErrorDuringUploading([error] As String, document As String) Handles _uploadDocuments.ErrorDuringUploading

        ' The error text is used as a format string, with {0} replaced by the document name.
        MsgBox(String.Format([error], document), MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Rebuilds the document buttons for the current inspection; offline, the group stays cleared
    ''' and hidden, and only the report button is reloaded.
    ''' </summary>
    Private Sub LoadDocuments()

        Dim _dt As DataTable = Nothing
        Dim _sql As String

        ClearDocuments()

        If IsInOfflineMode = False Then


            ' _row counts buttons across a line of up to _rowMaxItems; _col counts lines, starting
            ' at 1.
            Dim _col As Integer = 1
            Dim _row As Integer
            Const _rowMaxItems As Integer = 5

            Dim _group As UltraExplorerBarGroup = UltraExplorerBar1.Groups("Documents")
            Dim _container As UltraExplorerBarContainerControl = _group.Container

            ' TBU013 rows linked to this inspection through FLU006 are joined to their TBU012
            ' document data; the description from TBU013 takes precedence over the one in TBU012.
            _sql = "SELECT  TBU013.KEYID, TBU012.KEYID AS DocumentId, TBU012.FLU001 As DocType, ISNULL(TBU013.FLD_OM, TBU012.FLD_OM) AS Omschrijving, TBU012.FLU002 AS FileName  FROM TBU012 RIGHT JOIN TBU013 ON TBU012.KEYID = TBU013.FLU001 WHERE TBU013.FLU006 = {0}"

            If SW.GetDataDB(_dt, String.Format(_sql, _inspection.Id), "TBU013", "") Then
                If _dt.Rows.Count > 0 Then
                    For Each _row1 In _dt.Rows

                        _row += 1

                        ' After five buttons the count wraps. Example: the 6th document gets _row
                        ' 1, _col 2 and the 7th gets _row 2, _col 2.
                        If _row = _rowMaxItems + 1 Then
                            _row = 1
                            _col += 1
                        End If

                        Dim _btn As New UltraButton

                        With _btn

                            ' The DocType value picks the button icon; any code other than the
                            ' four listed gets the generic icon.
                            Select Case _row1.Item("DocType")

                                Case "1"
                                    ' Then the file is a picture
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

                            ' Create tooltip for document
                            .ImageTransparentColor = Color.White
                            Dim _tooltip As New UltraToolTipInfo
                            ' With no description, the tooltip and button text come from FileName,
                            ' passed through GetLastToken on backslash and then GetFirstToken on
                            ' dot.
                            _tooltip.ToolTipText = IIf(IsDBNull(_row1.Item("Omschrijving")), _row1.Item("FileName").ToString.GetLastToken("\"c).GetFirstToken("."c),
                                _row1.Item("Omschrijving"))
                            UltraToolTipManager1.SetUltraToolTip(_btn, _tooltip)


                            .Text = IIf(IsDBNull(_row1.Item("Omschrijving")), _row1.Item("FileName").ToString.GetLastToken("\"c).GetFirstToken("."c),
                                _row1.Item("Omschrijving"))


                            ' Then the documents is in DB so I use de KeyId of the document to download the document on demand
                            .Tag = _row1.Item("DocumentId").ToString

                            ' _row sets the x offset in 160-pixel steps and _col sets the y offset
                            ' in 33-pixel steps. Example: _row 2, _col 2 gives (160, 35).
                            .Location = New Point(0 + ((_row - 1) * 160), ((_col - 1) * 33) + 2)
                            .Anchor = AnchorStyles.Left Or AnchorStyles.Top
                            .Size = New Size(150, 25)

                            _container.Controls.Add(_btn)

                            ' A click downloads the document whose id is in Tag; ClearDocuments
                            ' removes this handler again.
                            AddHandler _btn.Click, AddressOf documentDownload
                            .Visible = True

                            ' Only buttons with a positive TBU013 KEYID get a delete menu, and the
                            ' menu item's Tag carries that KEYID for DocumentDelete.
                            If _row1.Item("KEYID") > 0 Then

                                ' Then the file is part of the inspectionmodel
                                Dim _cm As New ContextMenu()
                                _cm.MenuItems.Add("Verwijderen", New EventHandler(AddressOf DocumentDelete)).Tag = _row1.Item("KEYID")
                                _btn.ContextMenu = _cm


                            End If


                        End With


                        ' This is a trick to make the groups possible to scroll with the available documents
                        _container.Size = New System.Drawing.Size(_container.Size.Width, ((_col - 1) * 33) + 28)
                        ' The group is only shown once at least one document row exists;
                        ' ClearDocuments hid it first.
                        _group.Visible = True


                        ' Tracking every button here is what lets ClearDocuments remove and
                        ' dispose it on the next reload.
                        _documentButtons.Add(_btn)

                    Next
                End If

            End If
        End If

        ' Always runs, online or offline, with or without documents.
        LoadReportButton()
    End Sub

    ''' <summary>
    ''' Restores the document container to its default 699 by 82 size and hides the group before any
    ''' rebuild.
    ''' </summary>
    Private Sub ClearDocuments()

        Dim _group As UltraExplorerBarGroup = UltraExplorerBar1.Groups("documents")
        Dim _container As UltraExplorerBarContainerControl = _group.Container

        _container.Size = New Size(699, 82)

        _group.Settings.ContainerHeight = 82
        _group.Visible = False

        ' Walks indices from Count down to 1, taking each button out of the container, detaching
        ' its click handler, and disposing its context menu and then the button.
        For j = _documentButtons.Count To 1 Step -1
            _container.Controls.Remove(_documentButtons.Item(j))
            RemoveHandler DirectCast(_documentButtons.Item(j), UltraButton).Click, AddressOf documentDownload
            If DirectCast(_documentButtons.Item(j), UltraButton).ContextMenu IsNot Nothing Then
                DirectCast(_documentButtons.Item(j), UltraButton).ContextMenu.Dispose()
            End If
            DirectCast(_documentButtons.Item(j), UltraButton).Dispose()
        Next

        _documentButtons.Clear()

    End Sub

    ''' <summary>
    ''' sender is the context menu item, so Tag is the TBU013 KEYID, and Parent.SourceControl is the
    ''' button the menu was opened on; that button is only hidden, and only after a successful
    ''' delete.
    ''' </summary>
    Private Sub DocumentDelete(sender As Object, e As EventArgs)

        _uploadDocuments = New Document(Me.Cursor)

        If _uploadDocuments.DeleteFromDocuments(sender.tag) Then
            sender.parent.sourcecontrol.visible = False
        End If

        _uploadDocuments = Nothing

    End Sub

    Private Sub documentDownload(sender As Object, e As EventArgs)

        ' Tag holds the DocumentId as a string; the second argument is True unless the Control key
        ' is held during the click.
        DownloadShowFile(sender.tag, Not (ModifierKeys = Keys.Control))

    End Sub


    Private Sub btnCloseInspection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCloseInspection.Click
        ' Closing is refused while the inspection date is empty.
        If IsDBNull(txtInspectionDate.Value) Or txtInspectionDate.Value Is Nothing Then
            MsgBox("Inspectiedatum moet ingevuld zijn.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If MsgBox("Na het afsluiten van een inspectie kan deze NIET meer gewijzigd worden. Doorgaan?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then

            ' The state is changed before the save starts, so the closed state is stored by the
            ' same save.
            _inspection.State = "2"

            Dim _bwSaveInspection As New BackgroundWorker
            AddHandler _bwSaveInspection.DoWork, AddressOf bwSaveInspection_DoWork
            AddHandler _bwSaveInspection.RunWorkerCompleted, AddressOf bwSaveInspectionWithReload_RunWorkerCompleted

            pg = New ProgressForm
            pg.ShowContinuousProgress("Bezig met opslaan", False)
            _bwSaveInspection.RunWorkerAsync()

        End If

    End Sub

    ''' <summary>
    ''' Unlike the plain save completion, a successful save here reloads the inspection by
    ''' _inspectionId before the progress form is hidden.
    ''' </summary>
    Private Sub bwSaveInspectionWithReload_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        ' On failure the progress form stays open with a close button, so the user has to dismiss
        ' it.
        If Not e.Result Then
            pg.ShowCloseButton("Inspectie is niet opgeslagen")

            Exit Sub
        End If

        LoadInspection(_inspectionId)
        pg.Hide()

    End Sub

    ''' <summary>
    ''' Opens the sub-record editor for TAB031; only after OK is the cache tag cleared so the cached
    ''' query is read again.
    ''' </summary>
    Private Sub AddSubRecord(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim _dt As DataTable = Nothing
        Dim _d As New ShowSubRecord
        _d.Caption = "Inspecteur toevoegen"
        _d.TableName = "TAB031"

        If _d.ShowDialog = DialogResult.OK Then
            Cache.ClearWithTag("TAB031")
            If GetDataDBFromCache(_dt, "SELECT KEYID as Id, FLD_OM as Description FROM TAB031 WHERE NOT FLD_OM IS NULL", "TAB031") Then
                txtInspectedBy.Items.Clear()

                ' A blank first entry lets the user clear the inspector field.
                txtInspectedBy.Items.Add(New ValueListItem("", ""))

                For Each _row As DataRow In _dt.Rows
                    txtInspectedBy.Items.Add(New ValueListItem(_row.Item("Id"), _row.Item("Description")))
                Next
                ' cmbPersonel is bound to the same refreshed table, so both lists show the same
                ' entries.
                cmbPersonel.DataSource = _dt
                cmbPersonel.ValueMember = "Id"
                cmbPersonel.DisplayMember = "Description"

            End If
        End If
    End Sub


    Private Sub AddDescription(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim _sql As String
        Dim _message As String = ""
        Dim _r As DataRow = Nothing
        Dim _dt As DataTable = Nothing

        ' Only descriptions stored with FLU001 = '2' are checked for duplicates.
        _sql = "SELECT KEYID FROM TBU017 WHERE FLU001 = '2' AND FLD_OM = '{0}'"

        ' Single quotes are doubled so the text stays inside the SQL literal. Example: O'Neil
        ' becomes O''Neil. Finding a row means the description already exists, and nothing is
        ' added.
        If SW.GetDataDB(_r, String.Format(_sql, Replace(txtDescription.Text, "'", "''")), "TBU017", "") Then
            MsgBox("Omschrijving bestaat al.")
            Exit Sub
        End If

        Dim _record As SWRecord = SW.GetRecord("TBU017", "")

        ' When Add returns False, nothing is saved and no message is shown.
        If _record.Add Then

            _record.PutField("FLU001", "2")  ' Types coupling
            _record.PutField("FLD_OM", txtDescription.Value)

            If _record.Save(_message) Then

                _sql = "SELECT FLD_OM FROM TBU017 WHERE FLU001 = '{0}' AND NOT FLD_OM IS NULL"

                ' After a successful save, the dropdown is rebound to all type-2 descriptions so
                ' the new one can be picked.
                If SW.GetDataDB(_dt, String.Format(_sql, "2"), "TBU017", "") Then
                    txtDescription.DataSource = _dt

                End If
            Else
                MsgBox(_message, MsgBoxStyle.Critical, "Fout bij opslaan")
            End If
        End If


    End Sub

    Private Sub btnReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReport.Click


        ' Opens the inspection's own report document, using the same Control-key rule as document
        ' buttons.
        DownloadShowFile(_inspection.Document.DocumentId, Not (ModifierKeys = Keys.Control))

    End Sub

    Private Sub UltraExplorerBar1_GroupExpanding(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.CancelableGroupEventArgs) Handles UltraExplorerBar1.GroupExpanding

        ' The "Inspectie" group is never lazily filled; other groups are filled only once, on
        ' first expansion, and only when they carry a groupTag.
        If Not (e.Group.Text = "Inspectie") Then

            If Not (e.Group.Tag Is Nothing) Then
                If Not (DirectCast(e.Group.Tag, groupTag).Filled) Then
                    FillGroup(e.Group)
                    DirectCast(e.Group.Tag, groupTag).Filled = True
                End If
            End If
        End If

    End Sub


#End Region
#Region "Report Rutines"

    ''' <summary>
    ''' An output of 1 prints the report; any other value publishes it.
    ''' </summary>
    Private Sub CreateReport(ByVal output As Integer)
        Dim _report As New ReportInspection

        Dim _wait As New WaitCursor(Me)

        Select Case output
            Case 1
                _report.PrintReport(_inspection.Id)
            Case Else

                _report.PublishReport(_inspection.Id, False, "")
        End Select

    End Sub

#End Region


#Region "Toolbar Rutines"

    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick


        ' Tool keys other than these two are ignored.
        Select Case e.Tool.Key
            Case "To PDF"

                CreateReport(2)

            Case "To Printer"
                CreateReport(1)
        End Select

    End Sub


#End Region

    Private Sub btnCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy.Click

        Dim _message As String = ""
        Dim _wait As New WaitCursor(Me)

        ' On success, LoadInspection runs with no argument to reload the control.
        If _inspection.CopyInspection(_message) Then
            LoadInspection()
        Else
            MsgBox(_message, MsgBoxStyle.Critical, "Fout bij opslaan")
        End If

    End Sub

    ''' <summary>
    ''' Like the other Validated handlers below, this writes nothing while data is loading or the
    ''' inspection is closed, and a Nothing value becomes an empty string.
    ''' </summary>
    Private Sub txtDescription_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescription.Validated
        If Not _dataIsLoading Then
            If Not _inspectionIsClosed Then
                If sender.value Is Nothing Then
                    _inspection.Description = ""
                Else
                    _inspection.Description = sender.value.ToString
                End If
            End If
        End If
    End Sub

    Private Sub txtRemarks_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRemarks.Validated
        If Not _dataIsLoading Then
            If Not _inspectionIsClosed Then
                If sender.value Is Nothing Then
                    _inspection.Remarks = ""
                Else
                    _inspection.Remarks = sender.value.ToString
                End If

            End If
        End If
    End Sub

    Private Sub txtInspectedBy_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInspectedBy.Validated

        If Not _dataIsLoading Then
            If Not _inspectionIsClosed Then
                If sender.value Is Nothing Then
                    _inspection.InspectedBy = ""
                Else
                    _inspection.InspectedBy = sender.value.ToString
                End If
            End If
        End If
    End Sub

    Private Sub cmpPersonel_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPersonel.Validated

        If Not _dataIsLoading Then
            If Not _inspectionIsClosed Then
                If sender.value Is Nothing Then
                    ' A Nothing selection is stored as 0 rather than left unchanged.
                    _inspection.Inspector = 0
                Else
                    _inspection.Inspector = sender.value
                End If
            End If
        End If
    End Sub

    Private Sub cmpSupplier_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSupplier.Validated
        If Not _dataIsLoading Then
            If Not _inspectionIsClosed Then
                If sender.value Is Nothing Then
                    _inspection.Supplier = 0
                Else
                    _inspection.Supplier = sender.value
                End If
            End If
        End If
    End Sub

    Private Sub txtInspectionDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInspectionDate.Validated
        If Not _dataIsLoading Then
            If Not _inspectionIsClosed Then
                ' The value is assigned as it stands, with no Nothing check; the save buttons
                ' check for an empty date instead.
                _inspection.InspectionDate = sender.value
            End If

        End If
    End Sub

    Private Sub cmbStatus_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStatus.Validated
        If Not _dataIsLoading Then
            If Not _inspectionIsClosed Then
                _inspection.State = sender.value
            End If
        End If
    End Sub


    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Offline, saving is synchronous and goes to XML files, with no date check.
        If IsInOfflineMode = False Then

            If IsDBNull(txtInspectionDate.Value) Or txtInspectionDate.Value Is Nothing Then
                MsgBox("Inspectiedatum moet ingevuld zijn.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            Dim _bwSaveInspection As New BackgroundWorker
            AddHandler _bwSaveInspection.DoWork, AddressOf bwSaveInspection_DoWork
            AddHandler _bwSaveInspection.RunWorkerCompleted, AddressOf bwSaveInspection_RunWorkerCompleted

            pg = New ProgressForm
            pg.ShowContinuousProgress("Bezig met opslaan", False)
            _bwSaveInspection.RunWorkerAsync()

        Else
            _inspection.SaveMeasurements2XML()
            _inspection.saveXML()
        End If

    End Sub


    ''' <summary>
    ''' Runs SaveInspection on the worker thread and passes its Boolean back as e.Result.
    ''' </summary>
    Private Sub bwSaveInspection_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        If Not SaveInspection() Then
            e.Result = False
            Exit Sub
        End If

        e.Result = True

    End Sub

    Private Sub bwSaveInspection_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        ' On failure the progress form stays open with a close button; on success it is hidden and
        ' the inspection is not reloaded.
        If Not e.Result Then
            pg.ShowCloseButton("Inspectie is niet opgeslagen")
            Exit Sub
        End If

        pg.Hide()
    End Sub

    Private Function SaveInspection() As Boolean

        ' Cache mode is stopped for the database save; Finally restarts it whether SaveXMLToDB
        ' returns or throws.
        _inspection.StopCacheMode()
        Try
            _inspection.SaveXMLToDB()
        Catch ex As Exception
            ' Any exception becomes False, which the completion handlers show as a not-saved
            ' message.
            Return False
        Finally
            _inspection.StartCacheMode()
        End Try

        Return True

    End Function

#Region "Inspection Methods"

#End Region

End Class
