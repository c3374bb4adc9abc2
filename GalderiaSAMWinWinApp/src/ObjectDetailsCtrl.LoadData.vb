' Fills the object details control for one record key and sets which toolbar buttons are visible
' and enabled from cached authorization checks. An empty key clears every field and makes the form
' editable for a new record. Any other key sends six queries as one batch through
' Main.SW.GetDataDB. The single TAB033 row is then bound into read-only fields. For a normal load
' it builds a pump selector from the TAB017 rows and picks a starting pump. It then hands off to
' createGroups, CreatePumpGroups and addRelationButton to build the component, pump and relation
' sections. A copy load keeps the loaded values, blanks the key and description, and switches to
' edit and add mode.
Imports Galderia.SAM.Win
Imports Infragistics.Win.UltraWinGrid
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports System.Drawing
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGauge
Imports BelmeDex
Imports BelmeDex.Shared.Library.Extensions


Partial Public Class ObjectDetailsCtrl
    Inherits System.Windows.Forms.UserControl

#Region "Methods"


    ''' <summary>
    ''' The function has no As clause, so it returns a boxed Boolean. It returns False only when the
    ''' TAB033 query yields other than exactly one row. In every other path, including a False
    ''' result from GetDataDB, it falls through to the final Return True. key must not be Nothing,
    ''' because key.Length is read. pumpId is used only when the record has more than one pump.
    ''' </summary>
    Public Function LoadData(ByVal key As String, Optional ByVal copy As Boolean = False, Optional ByVal pumpId As Integer = 0)


        ' Assigned from the TAB034 result and passed to createGroups; stays Nothing in the
        ' new-record branch.
        Dim dtComponent As DataTable = Nothing
        ' One label variable is reused for the three copy labels. Each New replaces the reference
        ' after the previous label has been added to the container.
        Dim lblTemp As New UltraLabel
        Dim explorerbarContainer As UltraWinExplorerBar.UltraExplorerBarContainerControl
        Dim explorerbarGroup As UltraWinExplorerBar.UltraExplorerBarGroup
        Dim drObject As DataRow = Nothing
        Dim drPassC As DataRow = Nothing
        Dim sw As New System.Diagnostics.Stopwatch
        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)

        sw.Start()

        ' _copyKey is later compared with "" to choose between a normal load and a copy load. With
        ' copy True but an empty key, _copyKey becomes "" and the new-record branch runs instead.
        If copy Then
            _copyKey = key
        Else
            _copyKey = ""
        End If

        _key = key

        ' New collections are created on every call, so controls listed by an earlier load are no
        ' longer tracked in these lists.
        listControls = New Collection
        listDocumentAddControls = New Collection
        listComponentAddDeleteControls = New Collection

        ' Both modes are reset here. _addMode becomes True again only in the new-record branch or
        ' at the end of the copy branch.
        editMode = False
        _addMode = False

        ' Button states are reset before branching, and each branch overrides the parts it needs.
        ' btnSave starts hidden and is shown only for a new record or a copy.
        stationPropertyBinder.ButtonProperty("btnSave").Visible = False
        ' Each button repeats the same cached authorization call. The numeric first argument
        ' differs per action, for example 16 for copy and 8 for delete.
        stationPropertyBinder.ButtonProperty("btnEditFinish").Visible = Main.HasWinAuthorizationFromCache(2, "FRA033")
        stationPropertyBinder.ButtonProperty("btnEditFinish").Enabled = False
        stationPropertyBinder.ButtonProperty("btnEditStart").Visible = Main.HasWinAuthorizationFromCache(2, "FRA033")
        stationPropertyBinder.ButtonProperty("btnAddRelation").Visible = Main.HasWinAuthorizationFromCache(2, "FRA033")
        stationPropertyBinder.ButtonProperty("btnPumpBRL").Visible = Main.HasWinAuthorizationFromCache(2, "FRA033")
        stationPropertyBinder.ButtonProperty("btnAddDocuments").Visible = Main.HasWinAuthorizationFromCache(2, "FRA033")
        stationPropertyBinder.ButtonProperty("btnAddDocumentsFinish").Visible = Main.HasWinAuthorizationFromCache(2, "FRA033")
        ' These buttons start disabled. btnAddImage is enabled only for a loaded record that is
        ' not a copy, and btnDelete only on the normal load path.
        stationPropertyBinder.ButtonProperty("btnAddDocumentsFinish").Enabled = False
        stationPropertyBinder.ButtonProperty("btnAddImage").Visible = Main.HasWinAuthorizationFromCache(64, "FRA033")
        stationPropertyBinder.ButtonProperty("btnAddImage").Enabled = False
        stationPropertyBinder.ButtonProperty("btnMaps").Visible = False
        stationPropertyBinder.ButtonProperty("btnCopy").Visible = Main.HasWinAuthorizationFromCache(16, "FRA033")
        stationPropertyBinder.ButtonProperty("btnDelete").Visible = Main.HasWinAuthorizationFromCache(8, "FRA033")
        stationPropertyBinder.ButtonProperty("btnDelete").Enabled = False


        ' altijd alleen permanente groepen op passport tonen
        While ebPassPort.Groups.Count > 5
            ' Groups 0 to 4 are addressed by index further down. The Pumps group appended later
            ' lands at index 5, so this loop removes groups from a previous call and keeps those
            ' indexes stable.
            ebPassPort.Groups.RemoveAt(ebPassPort.Groups.Count - 1)
        End While
        ' Default header text, replaced by the VZ column of the loaded row on the load path.
        ebPassPort.Groups(0).Text = "Voorziening"

        ' An empty key means a new record.
        If key.Length = 0 Then
            'Nieuwe voorziening

            dataIsLoading = True
            ' dataIsLoading brackets the value assignments here and in the load branch, and is set
            ' back to False once they are done.
            _addMode = True

            'readonly zetten en geen waarde
            txtKey.Value = DBNull.Value
            txtKey.ReadOnly = False
            txtDescription.Value = DBNull.Value
            txtDescription.ReadOnly = False
            txtHuisnr.Value = DBNull.Value
            txtHuisnr.ReadOnly = False
            txtBouwjaar.Value = DBNull.Value
            txtBouwjaar.ReadOnly = False
            txtPostcode.Value = DBNull.Value
            txtPostcode.ReadOnly = False
            txtRemarks.Value = DBNull.Value
            txtRemarks.ReadOnly = False
            txtGPSX.Value = DBNull.Value
            txtGPSX.ReadOnly = False
            txtGPSY.Value = DBNull.Value
            txtGPSY.ReadOnly = False
            txtGPSZ.Value = DBNull.Value
            txtGPSZ.ReadOnly = False
            cmbObjectType.Value = DBNull.Value
            cmbObjectType.ReadOnly = False
            txtType.Value = DBNull.Value
            txtType.ReadOnly = True
            txtType.Visible = False
            cmbGemeente.Value = DBNull.Value
            cmbGemeente.ReadOnly = False
            ' The add buttons for gemeente, wijk and straat appear only here, each behind its own
            ' authorization code. The load branch always hides them.
            btnAddGemeente.Visible = Main.HasWinAuthorizationFromCache(4, "FRA023")
            cmbWijk.Value = DBNull.Value
            cmbWijk.ReadOnly = False
            btnAddWijk.Visible = Main.HasWinAuthorizationFromCache(4, "FRA009")
            cmbStraat.Value = DBNull.Value
            cmbStraat.ReadOnly = False
            btnAddStraat.Visible = Main.HasWinAuthorizationFromCache(4, "FRA008")
            cmbObjectSoort.Value = DBNull.Value
            cmbObjectSoort.ReadOnly = False
            UltraPictureBox1.Image = Nothing

            ' Editable combos always show their drop-down button. The load branch switches them to
            ' OnMouseEnter for the read-only view.
            cmbObjectType.DropDownButtonDisplayStyle = ButtonDisplayStyle.Always
            cmbGemeente.DropDownButtonDisplayStyle = ButtonDisplayStyle.Always
            cmbWijk.DropDownButtonDisplayStyle = ButtonDisplayStyle.Always
            cmbStraat.DropDownButtonDisplayStyle = ButtonDisplayStyle.Always
            cmbObjectType.DropDownButtonDisplayStyle = ButtonDisplayStyle.Always
            cmbObjectSoort.DropDownButtonDisplayStyle = ButtonDisplayStyle.Always
            ' Group 1 opens and group 2 is hidden while a new record is entered. The load branch
            ' reverses both.
            ebPassPort.Groups(1).Expanded = True
            ebPassPort.Groups(2).Visible = False

            ' Output, print, PDF, document, relation, copy and map actions stay disabled, because
            ' there is no stored record yet.
            dbtnOutput.Enabled = False

            stationPropertyBinder.ButtonProperty("btnPrint").Enabled = False
            stationPropertyBinder.ButtonProperty("btnPumpBRL").Enabled = False
            stationPropertyBinder.ButtonProperty("btnToPDF").Enabled = False

            stationPropertyBinder.ButtonProperty("btnSave").Visible = True
            stationPropertyBinder.ButtonProperty("btnEditStart").Visible = False
            stationPropertyBinder.ButtonProperty("btnEditFinish").Visible = False
            stationPropertyBinder.ButtonProperty("btnAddDocuments").Enabled = False
            stationPropertyBinder.ButtonProperty("btnAddRelation").Enabled = False

            stationPropertyBinder.ButtonProperty("btnMaps").Visible = False
            stationPropertyBinder.ButtonProperty("btnCopy").Enabled = False
            stationPropertyBinder.ButtonProperty("btnViewMap").Enabled = False

            dataIsLoading = False
            ' The map control is hidden in both branches.
            MapControl1.Visible = False
        Else
            Dim ds As DataSet = Nothing
            Dim commands As New System.Collections.ArrayList
            Dim tables As New System.Collections.ArrayList
            Dim strSQL_TAB034 As String
            Dim dtImages As DataTable

            Dim strSQL_TBU013 As String                 'document images
            Dim strSQL_TAB033 As String
            Dim strSQL_TAB017 As String
            Dim strSQL_TBU037 As String
            Dim strSQL_TBU045 As String

            Dim dtTAB033 As DataTable                   'station
            Dim dtTAB017 As DataTable
            Dim dtTBU037 As DataTable
            Dim dtTBU045 As DataTable
            Dim startingPoint As Integer
            ' The key is wrapped in single quotes with embedded quotes doubled and then used as
            ' {0} in every query. For example, the key O'B becomes 'O''B'.
            Dim sqlKey As String = "'" & key.Replace("'", "''") & "'"


            '---------------------------------------------------------------------------------------------------------------------
            ' SQL command for components
            '---------------------------------------------------------------------------------------------------------------------
            strSQL_TAB034 = "SELECT DISTINCT " & _
                        "ISNULL(TAB034.FLU001, TBU001.FLU003) AS Soort " & _
                        "FROM TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001 " & _
                                "LEFT OUTER JOIN TBU007 ON (TBU007.FLU001 = TAB034.KEYID AND TBU010.FLU002 = TBU007.FLU002) " & _
                                "LEFT OUTER JOIN TBU001 ON (TAB034.FLU004 = TBU001.KEYID) " & _
                                "LEFT OUTER JOIN TBU008 ON (TBU010.FLU002 = TBU008.KEYID) " & _
                                "LEFT OUTER JOIN TBU013 ON (TBU013.FLU004 = TAB034.KEYID AND TBU013.FLU002 = '2') " & _
                                "LEFT OUTER JOIN TBU012 ON (TBU013.FLU001 = TBU012.KEYID) " & _
                        "WHERE (TBU001.FLU006 = '2' AND TAB034.FLD001 = {0} AND TAB034.FLD009 IS NULL) ORDER BY ISNULL(TAB034.FLU001, TBU001.FLU003) ASC"

            '---------------------------------------------------------------------------------------------------------------------
            ' SQL command for images
            '---------------------------------------------------------------------------------------------------------------------
            strSQL_TBU013 = "SELECT TBU013.FLU001 AS DocumentId, " &
                                "TBU012.FLU002 as fileName, " &
                                "TBU013.KEYID as Id " &
                            "FROM TBU013 " &
                            "LEFT OUTER JOIN TBU012 ON TBU013.FLU001 = TBU012.KEYID " &
                            "WHERE TBU012.FLU001 = '1' AND TBU013.FLU003 = {0} ORDER BY TBU013.FLU002 DESC, TBU013.KEYID ASC"

            '---------------------------------------------------------------------------------------------------------------------
            ' SQL command for passports
            '---------------------------------------------------------------------------------------------------------------------
            strSQL_TAB033 = "SELECT ISNULL(TAB002.FLD_OM,'ONBEKEND') AS VZ, TAB033.* FROM TAB002 RIGHT JOIN TAB033 ON TAB002.KEYID = TAB033.FLD006 WHERE TAB033.FLU060 <> '2' AND  TAB033.KEYID = {0}"
            ' Pumps belonging to the record, matched by FLD019. FLD016 falls back to FLD_OM and
            ' feeds the pump button tooltip.
            strSQL_TAB017 = "SELECT KEYID, FLD_OM, FLD019, ISNULL(FLD016, FLD_OM) as FLD016 FROM TAB017 WHERE FLD019 = {0} ORDER BY FLD_OM"
            ' Relations where the record sits on either side. TAB033 is joined twice under the
            ' aliases T33_1 and T33_2 to get both ends, and each label falls back to
            ' TBU037.FLD_OM.
            strSQL_TBU037 = "SELECT TBU037.KEYID, TBU037.FLU001 as R1_KEY, TBU037.FLU002 as R2_KEY, T33_1.FLD_ID as R1_ID, T33_1.FLD_OM as R1_OM, T33_2.FLD_ID as R2_ID, T33_2.FLD_OM as R2_OM, ISNULL(TBU036.FLU001, TBU037.FLD_OM) as R1_LABEL, ISNULL(TBU036.FLU002, TBU037.FLD_OM) as R2_LABEL FROM TBU037 LEFT JOIN TBU036 ON TBU037.FLU003 = TBU036.KEYID LEFT JOIN TAB033 AS T33_1 ON TBU037.FLU001 = T33_1.KEYID LEFT JOIN TAB033 AS T33_2 ON TBU037.FLU002 = T33_2.KEYID WHERE (TBU037.FLU001 = {0} OR TBU037.FLU002 = {0})  ORDER BY TBU037.KEYID"
            ' TOP 1 returns at most one row, so drPassC is set only when that row exists.
            strSQL_TBU045 = "SELECT TOP 1 * FROM TBU045 WHERE FLU001 = {0}"

            ' commands and tables are parallel lists, and the command at each index fills the
            ' table named at the same index. The order is TAB033, TAB034, TBU013, TAB017, TBU037,
            ' TBU045.
            commands.Add(String.Format(strSQL_TAB033, sqlKey))
            tables.Add("TAB033")

            ' The TAB034 query returns DISTINCT Soort names. The DISTINCT collapses any duplicate
            ' rows from the left joins, since only that one expression is selected.
            commands.Add(String.Format(strSQL_TAB034, sqlKey))
            tables.Add("TAB034")

            ' The WHERE condition on TBU012.FLU001 drops image rows that have no matching TBU012
            ' row. The result goes to LoadImage.
            commands.Add(String.Format(strSQL_TBU013, sqlKey))
            tables.Add("TBU013")

            commands.Add(String.Format(strSQL_TAB017, sqlKey))
            tables.Add("TAB017")

            commands.Add(String.Format(strSQL_TBU037, sqlKey))
            tables.Add("TBU037")

            commands.Add(String.Format(strSQL_TBU045, sqlKey))
            tables.Add("TBU045")

            ' ds is passed as Nothing and read afterwards, so GetDataDB fills it. Both ArrayLists
            ' are turned into String arrays. If the call returns False, everything below is
            ' skipped and the function still returns True.
            If (Main.SW.GetDataDB(ds, CType(commands.ToArray(GetType(String)), String()), CType(tables.ToArray(GetType(String)), String()), "")) Then

                ' tables weer aan dataset toevoegen
                dtTAB033 = ds.Tables("TAB033")
                ' Removing the table from ds detaches it, because a DataTable belongs to at most
                ' one DataSet. The TableName assignment keeps the same name.
                dtTAB033.TableName = "TAB033"
                ds.Tables.Remove("TAB033")

                ' Zero rows means either no match or a row excluded by FLU060 = '2'. That case, or
                ' more than one row, leads to Return False, and the other result tables are left
                ' inside ds.
                If dtTAB033.Rows.Count = 1 Then


                    ' haal 1 rij TAB033 op
                    drObject = dtTAB033.Rows(0)

                    ' tables weer aan dataset toevoegen
                    dtImages = ds.Tables("TBU013")
                    dtImages.TableName = "TBU013"
                    ds.Tables.Remove("TBU013")

                    dtComponent = ds.Tables("TAB034")
                    dtComponent.TableName = "TAB034"
                    ds.Tables.Remove("TAB034")

                    dtTAB017 = ds.Tables("TAB017")
                    dtTAB017.TableName = "TAB017"
                    ds.Tables.Remove("TAB017")


                    dtTBU037 = ds.Tables("TBU037")
                    dtTBU037.TableName = "TBU037"
                    ds.Tables.Remove("TBU037")

                    dtTBU045 = ds.Tables("TBU045")
                    dtTBU045.TableName = "TBU045"
                    ds.Tables.Remove("TBU045")

                    ' When TBU045 has no row, drPassC stays Nothing and the notes field is cleared
                    ' below.
                    If dtTBU045.Rows.Count = 1 Then
                        drPassC = dtTBU045.Rows(0)
                    End If

                    dataIsLoading = True

                    'tabpage algemeen
                    txtKey.Value = drObject.Item("FLD_ID")
                    txtKey.ReadOnly = True
                    txtDescription.Value = drObject.Item("FLD_OM")
                    txtDescription.ReadOnly = True
                    txtHuisnr.Value = drObject.Item("FLU001")
                    txtHuisnr.ReadOnly = True
                    txtBouwjaar.Value = drObject.Item("FLD013")
                    txtBouwjaar.ReadOnly = True
                    txtPostcode.Value = drObject.Item("FLU006")
                    txtPostcode.ReadOnly = True
                    cmbObjectType.Value = drObject.Item("FLD005")
                    cmbObjectType.ReadOnly = True
                    ' In the read-only view the type is shown through txtType (FLU062) instead of
                    ' the combo.
                    cmbObjectType.Visible = False
                    txtType.Value = drObject.Item("FLU062")
                    txtType.ReadOnly = True
                    txtType.Visible = True
                    cmbGemeente.Value = drObject.Item("FLD001")
                    cmbGemeente.ReadOnly = True
                    btnAddGemeente.Visible = False
                    cmbWijk.Value = drObject.Item("FLD002")
                    cmbWijk.ReadOnly = True
                    btnAddWijk.Visible = False
                    cmbStraat.Value = drObject.Item("FLD003")
                    cmbStraat.ReadOnly = True
                    btnAddStraat.Visible = False
                    cmbObjectSoort.Value = drObject.Item("FLD006")
                    cmbObjectSoort.ReadOnly = True
                    ' ToString turns DBNull into "". Each line feed is widened to CR LF for the
                    ' text box, so "a" & Chr(10) & "b" becomes "a" & vbCrLf & "b".
                    txtRemarks.Value = drObject.Item("FLD014").ToString().Replace(Chr(10), vbCrLf)
                    txtRemarks.ReadOnly = True
                    txtGPSX.Value = drObject.Item("FLU003")
                    txtGPSX.ReadOnly = True
                    txtGPSY.Value = drObject.Item("FLU004")
                    txtGPSY.ReadOnly = True
                    txtGPSZ.Value = drObject.Item("FLU005")
                    txtGPSZ.ReadOnly = True
                    MapControl1.Visible = False

                    ' The Tag of txtNotesServiceDesk holds the TBU045 KEYID, or 0 when there is no
                    ' row.
                    If Not drPassC Is Nothing Then
                        txtNotesServiceDesk.Value = drPassC.Item("FLU002").ToString().Replace(Chr(10), vbCrLf)
                        txtNotesServiceDesk.Tag = drPassC.Item("KEYID")
                    Else
                        txtNotesServiceDesk.Value = ""
                        txtNotesServiceDesk.Tag = 0
                    End If

                    cmbObjectType.DropDownButtonDisplayStyle = ButtonDisplayStyle.OnMouseEnter
                    cmbGemeente.DropDownButtonDisplayStyle = ButtonDisplayStyle.OnMouseEnter
                    cmbWijk.DropDownButtonDisplayStyle = ButtonDisplayStyle.OnMouseEnter
                    cmbStraat.DropDownButtonDisplayStyle = ButtonDisplayStyle.OnMouseEnter
                    cmbObjectType.DropDownButtonDisplayStyle = ButtonDisplayStyle.OnMouseEnter
                    cmbObjectSoort.DropDownButtonDisplayStyle = ButtonDisplayStyle.OnMouseEnter
                    ' Group 1 collapses and group 2 becomes visible but collapsed for a loaded
                    ' record.
                    ebPassPort.Groups(1).Expanded = False
                    ebPassPort.Groups(2).Visible = True
                    ebPassPort.Groups(2).Expanded = False
                    ebPassPort.Groups(3).Expanded = False

                    ' The default "1" keeps group 3 expanded unless the admin setting holds
                    ' another value; only the integer 1 expands it.
                    If Main.GetAdminInfo("PASSPORTOPENREMARKS", "1", False).ToInteger = 1 Then
                        ebPassPort.Groups(3).Expanded = True
                    End If
                    ebPassPort.Groups(4).Expanded = False

                    ' The default "0" keeps group 4 as it was unless the setting is exactly 1.
                    ' _addMode is still False at this point on this path.
                    If Main.GetAdminInfo("SHOWOBJECTINFO", "0", False).ToInteger = 1 And Not _addMode Then
                        ebPassPort.Groups(4).Visible = True
                    End If

                    ' Images are loaded only for a normal load, and the add-image button is
                    ' enabled only in that case.
                    If _copyKey = "" Then
                        stationPropertyBinder.ButtonProperty("btnAddImage").Enabled = True

                        'image laden
                        LoadImage(0, dtImages)

                    End If

                    ' VZ comes from ISNULL(..., 'ONBEKEND') over a RIGHT JOIN, so it is never
                    ' DBNull and the cast to String holds.
                    ebPassPort.Groups(0).Text = CType(drObject("VZ"), String)

                    dataIsLoading = False

                    '---------------------------------------------------------------------------------------------------------------------
                    ' Pompen
                    '---------------------------------------------------------------------------------------------------------------------
                    If _copyKey = "" Then

                        ' Used only in the container name, giving "Container0".
                        containerCount = 0

                        Dim count As Integer = 0
                        ' The pump count decides the layout. More than one builds the selector
                        ' group, exactly one just picks that pump, and zero leaves startingPoint
                        ' at 0, which disables btnPumpBRL.
                        count = dtTAB017.Rows.Count


                        If (count > 1) Then

                            ' Elke pomp op een eigen lijn

                            '-------------------
                            '   Explorerbar
                            '-------------------
                            explorerbarContainer = New UltraWinExplorerBar.UltraExplorerBarContainerControl

                            ' Inside the container, pump buttons are 145 wide and placed every 150
                            ' pixels on row y = 0. Copy labels sit at y = 44, the combos at y = 65
                            ' and the copy button at y = 60.
                            explorerbarContainer.Location = New System.Drawing.Point(28, 47)
                            explorerbarContainer.Name = "Container" & containerCount
                            explorerbarContainer.Size = New System.Drawing.Size(699, 90)

                            '-------------------
                            '   Explorerbar group
                            '-------------------
                            explorerbarGroup = New UltraWinExplorerBar.UltraExplorerBarGroup
                            ' The group hosts the container, and its ContainerHeight of 40 matches
                            ' the height of the pump buttons. The copy labels, combos and button
                            ' below that row are added to the container, and the combos and copy
                            ' button are created hidden.
                            explorerbarGroup.Settings.Style = UltraWinExplorerBar.GroupStyle.ControlContainer
                            explorerbarGroup.Container = explorerbarContainer
                            explorerbarGroup.Settings.ContainerHeight = 40
                            explorerbarGroup.Expanded = True

                            Me.ebPassPort.Controls.Add(explorerbarContainer)
                            Me.ebPassPort.Groups.Add(explorerbarGroup)

                            ' This group is appended after the five fixed groups, so it is index 5
                            ' and the loop at the top of the method removes it on the next call.
                            explorerbarGroup.Key = "Pumps"
                            explorerbarGroup.Text = "Pompen"
                            explorerbarGroup.Settings.AppearancesLarge.ActiveHeaderAppearance.BackColor = Color.LightGray
                            explorerbarGroup.Settings.AppearancesSmall.ActiveHeaderAppearance.BackColor = Color.LightGray
                            explorerbarGroup.Settings.AppearancesSmall.HeaderAppearance.BackColor = Color.LightGray
                            explorerbarGroup.Settings.AppearancesLarge.HeaderAppearance.BackColor = Color.LightGray
                            explorerbarGroup.Settings.ShowExpansionIndicator = DefaultableBoolean.False
                            explorerbarGroup.Tag = New groupTag(True)

                            Dim positionX As Integer = 0

                            For Each pump As DataRow In dtTAB017.Rows
                                Dim btnComponent As New UltraButton
                                ' Tag keeps each pump's KEYID with its button, and all pump
                                ' buttons share btnPump_Click.
                                btnComponent.Text = CType(pump.Item("FLD_OM"), String)
                                btnComponent.Tag = pump.Item("KEYID")

                                Dim toolTipInfo As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                                ' FLD016 has already fallen back to FLD_OM in the query, so the
                                ' tooltip text always has a value.
                                toolTipInfo.ToolTipText = String.Format("BRL Benaming: {0}", pump.Item("FLD016"))

                                Me.UltraToolTipManager1.SetUltraToolTip(btnComponent, toolTipInfo)

                                ' startingPoint starts at 0, so the first row becomes the starting
                                ' pump and gets the selected style.
                                If startingPoint = 0 Then

                                    startingPoint = CType(pump.Item("KEYID"), Integer)
                                    btnComponent.StyleSetName = "ControlButtonPumpSelected"
                                Else
                                    btnComponent.StyleSetName = "ControlButtonPump"
                                End If

                                ' A matching pumpId overrides the first pump. For pumps 11, 12 and
                                ' 13 with pumpId 12, startingPoint goes 11 then 12. A pumpId with
                                ' no match leaves 11. The style stays on the first button either
                                ' way.
                                If pumpId <> 0 AndAlso pumpId = pump.Item("KEYID") Then

                                    startingPoint = pumpId

                                End If

                                btnComponent.Location = New System.Drawing.Point(positionX, 0)
                                btnComponent.Size = New System.Drawing.Size(145, 40)
                                explorerbarContainer.Controls.Add(btnComponent)

                                ' The handlers are attached to newly created buttons on every
                                ' load.
                                AddHandler btnComponent.Click, AddressOf btnPump_Click


                                btnComponent.Visible = True
                                positionX = positionX + 150

                            Next

                            ' add copy component button
                            If Main.HasWinAuthorizationFromCache(16, "FRA034") Or Main.SAMConfig.CurrentOrganisation.Id = 2 Then

                                ' The field is replaced on every load, so the handler is attached
                                ' to the new instance.
                                Me.btnCopyPump = New UltraButton
                                Me.btnCopyPump.Text = "Kopieer pomp"

                                Me.btnCopyPump.Location = New System.Drawing.Point(positionX, 0)
                                Me.btnCopyPump.Size = New System.Drawing.Size(145, 40)
                                explorerbarContainer.Controls.Add(Me.btnCopyPump)

                                AddHandler btnCopyPump.Click, AddressOf btnCopyPump_Click

                                Me.btnCopyPump.Visible = True
                                ' positionX returns to 0 so the three labels start a second row at
                                ' y = 44, at x = 0, 150 and 300.
                                positionX = 0

                                ' first label
                                lblTemp = New UltraLabel
                                lblTemp.Name = "LabelCopy"
                                lblTemp.StyleSetName = "ComponentDetailLabel"
                                lblTemp.Size = New System.Drawing.Size(145, 18)
                                lblTemp.Text = "Kopieer"
                                lblTemp.Location = New System.Drawing.Point(positionX, 44)
                                lblTemp.WrapText = False
                                explorerbarContainer.Controls.Add(lblTemp)

                                lblTemp.Visible = True
                                positionX = positionX + 150

                                ' second label
                                lblTemp = New UltraLabel
                                lblTemp.Name = "LabelFrom"
                                lblTemp.StyleSetName = "ComponentDetailLabel"
                                lblTemp.Size = New System.Drawing.Size(145, 18)
                                lblTemp.Text = "Van"
                                lblTemp.Location = New System.Drawing.Point(positionX, 44)
                                lblTemp.WrapText = False
                                explorerbarContainer.Controls.Add(lblTemp)

                                lblTemp.Visible = True
                                positionX = positionX + 150

                                ' third label
                                lblTemp = New UltraLabel
                                lblTemp.Name = "LabelTo"
                                lblTemp.StyleSetName = "ComponentDetailLabel"
                                lblTemp.Size = New System.Drawing.Size(145, 18)
                                lblTemp.Text = "Naar"
                                lblTemp.Location = New System.Drawing.Point(positionX, 44)
                                lblTemp.WrapText = False
                                explorerbarContainer.Controls.Add(lblTemp)

                                lblTemp.Visible = True
                                positionX = 0

                                'add combobox copy
                                comboCopy = New UltraComboEditor
                                comboCopy.Name = "comboCopy"
                                comboCopy.Location = New Point(positionX, 65)
                                comboCopy.Size = New Size(140, 22)
                                comboCopy.Visible = False
                                comboCopy.ReadOnly = False
                                explorerbarContainer.Controls.Add(comboCopy)
                                positionX = positionX + 150

                                ' add combobox pump from
                                Dim comboNew As New UltraComboEditor
                                comboNew.Name = "comboFrom"

                                For Each pump As DataRow In dtTAB017.Rows
                                    comboNew.Items.Add(New Infragistics.Win.ValueListItem(pump.Item("KEYID"), CType(pump.Item("FLD_OM"), String)))
                                Next

                                comboNew.Location = New Point(positionX, 65)
                                comboNew.Size = New Size(100, 22)
                                comboNew.Visible = False
                                comboNew.ReadOnly = False
                                explorerbarContainer.Controls.Add(comboNew)
                                comboFrom = comboNew
                                positionX = positionX + 150

                                ' add combobox pump to
                                comboNew = New UltraComboEditor
                                comboNew.Name = "comboTo"

                                ' add only the current pump
                                For Each pump As DataRow In dtTAB017.Select(String.Format("FLD019 = {0}", key))
                                    comboNew.Items.Add(New Infragistics.Win.ValueListItem(pump.Item("KEYID"), CType(pump.Item("FLD_OM"), String)))
                                Next

                                comboNew.Location = New Point(positionX, 65)
                                comboNew.Size = New Size(100, 22)
                                comboNew.Visible = False
                                comboNew.ReadOnly = False
                                explorerbarContainer.Controls.Add(comboNew)

                                comboTo = comboNew

                                positionX = positionX + 150

                                ' The copy button starts hidden with an empty Tag.
                                btnPumpCopy = New UltraButton
                                btnPumpCopy.Text = "Kopieer"
                                btnPumpCopy.Tag = ""
                                btnPumpCopy.Location = New System.Drawing.Point(positionX, 60)
                                btnPumpCopy.Size = New System.Drawing.Size(145, 30)
                                explorerbarContainer.Controls.Add(btnPumpCopy)

                                AddHandler btnPumpCopy.Click, AddressOf btnPumpCopy_Click

                                btnPumpCopy.Visible = False

                            End If

                            ' Copy-pump mode is reset on every load that builds the selector.
                            copyPumpMode = False

                        ElseIf count = 1 Then
                            ' als er maar 1 Pomp is, resetten we startingPoint naar deze pomp
                            Dim drPump As DataRow = dtTAB017.Rows(0)

                            ' startingPoint is always 0 on this path, so the only pump becomes the
                            ' start. pumpId is not consulted here.
                            If startingPoint = 0 Then

                                startingPoint = CType(drPump.Item("KEYID"), Integer)

                            End If

                        End If

                        ' btnPumpBRL.Tag carries the starting pump, which is 0 when the record has
                        ' no pumps.
                        btnPumpBRL.Tag = startingPoint

                        If startingPoint <> 0 Then
                            stationPropertyBinder.ButtonProperty("btnPumpBRL").Enabled = True
                        Else
                            stationPropertyBinder.ButtonProperty("btnPumpBRL").Enabled = False
                        End If

                        'maak componenten groepen aan

                        ' maak nu subgroups van poperty groups aan voor componenten (type 0)
                        createGroups(dtComponent, 0)

                        ' Component groups are built from dtComponent with type 0 first. Pump
                        ' groups follow only when a starting pump was found.
                        If startingPoint > 0 Then
                            CreatePumpGroups(startingPoint)
                        End If


                        ' One relation button is created per TBU037 row, in KEYID order.
                        For Each drRelation As DataRow In dtTBU037.Rows

                            'aanmaken button

                            addRelationButton(drRelation)

                        Next

                        ' With a stored record shown, the output, print, document, relation, map,
                        ' copy and delete actions are enabled.
                        dbtnOutput.Enabled = True

                        stationPropertyBinder.ButtonProperty("btnPrint").Enabled = True
                        stationPropertyBinder.ButtonProperty("btnToPDF").Enabled = True
                        stationPropertyBinder.ButtonProperty("btnAddDocuments").Enabled = True
                        stationPropertyBinder.ButtonProperty("btnAddRelation").Enabled = True

                        stationPropertyBinder.ButtonProperty("btnMaps").Visible = False
                        stationPropertyBinder.ButtonProperty("btnShowStreetView").Enabled = True
                        stationPropertyBinder.ButtonProperty("btnViewMap").Enabled = True
                        stationPropertyBinder.ButtonProperty("btnCopy").Enabled = True
                        ' btnDelete is enabled directly and also through the property binder.
                        btnDelete.Enabled = True
                        stationPropertyBinder.ButtonProperty("btnDelete").Enabled = True


                    Else
                        ' Kopie: sleutel en omschrijving leegmaken en als nieuwe voorziening opslaan
                        txtKey.Text = ""
                        ' This runs only after the source record's values are bound, so every
                        ' field except the key and description carries over. changeEditMode is
                        ' called after that clearing.
                        txtDescription.Text = ""
                        changeEditMode()
                        stationPropertyBinder.ButtonProperty("btnEditStart").Visible = False
                        stationPropertyBinder.ButtonProperty("btnEditFinish").Visible = False
                        stationPropertyBinder.ButtonProperty("btnSave").Visible = True
                        ' Brings the save button in front of the controls that share its position.
                        btnSave.BringToFront()
                        stationPropertyBinder.ButtonProperty("btnViewMap").Enabled = False
                        stationPropertyBinder.ButtonProperty("btnShowStreetView").Enabled = False
                        stationPropertyBinder.ButtonProperty("btnPumpBRL").Enabled = False
                        dbtnOutput.Enabled = False
                        stationPropertyBinder.ButtonProperty("btnPrint").Enabled = False
                        stationPropertyBinder.ButtonProperty("btnToPDF").Enabled = False
                        stationPropertyBinder.ButtonProperty("btnAddDocuments").Enabled = False
                        stationPropertyBinder.ButtonProperty("btnAddRelation").Enabled = False
                        ' _addMode is set after changeEditMode, so any reading of it inside that
                        ' call still sees False.
                        _addMode = True
                    End If

                Else
                    Return False
                End If

            End If
        End If

        ' Runs after either branch, including a failed GetDataDB. The first container's height is
        ' set to end 4 pixels below cmbObjectType; a combo at Y 120 with height 22 gives 146.
        UltraExplorerBarContainerControl1.Size = _
            New System.Drawing.Size(UltraExplorerBarContainerControl1.Size.Width, _
                                    cmbObjectType.Location.Y + cmbObjectType.Size.Height + 4)

        ' The second container's height is sized to end 4 pixels below MapControl1, even though
        ' the map is hidden in both branches.
        UltraExplorerBarContainerControl2.Size = _
            New System.Drawing.Size(UltraExplorerBarContainerControl2.Size.Width, _
                                    MapControl1.Location.Y + MapControl1.Size.Height + 4)

        sw.Stop()

        Return True
    End Function







#End Region

End Class
