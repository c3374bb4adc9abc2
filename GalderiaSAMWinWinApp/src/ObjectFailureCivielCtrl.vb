' Lists the records of one object in a grid, edits the selected record in a detail panel, and
' shows the documents linked to that record as buttons. LoadData is the entry point: it stores
' _objectKey, resets the fields, fills the lookup lists and calls LoadGrid. LoadGrid builds the
' list query and, for a non-zero key, reselects that row and calls LoadFailure. Row clicks and
' btnNew also go through LoadFailure, which sets _key, fills or clears each control and rebuilds
' the document buttons through LoadDocuments. btnSave writes each control's value to the column
' named by its Tag and reloads the grid at the saved key. _bronCode decides the captions, the
' query filters and which description list is used.
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library.Extensions

Public Class ObjectFailureCivielCtrl
    Private combosLoaded As Integer
    Private containersLoaded As Integer
    Private _controls As New Collection
    ''' <summary>
    ''' Set True while LoadData and LoadFailure fill the controls, and back to False once they
    ''' finish.
    ''' </summary>
    Private dataIsLoading As Boolean
    ''' <summary>
    ''' Declared WithEvents so uploadDocuments_DocumentUploaded receives its DocumentUploaded event.
    ''' It is only assigned while btnAddDocument_Click or documentDelete is using a Document, and is
    ''' reset to Nothing afterwards.
    ''' </summary>
    Private WithEvents uploadDocuments As Document

    ''' <summary>
    ''' Object the list belongs to: {0} in the grid query and FLD006 on new TAB050 records.
    ''' </summary>
    Private _objectKey As Long
    Private _bronCode As String
    ''' <summary>
    ''' KEYID of the TAB050 record in the detail panel, or 0 for a new one. Also the FLU007 value
    ''' that links TBU013 document rows to that record.
    ''' </summary>
    Private _key As Long

    ''' <summary>
    ''' Buttons added by LoadDocuments, kept so they and their Click handlers can be removed before
    ''' the next rebuild.
    ''' </summary>
    Private _buttons As New Collection

    ''' <summary>
    ''' Setting it also relabels the first two explorer groups and lblId. The constructors assign
    ''' _bronCode directly, so the labels only change once this setter runs, for example from
    ''' LoadGrid.
    ''' </summary>
    Public Property Broncode() As String
        Get
            Return _bronCode
        End Get
        Set(ByVal value As String)
            _bronCode = value
            If _bronCode = "3" Then
                UltraExplorerBar1.Groups(0).Text = "Onderhoud"
                UltraExplorerBar1.Groups(1).Text = "Detail"
                lblId.Text = "Schade"
            Else
                UltraExplorerBar1.Groups(0).Text = "Acties"
                UltraExplorerBar1.Groups(1).Text = "Werkzaamheden"
                lblId.Text = "Werkorder"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reloads ListCtrl1 for _objectKey and _bronCode. When currentKey is above 0, it first takes
    ''' the record's own FLD050 as the source code, then reselects that row and loads it into the
    ''' detail panel.
    ''' </summary>
    Private Sub LoadGrid(Optional ByVal currentKey As Integer = 0)
        Dim sql As String
        Dim row As DataRow = Nothing
        Dim instruction As String

        If currentKey > 0 Then
            instruction = String.Format("SELECT FLD050 FROM TAB050 WHERE KEYID = {0}", currentKey)
            ' Broncode is set through the property, so the captions follow the stored record
            ' before the query below is built from _bronCode.
            If SW.GetDataDB(row, instruction, "TAB050") Then
                Broncode = row("FLD050").ToString
            End If
        End If

        ' {0} is "6" when _bronCode is "3" and "8" otherwise; {1} is the organisation Id and {2}
        ' its BaseId. TOP 1 with ORDER BY FLD_AD DESC means that when rows exist for both ids, the
        ' one with the higher FLD_AD wins. The row variable from the FLD050 lookup is reused.
        instruction = String.Format("SELECT TOP 1 * FROM TBU015 WHERE (FLD_AD = {2} OR FLD_AD = {1}) AND FLU001 = '{0}' ORDER BY FLD_AD DESC", IIf(_bronCode = "3", "6", "8"), SAMConfig.CurrentOrganisation.Id, SAMConfig.CurrentOrganisation.BaseId)
        If SW.GetDataDB(row, instruction, "") Then
            ' A filled FLU003 is taken as the complete query text. Otherwise FLU002 supplies the
            ' FROM source and the standard object/source filter is appended.
            If Not IsDBNull(row("FLU003")) Then
                sql = CStr(row("FLU003"))
            Else
                ' The filter text is passed in as an argument, so its {0} and {2} are not filled
                ' in here. They stay in sql and are replaced at the LoadList call.
                sql = String.Format("SELECT * FROM {0} WHERE {1}", row("FLU002"), "TAB050.FLD006 = {0} AND TAB050.FLD050 = '{2}'")
            End If
        Else
            ' Fallback used when no TBU015 row is found. The CASE keeps cost per unit from
            ' dividing by zero: FLD042 500 with FLD051 4 gives 125, while FLD051 0 shows the full
            ' 500.
            sql = "SELECT TAB050.KEYID AS KEYID, TAB050.FLD_ID AS [Schade], TAB050.FLD_OM AS [Omschrijving], TAB049.FLD_OM AS [Maatregel], TAB050.FLD051 AS [Aantal], TAB015.FLD_OM AS [Eenheid], CASE WHEN TAB050.FLD051 = 0 THEN TAB050.FLD042 ELSE TAB050.FLD042/TAB050.FLD051 END AS [€Kosten/Ehd], TAB050.FLD042 AS [€Kostenraming], TAB050.FLD002 AS [Status], TAB050.FLD029 AS [Uitgevoerd d.d.], TAB050.FLD036 AS [€Kosten uitvoering] FROM TAB015 RIGHT JOIN (TAB049 RIGHT JOIN TAB050 ON TAB050.FLD024 = TAB049.KEYID) ON TAB050.FLD052 = TAB015.KEYID WHERE TAB050.FLD006 = {0} AND TAB050.FLD050 = '{2}' ORDER BY TAB050.FLD_ID DESC"

        End If
        ' {0} becomes _objectKey and {2} _bronCode, and {1} is left empty. With _objectKey 12 and
        ' _bronCode "3", the filter reads TAB050.FLD006 = 12 AND TAB050.FLD050 = '3'.
        ListCtrl1.LoadList(String.Format(sql, _objectKey, "", _bronCode), "XTAB050")
        With ListCtrl1.UltraGrid1.DisplayLayout.Bands(0)
            ' Columns are looked up by caption. A query taken from TBU015 that lacks one of these
            ' captions throws, and the Catch skips the rest of this block, so the grid still shows
            ' without those settings.
            Try
                .Columns("Omschrijving").Width = 200
                Dim summary As Infragistics.Win.UltraWinGrid.SummarySettings
                summary = ListCtrl1.UltraGrid1.DisplayLayout.Bands(0).Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns("€Kostenraming"))
                summary.DisplayFormat = "{0:c0}"
                summary.Appearance.TextHAlign = Infragistics.Win.HAlign.Right

                summary = ListCtrl1.UltraGrid1.DisplayLayout.Bands(0).Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns("€Kosten uitvoering"))
                summary.DisplayFormat = "{0:c0}"
                summary.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
            Catch ex As Exception
            End Try
            Try
                ' The value list is created once per grid layout and reused on later reloads; it
                ' shows the stored status codes as Dutch labels.
                If Not ListCtrl1.UltraGrid1.DisplayLayout.ValueLists.Exists("Status") Then
                    Dim Vlist As Infragistics.Win.ValueList
                    Vlist = ListCtrl1.UltraGrid1.DisplayLayout.ValueLists.Add("Status")
                    Vlist.ValueListItems.Add("1", "Nieuw")
                    Vlist.ValueListItems.Add("2", "Klad")
                    Vlist.ValueListItems.Add("4", "In aanvraag")
                    Vlist.ValueListItems.Add("6", "Uitvoering")
                    Vlist.ValueListItems.Add("7", "Gereed")
                End If
                .Columns("Status").ValueList = ListCtrl1.UltraGrid1.DisplayLayout.ValueLists("Status")
                .Columns("Status").Width = 100
            Catch ex As Exception

            End Try
        End With
        ListCtrl1.UltraGrid1.DisplayLayout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows
        ListCtrl1.UltraGrid1.DisplayLayout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
        ' Stays hidden until LoadFailure loads an existing record and the user holds the matching
        ' authorization.
        btnAddDocument.Visible = False

        ' Done after the grid is rebuilt, so the saved or requested row is selected again and the
        ' detail panel shows it.
        If currentKey > 0 Then
            ListCtrl1.GotoKeyID(currentKey)
            LoadFailure(currentKey)
        End If
    End Sub
    ''' <summary>
    ''' Opens a Document for a single file. Any result comes back through
    ''' uploadDocuments_DocumentUploaded while uploadDocuments still points at this instance.
    ''' </summary>
    Private Sub btnAddDocument_Click(sender As Object, e As EventArgs) Handles btnAddDocument.Click
        uploadDocuments = New Document(Me.Cursor)
        uploadDocuments.Title = "Open File"
        uploadDocuments.Filter = "All Files|*.*"
        uploadDocuments.InitialDirectory = "C:\Temp"
        uploadDocuments.MultipleFiles = False
        uploadDocuments.Show()
        uploadDocuments = Nothing
    End Sub

    ''' <summary>
    ''' Links the uploaded document to the current record (_key) with FLU002 "2". It then sets
    ''' FLU002 to '1' on every other link of the same record, so only the newest link keeps "2", and
    ''' rebuilds the buttons.
    ''' </summary>
    Private Sub uploadDocuments_DocumentUploaded(sender As Object, ByVal document As String, ByVal documentId As Integer) Handles uploadDocuments.DocumentUploaded
        Dim str As String = ""
        Dim TBU013 As SWRecord

        TBU013 = SW.GetRecord("TBU013")
        If TBU013.Add() Then
            TBU013.PutField("FLU001", documentId)
            TBU013.PutField("FLU002", "2")
            TBU013.PutField("FLU007", _key)
            If TBU013.Save(str) Then
                SW.ExecuteDB(String.Format("UPDATE TBU013 SET FLU002 = '1' WHERE FLU007 = {0} AND KEYID <> {1}", TBU013.GetField("FLU007"), TBU013.GetField("KEYID")))
                LoadDocuments()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the document buttons in explorer group 2 from the TBU013 links of _key. The group
    ''' stays hidden unless at least one row comes back.
    ''' </summary>
    Private Sub LoadDocuments()
        Dim instruction As String
        Dim dt As DataTable = Nothing
        Dim group As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim container As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl = Nothing

        group = UltraExplorerBar1.Groups(2)
        With group.Container
            .Size = New System.Drawing.Size(699, 82)
            group.Settings.ContainerHeight = 82
            group.Text = "Documenten"
            container = group.Container
        End With
        group.Visible = False

        ' Walks backwards because Collection is 1-based and items are cleared afterwards. Removing
        ' the handler too keeps an old button from keeping a reference back to this control.
        For j = _buttons.Count To 1 Step -1
            container.Controls.Remove(_buttons.Item(j))
            RemoveHandler DirectCast(_buttons.Item(j), Infragistics.Win.Misc.UltraButton).Click, AddressOf Me.ButtonDocument_Click
        Next

        _buttons.Clear()

        Dim aantal As Integer = 1
        instruction = "SELECT  TBU013.KEYID, TBU012.KEYID AS DocumentId, TBU012.FLU001 As DocType, TBU013.FLD_OM AS Omschrijving, TBU012.FLU002 AS FileName  FROM TBU012 RIGHT JOIN TBU013 ON TBU012.KEYID = TBU013.FLU001 WHERE TBU013.FLU007 = {0}"
        If SW.GetDataDB(dt, String.Format(instruction, _key), "TBU013") Then
            If dt.Rows.Count > 0 Then
                Dim i As Integer
                For Each row As Object In dt.Rows
                    i = i + 1
                    If i = 6 Then
                        i = 1
                        aantal = aantal + 1
                    End If
                    Dim img As New Infragistics.Win.Misc.UltraButton
                    With img
                        ' DocType picks the icon. Any value other than 1, 2, 3 or 5, including a
                        ' null from the RIGHT JOIN, gets the Others image.
                        Select Case row.Item("DocType")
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
                        .ImageTransparentColor = System.Drawing.Color.White


                        Dim t As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                        ' Both the tooltip and the caption use the link's description when it is
                        ' set, and otherwise fall back to a part of the stored file name.
                        t.ToolTipText = CStr(IIf(Not IsDBNull(row.Item("Omschrijving")), row.Item("Omschrijving"), (row.Item("FileName").ToString.GetLastToken("\")).GetFirstToken("."c)))

                        UltraToolTipManager1.SetUltraToolTip(img, t)
                        .Text = CStr(IIf(Not IsDBNull(row.Item("Omschrijving")), row.Item("Omschrijving"), (row.Item("FileName").ToString.GetLastToken("\")).GetFirstToken("."c)))
                        ' ButtonDocument_Click reads this DocumentId back from Tag.
                        .Tag = row.Item("DocumentId").ToString
                        .Location = New System.Drawing.Point(0 + ((i - 1) * 160), (((aantal - 1) * 33) + 2))
                        .Anchor = AnchorStyles.Top Or AnchorStyles.Left
                        .Size = New System.Drawing.Size(150, 25)

                        container.Controls.Add(img)

                        AddHandler img.Click, AddressOf Me.ButtonDocument_Click
                        .Visible = True
                        ' A delete menu is only added when the TBU013 key is positive; its item
                        ' carries that key in Tag for documentDelete.
                        If row.Item("KEYID") > 0 Then
                            img.ContextMenu = New ContextMenu
                            img.ContextMenu.MenuItems.Add("Verwijderen", AddressOf Me.documentDelete).Tag = row.Item("KEYID")
                        End If
                    End With

                    container.Size = New System.Drawing.Size(container.Size.Width, (((aantal - 1) * 33) + 28))
                    group.Visible = True
                    _buttons.Add(img)
                Next

            End If
        End If
    End Sub

    ''' <summary>
    ''' Does the same reset as the first half of LoadDocuments, without reloading, for a new record
    ''' or a fresh LoadData.
    ''' </summary>
    Private Sub ClearDocuments()
        Dim group As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim container As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl

        group = UltraExplorerBar1.Groups(2)
        container = group.Container
        container.Size = New System.Drawing.Size(699, 82)
        group.Settings.ContainerHeight = 82
        group.Text = "Documenten"
        group.Visible = False

        For i = _buttons.Count To 1 Step -1
            container.Controls.Remove(_buttons.Item(i))
            RemoveHandler DirectCast(_buttons.Item(i), Infragistics.Win.Misc.UltraButton).Click, AddressOf Me.ButtonDocument_Click
        Next

        _buttons.Clear()
    End Sub

    ''' <summary>
    ''' sender is the menu item whose Tag holds the TBU013 key. On success, the button that owns the
    ''' context menu is hidden; it stays in _buttons until the next rebuild.
    ''' </summary>
    Private Sub documentDelete(sender As Object, e As EventArgs)
        Dim frm As Document
        frm = New Document(Me.Cursor)

        Me.uploadDocuments = frm
        If uploadDocuments.DeleteFromDocuments(CInt(sender.tag)) Then
            sender.parent.sourcecontrol.visible = False
        End If
        uploadDocuments = Nothing
    End Sub

    ''' <summary>
    ''' A new record (_key 0) gets the object key, status "1" and the source code. An existing one
    ''' is loaded first. Each control's Tag names its column, the same Tags LoadFailure reads from.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim record As SWRecord
        Dim str As String = ""
        Dim oldCursor As Cursor

        If txtDescription.Value Is Nothing OrElse IsDBNull(txtDescription.Value) Then
            MsgBox("Omschrijving is een verplicht veld.", MsgBoxStyle.Critical, "Fout bij opslaan")
            Return
        End If
        oldCursor = Me.Cursor

        record = SW.GetRecord("TAB050")
        If _key = 0 Then
            record.Add()
            record.PutField("FLD006", _objectKey)
            record.PutField("FLD002", "1")
            record.PutField("FLD050", _bronCode)
        Else
            record.Load(_key)
        End If
        record.PutField(CStr(txtDescription.Tag), txtDescription.Value)
        record.PutField(CStr(txtBy.Tag), txtBy.Value)
        record.PutField(CStr(txtCosts.Tag), txtCosts.Value)
        record.PutField(CStr(txtDate.Tag), txtDate.Value)
        record.PutField(CStr(txtAmount.Tag), txtAmount.Value)
        record.PutField(CStr(txtExpectedCosts.Tag), txtExpectedCosts.Value)
        record.PutField(CStr(txtTotalCosts.Tag), txtTotalCosts.Value)
        record.PutField(CStr(txtRemarks.Tag), txtRemarks.Value)
        record.PutField(CStr(cmbStatus.Tag), cmbStatus.Value)
        record.PutField(CStr(cmbWerksoort.Tag), cmbWerksoort.Value)
        record.PutField(CStr(cmbEenheid.Tag), cmbEenheid.Value)
        If record.Save(str) Then
            ' Reloading at the saved KEYID runs LoadFailure, which sets _key, so a second save
            ' updates this record instead of adding another.
            LoadGrid(CInt(record.GetField("KEYID")))
        Else
            MsgBox(str, MsgBoxStyle.Critical, "Fout bij opslaan")
        End If
        Me.Cursor = oldCursor
    End Sub

    ''' <summary>
    ''' LoadFailure(0) puts the panel into new-record mode with its defaults.
    ''' </summary>
    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        Dim oldCursor As Cursor = Me.Cursor
        LoadFailure(0)
        Me.Cursor = oldCursor
    End Sub

    ''' <summary>
    ''' objectKey goes through CLng, so non-numeric text throws before anything is reset. failureId
    ''' is passed on to LoadGrid to preselect that record.
    ''' </summary>
    Public Sub LoadData(ByVal objectKey As String, Optional ByVal failureId As Integer = 0)
        Dim dt As DataTable = Nothing
        _objectKey = CLng(objectKey)

        dataIsLoading = True
        txtID.Value = DBNull.Value

        txtDescription.Value = DBNull.Value
        txtBy.Value = DBNull.Value
        txtCosts.Value = 0
        txtDate.Value = DBNull.Value
        txtAmount.Value = DBNull.Value
        txtExpectedCosts.Value = 0
        txtCosts.Value = 0
        txtRemarks.Value = DBNull.Value
        cmbStatus.Value = 2

        dataIsLoading = False

        cmdAddDesc.Visible = False
        cmdAddPersonel.Visible = False

        UltraExplorerBar1.Groups(1).Expanded = False

        ClearDocuments()

        ' The lookup lists are filled before LoadGrid, which may call LoadFailure and assign their
        ' values.
        If SW.GetDataDB(dt, "SELECT FLD_OM FROM TAB031 WHERE NOT FLD_OM IS NULL", "TAB031") Then
            txtBy.DataSource = dt
            txtBy.ValueMember = "FLD_OM"
            txtBy.DisplayMember = "FLD_OM"

        End If
        dt = Nothing
        If SW.GetDataDB(dt, String.Format("SELECT KEYID, FLD_OM FROM TAB049"), "TAB049") Then
            cmbWerksoort.DataSource = dt
            cmbWerksoort.ValueMember = "KEYID"
            cmbWerksoort.DisplayMember = "FLD_OM"

        End If

        dt = Nothing
        If SW.GetDataDB(dt, String.Format("SELECT KEYID, FLD_OM FROM TAB015 ORDER BY FLD_ID DESC"), "TAB015") Then
            cmbEenheid.DataSource = dt
            cmbEenheid.ValueMember = "KEYID"
            cmbEenheid.DisplayMember = "FLD_OM"

        End If

        dt = Nothing
        LoadGrid(failureId)

        ' Loaded after LoadGrid because LoadGrid can change _bronCode from the stored FLD050. The
        ' category is '1' when _bronCode is "3" and '3' otherwise, the same mapping AddDescription
        ' uses.
        If SW.GetDataDB(dt, String.Format("SELECT FLD_OM FROM TBU017 WHERE FLU001 = '{0}' AND NOT FLD_OM IS NULL", IIf(_bronCode = "3", "1", "3")), "TBU017") Then
            txtDescription.ValueMember = "FLD_OM"
            txtDescription.DisplayMember = "FLD_OM"
            txtDescription.DataSource = dt
        End If

        btnNew.Visible = Main.HasWinAuthorizationFromCache(4, "FRA050")
    End Sub
    ''' <summary>
    ''' Runs after LoadDocuments in LoadFailure, so this authorization check decides the final
    ''' visibility of group 2.
    ''' </summary>
    Private Sub LoadMeterStanden()
        If Main.HasWinAuthorizationFromCache(1, "FRU026") Then
            UltraExplorerBar1.Groups(2).Visible = True
        Else
            UltraExplorerBar1.Groups(2).Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Key 0 clears the panel to new-record defaults (date now, status "1", amounts 0). Any other
    ''' key reads that TAB050 row and fills each control from the column named in its Tag. Edit
    ''' rights come from authorization 2 on FRA050. If no row is found, _key is still changed but
    ''' the controls keep their previous values.
    ''' </summary>
    Private Sub LoadFailure(ByVal key As Integer)
        Dim instruction As String
        Dim row As DataRow = Nothing
        Dim canChange As Boolean

        canChange = Main.HasWinAuthorizationFromCache(2, "FRA050")

        dataIsLoading = True

        _key = key
        If key = 0 Then
            txtID.Value = DBNull.Value
            txtID.Enabled = False

            txtBy.Value = DBNull.Value
            txtBy.Enabled = canChange

            txtCosts.Value = 0
            txtCosts.Enabled = canChange

            txtDate.Value = Now
            txtDate.Enabled = canChange

            txtAmount.Value = 0
            txtAmount.Enabled = canChange

            txtCosts.Value = 0
            txtCosts.Enabled = canChange

            txtExpectedCosts.Value = 0
            txtExpectedCosts.Enabled = canChange

            txtTotalCosts.Value = 0
            txtTotalCosts.Enabled = canChange

            txtRemarks.Value = DBNull.Value
            txtRemarks.Enabled = canChange

            cmbStatus.Value = "1"
            cmbStatus.Enabled = canChange

            cmbWerksoort.Value = DBNull.Value
            cmbWerksoort.Enabled = canChange

            cmbEenheid.Value = DBNull.Value
            cmbEenheid.Enabled = canChange

            txtDescription.Value = DBNull.Value
            txtDescription.Enabled = canChange

            ClearDocuments()

            btnAddDocument.Visible = False
        Else
            instruction = "SELECT TOP 1 TAB050.* FROM TAB050 WHERE TAB050.KEYID = {0}"

            If SW.GetDataDB(row, String.Format(instruction, key), "TAB050") Then

                txtID.Value = row.Item(CStr(txtID.Tag))
                txtID.Enabled = False

                txtBy.Value = row.Item(CStr(txtBy.Tag))
                txtBy.Enabled = canChange

                txtCosts.Value = row.Item(CStr(txtCosts.Tag))
                txtCosts.Enabled = canChange

                txtDate.Value = row.Item(CStr(txtDate.Tag))
                txtDate.Enabled = canChange

                txtAmount.Value = row.Item(CStr(txtAmount.Tag))
                txtAmount.Enabled = canChange

                txtExpectedCosts.Value = row.Item(CStr(txtExpectedCosts.Tag))
                txtExpectedCosts.Enabled = canChange

                ' Cost per unit is expected costs divided by amount, with an amount of 0 treated
                ' as 1: 600 over 3 gives 200, and 600 over 0 gives 600. This matches the grid's
                ' cost-per-unit column.
                txtCosts.Value = row.Item(CStr(txtExpectedCosts.Tag)) / IIf(txtAmount.Value = 0, 1, txtAmount.Value)
                txtCosts.Enabled = canChange

                txtTotalCosts.Value = row.Item(CStr(txtTotalCosts.Tag))
                txtTotalCosts.Enabled = canChange

                txtRemarks.Value = row.Item(CStr(txtRemarks.Tag))
                txtRemarks.Enabled = canChange

                cmbStatus.Value = row.Item(CStr(cmbStatus.Tag))
                cmbStatus.Enabled = canChange

                cmbWerksoort.Value = row.Item(CStr(cmbWerksoort.Tag))
                cmbWerksoort.Enabled = canChange

                cmbEenheid.Value = row.Item(CStr(cmbEenheid.Tag))
                cmbEenheid.Enabled = canChange

                ' A stored placeholder text is shown as empty, so btnSave's required-field check
                ' asks for a real description.
                txtDescription.Value = IIf(row.Item(CStr(txtDescription.Tag)).ToString = "Geef omschrijving", DBNull.Value, row.Item(CStr(txtDescription.Tag)))
                txtDescription.Enabled = canChange

                LoadDocuments()

                btnAddDocument.Visible = Main.HasWinAuthorizationFromCache(64, "FRA050")

            End If
        End If

        If Not UltraExplorerBar1.Groups(1).Expanded Then UltraExplorerBar1.Groups(1).Expanded = True
        LoadMeterStanden()

        cmdAddDesc.Visible = Main.HasWinAuthorizationFromCache(4, "FRU018")
        cmdAddPersonel.Visible = Main.HasWinAuthorizationFromCache(4, "FRA031")


        dataIsLoading = False

    End Sub

    ''' <summary>
    ''' After the dialog adds to TAB031 and returns OK, txtBy's list is requeried with the same
    ''' query LoadData uses.
    ''' </summary>
    Private Sub AddSubRecord(sender As Object, e As EventArgs) Handles cmdAddPersonel.Click
        Dim dt As DataTable = Nothing

        Dim frm As New ShowSubRecord
        frm.Caption = "Monteur toevoegen"
        frm.TableName = "TAB031"
        If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then

            If SW.GetDataDB(dt, "SELECT FLD_OM FROM TAB031 WHERE NOT FLD_OM IS NULL", "TAB031") Then
                txtBy.DataSource = dt
                txtBy.ValueMember = "FLD_OM"
                txtBy.DisplayMember = "FLD_OM"

            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the typed text to the description list of the current category, unless the same text
    ''' already exists. Quotes are doubled for the lookup. Only DataSource is reset afterwards,
    ''' because the member names were set in LoadData.
    ''' </summary>
    Private Sub AddDescription(sender As Object, e As EventArgs) Handles cmdAddDesc.Click
        Dim str As String = ""
        Dim row As DataRow = Nothing
        Dim dt As DataTable = Nothing
        Dim record As SWRecord
        If txtDescription.Text.Length > 0 Then
            Dim sql As String

            sql = "SELECT KEYID FROM TBU017 WHERE FLU001 = '{1}' AND FLD_OM = '{0}'"
            If SW.GetDataDB(row, String.Format(sql, txtDescription.Text.Replace("'", "''"), IIf(_bronCode = "3", "1", "3")), "TBU017") Then
                MsgBox("Omschrijving bestaat al.")
                Exit Sub
            End If


            record = SW.GetRecord("TBU017")
            If record.Add Then
                record.PutField("FLU001", IIf(_bronCode = "3", "1", "3"))
                record.PutField("FLD_OM", txtDescription.Value)
                If record.Save(str) Then
                    If SW.GetDataDB(dt, String.Format("SELECT FLD_OM FROM TBU017 WHERE FLU001 = '{0}' AND NOT FLD_OM IS NULL", IIf(_bronCode = "3", "1", "3")), "TBU017") Then
                        txtDescription.DataSource = dt
                    End If
                Else
                    MsgBox(str, MsgBoxStyle.Critical, "Fout bij opslaan")
                End If
            End If
        Else
            MsgBox("Geen omschrijving ingegeven.")
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Tag holds the document id as text, set in LoadDocuments; CInt converts it back.
    ''' </summary>
    Private Sub ButtonDocument_Click(sender As Object, e As System.EventArgs) Handles btnReport.Click
        Main.DownloadShowFile(CInt(sender.tag), True)
    End Sub

    ''' <summary>
    ''' Without an argument the source code defaults to "3".
    ''' </summary>
    Public Sub New()

        ' Dit aanroepen is vereist door de Windows Form-ontwerper.
        InitializeComponent()

        ' Voeg initialisaties toe na de aanroep InitializeComponent().
        _bronCode = "3"

    End Sub
    Public Sub New(ByVal bronCodeValue As String)

        ' Dit aanroepen is vereist door de Windows Form-ontwerper.
        InitializeComponent()

        ' Voeg initialisaties toe na de aanroep InitializeComponent().
        _bronCode = bronCodeValue

    End Sub

    ''' <summary>
    ''' e.Key is converted with CInt before the record is loaded into the detail panel.
    ''' </summary>
    Private Sub ListCtrl1_RowClicked(ByVal sender As Object, ByVal e As ListCtrl.RowClickedEventArgs) Handles ListCtrl1.RowClicked

        LoadFailure(CInt(e.Key))
    End Sub

    Private Sub cmbStatus_ValueChanged(sender As Object, e As EventArgs) Handles cmbStatus.ValueChanged

    End Sub
End Class
