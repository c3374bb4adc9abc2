' Edit-mode behaviour of the object details control: the Validated handlers write an edited editor
' value into a TBU007 record (or a title into TAB034) through Main.SW, using the data kept in each
' editor's Tag. A tag without an ObjectDetailValueId leads to a new record, and after a successful
' save the tag receives the new KEYID and IsChanged is cleared, so later edits update that row
' instead of adding another. The three Validated handlers only write when the tag reports
' IsChanged and IsEditMode is true. changeEditMode flips the editMode flag first and then applies
' it to fixed fields, tagged controls, add/delete buttons and toolbar buttons, and it redraws the
' map when leaving edit mode. RefreshComponentValues reads the stored values of one component back
' into matching numeric editors.
Imports BelmeDex.Shared.Library.Extensions
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.BaseComponentUtility
Imports BelmeDex.Win.StationService.Model

Imports System.Math
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports Infragistics.Win.UltraWinGrid
Imports System.ComponentModel

Partial Public Class ObjectDetailsCtrl
    Inherits System.Windows.Forms.UserControl

#Region "Components"

    ''' <summary>
    ''' Saves an UltraCombo value into TBU007. The sender's Tag must be a
    ''' ComponentValueBaseEditorTag, because the casts below throw otherwise. After a successful
    ''' save it runs a price lookup for checklist components and tells the user when no price row
    ''' matches.
    ''' </summary>
    Private Sub ComboBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim ValueTypeId As Integer

        Dim ObjectDetailValueId As Integer = 0
        Dim TBU007 As SWRecord
        Dim Value As String
        Dim ObjectDetailId As Integer

        Dim ErrMsg As String = ""
        Dim eOk As Boolean = False

        'Make wait cursor
        Dim myCursor As New WaitCursor(Me)

        If CType(sender.tag, BaseEditorTag).IsChanged Then
            If IsEditMode Then

                'Get the value and try to save it
                Dim C2 As Infragistics.Win.UltraWinGrid.UltraCombo = CType(sender, Infragistics.Win.UltraWinGrid.UltraCombo)

                ' A non-zero Integer counts as True here. An existing value row is loaded by its
                ' id. Otherwise ObjectDetailValueId stays 0, which selects the Add branch below,
                ' and ValueTypeId is only needed for that new row.
                If CType(C2.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId Then

                    ObjectDetailId = CType(C2.Tag, ComponentValueBaseEditorTag).ObjectDetailId
                    ObjectDetailValueId = CType(C2.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId
                Else

                    ObjectDetailId = CType(C2.Tag, ComponentValueBaseEditorTag).ObjectDetailId
                    ValueTypeId = CType(C2.Tag, ComponentValueBaseEditorTag).ValueTypeId
                End If

                Value = C2.Value

                ' One SWRecord on TBU007 serves both branches: Add starts a new row and Load
                ' fetches the existing one by KEYID.
                TBU007 = Main.SW.GetRecord("TBU007", "")

                ' eOk is set only once the fields are filled, and it is reset to False if Save
                ' fails, so the checklist step below runs only after a stored value.
                If ObjectDetailValueId = 0 Then

                    'New record possible
                    If TBU007.Add Then

                        TBU007.PutField("FLU001", ObjectDetailId)
                        TBU007.PutField("FLU002", ValueTypeId)
                        ' Free text that is not in the list goes to FLU004 and FLU003 is cleared.
                        ' A list selection goes to FLU003 and FLU004 is cleared, so at most one of
                        ' the two columns holds the value.
                        If Not C2.IsItemInList Then
                            TBU007.PutField("FLU003", DBNull.Value)
                            ' A missing value (Nothing) is stored as DBNull rather than passed on
                            ' as Nothing.
                            TBU007.PutField("FLU004", If(Value IsNot Nothing, Value, DBNull.Value))
                            eOk = True
                        Else
                            TBU007.PutField("FLU004", DBNull.Value)
                            ' A selected value of 0 is stored as DBNull in FLU003, e.g. Value "0"
                            ' gives NULL while "12" is stored as 12.
                            TBU007.PutField("FLU003", IIf(Value = 0, DBNull.Value, Value))
                            eOk = True
                        End If

                        If Not TBU007.Save(ErrMsg) Then
                            eOk = False
                            MsgBox(ErrMsg, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Fout bij opslaan")
                        Else
                            ' Keeping the new KEYID on the tag makes the next validation of this
                            ' combo take the Load branch and update this row instead of adding a
                            ' second one.
                            CType(C2.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId = TBU007.GetField("KEYID")
                            CType(C2.Tag, BaseEditorTag).IsChanged = False
                        End If

                    End If
                Else

                    'Save
                    If TBU007.Load(ObjectDetailValueId) Then
                        If Not C2.IsItemInList Then
                            TBU007.PutField("FLU003", DBNull.Value)
                            TBU007.PutField("FLU004", If(Value IsNot Nothing, Value, DBNull.Value))
                            eOk = True
                        Else
                            TBU007.PutField("FLU004", DBNull.Value)
                            TBU007.PutField("FLU003", IIf(Value = 0, DBNull.Value, Value))
                            eOk = True
                        End If
                        If TBU007.Save(ErrMsg) Then
                            CType(C2.Tag, BaseEditorTag).IsChanged = False
                        Else
                            eOk = False
                            MsgBox(ErrMsg, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Fout bij opslaan")
                        End If
                    End If
                End If

                ' Only reached with eOk True, meaning Add or Load worked and Save succeeded.
                If eOk Then

                    '##### Check for checklist filling #####
                    Dim select_checklist_items_sql As String
                    Dim DR_checklist_items As DataRow

                    DR_checklist_items = Nothing
                    ' Finds whether this component (TAB034 row) points through FLU004 to a TBU001
                    ' row whose FLU004 is '1'. Only such components get the price check below.
                    ' ObjectDetailId is filled in both branches above, so the query works for new
                    ' and existing values.
                    select_checklist_items_sql = "SELECT TAB034.FLU004 FROM TBU001 " & _
                                                 "RIGHT JOIN TAB034 ON TAB034.FLU004 = TBU001.KEYID " & _
                                                 "WHERE TBU001.FLU004 = '1' AND NOT TAB034.FLU004 IS NULL AND " & _
                                                 "TAB034.KEYID = " & ObjectDetailId

                    If Main.SW.GetDataDB(DR_checklist_items, select_checklist_items_sql, "TAB034", "") Then

                        Dim select_price_sql As String

                        ' Looks for a TAB001 row for the same TBU001 key whose FLU003 is among
                        ' this component's TBU007 FLU003 values, and whose FLU005 is empty or also
                        ' occurs among those values. Rows are ordered by FLD_AD and FLU005, newest
                        ' first.
                        select_price_sql = _
                            String.Format("SELECT TAB001.KEYID FROM TAB001 " & _
                                          "WHERE (TAB001.FLU005 IS NULL or " & _
                                                 "(select COUNT(*) from TBU007 as T7 where T7.FLU001 = {0} AND T7.FLU003 = TAB001.FLU005) > 0) AND " & _
                                                 "TAB001.FLU001 = (select top 1 TAB034.FLU004 from TAB034 left join TBU001 on TAB034.FLU004 = TBU001.KEYID where TBU001.FLU004 = '1' AND NOT TAB034.FLU004 IS NULL AND TAB034.KEYID = {0}) AND " & _
                                                 "TAB001.FLU003 IN (select FLU003 from TBU007 where FLU001 = {0}) " & _
                                          "ORDER BY TAB001.FLD_AD DESC, TAB001.FLU005 DESC", ObjectDetailId)

                        ' The DataRow variable is reused; only the success of the lookup matters
                        ' here. With no matching row the user is told that no replacement price
                        ' can be determined yet.
                        If Not Main.SW.GetDataDB(DR_checklist_items, select_price_sql, "TAB001", "") Then

                            '*** No price found ***
                            MsgBox(" " & _
                                   "U heeft nog niet alle velden ingevoerd (of een onjuiste combinatie van velden gemaakt), " & _
                                   "waardoor er geen vervangingsprijs kan worden vastgesteld. " & _
                                   "Indien er al MJP regel bestond, is het bedrag op 0 euro gezet.", _
                                   MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, _
                                   "Geen onderhoudsprijzen")

                        End If

                    End If

                End If

                C2 = Nothing

            End If

        End If

    End Sub

    ''' <summary>
    ''' Saves the edited component title into TAB034.FLU003 for the tag's TAB034Id. On success the
    ''' title label, which changeEditMode shows outside edit mode, gets the same text. When TAB034Id
    ''' is 0 nothing is saved and IsChanged stays set.
    ''' </summary>
    Private Sub TextBoxComponentTitle_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ComponentTitle As String
        Dim ComponentTitleId As Integer
        Dim ErrMsg As String = ""

        Dim Component As SWRecord

        'Make wait cursor
        Dim myCursor As New WaitCursor(Me)

        If CType(sender.tag, BaseEditorTag).IsChanged Then
            If IsEditMode Then
                Dim TB As Infragistics.Win.UltraWinEditors.UltraTextEditor _
                    = CType(sender, Infragistics.Win.UltraWinEditors.UltraTextEditor)

                ComponentTitle = TB.value


                If CType(TB.Tag, ComponentTitleFieldTag).TAB034Id Then
                    ComponentTitleId = CType(TB.Tag, ComponentTitleFieldTag).TAB034Id
                End If

                ' The record is fetched before the id check, but it is only loaded and saved when
                ' an id is present.
                Component = Main.SW.GetRecord("TAB034", "")

                If ComponentTitleId Then
                    If Component.Load(ComponentTitleId) Then
                        Component.PutField("FLU003", ComponentTitle)
                        If Not Component.Save(ErrMsg) Then
                            MsgBox(ErrMsg, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Fout bij opslaan")
                        else
                            CType(TB.Tag, ComponentTitleFieldTag).TitleLabel.text = ComponentTitle
                            CType(TB.Tag, BaseEditorTag).IsChanged = False
                        End If

                    End If
                End If

                TB = Nothing

            End If

        End If

    End Sub

    ''' <summary>
    ''' Generic text and numeric editor save into TBU007. The sender is used late-bound through
    ''' With, so it must expose Value and Tag. EditorType decides which TBU007 column receives the
    ''' value.
    ''' </summary>
    Private Sub TextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Value As String
        Dim ObjectDetailValueId As Integer
        Dim ObjectDetailId As Integer
        Dim ValueTypeId As Integer
        Dim ErrMsg As String = ""

        Dim TBU007 As SWRecord

        'Make wait cursor
        Dim myCursor As New WaitCursor(Me)

        If CType(sender.tag, BaseEditorTag).IsChanged Then
            If IsEditMode Then

                With sender

                    Value = .Value

                    ' With an existing value id only that id is read; ObjectDetailId and
                    ' ValueTypeId are needed only for a new row.
                    If CType(.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId Then

                        ObjectDetailValueId = CType(.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId
                    Else

                        ObjectDetailId = CType(.Tag, ComponentValueBaseEditorTag).ObjectDetailId
                        ValueTypeId = CType(.Tag, ComponentValueBaseEditorTag).ValueTypeId
                    End If

                    TBU007 = Main.SW.GetRecord("TBU007", "")

                    If ObjectDetailValueId = 0 Then

                        If TBU007.Add Then
                            'New record possible
                            TBU007.PutField("FLU001", ObjectDetailId)
                            TBU007.PutField("FLU002", ValueTypeId)
                            ' Text-type editors never hold a list selection, so FLU003 is always
                            ' cleared.
                            TBU007.PutField("FLU003", DBNull.Value)
                            'Needs varies depending on type
                            Select Case CType(.Tag, ComponentValueBaseEditorTag).EditorType
                                Case 2
                                    TBU007.PutField("FLU004", Value)
                                    TBU007.PutField("FLU006", 0)
                                    TBU007.PutField("FLU007", DBNull.Value)
                                Case 5
                                    TBU007.PutField("FLU004", DBNull.Value)
                                    TBU007.PutField("FLU006", Value)
                                    TBU007.PutField("FLU007", DBNull.Value)
                                Case 6
                                    TBU007.PutField("FLU007", Value)
                                    TBU007.PutField("FLU006", 0)
                                    TBU007.PutField("FLU004", DBNull.Value)
                            End Select
                            If Not TBU007.Save(ErrMsg) Then
                                MsgBox(ErrMsg, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Fout bij opslaan")
                            Else
                                ' Same rule as in the combo handler: keeping the KEYID makes later
                                ' edits update this row.
                                CType(.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId = TBU007.GetField("KEYID")
                                CType(.Tag, BaseEditorTag).IsChanged = False
                            End If
                        End If
                    Else
                        'Save
                        If TBU007.Load(ObjectDetailValueId) Then
                            ' Cleared again on update so a row that once held a list selection
                            ' holds only the typed value.
                            TBU007.PutField("FLU003", DBNull.Value)
                            'Needs varies depending on type
                            Select Case CType(.Tag, ComponentValueBaseEditorTag).EditorType
                                Case 2
                                    TBU007.PutField("FLU004", Value)
                                    TBU007.PutField("FLU006", 0)
                                    TBU007.PutField("FLU007", DBNull.Value)
                                Case 5
                                    TBU007.PutField("FLU004", DBNull.Value)
                                    TBU007.PutField("FLU006", Value)
                                    TBU007.PutField("FLU007", DBNull.Value)
                                Case 6
                                    TBU007.PutField("FLU007", Value)
                                    TBU007.PutField("FLU006", 0)
                                    TBU007.PutField("FLU004", DBNull.Value)
                            End Select
                            If Not TBU007.Save(ErrMsg) Then
                                MsgBox(ErrMsg, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Fout bij opslaan")
                            Else
                                CType(.Tag, BaseEditorTag).IsChanged = False
                            End If

                        End If

                    End If

                End With

            End If

        End If

    End Sub

    ''' <summary>
    ''' Rereads the stored values of one component (TAB034 key) and pushes the numeric ones back
    ''' into the matching editors in listControls. Ids of 0 or less do nothing.
    ''' </summary>
    Private Sub RefreshComponentValues(ByVal objectDetailId As Integer)
        Dim sqlString As String
        Dim DT As DataTable = Nothing

        If objectDetailId > 0 Then

            ' One row per value type that TBU010 defines for the component's FLU004, for the
            ' component's own FLD_AD or the base organisation. Existing TBU007 values are
            ' left-joined, so TBU007_KEYID is -1 and NumValue is 0 when no value exists yet. The
            ' document joins can add rows for the same value type.
            sqlString = "SELECT TBU001.KEYID AS TBU001_KEYID, " & _
                                "ISNULL(TBU007.KEYID, -1) AS TBU007_KEYID, " & _
                                "TAB034.KEYID AS TAB034_KEYID, " & _
                                "TBU008.KEYID AS TBU008_KEYID, " & _
                                "TBU012.KEYID AS TBU012_KEYID, " & _
                                "TBU012.FLU001 AS DocType, " & _
                                "ISNULL(T26_1.FLD_OM, T26_2.FLD_OM) AS Soort, " & _
                                "ISNULL(TBU010.FLD_OM, TBU008.FLD_OM) AS Label, " & _
                                "ISNULL(TBU001.FLU008, TBU001.FLD_OM) AS Paspoort, " & _
                                "TAB034.FLU003 AS ComponentTitle, " & _
                                "TBU010.FLU004 AS Editor, " & _
                                "TBU007.FLU003 AS Value , " & _
                                "ISNULL(TBU007.FLU002,TBU008.KEYID) AS ValueType, " & _
                                "ISNULL(TBU007.FLU006,0) AS NumValue, " & _
                                "TBU007.FLU004 AS FreeValue, " & _
                                "TBU012.FLU002 AS DocumentName, " & _
                                "TBU012.FLU003 AS Document, " & _
                                "TBU012.FLU001 AS DocumentType " & _
                                             "FROM TAB034 " & _
                                             "INNER JOIN TBU010 ON (TAB034.FLU004 = TBU010.FLU001 AND (TBU010.FLD_AD = TAB034.FLD_AD OR TBU010.FLD_AD = {1})) " & _
                                             "LEFT OUTER JOIN TBU007 ON (TBU007.FLU001 = TAB034.KEYID AND TBU010.FLU002 = TBU007.FLU002) " & _
                                             "LEFT OUTER JOIN TBU001 ON (TAB034.FLU004 = TBU001.KEYID) " & _
                                             "LEFT OUTER JOIN TBU008 ON (TBU010.FLU002 = TBU008.KEYID) " & _
                                             "LEFT OUTER JOIN TBU026 As T26_1 ON (TAB034.FLU008 = T26_1.KEYID) " & _
                                             "LEFT OUTER JOIN TBU026 As T26_2 ON (TBU001.FLU012 = T26_2.KEYID) " & _
                                             "LEFT OUTER JOIN TBU013 ON (TBU013.FLU004 = TAB034.KEYID AND TBU013.FLU002 = '2') " & _
                                             "LEFT OUTER JOIN TBU012 ON (TBU013.FLU001 = TBU012.KEYID) " & _
                                             "WHERE TAB034.KEYID = {0}"

            ' {0} is the component key and {1} the BaseId of the current organisation.
            sqlString = String.Format(sqlString, objectDetailId, Main.SAMConfig.CurrentOrganisation.BaseId)

            If Main.SW.GetDataDB(DT, sqlString, "TAB034", "") Then

                For Each DR As DataRow In DT.Rows

                    For Each ctl As Object In listControls

                        If TypeOf (ctl.tag) Is ComponentValueBaseEditorTag Then

                            ' A control matches when its tag already points at this TBU007 row, or
                            ' when it belongs to this component with the same value type. Or
                            ' evaluates both sides.
                            If CType(ctl.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId = DR("TBU007_KEYID") Or _
                                (CType(ctl.Tag, ComponentValueBaseEditorTag).ObjectDetailId = objectDetailId _
                                  And CType(ctl.Tag, ComponentValueBaseEditorTag).ValueTypeId = DR("ValueType")) Then

                                ' Only numeric editors are refreshed; other editor kinds keep
                                ' their current value.
                                If TypeOf (ctl) Is Infragistics.Win.UltraWinEditors.UltraNumericEditor Then

                                    ctl.value = DR("NumValue")
                                    ' -1 is mapped back to 0 so the Validated handler adds a row
                                    ' for an editor with no stored value, e.g. no TBU007 row gives
                                    ' value 0 and id 0.
                                    CType(ctl.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId = _
                                        IIf(DR("TBU007_KEYID") = -1, 0, DR("TBU007_KEYID"))
                                End If

                            End If
                        End If

                    Next

                Next

            End If

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Both buttons call the same toggle. changeEditMode enables only the one that matches the new
    ''' state, which keeps them from drifting apart.
    ''' </summary>
    Private Sub btnChange_Click(sender As Object, e As EventArgs) Handles btnEditStart.Click, btnEditFinish.Click
        Dim myCursor As New WaitCursor(Me)
        changeEditMode()
    End Sub

    ''' <summary>
    ''' Rebuilds the single "home" marker from the GPS text fields. Any exception is caught, so a
    ''' failure leaves the overlay cleared and no marker shown.
    ''' </summary>
    Private Sub FillMap()
        Try

            markersOvl.Markers.Clear()

            ' The map type comes from the admin setting MAPTYPE, defaulting to "32".
            MapControl1.l.MapType = Main.GetAdminInfo("MAPTYPE", "32", False).ToInteger()

            ' Both coordinates must parse to values above 0. Otherwise no marker is added and the
            ' map's visibility is not changed here.
            If txtGPSX.Text.ToDouble > 0 And txtGPSY.Text.ToDouble > 0 Then
                Dim marker As GMapMarker
                marker = MapControl1.AddMarker(txtGPSX.Text.ToDouble, txtGPSY.Text.ToDouble, "FF0000", "home")
                If marker IsNot Nothing Then
                    markersOvl.Markers.Add(marker)
                    ' gpsx and gpsy take the marker's stored position, not the raw text, so they
                    ' hold the coordinates the map actually placed.
                    gpsx = marker.Position.Lat
                    gpsy = marker.Position.Lng

                    MapControl1.ZoomAndCenterPoint(marker.Position, ZoomCorrection.Subtract)
                    MapControl1.Visible = True
                End If
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Toggles edit mode and applies it to the UI. The flag is flipped first because every line
    ''' below reads the new value, so calling this twice returns the control to its starting state.
    ''' </summary>
    Private Sub changeEditMode()

        'changes the edit mode.

        '1) veranderd de waarde van editmode
        editMode = Not editMode

        '2) alle controls ReadOnly = not editmode
        txtKey.ReadOnly = Not editMode
        txtDescription.ReadOnly = Not editMode
        txtBouwjaar.ReadOnly = Not editMode
        txtHuisnr.ReadOnly = Not editMode
        txtPostcode.ReadOnly = Not editMode
        ' The object type combo stays read-only in both modes; type changes go through
        ' cmbObjectType_ValueChanged with a confirmation.
        cmbObjectType.ReadOnly = True
        cmbObjectType.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always

        'Alleen leden van de admin-groep kunnen het type object wijzigen!
        txtType.ReadOnly = Not (editMode And Main.IsMemberOf("Configuration", 0))
        cmbGemeente.ReadOnly = Not editMode
        cmbGemeente.DropDownButtonDisplayStyle = If(editMode, _
                                                Infragistics.Win.ButtonDisplayStyle.OnMouseEnter, _
                                                Infragistics.Win.ButtonDisplayStyle.Always)
        ' Add buttons need both edit mode and the cached Windows authorization for their code
        ' (FRA023, FRA009, FRA008).
        btnAddGemeente.Visible = Main.HasWinAuthorizationFromCache(4, "FRA023") And editMode

        cmbWijk.ReadOnly = Not editMode
        cmbWijk.DropDownButtonDisplayStyle = If(editMode, _
                                                Infragistics.Win.ButtonDisplayStyle.OnMouseEnter, _
                                                Infragistics.Win.ButtonDisplayStyle.Always)
        btnAddWijk.Visible = Main.HasWinAuthorizationFromCache(4, "FRA009") And editMode

        cmbStraat.ReadOnly = Not editMode
        cmbStraat.DropDownButtonDisplayStyle = If(editMode, _
                                                Infragistics.Win.ButtonDisplayStyle.OnMouseEnter, _
                                                Infragistics.Win.ButtonDisplayStyle.Always)
        btnAddStraat.Visible = Main.HasWinAuthorizationFromCache(4, "FRA008") And editMode

        cmbObjectSoort.ReadOnly = Not editMode
        cmbObjectSoort.DropDownButtonDisplayStyle = If(editMode, _
                                                Infragistics.Win.ButtonDisplayStyle.OnMouseEnter, _
                                                Infragistics.Win.ButtonDisplayStyle.Always)

        txtRemarks.ReadOnly = Not editMode
        txtGPSX.ReadOnly = Not editMode
        txtGPSY.ReadOnly = Not editMode
        txtGPSZ.ReadOnly = Not editMode

        stationPropertyBinder.ButtonProperty("btnMaps").Visible = editMode

        For Each c As Control In listControls

            ' Title editors are shown only in edit mode and their labels only outside it, which
            ' pairs with the title handler updating the label text.
            If TypeOf (c.tag) Is ComponentTitleFieldTag Then
                CType(c, Object).readonly = Not editMode
                CType(c, Object).visible = editMode
                CType(c.Tag, ComponentTitleFieldTag).TitleLabel.visible = Not editMode
            ElseIf TypeOf (c.tag) Is OHPEditorTag Then
                ' An OHPEditorTag marked ReadOnly keeps the control read-only in both modes.
                If Not CType(c.Tag, OHPEditorTag).ReadOnly Then
                    'Not really readonly
                    CType(c, Object).readonly = Not editMode
                End If
            Else
                ' ReadOnly is set late-bound, so every control in listControls must expose a
                ' ReadOnly property.
                CType(c, Object).readonly = Not editMode
            End If

            If TypeOf c Is UltraCombo Then
                ' Errors while setting the drop-down style are ignored so the loop still reaches
                ' the remaining controls.
                Try
                    CType(c, UltraCombo).DropDownButtonDisplayStyle = _
                        If(editMode, _
                            Infragistics.Win.ButtonDisplayStyle.OnMouseEnter, _
                            Infragistics.Win.ButtonDisplayStyle.Always)
                Catch

                End Try
            End If
            If TypeOf c Is Infragistics.Win.UltraWinEditors.UltraComboEditor Then
                Try
                    CType(c, Infragistics.Win.UltraWinEditors.UltraComboEditor).DropDownButtonDisplayStyle = _
                        If(editMode, _
                            Infragistics.Win.ButtonDisplayStyle.OnMouseEnter, _
                            Infragistics.Win.ButtonDisplayStyle.Always)
                Catch

                End Try
            End If

        Next

        ' Component add and delete buttons exist only in edit mode; every entry must be an
        ' UltraButton because of the cast.
        For Each b As Control In listComponentAddDeleteControls
            CType(b, Infragistics.Win.Misc.UltraButton).Visible = editMode
        Next

        stationPropertyBinder.ButtonProperty("btnEditStart").Enabled = Not editMode
        stationPropertyBinder.ButtonProperty("btnEditFinish").Enabled = editMode
        'om visibility van correcte knop te checken.
        If editMode Then
            btnEditFinish.BringToFront()
        Else
            btnEditStart.BringToFront()
        End If

        ' Copying is only possible outside edit mode.
        stationPropertyBinder.ButtonProperty("btnCopy").Enabled = Not editMode

        ' Leaving edit mode redraws the map from the possibly edited GPS fields. Entering it calls
        ' SwitchCopyPumpMode with False.
        If Not editMode Then
            FillMap()

        Else
            'Disable SetPump mode
            SwitchCopyPumpMode(Not editMode)

        End If

    End Sub

    ''' <summary>
    ''' Toggles document add mode. Visibility is set from the old flag before it flips, so the
    ''' buttons end up visible exactly when the new mode is on, e.g. False makes them visible and
    ''' the mode becomes True.
    ''' </summary>
    Private Sub btnAddDocuments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddDocuments.Click, btnAddDocumentsFinish.Click
        Dim myCursor As New WaitCursor(Me)
        For Each b As Control In listDocumentAddControls
            CType(b, Infragistics.Win.Misc.UltraButton).Visible = Not documentAddMode
        Next

        documentAddMode = Not documentAddMode
        stationPropertyBinder.ButtonProperty("btnAddDocuments").Enabled = Not documentAddMode
        stationPropertyBinder.ButtonProperty("btnAddDocumentsFinish").Enabled = documentAddMode

        ' Brings the button matching the new mode to the front, as changeEditMode does for the
        ' edit buttons.
        If documentAddMode = False Then
            btnAddDocuments.BringToFront()
        Else
            btnAddDocumentsFinish.BringToFront()
        End If

    End Sub


    ''' <summary>
    ''' Ignored while data is loading or in add mode, so only a user change on an existing object
    ''' asks for confirmation, with No as the default answer.
    ''' </summary>
    Private Sub cmbObjectType_ValueChanged(sender As Object, e As EventArgs) Handles cmbObjectType.ValueChanged
        Dim myCursor As New WaitCursor(Me)
        If Not dataIsLoading And Not _addMode Then
            Dim res As Integer
            res = MsgBox("Het wijzigen van het type resulteert in het wijzigen van alle details. Doorgaan?", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Waarschuwing")
            If res = MsgBoxResult.Yes Then
                ' The data is reloaded only when ChangeField reports success for FLD005.
                If ChangeField("FLD005", cmbObjectType.Value, Nothing) Then
                    LoadData(_key, False, 0)
                End If
            End If

        End If
    End Sub

End Class
