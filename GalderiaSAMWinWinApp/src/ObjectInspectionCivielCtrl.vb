' Shows one inspection of an object: its header fields plus one group per Soort whose components
' have a condition, advice and work orders that are edited in place. LoadData picks the
' inspection, binds the header editors and adds one empty, collapsed explorer-bar group per Soort.
' Expanding a group runs FillGroup, which queries that Soort's rows and lets FillComponents build
' labels, editors, picture slots and buttons at computed positions. Each built control's Tag names
' the record key and column it edits, and its Validated or ValueChanged handler loads, updates and
' saves that record. The _inspectionIsClosed flag, set in LoadData, decides read-only state and
' button visibility.
Imports Galderia.SAM.Library
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip
Imports Microsoft.VisualBasic.PowerPacks

Public Class ObjectInspectionCivielCtrl
    Private labelsLoaded As Int32
    Private combosLoaded As Int32
    Private containersLoaded As Int32
    Private _controls As New Collection
    ''' <summary>
    ''' Guards cmbInspection_ValueChanged and Field_ValueChanged. While LoadData fills the editors
    ''' this is True, so values set by code neither trigger a reload nor get written back to TBU004.
    ''' </summary>
    Private dataIsLoading As Boolean
    ''' <summary>
    ''' KEYID of the TBU004 row currently shown, or 0 when no inspection could be selected. Header
    ''' saves, new work orders, report uploads and the detail queries all use it.
    ''' </summary>
    Private _inspectionKey As Int64
    ''' <summary>
    ''' Object key passed to LoadData. It is kept so buttons can reload the same object, and new
    ''' TBU004 and TAB050 rows store it in FLU001 or FLD006.
    ''' </summary>
    Private _objectKey As String
    ''' <summary>
    ''' True when the shown inspection has FLU003 "2", when the user lacks the FRU005 authorization
    ''' checked with code 2, or when no inspection exists. Generated editors read it to become
    ''' read-only, and add and delete buttons stay hidden while it is set.
    ''' </summary>
    Private _inspectionIsClosed As Boolean
    Private _containerCount As Integer
    ''' <summary>
    ''' Loads the object's inspection list and one inspection into the control. With inspectionId 0
    ''' it takes the row with the highest FLD_ID among those whose FLU003 is not '3'. Otherwise it
    ''' loads the given KEYID directly, without that FLU003 filter. It binds the header editors,
    ''' refreshes the report button and creates one empty group per Soort; the groups are filled
    ''' later, when expanded.
    ''' </summary>
    Public Sub LoadData(ByVal objectKey As String, Optional ByVal inspectionId As Integer = 0)

        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)
        Dim watch As New Stopwatch
        watch.Start()

        Dim inspectionsDataTable As DataTable = Nothing
        Dim inspectionMainDataRow As DataRow = Nothing
        Dim strSQL As String
        _objectKey = objectKey

        'remove all groups except the first
        Do While UltraExplorerBar1.Groups.Count > 1
            UltraExplorerBar1.Groups.RemoveAt(UltraExplorerBar1.Groups.Count - 1)
        Loop

        'fill inspections combobox
        Dim dtInspection As DataTable = Nothing
        ' The selector shows FLD_ID and carries KEYID as its value, newest first, and leaves out
        ' rows whose FLU003 is '3'.
        If Main.GetDataDBFromCache(dtInspection, String.Format("SELECT " & _
                                                                    "TBU004.KEYID AS KEYID, " &
                                                                    "TBU004.FLD_ID AS FLD_ID, " &
                                                                    "TBU004.FLD_OM AS FLD_OM, " &
                                                                    "TBU004.FLU002 AS INSP_DATE, " &
                                                                    "TBU004.FLU004 AS INSP_BY " &
                                                                "FROM TBU004 " &
                                                                "WHERE TBU004.FLU001 = {0} AND TBU004.FLU003 <> '3' " &
                                                                "ORDER BY TBU004.FLD_ID DESC", _objectKey), "TBU004") Then
            cmbInspection.DataSource = dtInspection
            cmbInspection.ValueMember = "KEYID"
            cmbInspection.DisplayMember = "FLD_ID"
        End If

        _containerCount = 0

        ' Example: LoadData(key, 17) selects TBU004 KEYID 17 even when its FLU003 is '3'.
        ' LoadData(key) takes the TOP 1 row of that object ordered by FLD_ID descending.
        If inspectionId > 0 Then
            strSQL = "SELECT TOP 1 TBU004.KEYID AS KEYID, TBU004.FLD_ID AS TBU004_FLD_ID, TBU004.FLD_OM AS TBU004_FLD_OM, TBU004.FLU002 AS TBU004_FLU002, TBU004.FLU003 AS TBU004_FLU003, TBU004.FLU004 AS TBU004_FLU004 FROM TBU004 WHERE TBU004.KEYID = {0} "
            strSQL = String.Format(strSQL, inspectionId)
        Else
            strSQL = "SELECT TOP 1 TBU004.KEYID AS KEYID, TBU004.FLD_ID AS TBU004_FLD_ID, TBU004.FLD_OM AS TBU004_FLD_OM, TBU004.FLU002 AS TBU004_FLU002, TBU004.FLU003 AS TBU004_FLU003, TBU004.FLU004 AS TBU004_FLU004 FROM TBU004 WHERE TBU004.FLU001 = {0} AND TBU004.FLU003 <> '3' ORDER BY TBU004.FLD_ID DESC"
            strSQL = String.Format(strSQL, objectKey)
        End If

        ' From here on, setting cmbInspection.Value and the header editors does not re-enter
        ' LoadData or write to TBU004.
        dataIsLoading = True

        btnPrint.Visible = False
        btnToPDF.Visible = False
        ' The Copy and New buttons depend only on the FRU005 authorizations checked with codes 16
        ' and 4, not on whether the shown inspection is closed.
        btnCopy.Visible = Main.HasWinAuthorizationFromCache(16, "FRU005")
        btnNew.Visible = Main.HasWinAuthorizationFromCache(4, "FRU005")
        Dim dt As DataTable = Nothing
        ' Both suggestion lists use FLD_OM as both value and display text, so the header stores
        ' the chosen text itself rather than a key.
        If Main.GetDataDBFromCache(dt, "SELECT FLD_OM FROM TBU017 WHERE FLU001 = '2' AND NOT FLD_OM IS NULL", "TBU017") Then
            txtDescription.DataSource = dt
            txtDescription.ValueMember = "FLD_OM"
            txtDescription.DisplayMember = "FLD_OM"
        End If

        dt = Nothing
        If Main.GetDataDBFromCache(dt, "SELECT FLD_OM FROM TAB031 WHERE NOT FLD_OM IS NULL", "TAB031") Then
            txtInspectedBy.DataSource = dt
            txtInspectedBy.ValueMember = "FLD_OM"
            txtInspectedBy.DisplayMember = "FLD_OM"
        End If

        ' A row comes back only when the given KEYID exists, or when the object has at least one
        ' inspection whose FLU003 is not '3'. Otherwise the Else branch empties and locks the
        ' header.
        If Main.GetDataDBFromCache(inspectionMainDataRow, strSQL, "TBU004") Then
            _inspectionKey = inspectionMainDataRow.Item("KEYID")

            ' Closed means FLU003 "2" or no FRU005 authorization with code 2. Example: an open
            ' inspection (FLU003 "1") viewed by a user without that authorization is still shown
            ' read-only.
            _inspectionIsClosed = inspectionMainDataRow.Item("TBU004_FLU003").ToString = "2" Or Not Main.HasWinAuthorizationFromCache(2, "FRU005")
            ' Runs while dataIsLoading is True, so cmbInspection_ValueChanged skips its reload.
            cmbInspection.Value = inspectionMainDataRow.Item("KEYID")
            cmbInspection.ReadOnly = False
            txtInspection.Text = inspectionMainDataRow.Item("TBU004_FLD_ID")
            txtInspection.ReadOnly = _inspectionIsClosed
            txtDescription.Text = inspectionMainDataRow.Item("TBU004_FLD_OM").ToString
            txtDescription.ReadOnly = _inspectionIsClosed
            ' The description and inspector editors also hide their drop-down buttons when closed,
            ' so no suggestion can be picked.
            txtDescription.DropDownButtonDisplayStyle = If(_inspectionIsClosed, Infragistics.Win.ButtonDisplayStyle.Never, Infragistics.Win.ButtonDisplayStyle.Always)
            txtInspectionDate.Value = inspectionMainDataRow.Item("TBU004_FLU002")
            txtInspectionDate.ReadOnly = _inspectionIsClosed
            txtInspectedBy.Text = inspectionMainDataRow.Item("TBU004_FLU004").ToString
            txtInspectedBy.ReadOnly = _inspectionIsClosed
            txtInspectedBy.DropDownButtonDisplayStyle = If(_inspectionIsClosed, Infragistics.Win.ButtonDisplayStyle.Never, Infragistics.Win.ButtonDisplayStyle.Always)
            ' Must follow the _inspectionKey assignment, because LoadReportButton queries TBU013
            ' by that key.
            LoadReportButton()
            ' Only an open inspection offers the close button; after closing, the reload hides it.
            btnCloseInspection.Visible = Not _inspectionIsClosed
            ' The add-document button needs both the FRU005 authorization with code 64 and an open
            ' inspection.
            btnAddDocument.Visible = Main.HasWinAuthorizationFromCache(64, "FRU005") And Not _inspectionIsClosed

            ' Returns one row per Soort. The Soort comes from the component's own TBU026 link and
            ' falls back to the TBU001 link, and MIN(TBU001.FLU007) orders the groups.
            strSQL = "SELECT ISNULL(T26_1.FLD_OM, T26_2.FLD_OM) AS Soort, MIN(TBU001.FLU007) AS FLU007 " & _
                        "FROM TBU005 LEFT OUTER JOIN TAB034 AS TAB034X " & _
                        "ON TAB034X.KEYID = TBU005.FLU001 " &
                        "LEFT OUTER JOIN TBU001 ON TAB034X.FLU004 = TBU001.KEYID " &
                        "LEFT OUTER JOIN TBU026 As T26_1 ON (TAB034X.FLU008 = T26_1.KEYID) " &
                        "LEFT OUTER JOIN TBU026 As T26_2 ON (TBU001.FLU012 = T26_2.KEYID) " &
                        "WHERE TBU005.FLU004 = {0} " &
                        "GROUP BY ISNULL(T26_1.FLD_OM, T26_2.FLD_OM) " &
                        "ORDER BY MIN(TBU001.FLU007)"

            'Get Inspection Detail records
            If Main.SW.GetDataDB(inspectionsDataTable, String.Format(strSQL, _inspectionKey), "TBU005", "") Then

                ' Only the group headers are created here. Their content is built on first expand,
                ' in UltraExplorerBar1_GroupExpanding.
                CreateGroups(inspectionsDataTable)

                btnPrint.Visible = False
                btnToPDF.Visible = False
            End If
        Else
            ' No inspection found: the key becomes 0 and the inspection counts as closed, so every
            ' header editor is emptied and locked.
            _inspectionIsClosed = True
            _inspectionKey = 0
            cmbInspection.Value = DBNull.Value
            ' The selector is locked as well in this branch.
            cmbInspection.ReadOnly = True
            txtInspection.Value = DBNull.Value
            txtInspection.ReadOnly = _inspectionIsClosed
            txtDescription.Value = DBNull.Value
            txtDescription.ReadOnly = _inspectionIsClosed
            txtInspectionDate.Value = DBNull.Value
            txtInspectionDate.ReadOnly = _inspectionIsClosed
            txtInspectedBy.Value = DBNull.Value
            txtInspectedBy.ReadOnly = _inspectionIsClosed
            LoadReportButton()
            btnCloseInspection.Visible = Not _inspectionIsClosed
            ' Unlike the branch above, this does not check the FRU005 code 64 authorization; the
            ' result is False anyway because the flag was just set to True.
            btnAddDocument.Visible = Not _inspectionIsClosed

        End If
        ' The buttons that add a new description or inspector need their own authorizations
        ' (FRU018 and FRA031 with code 4) plus an open inspection.
        cmdAddDesc.Visible = Main.HasWinAuthorizationFromCache(4, "FRU018") And Not _inspectionIsClosed
        cmdAddPersonel.Visible = Main.HasWinAuthorizationFromCache(4, "FRA031") And Not _inspectionIsClosed

        dataIsLoading = False

        watch.Stop()
    End Sub

    ''' <summary>
    ''' Adds one collapsed, empty group per distinct Soort in dtDetails. Each group gets its own
    ''' container control and a groupTag holding the Soort for FillGroup's query. Returns the first
    ''' group created, or Nothing when dtDetails has no rows.
    ''' </summary>
    Private Function CreateGroups(ByRef dtDetails As DataTable) As UltraExplorerBarGroup

        Dim group As UltraExplorerBarGroup = Nothing
        Dim currentSoort As String = ""
        Dim firstGroup As UltraExplorerBarGroup = Nothing

        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)

        ' Walks backwards so removing a group does not shift the indexes still to be visited.
        ' Index 0 is never touched.
        For i As Integer = UltraExplorerBar1.Groups.Count - 1 To 1 Step -1
            Dim isPump As Boolean = CType(UltraExplorerBar1.Groups(i).Tag, groupTag).isPumps
            If CType(UltraExplorerBar1.Groups(i).Tag, groupTag) Is Nothing OrElse _
                CType(UltraExplorerBar1.Groups(i).Tag, groupTag).isPump Then
                UltraExplorerBar1.Groups.RemoveAt(i)
            End If
        Next

        Dim container As UltraExplorerBarContainerControl
        For Each dr As DataRow In dtDetails.Rows
            ' A new group starts whenever Soort differs from the previous row. Rows are grouped by
            ' Soort, so each Soort occurs once.
            If group Is Nothing OrElse currentSoort <> dr.Item("Soort").ToString Then
                currentSoort = dr.Item("Soort").ToString

                ' Each group gets its own container, starting at 699 by 82. FillComponents later
                ' sets its height to fit the generated controls.
                container = New UltraExplorerBarContainerControl
                container.Location = New System.Drawing.Point(28, 47)
                container.Name = "Container" & _containerCount
                container.Size = New System.Drawing.Size(699, 82)

                group = New UltraExplorerBarGroup()
                group.Container = container
                group.Settings.ContainerHeight = 82
                ' Groups start collapsed, so GroupExpanding fires on the first open and fills them
                ' lazily.
                group.Expanded = False
                group.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.Office2007
                ' The tag carries the Soort text that FillGroup filters on and the Filled flag
                ' checked on expand.
                group.Tag = New groupTag(dr.Item("Soort").ToString)

                ' Remembers the first group created; it is the function's return value.
                If firstGroup Is Nothing Then firstGroup = group

                ' The container is added to the explorer bar's own Controls as well as being set
                ' as the group's Container.
                UltraExplorerBar1.Controls.Add(container)
                UltraExplorerBar1.Groups.Add(group)

            End If
            ' The caption is reassigned on every row, with the same Soort text the group's tag
            ' holds.
            group.Text = dr.Item("Soort").ToString
        Next

        Return firstGroup

    End Function

    ''' <summary>
    ''' Rebuilds the content of one group. It selects the TBU005 detail rows of the current
    ''' inspection whose Soort matches the group's tag, whose TAB034X.FLD009 is null and whose
    ''' TBU001.FLU004 is '1', then passes them to FillComponents. AddWO also calls it so a new work
    ''' order shows up.
    ''' </summary>
    Private Sub FillGroup(ByVal group As UltraExplorerBarGroup)
        Dim strSQL As String
        Dim dtInspectionMainDetails As DataTable = Nothing

        strSQL = "SELECT TBU005.KEYID AS TBU005_KEYID, " & _
                 "ISNULL(TAB034.KEYID, TAB034X.KEYID) AS TAB034_KEYID, " & _
                 "TAB034X.KEYID AS TAB034X_KEYID, " & _
                 "TBU011.KEYID AS TBU011_KEYID, " &
                 "TBU008.KEYID AS TBU008_KEYID, " &
                 "TBU010.KEYID AS TBU010_KEYID, " & _
                 "ISNULL(T26_1.FLD_OM, T26_2.FLD_OM) AS Soort, " & _
                 "ISNULL(TBU010.FLD_OM, TBU008.FLD_OM) AS Label, " & _
                 "ISNULL(TBU001.FLU010, TBU001.FLD_OM) AS InspectionText, " & _
                 "TBU005.FLU003 AS Advise, " & _
                 "TBU005.FLU005 AS Condition, " & _
                 "TBU001.FLU004 AS OHP, " & _
                 "TBU001.FLU001, " & _
                 "TBU001.KEYID AS TBU001_KEYID " & _
            "FROM TBU005 LEFT OUTER JOIN (TAB034 INNER JOIN TBU010 " & _
                                    "ON TAB034.FLU004 = TBU010.FLU001 AND TBU010.FLU003 = '2') " & _
                     "ON TAB034.KEYID = TBU005.FLU001 " & _
            "LEFT OUTER JOIN TAB034 AS TAB034X ON TAB034X.KEYID = TBU005.FLU001 " & _
            "LEFT OUTER JOIN TBU011 ON (TBU011.FLU001 = TBU005.KEYID AND TBU010.FLU002 = TBU011.FLU002) " & _
            "LEFT OUTER JOIN TBU001 ON TAB034X.FLU004 = TBU001.KEYID " & _
            "LEFT OUTER JOIN TBU026 As T26_1 ON (TAB034X.FLU008 = T26_1.KEYID) " & _
            "LEFT OUTER JOIN TBU026 As T26_2 ON (TBU001.FLU012 = T26_2.KEYID) " & _
            "LEFT OUTER JOIN TBU008 ON TBU010.FLU002 = TBU008.KEYID " & _
            "WHERE TBU005.FLU004 = {0} AND TAB034X.FLD009 IS NULL AND ISNULL(T26_1.FLD_OM, T26_2.FLD_OM) = '{1}' " &
            "AND TBU001.FLU004 = '1'" &
            "ORDER BY  ISNULL(TBU001.FLU001, TBU001.KEYID), TBU001.FLU004 DESC, TBU001.FLU007, ISNULL(T26_1.FLD_OM, T26_2.FLD_OM)"

        ' Single quotes in the Soort are doubled so the text stays one SQL string literal.
        ' Example: a Soort a'b is sent as 'a''b'.
        strSQL = String.Format(strSQL, _inspectionKey, Replace(CType(group.Tag, groupTag).Soort, "'", "''"))

        'Get Inspection Detail records 
        If Main.SW.GetDataDB(dtInspectionMainDetails, strSQL, "TBU005", "") Then
            FillComponents(dtInspectionMainDetails, group)
        End If
    End Sub


    ''' <summary>
    ''' Builds the controls of one group inside its container. Each detail row gets a bold component
    ''' label, then one line with a condition combo, an advice editor and an add-work-order button.
    ''' Each TAB050 work order of that component then gets a panel block: description, four picture
    ''' slots, measure, quantity, unit, unit price, total and remark. Rows are stacked by a running
    ''' height, and the container is resized after each row.
    ''' </summary>
    Private Sub FillComponents(ByRef dtInspectionMainDetails As DataTable, ByVal group As UltraExplorerBarGroup, Optional ByVal isPump As Boolean = False)

        Dim strSQL As String
        Dim dtMeasure As DataTable = Nothing
        Dim dtCondition As DataTable = Nothing
        Dim dtEenheid As DataTable = Nothing
        Dim dtDocument As DataTable = Nothing
        Dim dtWO As DataTable = Nothing
        Dim oldTAB034Id As Integer
        Dim labelCount As Integer
        Dim textCount As Integer
        Dim label As New UltraLabel
        Dim textbox As UltraTextEditor
        Dim combobox As UltraComboEditor
        Dim container As UltraExplorerBarContainerControl = Nothing
        Dim tool As UltraToolTipInfo
        Dim shapeContainer As ShapeContainer = Nothing
        Dim panel As UltraPanel = Nothing
        Dim addWOButton As UltraButton
        Dim addPicture2WOButton As UltraButton
        Dim deletePicture2WOButton As UltraButton
        Dim pictureBox As UltraPictureBox = Nothing
        Dim addButtonVisible As Boolean
        Dim totalExisitingDocumentHeight As Int64
        Dim height As Int64

        Dim watch As New Stopwatch()
        watch.Start()

        ' Clears the previous controls so FillGroup can run again, for example after AddWO,
        ' without duplicating them.
        container = group.Container
        container.Controls.Clear()

        'Eenheid data
        strSQL = "SELECT KEYID, FLD_OM FROM TAB015 ORDER BY FLD_ID DESC"
        ' The three lookup tables and the work order list are loaded once per call and reused for
        ' every row. Because the four Ifs are nested, a failure of any one query leaves the
        ' container empty.
        If Main.GetDataDBFromCache(dtEenheid, strSQL, "TAB015") Then

            'Onderhoudsmaatregel data
            strSQL = "SELECT KEYID, FLD_OM FROM TAB049 ORDER BY FLD_ID DESC"
            If Main.GetDataDBFromCache(dtMeasure, strSQL, "TAB049") Then

                'Conditie data
                strSQL = "SELECT KEYID, FLD_OM FROM TAB052 ORDER BY FLD_ID DESC"
                If Main.GetDataDBFromCache(dtCondition, strSQL, "TAB052") Then

                    'Werkopdrachten
                    strSQL = String.Format("SELECT * FROM TAB050 WHERE TAB050.FLU001 = {0} ORDER BY TAB050.FLD_ID DESC", _inspectionKey)
                    If Main.SW.GetDataDB(dtWO, strSQL, "TAB050", "") Then

                        For Each drInspectionDetail As DataRow In dtInspectionMainDetails.Rows

                            'only once for each inspection detail record
                            If oldTAB034Id <> drInspectionDetail.Item("TBU005_KEYID") Then

                                height += 0
                                ' Layout: the component label sits at height+4, then height grows
                                ' by 25 and the condition/advice line sits at the new height.
                                ' After that line, height grows by 25 again and the work-order
                                ' panel starts there.
                                If drInspectionDetail.Item("OHP") = "1" Then
                                    labelCount += 1
                                    label = New UltraLabel
                                    label.Name = "Label" & labelCount
                                    label.Text = drInspectionDetail.Item("InspectionText").ToString
                                    label.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                                    label.Location = New System.Drawing.Point(0, height + 4)
                                    label.WrapText = False
                                    label.StyleSetName = "ComponentLabel"
                                    label.Size = New System.Drawing.Size(185, 18)
                                    container.Controls.Add(label)
                                    label.Visible = True

                                    height = height + 25

                                    'Conditie
                                    labelCount += 1
                                    label = New UltraLabel
                                    label.Name = "Label" & labelCount
                                    label.Text = "Conditie"
                                    label.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                                    label.Location = New System.Drawing.Point(0, height + 4)
                                    label.WrapText = False
                                    label.StyleSetName = "ComponentLabel"
                                    label.Size = New System.Drawing.Size(125, 18)
                                    container.Controls.Add(label)
                                    label.Visible = True

                                    ' The condition list comes from TAB052. A blank item with a
                                    ' DBNull value is inserted first so the user can clear the
                                    ' condition, which comboBoxOHP_ValueChanged then stores as
                                    ' DBNull.
                                    Dim values As New ArrayList
                                    combobox = New UltraComboEditor
                                    combobox.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
                                    combobox.Nullable = True
                                    For Each dr As DataRow In dtCondition.Rows
                                        values.Add(New Infragistics.Win.ValueListItem(dr("KEYID"), CStr(dr("FLD_OM"))))
                                    Next

                                    values.Insert(0, New Infragistics.Win.ValueListItem(DBNull.Value, ""))

                                    For Each valueItem As Infragistics.Win.ValueListItem In values.ToArray
                                        combobox.Items.Add(valueItem)
                                    Next

                                    combobox.Name = "Combo" & textCount
                                    combobox.StyleSetName = "ControlComboEditorInspectionOHPSAM2"
                                    combosLoaded = textCount
                                    ' One line holds the "Conditie" label at x 0, the condition
                                    ' combo at x 133, the advice editor at x 240 and the
                                    ' add-work-order button at x 625.
                                    combobox.Location = New System.Drawing.Point(133, height)
                                    combobox.Size = New System.Drawing.Size(100, 22)
                                    combobox.TabIndex = textCount
                                    ' The handler is detached while the stored Condition is
                                    ' assigned and reattached afterwards, so loading does not
                                    ' write the same value back to TBU005.
                                    RemoveHandler combobox.ValueChanged, AddressOf comboBoxOHP_ValueChanged
                                    combobox.Value = drInspectionDetail.Item("Condition")
                                    ' The tag is the TBU005 key, which comboBoxOHP_ValueChanged
                                    ' reads to load the record it saves.
                                    combobox.Tag = drInspectionDetail.Item("TBU005_KEYID")
                                    AddHandler combobox.ValueChanged, AddressOf comboBoxOHP_ValueChanged
                                    combobox.Visible = True
                                    combobox.ReadOnly = _inspectionIsClosed
                                    combobox.DropDownButtonDisplayStyle = If(_inspectionIsClosed, Infragistics.Win.ButtonDisplayStyle.Never, Infragistics.Win.ButtonDisplayStyle.Always)
                                    container.Controls.Add(combobox)


                                    'Advies
                                    textbox = New UltraTextEditor
                                    textbox.Name = "TextOHP" & textCount
                                    textbox.Location = New System.Drawing.Point(240, height)
                                    textbox.Size = New System.Drawing.Size(379, 20)
                                    textbox.TabIndex = textCount
                                    ' Advice comes from TBU005.FLU003. The tag holds the TBU005
                                    ' key so OHPTextBox_Validated can save edits back to that
                                    ' column.
                                    textbox.Value = drInspectionDetail.Item("Advise")
                                    textbox.Tag = drInspectionDetail.Item("TBU005_KEYID")
                                    AddHandler textbox.Validated, AddressOf OHPTextBox_Validated
                                    container.Controls.Add(textbox)
                                    textbox.Visible = True
                                    textbox.ReadOnly = _inspectionIsClosed


                                    'Toevoegen werkopdracht
                                    addWOButton = New UltraButton
                                    addWOButton.Text = "+"
                                    ' AddWOTag keeps two things AddWO needs: the component key
                                    ' written into TAB050.FLD089 and the group to rebuild.
                                    addWOButton.Tag = New AddWOTag(drInspectionDetail.Item("TAB034_KEYID"), group)
                                    addWOButton.Location = New System.Drawing.Point(625, height)
                                    addWOButton.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                                    addWOButton.Size = New System.Drawing.Size(20, 20)
                                    container.Controls.Add(addWOButton)
                                    tool = New UltraToolTipInfo
                                    UltraToolTipManager1.SetUltraToolTip(addWOButton, tool)
                                    AddHandler addWOButton.Click, AddressOf AddWO
                                    ' The button is hidden when the inspection is closed; AddWO
                                    ' itself does not check the flag.
                                    addWOButton.Visible = Not _inspectionIsClosed


                                    height = height + 25

                                    ' Running height inside this component's panel. Each work
                                    ' order adds 360 (10 + 100 + 25 + 25 + 25 + 25 + 150), so one
                                    ' work order gives a panel 365 high and two give 725.
                                    totalExisitingDocumentHeight = 0

                                    Dim rows() As DataRow
                                    ' Picks this component's work orders: those whose FLD089
                                    ' equals its TAB034 key.
                                    rows = dtWO.Select(String.Format("FLD089 = {0}", drInspectionDetail.Item("TAB034_KEYID")))

                                    For Each drWorkOrder As DataRow In rows

                                        addButtonVisible = False

                                        ' Selects the work order's documents with TBU012.FLU001
                                        ' '1', ordered by TBU013.FLU002 descending, then KEYID.
                                        ' Rows 0 to 3 fill the four picture slots; any further
                                        ' rows are not shown.
                                        strSQL = "SELECT TBU013.FLU001 AS DocumentId, TBU012.FLU002 as fileName, TBU013.KEYID as Id, TBU013.FLD_OM as Description FROM TBU013 LEFT OUTER JOIN TBU012 ON TBU013.FLU001 = TBU012.KEYID WHERE TBU012.FLU001 = '1' AND TBU013.FLU007 = {0} ORDER BY TBU013.FLU002 DESC, TBU013.KEYID ASC"
                                        ' Every control of a work order is created inside this If,
                                        ' so a work order whose document query fails gets no block
                                        ' at all.
                                        If Main.GetDataDBFromCache(dtDocument, String.Format(strSQL, drWorkOrder.Item("KEYID")), "TBU013") Then
                                            ' The panel and its shape container are created for a
                                            ' component's first work order and shared by its later
                                            ' ones. Both are reset to Nothing after the loop, so
                                            ' the next component gets its own.
                                            If panel Is Nothing Then
                                                panel = New UltraPanel
                                                panel.Name = "Panel" & textCount
                                                panel.Location = New System.Drawing.Point(1, height)
                                                panel.Size = New System.Drawing.Size(container.ClientSize.Width, 28)
                                                panel.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                                                panel.StyleSetName = "InspectionPanelSAM2"
                                                panel.Visible = True
                                                container.Controls.Add(panel)
                                            End If

                                            If shapeContainer Is Nothing Then
                                                shapeContainer = New ShapeContainer
                                                shapeContainer.Location = New System.Drawing.Point(0, 0)
                                                shapeContainer.Margin = New System.Windows.Forms.Padding(0)
                                                shapeContainer.Size = New System.Drawing.Size(panel.ClientSize.Width, panel.ClientSize.Height)
                                                shapeContainer.Dock = DockStyle.Fill
                                                panel.ClientArea.Controls.Add(shapeContainer)
                                            End If

                                            Dim line As LineShape
                                            line = New LineShape()
                                            line.StartPoint = New System.Drawing.Point(0, totalExisitingDocumentHeight + 5)
                                            line.EndPoint = New System.Drawing.Point(panel.ClientSize.Width, totalExisitingDocumentHeight + 5)
                                            line.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                                            line.BorderColor = Color.Black
                                            shapeContainer.Shapes.Add(line)

                                            totalExisitingDocumentHeight += 10


                                            labelCount += 1
                                            label = New UltraLabel
                                            label.Name = "Label" & labelCount
                                            label.Size = New System.Drawing.Size(125, 18)
                                            label.Text = "Inspectiegegevens"
                                            label.StyleSetName = "LabelInspectionWOSAM2"
                                            label.Location = New System.Drawing.Point(0, totalExisitingDocumentHeight)
                                            label.WrapText = False
                                            panel.ClientArea.Controls.Add(label)
                                            label.Visible = True
                                            ' textCount numbers the names and TabIndex of the
                                            ' generated editors. It is never reset inside this
                                            ' call, so tab order follows creation order across the
                                            ' whole group.
                                            textCount += 1

                                            textbox = New UltraTextEditor
                                            textbox.Name = "Text" & textCount
                                            textbox.Multiline = True
                                            textbox.Location = New System.Drawing.Point(133, totalExisitingDocumentHeight)
                                            textbox.Size = New System.Drawing.Size(300, 97)
                                            textbox.MaxLength = 255
                                            textbox.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                                            textbox.TabIndex = textCount
                                            textbox.Value = drWorkOrder.Item("FLD_OM")
                                            textbox.StyleSetName = "ControlTextEditorInspectionWOSAM2"
                                            ' TableFieldTag with the TAB050 key and column FLD_OM;
                                            ' WOField_Validated writes the edited description
                                            ' there.
                                            textbox.Tag = New TableFieldTag(drWorkOrder.Item("KEYID"), "FLD_OM")
                                            AddHandler textbox.Validated, AddressOf WOField_Validated
                                            panel.ClientArea.Controls.Add(textbox)
                                            textbox.ReadOnly = _inspectionIsClosed
                                            textbox.Visible = True


                                            ' Picture slot 1 of 4: the picture at x 443, its
                                            ' caption editor 150 below it, and a delete button at
                                            ' x 600 beside the caption. An add button sits on top
                                            ' of the picture and shows only while the slot is
                                            ' empty.
                                            pictureBox = New UltraPictureBox
                                            pictureBox.Location = New System.Drawing.Point(443, totalExisitingDocumentHeight)
                                            pictureBox.Size = New System.Drawing.Size(174, 147)
                                            pictureBox.StyleSetName = "ControlPictureBoxInspectionWOSAM2"
                                            panel.ClientArea.Controls.Add(pictureBox)

                                            addPicture2WOButton = New UltraButton
                                            addPicture2WOButton.Text = "+"
                                            addPicture2WOButton.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                                            addPicture2WOButton.Size = New System.Drawing.Size(20, 20)
                                            panel.ClientArea.Controls.Add(addPicture2WOButton)

                                            tool = New UltraToolTipInfo
                                            tool.ToolTipText = "Foto toevoegen"
                                            UltraToolTipManager1.SetUltraToolTip(addPicture2WOButton, tool)
                                            AddHandler addPicture2WOButton.Click, AddressOf AddPicture2WO

                                            textCount += 1
                                            textbox = New UltraTextEditor
                                            textbox.Name = "Text" & textCount
                                            textbox.Location = New System.Drawing.Point(443, totalExisitingDocumentHeight + 150)
                                            textbox.Size = New System.Drawing.Size(150, 22)
                                            textbox.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                                            textbox.TabIndex = textCount
                                            textbox.StyleSetName = "ControlTextEditorInspectionWOSAM2"
                                            AddHandler textbox.Validated, AddressOf DocumentField_Validated

                                            deletePicture2WOButton = New UltraButton
                                            deletePicture2WOButton.Text = "-"
                                            deletePicture2WOButton.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                                            deletePicture2WOButton.Location = New System.Drawing.Point(600, totalExisitingDocumentHeight + 150)
                                            deletePicture2WOButton.Size = New System.Drawing.Size(20, 20)
                                            panel.ClientArea.Controls.Add(deletePicture2WOButton)

                                            tool = New UltraToolTipInfo
                                            tool.ToolTipText = "Foto verwijderen"
                                            UltraToolTipManager1.SetUltraToolTip(deletePicture2WOButton, tool)
                                            AddHandler deletePicture2WOButton.Click, AddressOf DeletePicture2WO
                                            AddHandler pictureBox.DoubleClick, AddressOf UltraPictureBox1_DoubleClick

                                            panel.ClientArea.Controls.Add(textbox)

                                            ' AddPicture2WOTag links the add button to the work
                                            ' order key and to all four controls of this slot.
                                            ' ImageUploaded uses it to show the new image and swap
                                            ' the buttons without searching.
                                            addPicture2WOButton.Tag = New AddPicture2WOTag(drWorkOrder.Item("KEYID"), pictureBox, deletePicture2WOButton, addPicture2WOButton, textbox)

                                            textbox.ReadOnly = _inspectionIsClosed

                                            ' When document row 0 exists, it fills the slot. The
                                            ' caption tag points at TBU013 Id for
                                            ' DocumentField_Validated, and the picture tag keeps
                                            ' DocumentId for the double-click viewer. An empty
                                            ' slot gets a delete tag built with Nothing, which the
                                            ' Int32 parameter turns into 0 until ImageUploaded
                                            ' sets the new key.
                                            If dtDocument.Rows.Count >= 1 Then
                                                textbox.Tag = New TableFieldTag(dtDocument.Rows(0)("Id"), "FLD_OM")
                                                deletePicture2WOButton.Tag = New DeletePicture2WOTag(dtDocument.Rows(0)("Id"), pictureBox, deletePicture2WOButton, addPicture2WOButton, textbox)
                                                textbox.Value = dtDocument.Rows(0)("Description")
                                                loadImage(pictureBox, dtDocument.Rows(0)("DocumentId"))
                                                pictureBox.Visible = True
                                                pictureBox.Tag = dtDocument.Rows(0)("DocumentId")
                                                textbox.Visible = True
                                                deletePicture2WOButton.Visible = Not _inspectionIsClosed
                                                addButtonVisible = False
                                            Else
                                                deletePicture2WOButton.Tag = New DeletePicture2WOTag(Nothing, pictureBox, deletePicture2WOButton, addPicture2WOButton, textbox)
                                                pictureBox.Visible = False
                                                textbox.Visible = False
                                                deletePicture2WOButton.Visible = False
                                                addButtonVisible = Not _inspectionIsClosed
                                            End If

                                            ' Placed at the picture's position, so the add button
                                            ' covers an empty slot. It is visible only when the
                                            ' slot is empty and the inspection is open.
                                            addPicture2WOButton.Location = New System.Drawing.Point(443, totalExisitingDocumentHeight)
                                            addPicture2WOButton.Visible = addButtonVisible

                                            ' Slot 2 uses the same layout as slot 1, at x 623, and
                                            ' is filled from document row 1.
                                            pictureBox = New UltraPictureBox
                                            pictureBox.Location = New System.Drawing.Point(623, totalExisitingDocumentHeight)
                                            pictureBox.Size = New System.Drawing.Size(174, 147)
                                            pictureBox.StyleSetName = "ControlPictureBoxInspectionWOSAM2"
                                            panel.ClientArea.Controls.Add(pictureBox)

                                            addPicture2WOButton = New UltraButton
                                            addPicture2WOButton.Text = "+"
                                            addPicture2WOButton.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                                            addPicture2WOButton.Size = New System.Drawing.Size(20, 20)
                                            panel.ClientArea.Controls.Add(addPicture2WOButton)

                                            tool = New UltraToolTipInfo
                                            tool.ToolTipText = "Foto toevoegen"
                                            UltraToolTipManager1.SetUltraToolTip(addPicture2WOButton, tool)
                                            AddHandler addPicture2WOButton.Click, AddressOf AddPicture2WO

                                            textCount += 1
                                            textbox = New UltraTextEditor
                                            textbox.Name = "Text" & textCount
                                            textbox.Location = New System.Drawing.Point(623, totalExisitingDocumentHeight + 150)
                                            textbox.Size = New System.Drawing.Size(150, 22)
                                            textbox.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                                            textbox.TabIndex = textCount
                                            textbox.StyleSetName = "ControlTextEditorInspectionWOSAM2"
                                            AddHandler textbox.Validated, AddressOf DocumentField_Validated
                                            panel.ClientArea.Controls.Add(textbox)
                                            textbox.ReadOnly = _inspectionIsClosed

                                            deletePicture2WOButton = New UltraButton
                                            deletePicture2WOButton.Text = "-"
                                            deletePicture2WOButton.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                                            deletePicture2WOButton.Location = New System.Drawing.Point(777, totalExisitingDocumentHeight + 150)
                                            deletePicture2WOButton.Size = New System.Drawing.Size(20, 20)
                                            panel.ClientArea.Controls.Add(deletePicture2WOButton)

                                            tool = New UltraToolTipInfo
                                            tool.ToolTipText = "Foto verwijderen"
                                            UltraToolTipManager1.SetUltraToolTip(deletePicture2WOButton, tool)
                                            addPicture2WOButton.Tag = New AddPicture2WOTag(drWorkOrder.Item("KEYID"), pictureBox, deletePicture2WOButton, addPicture2WOButton, textbox)
                                            AddHandler deletePicture2WOButton.Click, AddressOf DeletePicture2WO
                                            AddHandler pictureBox.DoubleClick, AddressOf UltraPictureBox1_DoubleClick

                                            ' Example: with three documents, slots 1 to 3 show
                                            ' rows 0 to 2 and only slot 4 keeps its add button.
                                            If dtDocument.Rows.Count >= 2 Then
                                                textbox.Tag = New TableFieldTag(dtDocument.Rows(1)("Id"), "FLD_OM")
                                                deletePicture2WOButton.Tag = New DeletePicture2WOTag(dtDocument.Rows(1)("Id"), pictureBox, deletePicture2WOButton, addPicture2WOButton, textbox)
                                                textbox.Value = dtDocument.Rows(1)("Description")
                                                loadImage(pictureBox, dtDocument.Rows(1)("DocumentId"))
                                                pictureBox.Tag = dtDocument.Rows(1)("DocumentId")
                                                pictureBox.Visible = True
                                                textbox.Visible = True
                                                deletePicture2WOButton.Visible = Not _inspectionIsClosed
                                                addButtonVisible = False
                                            Else
                                                deletePicture2WOButton.Tag = New DeletePicture2WOTag(Nothing, pictureBox, deletePicture2WOButton, addPicture2WOButton, textbox)
                                                pictureBox.Visible = False
                                                textbox.Visible = False
                                                deletePicture2WOButton.Visible = False
                                                addButtonVisible = Not _inspectionIsClosed
                                            End If

                                            addPicture2WOButton.Location = New System.Drawing.Point(623, totalExisitingDocumentHeight)
                                            addPicture2WOButton.Visible = addButtonVisible

                                            ' Skips 100 pixels from the description line to the
                                            ' measure line. The pictures are 147 high, so they
                                            ' reach down beside the editors that follow.
                                            totalExisitingDocumentHeight += 100

                                            labelCount += 1
                                            label = New UltraLabel
                                            label.Name = "Label" & labelCount
                                            label.Size = New System.Drawing.Size(125, 18)
                                            label.Text = "Onderhoudsmaatregel"
                                            label.StyleSetName = "LabelInspectionWOSAM2"
                                            label.Location = New System.Drawing.Point(0, totalExisitingDocumentHeight)
                                            label.WrapText = False
                                            panel.ClientArea.Controls.Add(label)

                                            ' The measure list comes from TAB049, with a leading
                                            ' blank item like the condition list.
                                            Dim woValues As New ArrayList
                                            combobox = New UltraComboEditor
                                            combobox.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
                                            combobox.Nullable = True
                                            For Each dr As DataRow In dtMeasure.Rows
                                                woValues.Add(New Infragistics.Win.ValueListItem(dr("KEYID"), CStr(dr("FLD_OM"))))
                                            Next

                                            woValues.Insert(0, New Infragistics.Win.ValueListItem(DBNull.Value, ""))

                                            For Each valueItem As Infragistics.Win.ValueListItem In woValues.ToArray
                                                combobox.Items.Add(valueItem)
                                            Next

                                            combobox.Name = "Combo" & textCount
                                            combobox.StyleSetName = "ControlComboEditorInspectionOHPSAM2"
                                            combosLoaded = textCount
                                            combobox.Location = New System.Drawing.Point(133, totalExisitingDocumentHeight)
                                            combobox.Size = New System.Drawing.Size(300, 22)
                                            combobox.TabIndex = textCount
                                            ' The value is set before the ValueChanged handler is
                                            ' attached, so loading does not trigger
                                            ' WOField_Validated; later picks save FLD024 at once.
                                            combobox.Value = drWorkOrder.Item("FLD024")
                                            combobox.Tag = New TableFieldTag(drWorkOrder.Item("KEYID"), "FLD024")
                                            AddHandler combobox.ValueChanged, AddressOf WOField_Validated
                                            combobox.Visible = True
                                            combobox.ReadOnly = _inspectionIsClosed
                                            combobox.DropDownButtonDisplayStyle = If(_inspectionIsClosed, Infragistics.Win.ButtonDisplayStyle.Never, Infragistics.Win.ButtonDisplayStyle.Always)
                                            panel.ClientArea.Controls.Add(combobox)

                                            totalExisitingDocumentHeight += 25


                                            labelCount += 1
                                            label = New UltraLabel
                                            label.Name = "Label" & labelCount
                                            label.Size = New System.Drawing.Size(125, 18)
                                            label.Text = "Aantal"
                                            label.StyleSetName = "LabelInspectionWOSAM2"
                                            label.Location = New System.Drawing.Point(0, totalExisitingDocumentHeight)
                                            label.WrapText = False
                                            panel.ClientArea.Controls.Add(label)
                                            label.Visible = True

                                            textCount += 1
                                            ' Quantity editor for FLD051. Its WOCalcFieldTag is
                                            ' assigned further down, once both currency editors
                                            ' exist.
                                            Dim numeric As New UltraNumericEditor
                                            numeric.Name = "Numeric" & textCount
                                            numeric.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
                                            ' The mask allows up to five integer digits and two
                                            ' decimals, such as 12345.67.
                                            numeric.MaskInput = "nnnnn.nn"
                                            numeric.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
                                            numeric.Location = New System.Drawing.Point(133, totalExisitingDocumentHeight)
                                            numeric.Size = New System.Drawing.Size(60, 22)
                                            numeric.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                                            numeric.TabIndex = textCount
                                            numeric.Value = drWorkOrder.Item("FLD051")
                                            numeric.StyleSetName = "ControlTextEditorInspectionWOSAM2"
                                            numeric.ReadOnly = _inspectionIsClosed
                                            numeric.Visible = True
                                            AddHandler numeric.Validated, AddressOf WOField_Validated
                                            panel.ClientArea.Controls.Add(numeric)

                                            labelCount += 1
                                            label = New UltraLabel
                                            label.Name = "Label" & labelCount
                                            label.Size = New System.Drawing.Size(60, 18)
                                            label.Text = "Eenheid"
                                            label.StyleSetName = "LabelInspectionWOSAM2"
                                            label.Location = New System.Drawing.Point(203, totalExisitingDocumentHeight)
                                            label.WrapText = False
                                            panel.ClientArea.Controls.Add(label)

                                            woValues = New ArrayList
                                            combobox = New UltraComboEditor
                                            combobox.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
                                            combobox.Nullable = True
                                            For Each dr As DataRow In dtEenheid.Rows
                                                woValues.Add(New Infragistics.Win.ValueListItem(dr("KEYID"), CStr(dr("FLD_OM"))))
                                            Next

                                            woValues.Insert(0, New Infragistics.Win.ValueListItem(DBNull.Value, ""))

                                            For Each valueItem As Infragistics.Win.ValueListItem In woValues.ToArray
                                                combobox.Items.Add(valueItem)
                                            Next

                                            combobox.Name = "Combo" & textCount
                                            combobox.StyleSetName = "ControlComboEditorInspectionOHPSAM2"
                                            combosLoaded = textCount
                                            combobox.Location = New System.Drawing.Point(273, totalExisitingDocumentHeight)
                                            combobox.Size = New System.Drawing.Size(160, 22)
                                            combobox.TabIndex = textCount
                                            ' Unit from TAB015, saved to FLD052 through
                                            ' WOField_Validated on every value change.
                                            combobox.Value = drWorkOrder.Item("FLD052")
                                            combobox.Tag = New TableFieldTag(drWorkOrder.Item("KEYID"), "FLD052")
                                            AddHandler combobox.ValueChanged, AddressOf WOField_Validated
                                            combobox.Visible = True
                                            combobox.ReadOnly = _inspectionIsClosed
                                            combobox.DropDownButtonDisplayStyle = If(_inspectionIsClosed, Infragistics.Win.ButtonDisplayStyle.Never, Infragistics.Win.ButtonDisplayStyle.Always)
                                            panel.ClientArea.Controls.Add(combobox)

                                            totalExisitingDocumentHeight += 25

                                            labelCount += 1
                                            label = New UltraLabel
                                            label.Name = "Label" & labelCount
                                            label.Size = New System.Drawing.Size(125, 18)
                                            label.Text = "Kosten/eenh."
                                            label.StyleSetName = "LabelInspectionWOSAM2"
                                            label.Location = New System.Drawing.Point(0, totalExisitingDocumentHeight)
                                            label.WrapText = False
                                            panel.ClientArea.Controls.Add(label)
                                            label.Visible = True

                                            Dim currencyTotal As UltraCurrencyEditor
                                            Dim currency As UltraCurrencyEditor

                                            textCount += 1
                                            currency = New UltraCurrencyEditor
                                            currency.Name = "Currency" & textCount
                                            currency.MaskInput = "{currency:7.2}"
                                            currency.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
                                            currency.Location = New System.Drawing.Point(133, totalExisitingDocumentHeight)
                                            currency.Size = New System.Drawing.Size(60, 22)
                                            currency.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                                            currency.TabIndex = textCount
                                            ' The unit price is derived, not stored: FLD042
                                            ' divided by FLD051, using 1 when FLD051 is 0.
                                            ' Example: total 50 with quantity 4 shows 12.50; total
                                            ' 30 with quantity 0 shows 30.
                                            currency.Value = drWorkOrder.Item("FLD042") / IIf(drWorkOrder.Item("FLD051") = 0, 1, drWorkOrder.Item("FLD051"))
                                            currency.StyleSetName = "ControlTextEditorInspectionWOSAM2"
                                            currency.ReadOnly = _inspectionIsClosed
                                            currency.Visible = True
                                            AddHandler currency.Validated, AddressOf WOField_Validated
                                            panel.ClientArea.Controls.Add(currency)

                                            totalExisitingDocumentHeight += 25

                                            labelCount += 1
                                            label = New UltraLabel
                                            label.Name = "Label" & labelCount
                                            label.Size = New System.Drawing.Size(125, 18)
                                            label.Text = "Kosten totaal"
                                            label.StyleSetName = "LabelInspectionWOSAM2"
                                            label.Location = New System.Drawing.Point(0, totalExisitingDocumentHeight)
                                            label.WrapText = False
                                            panel.ClientArea.Controls.Add(label)
                                            label.Visible = True

                                            textCount += 1
                                            currencyTotal = New UltraCurrencyEditor
                                            currencyTotal.Name = "Currency" & textCount
                                            currencyTotal.MaskInput = "{currency:7.2}"
                                            currencyTotal.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
                                            currencyTotal.Location = New System.Drawing.Point(133, totalExisitingDocumentHeight)
                                            currencyTotal.Size = New System.Drawing.Size(60, 22)
                                            currencyTotal.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                                            currencyTotal.TabIndex = textCount
                                            currencyTotal.Value = drWorkOrder.Item("FLD042")
                                            ' The three linked editors get WOCalcFieldTags that
                                            ' differ only in field: FLD042 for the total, the
                                            ' pseudo column FLD042C for the unit price, FLD051 for
                                            ' the quantity. WOField_Validated uses the field to
                                            ' decide how to recompute FLD042. It then refreshes
                                            ' both currency editors through ControlPrice and
                                            ' ControlTotal.
                                            currencyTotal.Tag = New WOCalcFieldTag(drWorkOrder.Item("KEYID"), "FLD042", currency, currencyTotal)
                                            currency.Tag = New WOCalcFieldTag(drWorkOrder.Item("KEYID"), "FLD042C", currency, currencyTotal)
                                            numeric.Tag = New WOCalcFieldTag(drWorkOrder.Item("KEYID"), "FLD051", currency, currencyTotal)
                                            currencyTotal.StyleSetName = "ControlTextEditorInspectionWOSAM2"
                                            currencyTotal.ReadOnly = _inspectionIsClosed
                                            currencyTotal.Visible = True
                                            AddHandler currencyTotal.Validated, AddressOf WOField_Validated
                                            panel.ClientArea.Controls.Add(currencyTotal)

                                            ' Slots 3 and 4 sit at the height of the total line,
                                            ' at x 443 and 623, and use document rows 2 and 3.
                                            pictureBox = New UltraPictureBox
                                            pictureBox.Location = New System.Drawing.Point(443, totalExisitingDocumentHeight)
                                            pictureBox.Size = New System.Drawing.Size(174, 147)
                                            pictureBox.StyleSetName = "ControlPictureBoxInspectionWOSAM2"
                                            panel.ClientArea.Controls.Add(pictureBox)

                                            addPicture2WOButton = New UltraButton
                                            addPicture2WOButton.Text = "+"
                                            addPicture2WOButton.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                                            addPicture2WOButton.Size = New System.Drawing.Size(20, 20)
                                            panel.ClientArea.Controls.Add(addPicture2WOButton)

                                            tool = New UltraToolTipInfo
                                            tool.ToolTipText = "Foto toevoegen"
                                            UltraToolTipManager1.SetUltraToolTip(addPicture2WOButton, tool)
                                            AddHandler addPicture2WOButton.Click, AddressOf AddPicture2WO

                                            textCount += 1
                                            textbox = New UltraTextEditor
                                            textbox.Name = "Text" & textCount
                                            textbox.Location = New System.Drawing.Point(443, totalExisitingDocumentHeight + 150)
                                            textbox.Size = New System.Drawing.Size(150, 22)
                                            textbox.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                                            textbox.TabIndex = textCount
                                            textbox.StyleSetName = "ControlTextEditorInspectionWOSAM2"
                                            AddHandler textbox.Validated, AddressOf DocumentField_Validated
                                            panel.ClientArea.Controls.Add(textbox)
                                            textbox.ReadOnly = _inspectionIsClosed

                                            deletePicture2WOButton = New UltraButton
                                            deletePicture2WOButton.Text = "-"
                                            deletePicture2WOButton.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                                            deletePicture2WOButton.Location = New System.Drawing.Point(600, totalExisitingDocumentHeight + 150)
                                            deletePicture2WOButton.Size = New System.Drawing.Size(20, 20)
                                            panel.ClientArea.Controls.Add(deletePicture2WOButton)

                                            tool = New UltraToolTipInfo
                                            tool.ToolTipText = "Foto verwijderen"
                                            UltraToolTipManager1.SetUltraToolTip(deletePicture2WOButton, tool)
                                            AddHandler deletePicture2WOButton.Click, AddressOf DeletePicture2WO
                                            AddHandler pictureBox.DoubleClick, AddressOf UltraPictureBox1_DoubleClick

                                            addPicture2WOButton.Tag = New AddPicture2WOTag(drWorkOrder.Item("KEYID"), pictureBox, deletePicture2WOButton, addPicture2WOButton, textbox)

                                            If dtDocument.Rows.Count >= 3 Then
                                                textbox.Tag = New TableFieldTag(dtDocument.Rows(2)("Id"), "FLD_OM")
                                                deletePicture2WOButton.Tag = New DeletePicture2WOTag(dtDocument.Rows(2)("Id"), pictureBox, deletePicture2WOButton, addPicture2WOButton, textbox)
                                                textbox.Value = dtDocument.Rows(2)("Description")
                                                loadImage(pictureBox, dtDocument.Rows(2)("DocumentId"))
                                                pictureBox.Tag = dtDocument.Rows(2)("DocumentId")
                                                pictureBox.Visible = True
                                                textbox.Visible = True
                                                deletePicture2WOButton.Visible = Not _inspectionIsClosed
                                                addButtonVisible = False
                                            Else
                                                deletePicture2WOButton.Tag = New DeletePicture2WOTag(Nothing, pictureBox, deletePicture2WOButton, addPicture2WOButton, textbox)
                                                pictureBox.Visible = False
                                                textbox.Visible = False
                                                deletePicture2WOButton.Visible = False
                                                addButtonVisible = Not _inspectionIsClosed
                                            End If

                                            addPicture2WOButton.Location = New System.Drawing.Point(443, totalExisitingDocumentHeight)
                                            addPicture2WOButton.Visible = addButtonVisible

                                            pictureBox = New UltraPictureBox
                                            pictureBox.Location = New System.Drawing.Point(623, totalExisitingDocumentHeight)
                                            pictureBox.Size = New System.Drawing.Size(174, 147)
                                            pictureBox.StyleSetName = "ControlPictureBoxInspectionWOSAM2"
                                            panel.ClientArea.Controls.Add(pictureBox)

                                            addPicture2WOButton = New UltraButton
                                            addPicture2WOButton.Text = "+"
                                            addPicture2WOButton.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                                            addPicture2WOButton.Size = New System.Drawing.Size(20, 20)
                                            panel.ClientArea.Controls.Add(addPicture2WOButton)

                                            tool = New UltraToolTipInfo
                                            tool.ToolTipText = "Foto toevoegen"
                                            UltraToolTipManager1.SetUltraToolTip(addPicture2WOButton, tool)
                                            AddHandler addPicture2WOButton.Click, AddressOf AddPicture2WO

                                            textCount += 1
                                            textbox = New UltraTextEditor
                                            textbox.Name = "Text" & textCount
                                            textbox.Location = New System.Drawing.Point(623, totalExisitingDocumentHeight + 150)
                                            textbox.Size = New System.Drawing.Size(150, 22)
                                            textbox.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                                            textbox.TabIndex = textCount
                                            textbox.StyleSetName = "ControlTextEditorInspectionWOSAM2"
                                            AddHandler textbox.Validated, AddressOf DocumentField_Validated
                                            panel.ClientArea.Controls.Add(textbox)
                                            textbox.ReadOnly = _inspectionIsClosed

                                            deletePicture2WOButton = New UltraButton
                                            deletePicture2WOButton.Text = "-"
                                            deletePicture2WOButton.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                                            deletePicture2WOButton.Location = New System.Drawing.Point(777, totalExisitingDocumentHeight + 150)
                                            deletePicture2WOButton.Size = New System.Drawing.Size(20, 20)
                                            panel.ClientArea.Controls.Add(deletePicture2WOButton)

                                            tool = New UltraToolTipInfo
                                            tool.ToolTipText = "Foto verwijderen"
                                            UltraToolTipManager1.SetUltraToolTip(deletePicture2WOButton, tool)
                                            AddHandler deletePicture2WOButton.Click, AddressOf DeletePicture2WO
                                            AddHandler pictureBox.DoubleClick, AddressOf UltraPictureBox1_DoubleClick
                                            addPicture2WOButton.Tag = New AddPicture2WOTag(drWorkOrder.Item("KEYID"), pictureBox, deletePicture2WOButton, addPicture2WOButton, textbox)

                                            If dtDocument.Rows.Count >= 4 Then
                                                textbox.Tag = New TableFieldTag(dtDocument.Rows(3)("Id"), "FLD_OM")
                                                deletePicture2WOButton.Tag = New DeletePicture2WOTag(dtDocument.Rows(3)("Id"), pictureBox, deletePicture2WOButton, addPicture2WOButton, textbox)
                                                textbox.Value = dtDocument.Rows(3)("Description")
                                                loadImage(pictureBox, dtDocument.Rows(3)("DocumentId"))
                                                pictureBox.Tag = dtDocument.Rows(3)("DocumentId")
                                                pictureBox.Visible = True
                                                textbox.Visible = True
                                                deletePicture2WOButton.Visible = Not _inspectionIsClosed
                                                addButtonVisible = False
                                            Else
                                                pictureBox.Visible = False
                                                deletePicture2WOButton.Tag = New DeletePicture2WOTag(Nothing, pictureBox, deletePicture2WOButton, addPicture2WOButton, textbox)
                                                textbox.Visible = False
                                                deletePicture2WOButton.Visible = False
                                                addButtonVisible = Not _inspectionIsClosed
                                            End If

                                            addPicture2WOButton.Location = New System.Drawing.Point(623, totalExisitingDocumentHeight)
                                            addPicture2WOButton.Visible = addButtonVisible

                                            totalExisitingDocumentHeight += 25

                                            labelCount += 1
                                            label = New UltraLabel
                                            label.Name = "Label" & labelCount
                                            label.Size = New System.Drawing.Size(125, 18)
                                            label.Text = "Opmerking"
                                            label.StyleSetName = "LabelInspectionWOSAM2"
                                            label.Location = New System.Drawing.Point(0, totalExisitingDocumentHeight)
                                            label.WrapText = False
                                            panel.ClientArea.Controls.Add(label)
                                            label.Visible = True
                                            textCount += 1

                                            textbox = New UltraTextEditor
                                            textbox.Name = "Text" & textCount
                                            textbox.Location = New System.Drawing.Point(133, totalExisitingDocumentHeight)
                                            textbox.Multiline = True
                                            textbox.Size = New System.Drawing.Size(300, 150)
                                            textbox.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                                            textbox.TabIndex = textCount
                                            ' Remark text from FLD025, saved back through
                                            ' WOField_Validated.
                                            textbox.Value = drWorkOrder.Item("FLD025")
                                            textbox.StyleSetName = "ControlTextEditorInspectionWOSAM2"
                                            textbox.Tag = New TableFieldTag(drWorkOrder.Item("KEYID"), "FLD025")
                                            AddHandler textbox.Validated, AddressOf WOField_Validated
                                            panel.ClientArea.Controls.Add(textbox)
                                            textbox.ReadOnly = _inspectionIsClosed
                                            textbox.Visible = True

                                            ' Adds the remark's 150 pixels, which completes this
                                            ' work order's 360-pixel block.
                                            totalExisitingDocumentHeight += 150

                                            ' The panel's height is the sum of all blocks plus 5;
                                            ' its width ends up 225 less than the container's
                                            ' client width.
                                            panel.Size = New System.Drawing.Size(container.ClientSize.Width - 225, totalExisitingDocumentHeight + 5)

                                        End If

                                    Next

                                    ' Reset so the next detail row creates its own panel and shape
                                    ' container.
                                    panel = Nothing
                                    shapeContainer = Nothing

                                End If

                                oldTAB034Id = drInspectionDetail.Item("TBU005_KEYID")
                                ' Moves the running height past this component's panel. A
                                ' component with no work orders adds only 5, so its block takes 55
                                ' in all (25 + 25 + 5).
                                height += totalExisitingDocumentHeight + 5

                            End If

                            ' Height is extended by the last panel height plus 5 after each detail,
                            ' and the container is resized to it so the expanded group has room
                            ' for all panels.
                            container.Size = New System.Drawing.Size(container.Size.Width, height)

                        Next

                    End If

                End If

            End If

        End If

        watch.Stop()

    End Sub

    ''' <summary>
    ''' State attached to each explorer-bar group: Soort is the filter FillGroup uses, and Filled
    ''' stops GroupExpanding from rebuilding a built group. The three constructors set Soort;
    ''' isPumps; or pumpId with Soort and isPump. CreateGroups removes groups whose tag has isPump
    ''' set.
    ''' </summary>
    Private Class groupTag
        Public Soort As String
        Public Filled As Boolean
        Public isPump As Boolean
        Public isPumps As Boolean
        Public pumpId As Integer

        Public Sub New(ByVal Soort As String)
            Me.Soort = Soort
        End Sub

        Public Sub New(ByVal isPumps As Boolean)
            Me.isPumps = isPumps
        End Sub

        Public Sub New(ByVal pumpId As Integer, ByVal Soort As String)
            Me.pumpId = pumpId
            Me.Soort = Soort
            isPump = True
        End Sub
    End Class

    ''' <summary>
    ''' Holds what ImageUploaded needs after an upload: the TAB050 key for the new TBU013 row, plus
    ''' the picture, caption, add and delete controls of one slot.
    ''' </summary>
    Private Class AddPicture2WOTag
        Public TAB050Id As Int32
        Public PictureBox As UltraPictureBox
        Public DeleteButton As UltraButton
        Public AddButton As UltraButton
        Public TextBox As UltraTextEditor
        Public Sub New(ByVal WOId As Int32, ByVal picture As UltraPictureBox, ByVal deleteBtn As UltraButton, ByVal addBtn As UltraButton, ByVal editor As UltraTextEditor)
            TAB050Id = WOId
            PictureBox = picture
            DeleteButton = deleteBtn
            AddButton = addBtn
            TextBox = editor
        End Sub
    End Class

    ''' <summary>
    ''' Holds what DeletePicture2WO needs. DocumentsId is the TBU013 key: 0 while the slot is empty,
    ''' set by ImageUploaded after an upload. The control fields are what gets hidden or shown.
    ''' </summary>
    Private Class DeletePicture2WOTag
        Public DocumentsId As Int32
        Public pictureBox As UltraPictureBox
        Public DeleteButton As UltraButton
        Public AddButton As UltraButton
        Public TextBox As UltraTextEditor
        Public Sub New(ByVal DocumentsId As Int32, ByVal pictureBox As UltraPictureBox, ByVal deleteBtn As UltraButton, ByVal addBtn As UltraButton, ByVal TextBox As UltraTextEditor)
            Me.DocumentsId = DocumentsId
            Me.pictureBox = pictureBox
            DeleteButton = deleteBtn
            AddButton = addBtn
            Me.TextBox = TextBox
        End Sub
    End Class

    ''' <summary>
    ''' Tag of the add-work-order button: the component key for TAB050.FLD089 and the group that
    ''' AddWO refills.
    ''' </summary>
    Private Class AddWOTag
        Public TAB034Id As Int32
        Public Group As UltraExplorerBarGroup
        Public Sub New(ByVal ComponentId As Int32)
            TAB034Id = ComponentId
        End Sub

        Public Sub New(ByVal ComponentId As Int32, ByVal Group As UltraExplorerBarGroup)
            TAB034Id = ComponentId
            Me.Group = Group
        End Sub
    End Class

    ''' <summary>
    ''' Tag of an editor that saves one column: Id is the record's key and Field the column name,
    ''' used by WOField_Validated or DocumentField_Validated.
    ''' </summary>
    Private Class TableFieldTag
        Public Id As Int32
        Public Field As String
        Public [ReadOnly] As Boolean
        Public Sub New(ByVal Id As Integer, ByVal Field As String, ByVal IsReadOnly As Boolean)
            Me.Id = Id
            Me.Field = Field
            Me.ReadOnly = IsReadOnly
        End Sub
        Public Sub New(ByVal Id As Integer, ByVal Field As String)
            Me.Id = Id
            Me.Field = Field
        End Sub
    End Class

    ''' <summary>
    ''' TableFieldTag for the linked quantity, unit price and total editors. ControlPrice and
    ''' ControlTotal are typed as Object, so WOField_Validated refreshes both currency editors
    ''' through late binding.
    ''' </summary>
    Private Class WOCalcFieldTag
        Inherits TableFieldTag
        Public ControlPrice As Object
        Public ControlTotal As Object
        Public Sub New(ByVal Id As Integer, ByVal Field As String, ByRef priceControl As Object, ByRef totalControl As Object)
            MyBase.New(Id, Field)
            Me.ControlPrice = priceControl
            Me.ControlTotal = totalControl
        End Sub

    End Class

    ''' <summary>
    ''' Adds a TAB050 work order for the component in the button's AddWOTag. It links the order to
    ''' the object (FLD006) and the inspection (FLU001), with default description
    ''' "Inspectiebeschrijving" and fixed FLD002 "1" and FLD050 "3". On a successful save FillGroup
    ''' rebuilds the group; it reads work orders uncached, so the new block appears. A failed save
    ''' shows the message.
    ''' </summary>
    Private Sub AddWO(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim message As String = ""
        Dim cursor As Cursor = Me.Cursor
        Dim rec As SWRecord = Nothing

        rec = SW.GetRecord("TAB050", "")

        rec.Add()
        rec.PutField("FLD006", Me._objectKey)
        rec.PutField("FLD_OM", "Inspectiebeschrijving")
        rec.PutField("FLD089", CType(sender.tag, AddWOTag).TAB034Id)
        rec.PutField("FLU001", Me._inspectionKey)
        rec.PutField("FLD002", "1")
        rec.PutField("FLD050", "3")

        If Not rec.Save(message) Then
            MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
        Else
            ' The group's content is regenerated rather than appended, because FillComponents
            ' clears the container first.
            FillGroup(CType(sender.tag, AddWOTag).Group)

        End If
    End Sub

    ''' <summary>
    ''' Opens the document picker for one picture slot, limited to a single .jpg file. The slot's
    ''' AddPicture2WOTag is copied to the Document's Tag, which is where ImageUploaded reads it back
    ''' from sender.Tag.
    ''' </summary>
    Private Sub AddPicture2WO(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)

        ' The control's cursor is passed to Document and then assigned back to Me.Cursor. The same
        ' three lines appear wherever a Document is created in this class.
        Dim cursor = Me.Cursor
        Dim userDocument As Document = New Document(cursor)
        Me.Cursor = cursor

        userDocument.Tag = sender.tag
        AddHandler userDocument.DocumentUploaded, AddressOf ImageUploaded
        userDocument.Title = "Selecteer afbeelding"
        userDocument.Filter = "Image Files|*.jpg"
        userDocument.InitialDirectory = "C:\Temp"
        userDocument.MultipleFiles = False
        userDocument.Show()

    End Sub

    ''' <summary>
    ''' Deletes the TBU013 link of one picture slot through DeleteFromDocuments, using the
    ''' DocumentsId in the delete button's tag. Only on success is the slot reset to empty: picture,
    ''' caption and delete button hidden, add button shown.
    ''' </summary>
    Private Sub DeletePicture2WO(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)

        Dim cursor = Me.Cursor
        Dim userDocument As Document = New Document(cursor)
        Me.Cursor = cursor

        If userDocument.DeleteFromDocuments(CType(sender.tag, DeletePicture2WOTag).DocumentsId) Then
            ' The cache must be cleared because FillComponents reads documents through it;
            ' otherwise the deleted picture would return on the next rebuild.
            Cache.ClearWithTag("TBU013")
            CType(sender.tag, DeletePicture2WOTag).pictureBox.Visible = False
            CType(sender.tag, DeletePicture2WOTag).TextBox.Visible = False
            CType(sender.tag, DeletePicture2WOTag).DeleteButton.Visible = False
            CType(sender.tag, DeletePicture2WOTag).AddButton.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Opens the document whose id FillComponents or ImageUploaded stored in the picture's Tag. The
    ''' second argument is True unless Control is the only modifier held.
    ''' </summary>
    Private Sub UltraPictureBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)
        DownloadShowFile(sender.tag, Not (ModifierKeys = Keys.Control))
    End Sub

    ''' <summary>
    ''' Runs after a picture upload. It adds a TBU013 row with FLU002 "1" linking documentId to the
    ''' slot's work order through FLU007. It then shows the image and turns the slot into a filled
    ''' one.
    ''' </summary>
    Private Sub ImageUploaded(ByVal sender As Object, ByVal document As String, ByVal documentId As Integer)
        Dim message As String = ""
        Dim rec As SWRecord

        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)
        rec = SW.GetRecord("TBU013", "")

        If rec.Add Then
            rec.PutField("FLU001", documentId)
            rec.PutField("FLU002", "1")
            rec.PutField("FLU007", CType(sender.tag, AddPicture2WOTag).TAB050Id)

            If rec.Save(message) Then
                ' Clearing the TBU013 cache lets a later FillComponents see the new document.
                Cache.ClearWithTag("TBU013")
                loadImage(CType(sender.tag, AddPicture2WOTag).PictureBox, documentId)
                CType(sender.tag, AddPicture2WOTag).PictureBox.Tag = documentId
                ' The caption editor gets the new TBU013 key so DocumentField_Validated saves the
                ' caption to this row; an empty slot's caption has no tag before this.
                CType(sender.tag, AddPicture2WOTag).TextBox.Tag = New TableFieldTag(rec.GetField("KEYID"), "FLD_OM")
                CType(sender.tag, AddPicture2WOTag).TextBox.Visible = True
                CType(sender.tag, AddPicture2WOTag).DeleteButton.Visible = True
                ' Updates the existing delete tag in place, replacing the 0 it was created with,
                ' so the delete button removes the row just added.
                CType(CType(sender.tag, AddPicture2WOTag).DeleteButton.Tag, DeletePicture2WOTag).DocumentsId = rec.GetField("KEYID")
                CType(sender.tag, AddPicture2WOTag).AddButton.Visible = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Downloads the document at the picture box's size and shows it. When DownloadImage returns
    ''' False the picture box is left unchanged. The id must fit in an Int32 because of the CInt
    ''' conversion.
    ''' </summary>
    Private Sub loadImage(ByRef picturebox As Object, ByVal documentId As Int64)

        Dim imageStream As System.IO.MemoryStream = Nothing
        Dim message As String = ""

        If DownloadImage(CInt(documentId), picturebox.Size, imageStream, message) Then
            ' picturebox is typed as Object, so Image and Visible are set through late binding.
            picturebox.Image = Image.FromStream(imageStream)
            picturebox.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the report button for the first TBU013 row of the current inspection with FLU002 '2',
    ''' or hides it when there is none. After each upload DocumentUploaded resets the inspection's
    ''' other rows to '1', so the newest upload is the one found. The icon follows TBU012.FLU001,
    ''' the caption is FLD_OM or "Inspectierapport", and the Tag keeps the document id for
    ''' btnReport_Click.
    ''' </summary>
    Private Sub LoadReportButton()
        Dim strSQL As String
        Dim dtDocument As DataRow = Nothing

        btnReport.Visible = False
        strSQL = "SELECT TOP 1 TBU013.*, TBU012.FLU001 AS Soort FROM TBU012 RIGHT JOIN TBU013 ON TBU012.KEYID = TBU013.FLU001 WHERE TBU013.FLU006 = {0} AND TBU013.FLU002 = '2'"
        If Main.GetDataDBFromCache(dtDocument, String.Format(strSQL, _inspectionKey), "TBU013") Then

            With btnReport
                ' Values "1", "2", "3" and "5" pick the Image, Word, Excel and Pdf resources; any
                ' other value picks Others.
                Select Case dtDocument.Item("Soort")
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

                If Not IsDBNull(dtDocument.Item("FLD_OM")) Then
                    .Text = dtDocument.Item("FLD_OM")
                Else
                    .Text = "Inspectierapport"
                End If

                .Tag = dtDocument.Item("FLU001").ToString
                .Visible = True

                .ContextMenu = Nothing
                ' The delete entry appears only for an open inspection. Its Tag carries the TBU013
                ' KEYID that documentDelete passes on.
                If dtDocument.Item("KEYID") > 0 AndAlso Not _inspectionIsClosed Then
                    .ContextMenu = New ContextMenu
                    .ContextMenu.MenuItems.Add("Verwijderen", AddressOf documentDelete).Tag = dtDocument.Item("KEYID")
                End If

            End With
        End If
    End Sub

    ''' <summary>
    ''' Context-menu handler. It deletes the report's TBU013 row using the menu item's Tag, clears
    ''' the TBU013 cache, and hides the control the menu was opened on, which is btnReport.
    ''' </summary>
    Private Sub documentDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cursor = Me.Cursor
        Dim userDocument As Document = New Document(cursor)
        Me.Cursor = cursor

        If userDocument.DeleteFromDocuments(sender.tag) Then
            Cache.ClearWithTag("TBU013")
            sender.parent.sourcecontrol.visible = False
        End If

    End Sub

    ''' <summary>
    ''' Saves a list choice to a TBU011 row. A Tag with more than one token means no row exists yet:
    ''' tokens 1 and 2 become FLU001 and FLU002 of a new row, and its KEYID then replaces the Tag so
    ''' the next change loads it. Otherwise the Tag is the row key. The choice goes to FLU003 and
    ''' FLU004 is cleared.
    ''' </summary>
    Private Sub ValueComboBox_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim pumpId As Integer
        Dim componentId As Integer
        Dim eenheidId As Integer

        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)
        Dim value As Integer
        Dim message As String = ""
        Dim rec As SWRecord

        Dim combobox As Infragistics.Win.UltraWinGrid.UltraCombo = CType(sender, Infragistics.Win.UltraWinGrid.UltraCombo)
        If combobox.Tag.ToString.CountTokens > 1 Then
            pumpId = combobox.Tag.ToString.GetToken(1).ToInteger
            eenheidId = combobox.Tag.ToString.GetToken(2).ToInteger
        Else
            componentId = combobox.Tag
        End If

        ' A list item is taken as the value. An empty combobox (Value Nothing) leaves value at 0,
        ' which is stored as DBNull. Typed text outside the list exits here without saving.
        ' Example: picking item 7 writes 7 to FLU003.
        If combobox.IsItemInList Then
            value = combobox.Value
        ElseIf combobox.Value Is Nothing Then
            value = Nothing
        Else
            Exit Sub
        End If

        rec = SW.GetRecord("TBU011", "")

        If componentId = 0 Then
            If rec.Add Then
                rec.PutField("FLU001", pumpId)
                rec.PutField("FLU002", eenheidId)
                rec.PutField("FLU004", DBNull.Value)
                ' Zero serves as the empty marker because value is an Integer and cannot hold
                ' Nothing.
                rec.PutField("FLU003", IIf(value = 0, DBNull.Value, value))
                If Not rec.Save(message) Then
                    MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
                Else
                    combobox.Tag = rec.GetField("KEYID")
                End If
            End If
        Else
            If rec.Load(componentId) Then
                rec.PutField("FLU004", DBNull.Value)
                rec.PutField("FLU003", IIf(value = 0, DBNull.Value, value))
                If Not rec.Save(message) Then
                    MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
                End If
            End If
        End If

        combobox = Nothing
    End Sub

    ''' <summary>
    ''' Counterpart of ValueComboBox_ValueChanged for free text, with the same Tag rules and TBU011
    ''' row. Text that is not a list item is stored in FLU004 and FLU003 is cleared. A list item
    ''' exits without saving, since the ValueChanged handler already stored it.
    ''' </summary>
    Private Sub ValueComboBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim pumpId As Integer
        Dim componentId As Integer
        Dim eenheidId As Integer

        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)
        Dim value As String
        Dim message As String = ""
        Dim rec As SWRecord

        Dim combobox As Infragistics.Win.UltraWinGrid.UltraCombo = CType(sender, Infragistics.Win.UltraWinGrid.UltraCombo)
        If combobox.Tag.ToString.CountTokens > 1 Then
            pumpId = combobox.Tag.ToString.GetToken(1).ToInteger
            eenheidId = combobox.Tag.ToString.GetToken(2).ToInteger
        Else
            componentId = combobox.Tag
        End If

        ' Text outside the list is kept as the value. Value Nothing also continues, and ends up as
        ' DBNull in FLU004.
        If Not combobox.IsItemInList Then
            value = combobox.Value
        ElseIf combobox.Value Is Nothing Then
            value = combobox.Value
        Else
            Exit Sub
        End If

        rec = SW.GetRecord("TBU011", "")

        If componentId = 0 Then
            If rec.Add Then
                rec.PutField("FLU001", pumpId)
                rec.PutField("FLU002", eenheidId)
                rec.PutField("FLU003", DBNull.Value)
                ' If(value, DBNull.Value) stores DBNull when value is Nothing.
                rec.PutField("FLU004", If(value, DBNull.Value))
                If Not rec.Save(message) Then
                    MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
                Else
                    combobox.Tag = rec.GetField("KEYID")
                End If
            End If
        Else
            If rec.Load(componentId) Then
                rec.PutField("FLU003", DBNull.Value)
                rec.PutField("FLU004", If(value, DBNull.Value))
                If Not rec.Save(message) Then
                    MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
                End If
            End If
        End If

        combobox = Nothing
    End Sub

    ''' <summary>
    ''' Saves a text editor's value into TBU011.FLU004 and clears FLU003, with the same Tag rules. A
    ''' multi-token Tag creates the row, with tokens 1 and 2 as FLU001 and FLU002, and is then
    ''' replaced by the new KEYID. A single value is the key of the row to load.
    ''' </summary>
    Private Sub ValueTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)
        Dim componentId As Integer
        Dim pumpId As Integer
        Dim eenheidId As Integer
        Dim value As String
        Dim message As String = ""
        Dim rec As SWRecord

        Dim textbox As Infragistics.Win.UltraWinEditors.UltraTextEditor = CType(sender, Infragistics.Win.UltraWinEditors.UltraTextEditor)
        value = textbox.Value
        If textbox.Tag.ToString.CountTokens > 1 Then
            pumpId = textbox.Tag.ToString.GetToken(1).ToInteger
            eenheidId = textbox.Tag.ToString.GetToken(2).ToInteger
        Else
            componentId = textbox.Tag
        End If

        rec = SW.GetRecord("TBU011", "")

        If componentId = 0 Then
            If rec.Add Then
                rec.PutField("FLU001", pumpId)
                rec.PutField("FLU002", eenheidId)
                rec.PutField("FLU003", DBNull.Value)
                rec.PutField("FLU004", value)
                If Not rec.Save(message) Then
                    MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
                Else
                    textbox.Tag = rec.GetField("KEYID")
                End If
            End If
        Else
            If rec.Load(componentId) Then
                rec.PutField("FLU003", DBNull.Value)
                rec.PutField("FLU004", value)
                If Not rec.Save(message) Then
                    MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
                End If
            End If
        End If

        textbox = Nothing
    End Sub

    ''' <summary>
    ''' Writes the combobox value unchanged, DBNull included, to TBU005.FLU002 of the row whose key
    ''' is in the Tag.
    ''' </summary>
    Private Sub BRLComboBox_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)
        Dim value As Object
        Dim componentId As Integer
        Dim message As String = ""
        Dim rec As SWRecord

        Dim combobox As Infragistics.Win.UltraWinEditors.UltraComboEditor = CType(sender, Infragistics.Win.UltraWinEditors.UltraComboEditor)
        value = combobox.Value
        componentId = combobox.Tag

        rec = SW.GetRecord("TBU005", "")
        If rec.Load(componentId) Then
            rec.PutField("FLU002", value)
            If Not rec.Save(message) Then
                MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the editor text to TBU005.FLU003 of the row in the Tag, the same column
    ''' OHPTextBox_Validated saves.
    ''' </summary>
    Private Sub BRLTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)
        Dim value As String
        Dim componentId As Integer
        Dim message As String = ""
        Dim rec As SWRecord

        Dim textbox As Infragistics.Win.UltraWinEditors.UltraTextEditor = CType(sender, Infragistics.Win.UltraWinEditors.UltraTextEditor)
        value = textbox.Value
        componentId = textbox.Tag

        rec = SW.GetRecord("TBU005", "")
        If rec.Load(componentId) Then
            rec.PutField("FLU003", value)
            If Not rec.Save(message) Then
                MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves one TAB050 column from any generated work-order editor; the ValueChanged events of the
    ''' measure and unit combos are routed here too. The TableFieldTag gives the row key and column.
    ''' For the linked cost editors FLD042 is recomputed to keep total, unit price and quantity
    ''' consistent. After a save both currency editors are refreshed from the record.
    ''' </summary>
    Private Sub WOField_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)
        Dim value As String
        Dim id As Integer
        Dim field As String
        Dim message As String = ""
        Dim rec As SWRecord

        ' value is a String, so numbers and combo keys are converted to text before PutField and
        ' the arithmetic below.
        If TypeOf (sender) Is Infragistics.Win.UltraWinEditors.UltraTextEditor Then
            value = CType(sender, Infragistics.Win.UltraWinEditors.UltraTextEditor).Value
            id = CType(sender.Tag, TableFieldTag).Id
            field = CType(sender.Tag, TableFieldTag).Field
        ElseIf TypeOf (sender) Is Infragistics.Win.UltraWinEditors.UltraNumericEditor Then
            value = CType(sender, Infragistics.Win.UltraWinEditors.UltraNumericEditor).Value
            id = CType(sender.Tag, TableFieldTag).Id
            field = CType(sender.Tag, TableFieldTag).Field
        ElseIf TypeOf (sender) Is Infragistics.Win.UltraWinEditors.UltraCurrencyEditor Then
            value = CType(sender, Infragistics.Win.UltraWinEditors.UltraCurrencyEditor).Value
            id = CType(sender.Tag, TableFieldTag).Id
            field = CType(sender.Tag, TableFieldTag).Field
        ElseIf TypeOf (sender) Is Infragistics.Win.UltraWinEditors.UltraComboEditor Then
            value = CType(sender, Infragistics.Win.UltraWinEditors.UltraComboEditor).Value
            id = CType(sender.Tag, TableFieldTag).Id
            field = CType(sender.Tag, TableFieldTag).Field
        End If

        rec = SW.GetRecord("TAB050", "")
        If rec.Load(id) Then
            If TypeOf (sender.Tag) Is WOCalcFieldTag Then
                ' Unit price edit: FLD042 = price × stored FLD051. Example: 12.50 with quantity 4
                ' saves FLD042 = 50. The pseudo column FLD042C itself is never written.
                If field = "FLD042C" Then
                    value = value * rec.GetField("FLD051")
                    field = "FLD042"
                ElseIf field = "FLD051" Then
                    rec.PutField("FLD042", rec.GetField("FLD042") / IIf(rec.GetField("FLD051") = 0, 1, rec.GetField("FLD051")) * value)
                End If

            End If
            rec.PutField(field, value)

            If Not rec.Save(message) Then
                MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
            Else

                If TypeOf (sender.Tag) Is WOCalcFieldTag Then
                    ' After the save the unit price shows FLD042 / FLD051 (using 1 when that is
                    ' zero) and the total shows FLD042. Editing the total directly therefore
                    ' changes the shown unit price. Example: a total of 80 with quantity 4 shows
                    ' 20.
                    CType(sender.Tag, WOCalcFieldTag).ControlPrice.value = (rec.GetField("FLD042") / IIf(rec.GetField("FLD051") = 0, 1, rec.GetField("FLD051")))
                    CType(sender.Tag, WOCalcFieldTag).ControlTotal.value = rec.GetField("FLD042")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves a picture caption to TBU013, using the TableFieldTag set when the slot was filled or
    ''' by ImageUploaded. Captions of empty slots have no tag, and their editors are hidden.
    ''' </summary>
    Private Sub DocumentField_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)
        Dim value As String
        Dim id As Integer
        Dim field As String
        Dim message As String = ""
        Dim rec As SWRecord

        value = CType(sender, Infragistics.Win.UltraWinEditors.UltraTextEditor).Value
        id = CType(sender.Tag, TableFieldTag).Id
        field = CType(sender.Tag, TableFieldTag).Field

        rec = SW.GetRecord("TBU013", "")
        If rec.Load(id) Then
            rec.PutField(field, value)
            If Not rec.Save(message) Then
                MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the advice text of a detail line to TBU005.FLU003; the Tag holds the TBU005 key set in
    ''' FillComponents.
    ''' </summary>
    Private Sub OHPTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)
        Dim value As String
        Dim componentId As Integer
        Dim message As String = ""
        Dim rec As SWRecord

        Dim textbox As Infragistics.Win.UltraWinEditors.UltraTextEditor = CType(sender, Infragistics.Win.UltraWinEditors.UltraTextEditor)
        value = textbox.Value
        componentId = textbox.Tag

        rec = SW.GetRecord("TBU005", "")
        If rec.Load(componentId) Then
            rec.PutField("FLU003", value)
            If Not rec.Save(message) Then
                MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the condition of a detail line to TBU005.FLU005. Typed text that is not numeric exits
    ''' without saving. DBNull or Nothing, such as the blank first item, leaves value at 0 and
    ''' stores DBNull. Example: picking a condition with key 3 writes 3.
    ''' </summary>
    Private Sub comboBoxOHP_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim value As Integer
        Dim componentId As Integer

        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)
        Dim message As String = ""
        Dim rec As SWRecord

        Dim combobox As Infragistics.Win.UltraWinEditors.UltraComboEditor = CType(sender, Infragistics.Win.UltraWinEditors.UltraComboEditor)
        If Not IsDBNull(combobox.Value) AndAlso Not combobox.Value Is Nothing AndAlso Not IsNumeric(combobox.Value) Then Exit Sub
        If Not IsDBNull(combobox.Value) Then value = combobox.Value
        componentId = combobox.Tag
        combobox = Nothing

        rec = SW.GetRecord("TBU005", "")
        If rec.Load(componentId) Then
            rec.PutField("FLU005", IIf(value = 0, DBNull.Value, value))
            If Not rec.Save(message) Then
                MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Changes the date editor's border style while it has focus; control_LostFocus restores the
    ''' default.
    ''' </summary>
    Private Sub control_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInspectionDate.GotFocus
        sender.BorderStyle = 13
    End Sub

    Private Sub control_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInspectionDate.LostFocus
        sender.ResetBorderStyle()
    End Sub

    ''' <summary>
    ''' Saves a header editor to TBU004 when it is validated. The column name is taken from the
    ''' editor's Tag, so each of the three editors must carry its TBU004 column name there. Nothing
    ''' is saved while LoadData runs.
    ''' </summary>
    Private Sub Field_ValueChanged(sender As System.Object, e As System.EventArgs) Handles txtDescription.Validated, txtInspectionDate.Validated, txtInspectedBy.Validated
        If Not dataIsLoading Then
            Dim field As String = sender.tag
            Dim value As Object = sender.value
            ChangeField(field, value)
        End If
    End Sub

    ''' <summary>
    ''' Writes one column of the current TBU004 row, then clears the TBU004 cache so cached TBU004
    ''' queries see the new value. Returns True only after a successful save; a failed load or save
    ''' returns the default False.
    ''' </summary>
    Private Function ChangeField(ByVal fieldName As String, ByVal value As Object) As Boolean

        Dim message As String = ""
        Dim rec As SWRecord

        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)

        rec = SW.GetRecord("TBU004", "")
        If rec.Load(_inspectionKey) Then
            rec.PutField(fieldName, value)
            If Not rec.Save(message) Then
                MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
            Else
                Cache.ClearWithTag("TBU004")
                Return True
            End If
        End If

    End Function
    ''' <summary>
    ''' Adds an open inspection (FLU003 "1") for the current object and clears the TBU004 cache. It
    ''' then reloads without an id, which shows the object's inspection with the highest FLD_ID.
    ''' </summary>
    Private Sub btnNew_Click(sender As System.Object, e As System.EventArgs) Handles btnNew.Click
        Dim message As String = ""
        Dim rec As SWRecord

        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)

        rec = SW.GetRecord("TBU004", "")

        If rec.Add Then
            rec.PutField("FLU001", Me._objectKey)
            rec.PutField("FLU003", "1") 'Open

            If Not rec.Save(message) Then
                MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
            Else
                Cache.ClearWithTag("TBU004")
                LoadData(_objectKey)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the document picker for a single file of any type as the inspection report;
    ''' DocumentUploaded handles the result.
    ''' </summary>
    Private Sub btnAddDocument_Click(sender As System.Object, e As System.EventArgs) Handles btnAddDocument.Click

        Dim cursor As Cursor = Me.Cursor
        Dim userDocument As Document = New Document(cursor)
        Me.Cursor = cursor
        AddHandler userDocument.DocumentUploaded, AddressOf DocumentUploaded
        userDocument.Title = "Open File"
        userDocument.Filter = "All Files|*.*"
        userDocument.InitialDirectory = "C:\Temp"
        userDocument.MultipleFiles = False
        userDocument.Show()

    End Sub

    ''' <summary>
    ''' Links an uploaded file to the current inspection as a TBU013 row with FLU002 "2". It then
    ''' sets FLU002 to '1' on every other TBU013 row of the inspection, so LoadReportButton finds
    ''' this upload as the report. The cache is cleared before the button is rebuilt so its query
    ''' sees the new row.
    ''' </summary>
    Private Sub DocumentUploaded(sender As System.Object, document As String, documentId As System.Int32)

        Dim message As String = ""
        Dim rec As SWRecord

        rec = SW.GetRecord("TBU013", "")
        If rec.Add Then
            rec.PutField("FLU001", documentId)
            rec.PutField("FLU002", "2")
            rec.PutField("FLU006", _inspectionKey)
            If rec.Save(message) Then
                ' Uses the saved row's own FLU006 and KEYID, so the update covers exactly the
                ' other rows of this inspection.
                SW.ExecuteDB(String.Format("UPDATE TBU013 SET FLU002 = '1' WHERE FLU006= {0} AND KEYID <> {1}", rec.GetField("FLU006"), rec.GetField("KEYID")), False)
                Cache.ClearWithTag("TBU013")
                LoadReportButton()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default. On Yes it sets FLU003 "2" on the current
    ''' inspection and reloads it by key, so LoadData marks it closed and every editor turns
    ''' read-only.
    ''' </summary>
    Private Sub btnCloseInspection_Click(sender As System.Object, e As System.EventArgs) Handles btnCloseInspection.Click
        Dim message As String = ""
        Dim rec As SWRecord

        If MsgBox("Na het afsluiten van een inspectie kan deze NIET meer gewijzigd worden. Doorgaan?", CType(MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, MsgBoxStyle)) = MsgBoxResult.Yes Then
            Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)

            rec = SW.GetRecord("TBU004", "")

            If rec.Load(_inspectionKey) Then

                rec.PutField("FLU003", "2")
                If rec.Save(message) Then

                    Cache.ClearWithTag("TBU004")
                    LoadData(_objectKey, _inspectionKey)

                Else
                    MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
                End If


            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the sub-record dialog for TAB031. After OK the cache is cleared and the inspector
    ''' suggestions are rebound so the new entry can be picked.
    ''' </summary>
    Private Sub AddSubRecord(sender As Object, e As System.EventArgs) Handles cmdAddPersonel.Click
        Dim f As New ShowSubRecord
        Dim dt As DataTable = Nothing
        f.Caption = "Monteur toevoegen"
        f.TableName = "TAB031"
        If f.ShowDialog() = DialogResult.OK Then

            Cache.ClearWithTag("TAB031")
            If Main.GetDataDBFromCache(dt, "SELECT FLD_OM FROM TAB031 WHERE NOT FLD_OM IS NULL", "TAB031") Then
                txtInspectedBy.DataSource = dt
                txtInspectedBy.ValueMember = "FLD_OM"
                txtInspectedBy.DisplayMember = "FLD_OM"
            End If

        End If
    End Sub

    ''' <summary>
    ''' Adds the current description text to the TBU017 suggestion list with FLU001 "2". An uncached
    ''' lookup first rejects exact duplicates with a message. After a save the cache is cleared and
    ''' the list rebound, keeping the value and display members LoadData set.
    ''' </summary>
    Private Sub AddDescription(sender As System.Object, e As System.EventArgs) Handles cmdAddDesc.Click
        Dim message As String = ""
        Dim rec As SWRecord
        Dim str As String
        Dim row As DataRow = Nothing
        Dim dt As DataTable = Nothing

        str = "SELECT KEYID FROM TBU017 WHERE FLU001 = '2' AND FLD_OM = '{0}'"
        ' Quotes in the text are doubled so the lookup literal stays intact.
        If SW.GetDataDB(row, String.Format(str, Replace(txtDescription.Text, "'", "''")), "TBU017", "") Then
            MsgBox("Omschrijving bestaat al.")
            Exit Sub
        End If

        rec = SW.GetRecord("TBU017", "")

        If rec.Add Then
            rec.PutField("FLU001", "2")
            rec.PutField("FLD_OM", txtDescription.Value)

            If Not rec.Save(message) Then
                MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
            Else
                Cache.ClearWithTag("TBU017")
                If Main.GetDataDBFromCache(dt, "SELECT FLD_OM FROM TBU017 WHERE FLU001 = '2' AND NOT FLD_OM IS NULL", "TBU017") Then
                    txtDescription.DataSource = dt
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the report using the document id LoadReportButton stored in the button's Tag.
    ''' </summary>
    Private Sub btnReport_Click(sender As System.Object, e As System.EventArgs) Handles btnReport.Click
        DownloadShowFile(btnReport.Tag, True)
    End Sub

    ''' <summary>
    ''' A user's choice reloads the control for the chosen inspection; during LoadData the flag
    ''' suppresses this. The list is then closed if it is still open.
    ''' </summary>
    Private Sub cmbInspection_ValueChanged(sender As Object, e As System.EventArgs) Handles cmbInspection.ValueChanged
        If Not dataIsLoading Then LoadData(_objectKey, cmbInspection.Value)
        If cmbInspection.IsDroppedDown Then cmbInspection.ToggleDropdown()
    End Sub

    ''' <summary>
    ''' Fills a group on its first expand only. The group titled "Inspectie" and groups without a
    ''' tag are skipped, and Filled stops later expands from rebuilding. AddWO rebuilds through
    ''' FillGroup directly, without checking this flag.
    ''' </summary>
    Private Sub UltraExplorerBar1_GroupExpanding(sender As Object, e As Infragistics.Win.UltraWinExplorerBar.CancelableGroupEventArgs) Handles UltraExplorerBar1.GroupExpanding

        If e.Group.Text <> "Inspectie" Then
            If Not e.Group.Tag Is Nothing AndAlso Not CType(e.Group.Tag, groupTag).Filled Then
                FillGroup(e.Group)

                CType(e.Group.Tag, groupTag).Filled = True
            End If
        End If

    End Sub

    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnPrint.Click
        CreateReport(1)
    End Sub

    Private Sub btnToPDF_Click(sender As System.Object, e As System.EventArgs) Handles btnToPDF.Click
        CreateReport(2)
    End Sub

    ''' <summary>
    ''' Output 1 prints the inspection report; any other value publishes it, as btnToPDF_Click does
    ''' with 2.
    ''' </summary>
    Private Sub CreateReport(ByVal output As Integer)
        Dim report As New ReportInspection

        Dim wc As New WaitCursor(Me)
        Select Case output
            Case 1 'Print
                report.PrintReport(_inspectionKey)
            Case Else 'ToPDF
                report.PublishReport(_inspectionKey, False, "")
        End Select
    End Sub

    ''' <summary>
    ''' Copies the current TBU004 row as a new open inspection, with FLD_ID and FLU002 cleared. It
    ''' then clears the cache and reloads the object without an id, which shows the inspection with
    ''' the highest FLD_ID.
    ''' </summary>
    Private Sub btnCopy_Click(sender As System.Object, e As System.EventArgs) Handles btnCopy.Click
        Dim message As String = ""
        Dim rec As SWRecord

        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)

        rec = SW.GetRecord("TBU004", "")

        If rec.Copy(_inspectionKey) Then

            rec.PutField("FLD_ID", Nothing)
            rec.PutField("FLU002", Nothing)
            rec.PutField("FLU003", "1") 'Open

            If rec.Save(message) Then
                Cache.ClearWithTag("TBU004")
                LoadData(_objectKey)
            Else
                MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
            End If

        End If

    End Sub
End Class
