' Builds and maintains the object details view: it lays out explorer-bar groups for each kind of
' installation in a details table, saves the object record from the form fields, pages through the
' object's pictures and fills the lookup combos. createGroups relies on AddExplorerBarGroup for
' each new collapsed container group and leaves the ebPassPort groups at indexes 0 to 4 untouched.
' SaveObject checks the required fields and writes the record. It then reloads through LoadData
' and raises DataChanged with the stored key. LoadImage keeps document and picture ids in the Tag
' of the picture box and of the previous and next buttons, and the click handlers read them back.
' Editor events record edits in the IsChanged flag of each editor's tag.
Imports System.ComponentModel
Imports System.IO
Imports GalderiaLibrary.Extensions.Galderia.Extensions
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinPictureBox
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions

Partial Public Class ObjectDetailsCtrl
    Inherits UserControl

    ''' <summary>
    ''' Rows must arrive grouped by Soort, because a new group starts whenever Soort differs from
    ''' the previous row, so a Soort that reappears later gets a second group. With pumpId above 0
    ''' the groups are inserted into the pump area and tagged with the pump. With 0 they are
    ''' appended, and a closing general group is added after them.
    ''' </summary>
    Private Function createGroups(ByRef dtDetails As DataTable, Optional pumpId As Integer = 0) As UltraExplorerBarGroup
        Dim current As UltraExplorerBarGroup = Nothing      'Reference to the current explorerbarGroup during loop
        Dim soortActueel As String = ""                   'String container to determine the current <soort>
        Dim pumpActueel As String = ""                    'String container to set group name


        Dim latest As UltraExplorerBarGroup = Nothing

        Dim saText As String                      'Use to store text version of soort

        Dim wait As New WaitCursor(Me)

        ' This is the insert index for pump groups. It moves to 6 when a group tagged isPumps sits
        ' at index 5 or later, so new pump groups land after that group.
        Dim pumpsLocation = 5  'Position where pumps should be show'ed

        'System groups (Pumps, mech, BRL etc)
        For i = ebPassPort.Groups.Count - 1 To 5 Step -1

            'If last group is check assume this will be the last element of the new order so groups only need to be inserted at end to match
            If CType(ebPassPort.Groups(i).Tag, groupTag).isPumps Then
                pumpsLocation = 6
            End If

            ' Walking backwards keeps the remaining indexes valid while groups are removed.
            ' Untagged groups and single-pump groups are dropped, so the rebuild starts from the
            ' fixed groups plus any pumps header.
            If ebPassPort.Groups(i).Tag Is Nothing OrElse CType(ebPassPort.Groups(i).Tag, groupTag).isPump Then
                ebPassPort.Groups.RemoveAt(i)          'Remove pump groups from Explorerbar
            End If
        Next

        'Create Explorerbargroups for each pump and it's FPO technical installations
        For Each row As DataRow In dtDetails.Rows

            ' The comparison with the previous Soort is what splits the rows. Example: Soort
            ' values 1, 1, 2 give two groups, and the second row only renames the first group
            ' again.
            If soortActueel <> row("Soort") Then
                soortActueel = row("Soort")

                current = AddExplorerBarGroup(ebPassPort)

                If pumpId > 0 Then

                    current.Tag = New groupTag(pumpId, row("Soort"))
                    current.Settings.AppearancesSmall.Appearance.BackColor = Color.White
                Else
                    current.Tag = New groupTag(row("Soort").ToString)

                End If

                'Save latest version for 'Algehele beoordeling controls'
                If latest Is Nothing Then latest = current

                ' Pump groups go in at pumpsLocation, and the index is advanced after each one.
                ' Example: with pumpsLocation 5, the groups for Soort 1, 2 and 3 end up at indexes
                ' 5, 6 and 7 in row order.
                If pumpId = 0 Then
                    ebPassPort.Groups.Add(current)          'Add to the Explorerbar
                Else
                    ebPassPort.Groups.Insert(pumpsLocation, current)          'Add to the Explorerbar
                    pumpsLocation += 1   'Increment to set next pump in correct location
                End If

            End If

            'Assign names to the created groups
            Select Case row("Soort")

                Case "1"
                    ' Soort 1 starts a new pump. Resetting pumpActueel keeps an unnamed pump from
                    ' inheriting the previous pump's name in the labels of the installation groups
                    ' that follow it.
                    pumpActueel = ""
                    'Assign name for pumps
                    If pumpId > 0 AndAlso Not IsDBNull(row("PumpName")) Then
                        pumpActueel = row("PumpName")
                        current.Text = row("PumpName")   'Naam van de pomp

                        ' Only a named pump is offered in comboCopy, keyed by its Soort value.
                        If comboCopy IsNot Nothing Then comboCopy.Items.Add(New ValueListItem(row("Soort"), row("PumpName")))

                        current.ToolTipText = String.Format("BRL Benaming: {0}", row("BRLPumpName"))
                    Else
                        current.Text = "Pomp"   'Naam van de pomp
                    End If

                ' pumpActueel is appended to the label, so pump "P1" gives "Mechanische
                ' installatie P1". Without a named pump it stays empty and no copy entry is added;
                ' with pumpId 0 that is true for every group.
                Case "2"
                    current.Text = $"Mechanische installatie {pumpActueel}"

                    'Only copy to other pump if another pump is known
                    If comboCopy IsNot Nothing And String.IsNullOrEmpty(pumpActueel) = False Then comboCopy.Items.Add(New ValueListItem(row("Soort"), "Mechanische installatie"))
                Case "3"
                    current.Text = $"Electrische installatie {pumpActueel}"

                    'Only copy to other pump if another pump is known
                    If comboCopy IsNot Nothing And String.IsNullOrEmpty(pumpActueel) = False Then comboCopy.Items.Add(New ValueListItem(row("Soort"), "Electrische installatie"))
                Case "4"
                    current.Text = $"Bouwkundig {pumpActueel}"

                    'Only copy to other pump if another pump is known
                    If comboCopy IsNot Nothing And String.IsNullOrEmpty(pumpActueel) = False Then comboCopy.Items.Add(New ValueListItem(row("Soort"), "Bouwkundig"))
                Case Else
                    ' Any other Soort is shown as its text. When the first space-separated token
                    ' is numeric, the result of GetLastTokens is used instead, and then the pump
                    ' name is appended.
                    saText = row("Soort")

                    'Assume text is always surrounded by ().... Always starting with the code integer
                    If saText.GetFirstToken(" "c).IsNumeric Then saText = saText.GetLastTokens 'Needs errorhandling if hole text is numeric

                    current.Text = $"{saText} {pumpActueel}"

                    'Only copy to other pump if another pump is known
                    If comboCopy IsNot Nothing And String.IsNullOrEmpty(pumpActueel) = False Then comboCopy.Items.Add(New ValueListItem(row("Soort"), row("Soort")))
            End Select

        Next

        'Collapse all but last pump if even over explorerBarGroup
        If pumpId > 0 Then
            ' Walks back from the last group and collapses each one until it meets a group whose
            ' tag reports isPump. That group and everything before it keep their expanded state.
            For i = ebPassPort.Groups.Count - 1 To 5 Step -1
                If CType(ebPassPort.Groups(i).Tag, groupTag).isPump Then
                    Exit For
                Else
                    ebPassPort.Groups(i).Expanded = False
                End If
            Next

        Else

            'Add general section for pumps
            current = AddExplorerBarGroup(ebPassPort)

            ' With no pump, a closing general group is appended after the per-Soort groups. Its
            ' tag comes from the two-flag constructor (False, True) rather than from a Soort.
            ebPassPort.Groups.Add(current)
            current.Text = "Algehele beoordelingen"
            current.Tag = New groupTag(False, True)
        End If

        ' latest is assigned only once, so this is the first group created, or Nothing when
        ' dtDetails had no rows.
        Return latest
    End Function

    ''' <summary>
    ''' Creates a collapsed, container-style group with a fixed 699 by 82 container. The container
    ''' is added to eb.Controls here, but the group is not added to eb.Groups, so callers add or
    ''' insert it themselves at the position they need.
    ''' </summary>
    Private Function AddExplorerBarGroup(ByRef eb As UltraExplorerBar) As UltraExplorerBarGroup
        Dim c As New UltraExplorerBarContainerControl
        With c
            .Location = New System.Drawing.Point(28, 47)
            .Name = "Container" & containerCount
            .Size = New System.Drawing.Size(699, 82)
        End With

        Dim group As UltraExplorerBarGroup = New UltraExplorerBarGroup
        With group
            .Container = c
            .Settings.ContainerHeight = 82
            .Expanded = False
            .Settings.Style = GroupStyle.ControlContainer
        End With

        eb.Controls.Add(c)

        Return group
    End Function

    ''' <summary>
    ''' The required-field checks run first. Each failure shows its own message and returns before
    ''' anything is written.
    ''' </summary>
    Private Sub SaveObject()

        Dim record As SWRecord
        Dim errMessage As String = ""
        Dim bResult As Boolean

        'Open wait Cursor
        Dim wait As New WaitCursor(Me)

        'Run all necessary 'is required' checks
        If txtKey.Value Is Nothing Then
            MsgBox("Code is een verplicht veld", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If txtDescription.Value Is Nothing Then
            MsgBox("Omschrijving is een verplicht veld", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If cmbObjectType.Value Is Nothing Then
            MsgBox("Type is een verplicht veld", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If cmbObjectSoort.Value Is Nothing Then
            MsgBox("Soort is een verplicht veld", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If cmbGemeente.Value Is Nothing Then
            MsgBox("Plaats (Locatie) is een verplicht veld", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' An empty _copyKey means a new TAB033 record. Otherwise the record starts as a copy of
        ' that key, and the form values then overwrite its fields.
        record = SW.GetRecord("TAB033", "")

        'Aan aangeven van rundbare componenten
        If _copyKey = "" Then
            bResult = record.Add
        Else
            bResult = record.Copy(_copyKey)

        End If


        ' If Add or Copy fails, nothing is written and no message is shown.
        If bResult Then
            'Pak gegevens uit form in en stop ze in record
            record.PutField("FLD_ID", txtKey.Value)
            record.PutField("FLD_OM", txtDescription.Value)

            record.PutField("FLD013", txtBouwjaar.Value)

            record.PutField("FLU001", txtHuisnr.Value)
            record.PutField("FLU006", txtPostcode.Value)
            record.PutField("FLD005", cmbObjectType.Value)
            record.PutField("FLU062", txtType.Value)
            record.PutField("FLD001", cmbGemeente.Value)
            record.PutField("FLD002", cmbWijk.Value)
            record.PutField("FLD003", cmbStraat.Value)

            record.PutField("FLD006", cmbObjectSoort.Value)

            record.PutField("FLD014", txtRemarks.Value)

            record.PutField("FLU003", txtGPSX.Value)
            record.PutField("FLU004", txtGPSY.Value)
            record.PutField("FLU005", txtGPSZ.Value)

            ' On a failed save, errMessage carries the reason shown to the user, and the form
            ' keeps its values.
            If Not record.Save(errMessage) Then
                MsgBox(errMessage, MsgBoxStyle.Critical, "Fout bij opslaan")
                Exit Sub
            Else
                ' After a save, cached TAB017 data is dropped and _key takes the stored KEYID,
                ' which is new for an added record. The navigation tree is then rebuilt for the
                ' record's FLD006 and FLD001 values, and the control reloads. DataChanged is
                ' raised only after that reload.
                Cache.ClearWithTag("TAB017")

                'Zorg dat laat de nieuwe waardes zien. 
                _key = record.GetField("KEYID").ToString

                MainForm.RebuildNavigationTree(record.GetField("FLD006"), record.GetField("FLD001"))

                LoadData(_key, False, 0)

                RaiseEvent DataChanged(_key)

            End If

        End If


    End Sub

    ''' <summary>
    ''' With id 0, the first row whose picture downloads is shown and the row after it becomes Next.
    ''' With an id, that row is shown, the row before it becomes Previous and the row after it
    ''' becomes Next. Passing dt skips the query. Example with ids 10, 11, 12 and id 10: row 10 is
    ''' shown, Next is 11, and since no row precedes it, Previous wraps to 12.
    ''' </summary>
    Private Sub LoadImage(Optional ByVal id As Integer = 0, Optional ByVal dt As DataTable = Nothing)
        Dim image As MemoryStream = Nothing
        Dim filename As String = ""
        Dim sqlString As String
        Dim gotDatatable As Boolean
        Dim firstLoaded As Boolean
        Dim wait As New WaitCursor(Me)

        Dim timer As Stopwatch = New Stopwatch()

        timer.Start()

        If dt Is Nothing Then
            ' Selects the documents linked to the current _key whose TBU012.FLU001 is '1'. They
            ' are ordered by TBU013.FLU002 descending, then by KEYID, and that order decides which
            ' picture comes first and the paging order.
            sqlString = "SELECT TBU013.FLU001 AS DocumentId, TBU012.FLU002 as fileName, TBU013.KEYID as Id FROM TBU013 LEFT OUTER JOIN " &
            "TBU012 ON TBU013.FLU001 = TBU012.KEYID WHERE TBU012.FLU001 = '1' AND TBU013.FLU003 = {0} ORDER BY TBU013.FLU002 DESC, TBU013.KEYID ASC"

            ' The query goes through GetDataDBFromCache under the TBU013 tag. If it fails, nothing
            ' in the view changes.
            gotDatatable = GetDataDBFromCache(dt, String.Format(sqlString, _key), "TBU013")
        Else
            gotDatatable = True
        End If


        If gotDatatable Then
            ' The button tags are cleared first because the loop fills a tag only while it is
            ' still Nothing, or overwrites it.
            btnNext.Tag = Nothing
            btnPrevious.Tag = Nothing
            btnPrevious.Visible = False
            btnNext.Visible = False


            ' An empty table clears the picture and hides the default button, and Next and
            ' Previous stay hidden.
            If dt.Rows.Count = 0 Then
                UltraPictureBox1.Image = Nothing
                btnDefault.Visible = False
                Exit Sub
            End If


            For Each row As DataRow In dt.Rows

                'kick of loading firstPicture (Already fetched to increase loading time
                If id = 0 = True Then
                    ' Rows are tried in order until one downloads with content. DocumentId goes
                    ' into the picture box Tag so that a double click can open the file.
                    If Not firstLoaded Then
                        If DownloadImage(row("DocumentId"), UltraPictureBox1.Size, image, filename) Then

                            If image.Length > 0 Then
                                UltraPictureBox1.Image = System.Drawing.Bitmap.FromStream(image)
                                UltraPictureBox1.Tag = row("DocumentId")
                                firstLoaded = True
                            Else
                                UltraPictureBox1.Image = Nothing
                                UltraPictureBox1.Tag = Nothing
                            End If

                        End If
                    Else

                        ' After the first loaded picture, only the following row is stored, as the
                        ' Next target. Later rows are ignored because the tag is no longer
                        ' Nothing.
                        If btnNext.Tag = Nothing Then
                            btnNext.Tag = row("Id") 'Next tag has (pic)id
                            btnNext.Visible = True
                        End If
                    End If
                Else

                    ' Row Id is the TBU013 KEYID, the same value the navigation buttons keep in
                    ' their Tag.
                    If row("Id") = id Then

                        If DownloadImage(row("DocumentId"), UltraPictureBox1.Size, image, filename) AndAlso image.Length > 0 Then
                            'kick of loading firstPicture (Already fetched to increase loading time
                            UltraPictureBox1.Image = System.Drawing.Bitmap.FromStream(image)
                            UltraPictureBox1.Tag = row("DocumentId")

                            firstLoaded = True
                        Else
                            UltraPictureBox1.Image = Nothing
                            ' A failed download still stores DocumentId in the Tag but leaves
                            ' firstLoaded False. Later rows therefore keep overwriting Previous
                            ' instead of setting Next.
                            UltraPictureBox1.Tag = row("DocumentId")
                        End If
                    Else
                        If Not firstLoaded Then
                            ' Each row before the match overwrites Previous, so it ends on the row
                            ' just before the shown one.
                            btnPrevious.Tag = row("Id") 'Previous tag has (pic)id
                            btnPrevious.Visible = True

                        Else
                            'Set next button if current is not last image
                            If btnNext.Tag = Nothing Then
                                btnNext.Tag = row("Id")
                                btnNext.Visible = True
                            End If

                        End If
                    End If

                    'If btnPrevious.Tag Is Nothing and current is last image in list
                    If row Is dt.Rows(dt.Rows.Count - 1) AndAlso btnPrevious.Tag Is Nothing Then
                        ' When the shown row was the first one, Previous wraps to the last row;
                        ' with a single row it points to that same row. Because btnDefault later
                        ' copies btnPrevious.Visible, the default button is shown only when an id
                        ' was passed.
                        btnPrevious.Tag = row("Id")
                        btnPrevious.Visible = True
                    End If
                End If

            Next row

            'Set default true of prev image is true
            btnDefault.Visible = btnPrevious.Visible

        End If

        timer.Stop()
    End Sub



#Region "Initialize controls"
    ''' <summary>
    ''' Fills the five lookup combos from one batched GetDataDB call. l1 holds the queries and l2
    ''' the matching table names in the same order, so each result table can be fetched by name. It
    ''' does nothing while Main.IsPreloading is set or when SW is Nothing.
    ''' </summary>
    Private Sub InitControls()

        'Only load data if connection has been created
        If Main.IsPreloading Then Exit Sub

        Dim dt As DataTable = Nothing
        Dim dsDetailPanel As DataSet = Nothing
        Dim l1 As New ArrayList
        Dim l2 As New ArrayList
        Dim wait As New WaitCursor(Me)

        Dim timer As Stopwatch = New Stopwatch()

        timer.Start()

        If SW Is Nothing Then Exit Sub

        l1.Add("SELECT KEYID, FLD_ID, FLD_OM FROM TAB002 ORDER BY FLD_OM")
        l2.Add("TAB002")
        l1.Add("SELECT KEYID, FLD_ID, FLD_OM FROM TAB035 WHERE FLU001 IS NULL ORDER BY FLD_OM")
        l2.Add("TAB035")
        l1.Add("SELECT KEYID, FLD_ID, FLD_OM FROM TAB023 ORDER BY FLD_OM")
        l2.Add("TAB023")
        l1.Add("SELECT KEYID, FLD_ID, FLD_OM FROM TAB009 ORDER BY FLD_OM")
        l2.Add("TAB009")
        l1.Add("SELECT KEYID, FLD_ID, FLD_OM FROM TAB008 ORDER BY FLD_OM")
        l2.Add("TAB008")

        If SW.GetDataDB(dsDetailPanel, l1.ToArray(GetType(String)), l2.ToArray(GetType(String))) Then

            ' Each table is removed from dsDetailPanel before binding, so it stands alone as the
            ' combo's DataSource. TAB035 is limited to rows with FLU001 null and feeds the type
            ' combo.
            dt = dsDetailPanel.Tables("TAB035")
            dt.TableName = "TAB035"
            dsDetailPanel.Tables.Remove("TAB035")
            cmbObjectType.DataSource = dt
            cmbObjectType.ValueMember = "KEYID"
            cmbObjectType.DisplayMember = "FLD_OM"
            dt = Nothing

            dt = dsDetailPanel.Tables("TAB002")
            dt.TableName = "TAB002"
            dsDetailPanel.Tables.Remove("TAB002")
            cmbObjectSoort.DataSource = dt
            cmbObjectSoort.ValueMember = "KEYID"
            cmbObjectSoort.DisplayMember = "FLD_OM"
            dt = Nothing

            dt = dsDetailPanel.Tables("TAB023")
            dt.TableName = "TAB023"
            dsDetailPanel.Tables.Remove("TAB023")
            ' The add buttons carry their table name in Tag, the same form of name that
            ' refreshCombo takes to reload a combo.
            btnAddGemeente.Tag = "TAB023"
            cmbGemeente.DataSource = dt
            cmbGemeente.ValueMember = "KEYID"
            cmbGemeente.DisplayMember = "FLD_OM"
            dt = Nothing

            dt = dsDetailPanel.Tables("TAB009")
            dt.TableName = "TAB009"
            dsDetailPanel.Tables.Remove("TAB009")
            cmbWijk.DataSource = dt
            cmbWijk.ValueMember = "KEYID"
            cmbWijk.DisplayMember = "FLD_OM"
            btnAddWijk.Tag = "TAB009"
            dt = Nothing

            dt = dsDetailPanel.Tables("TAB008")
            dt.TableName = "TAB008"
            dsDetailPanel.Tables.Remove("TAB008")
            cmbStraat.DataSource = dt
            cmbStraat.ValueMember = "KEYID"
            cmbStraat.DisplayMember = "FLD_OM"
            btnAddStraat.Tag = "TAB008"
            dt = Nothing


        End If

        timer.Stop()

        ' The elapsed load time goes only to the debug output.
        Debug.WriteLine(String.Format("ObjectDetail Init {0}", timer.Elapsed.ToString))

    End Sub
#End Region

    ''' <summary>
    ''' Reloads one combo from any table with KEYID, FLD_ID and FLD_OM columns. ValueMember and
    ''' DisplayMember keep their earlier settings, so the table must keep those columns. If the
    ''' query fails, the old data stays bound.
    ''' </summary>
    Private Sub refreshCombo(ByRef control As UltraCombo, ByVal tableName As String)
        Dim dt As DataTable = Nothing
        Dim sqlString As String

        sqlString = "SELECT KEYID, FLD_ID, FLD_OM FROM {0} ORDER BY FLD_OM"

        If SW.GetDataDB(dt, String.Format(sqlString, tableName), tableName) Then
            control.DataSource = dt
        End If
    End Sub

    ''' <summary>
    ''' Narrows a value combo's rows just before its list opens. The sender's Tag must be a
    ''' ComponentValueBaseEditorTag and its DataSource a DataView.
    ''' </summary>
    Private Sub comboBox_BeforeDropDown(ByVal sender As Object, ByVal e As EventArgs)
        Dim typeId As Integer
        Dim objectId As Integer
        Dim sqlString As String

        Dim r As DataRow = Nothing
        Dim filter As String
        Dim wait As New WaitCursor(Me)

        'Get filter from current row
        If CType(sender.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId <> Nothing Then
            'Case of Type of soort is needing extra results

            sqlString = $"SELECT FLU001, FLU002 FROM TBU007 WHERE KEYID = {CType(sender.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId}"

            ' When a value id is set, typeId and objectId come from the FLU001 and FLU002 fields
            ' of that TBU007 row. If the lookup fails, both stay 0 and no extra condition is
            ' added.
            If SW.GetDataDB(r, sqlString, "TBU007") Then
                typeId = r("FLU001")
                objectId = r("FLU002")
            End If
        Else
            typeId = CType(sender.Tag, ComponentValueBaseEditorTag).ObjectDetailId
            objectId = CType(sender.Tag, ComponentValueBaseEditorTag).ValueTypeId

        End If

        'Get and save original filter
        If CType(sender.tag, ComponentValueBaseEditorTag).Filter Is Nothing Then
            ' The first drop-down stores the unmodified RowFilter in the tag. Later drop-downs
            ' start from that stored filter, so conditions do not pile up across openings.
            CType(sender.tag, ComponentValueBaseEditorTag).Filter = CType(CType(sender, UltraCombo).DataSource, DataView).RowFilter
        End If
        filter = CType(sender.tag, ComponentValueBaseEditorTag).Filter

        'Get additional filters
        'keyType 6 == quality
        If objectId = 6 Then
            sqlString = $"SELECT FLU003 FROM TBU007 WHERE NOT FLU003 IS NULL AND FLU001 = {typeId} AND FLU002 = 1"


            If SW.GetDataDB(r, sqlString, "TBU007") Then
                ' Example: a stored filter "A = 1" and an FLU003 value of 4 give "A = 1 AND FLU003
                ' = 4". If no TBU007 row is found, the stored filter is put back unchanged.
                filter &= " AND " & $"FLU003 = {r("FLU003")}"

            End If

        End If

        'Set new filter on combo
        CType(CType(sender, UltraCombo).DataSource, DataView).RowFilter = filter
    End Sub

    ''' <summary>
    ''' The button Tag holds the document to open. Holding Ctrl while clicking passes False as the
    ''' second argument of DownloadShowFile.
    ''' </summary>
    Private Sub ButtonDocument_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim wait As New WaitCursor(Me)

        DownloadShowFile(sender.tag, Not ModifierKeys = Keys.Control)

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim wait As New WaitCursor(Me)

        SaveObject()
    End Sub

    Private Sub UltraPictureBox1_DoubleClick(sender As Object, e As EventArgs) Handles UltraPictureBox1.DoubleClick
        Dim wait As New WaitCursor(Me)

        ' Tag is the DocumentId set by LoadImage, and the double click does nothing while it is
        ' Nothing. Ctrl works the same way as on the document buttons.
        If sender.tag IsNot Nothing Then
            DownloadShowFile(sender.tag, Not ModifierKeys = Keys.Control)
        End If
    End Sub

    ''' <summary>
    ''' Opens a multi-file upload dialog and stores the clicked button in the dialog's Tag. The
    ''' field is cleared right after Show, but the DocumentUploaded handler stays attached to the
    ''' Document instance itself.
    ''' </summary>
    Private Sub btnAddDocument_Click(sender As Object, e As EventArgs)
        Dim wait As New WaitCursor(Me)

        uploadDocuments = New Document(Cursor)
        AddHandler uploadDocuments.DocumentUploaded, AddressOf uploadDocuments_DocumentUploaded
        uploadDocuments.Tag = sender
        uploadDocuments.Title = "Open File"
        uploadDocuments.Filter = "All Files|*.*"
        uploadDocuments.InitialDirectory = "C:\Temp"
        uploadDocuments.MultipleFiles = True
        uploadDocuments.Show()
        uploadDocuments = Nothing
    End Sub


#Region "Editor control events"

    ''' <summary>
    ''' Any value change marks the editor's BaseEditorTag as changed.
    ''' </summary>
    Private Sub Editor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        'Save IsChanged to tag
        CType(sender.tag, BaseEditorTag).IsChanged = True
    End Sub

    ''' <summary>
    ''' A read-only combo just lets focus leave. An editable one reverts to its last valid value and
    ''' resets IsChanged, since the rejected entry left the stored value unchanged.
    ''' </summary>
    Private Sub ComboBox_ItemNotInList(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.ValidationErrorEventArgs)
        'Only allow items from the list
        If CType(sender, UltraCombo).ReadOnly Then
            e.RetainFocus = False
        Else
            CType(sender, UltraCombo).Value = e.LastValidValue

            'Save IsChanged to tag
            CType(sender.tag, BaseEditorTag).IsChanged = False
        End If
    End Sub

#End Region

End Class
