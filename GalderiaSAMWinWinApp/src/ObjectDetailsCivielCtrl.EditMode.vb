' Saves edits made in an object details control and switches the control between viewing and
' editing. The Validated handlers first check the editor's BaseEditorTag.IsChanged flag and
' isEditMode, then add or update one database row per editor through SW records. Each handler
' writes the new row's KEYID back into the tag, so the next change to the same editor updates that
' row instead of adding another. After a value text box saves, RefreshComponentValues and
' RefreshOHP read the object detail's rows again and push them into matching controls in
' listControls. ChangeEditMode flips editMode and sets every field's read-only state, drop-down
' buttons and add buttons from it.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions
Imports BelmeDex.AldeNor.Library

Partial Public Class ObjectDetailsCivielCtrl
    Inherits UserControl


#Region "Control Events"

    ''' <summary>
    ''' Runs when the combo's text matches no list item. A read-only combo may simply lose focus. An
    ''' editable combo is put back to its last valid value and its IsChanged flag is cleared, so
    ''' ComboBox_Validated finds no pending change and writes nothing for the rejected text.
    ''' </summary>
    Private Sub ComboBox_ItemNotInList(sender As Object, e As ValidationErrorEventArgs)

        Dim cmb As Infragistics.Win.UltraWinGrid.UltraCombo = DirectCast(sender, UltraCombo)
        If cmb.ReadOnly Then
            e.RetainFocus = False
        Else
            'reset value to old one
            cmb.Value = e.LastValidValue
            DirectCast(sender.tag, BaseEditorTag).IsChanged = False
        End If


    End Sub

    ''' <summary>
    ''' Saves a combo's value to a TBU007 row. With no known row it adds one keyed by object detail
    ''' and value type; with a known row it loads and updates it. A failed Add or Load writes
    ''' nothing and leaves IsChanged set.
    ''' </summary>
    Private Sub ComboBox_Validated(sender As Object, e As System.EventArgs)

        Dim busyCursor As New WaitCursor(Me)

            Dim value As String
            Dim valueId As Int32
            Dim objectDetailId As Int32
            Dim valueTypeId As Int32
            Dim message As String = ""
            Dim record As SWRecord

            If DirectCast(sender.tag, BaseEditorTag).IsChanged AndAlso isEditMode Then

                Dim cmb As Infragistics.Win.UltraWinGrid.UltraCombo = DirectCast(sender, UltraCombo)

                ' A non-zero ObjectDetailValueId means a TBU007 row already exists and only its
                ' key is needed. Otherwise the detail id and value type id are kept for a new row,
                ' for example ObjectDetailId 12 and ValueTypeId 3 give FLU001 = 12 and FLU002 = 3
                ' on the add path.
                If DirectCast(cmb.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId <> 0 Then
                    valueId = DirectCast(cmb.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId
                Else
                    objectDetailId = DirectCast(cmb.Tag, ComponentValueBaseEditorTag).ObjectDetailId
                    valueTypeId = DirectCast(cmb.Tag, ComponentValueBaseEditorTag).ValueTypeId
                End If

                value = cmb.Value

                record = SW.GetRecord("TBU007", "")
                If valueId = 0 Then
                    'add
                    If record.Add() Then

                        record.PutField("FLU001", objectDetailId)
                        record.PutField("FLU002", valueTypeId)

                        ' Text the user typed that matches no list item goes into FLU004 as free
                        ' text, and FLU003 is cleared. A chosen list item goes into FLU003, and
                        ' FLU004 is cleared. Only one of the two columns holds the value at a
                        ' time.
                        If Not cmb.IsItemInList Then
                            record.PutField("FLU003", DBNull.Value)
                            record.PutField("FLU004", If(value Is Nothing, DBNull.Value, value))
                        Else
                            record.PutField("FLU004", DBNull.Value)
                            ' A selected value equal to 0 is stored as a database null rather than
                            ' as 0.
                            record.PutField("FLU003", IIf(value = 0, DBNull.Value, value))
                        End If

                        ' On a failed save IsChanged stays set, so the next Validated event tries
                        ' the save again.
                        If Not record.Save(message) Then
                            MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
                        Else
                            ' Storing the new key sends later edits of this combo down the edit
                            ' branch, which keeps it from adding a second row for the same detail
                            ' and value type.
                            DirectCast(cmb.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId = record.GetField("KEYID")
                            DirectCast(cmb.Tag, BaseEditorTag).IsChanged = False
                        End If
                    End If

                Else
                    'edit

                    If record.Load(valueId) Then

                        ' Same split between a list value and free text as on the add path,
                        ' applied to the loaded row.
                        If Not cmb.IsItemInList Then
                            record.PutField("FLU003", DBNull.Value)
                            record.PutField("FLU004", If(value Is Nothing, DBNull.Value, value))
                        Else
                            record.PutField("FLU004", DBNull.Value)
                            record.PutField("FLU003", IIf(value = 0, DBNull.Value, value))
                        End If

                        If record.Save(message) Then
                            DirectCast(cmb.Tag, BaseEditorTag).IsChanged = False
                        Else
                            MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
                        End If

                    End If
                End If

            End If

    End Sub

    ''' <summary>
    ''' Saves a component title into FLU003 of an existing TAB034 row. When the tag's TAB034Id is 0
    ''' nothing is written and IsChanged stays set.
    ''' </summary>
    Private Sub TextBoxComponentTitle_Validated(sender As Object, e As System.EventArgs)

        Dim busyCursor As New WaitCursor(Me)
            Dim value As String
            Dim valueId As Int32
            Dim message As String = ""
            Dim record As SWRecord

            If DirectCast(sender.tag, BaseEditorTag).IsChanged AndAlso isEditMode Then
                Dim txt As UltraTextEditor = DirectCast(sender, UltraTextEditor)
                value = txt.Value

                If DirectCast(txt.Tag, ComponentTitleFieldTag).TAB034Id <> 0 Then
                    valueId = DirectCast(txt.Tag, ComponentTitleFieldTag).TAB034Id
                End If

                record = SW.GetRecord("TAB034", "")
                If valueId <> 0 Then
                    If record.Load(valueId) Then
                        record.PutField("FLU003", value)

                        If Not record.Save(message) Then
                            MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
                        Else
                            ' The title label replaces this text box outside edit mode (see
                            ' ChangeEditMode), so it is updated here to show the saved title once
                            ' editing ends.
                            DirectCast(txt.Tag, ComponentTitleFieldTag).TitleLabel.text = value
                            DirectCast(txt.Tag, BaseEditorTag).IsChanged = False

                        End If

                    End If

                End If
            End If


    End Sub

    ''' <summary>
    ''' Saves a text or numeric editor's value into a TBU007 row. The sender is used late-bound
    ''' through With, so any editor whose tag is a ComponentValueBaseEditorTag can reach here. A
    ''' successful save triggers a refresh of the object detail's component and OHP values.
    ''' </summary>
    Private Sub TextBox_Validated(sender As Object, e As System.EventArgs)


        Dim busyCursor As New WaitCursor(Me)

            Dim value As String
            Dim valueId As Int32
            Dim objectDetailId As Int32
            Dim valueTypeId As Int32
            Dim message As String = ""
            Dim record As SWRecord


            Dim update As Boolean = False

            If DirectCast(sender.tag, BaseEditorTag).IsChanged AndAlso isEditMode Then

                With sender

                    value = .Value

                    If DirectCast(.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId <> 0 Then
                        valueId = DirectCast(.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId
                    Else
                        objectDetailId = DirectCast(.Tag, ComponentValueBaseEditorTag).ObjectDetailId
                        valueTypeId = DirectCast(.Tag, ComponentValueBaseEditorTag).ValueTypeId
                    End If

                    record = SW.GetRecord("TBU007", "")

                    ' Same add-or-edit choice as in ComboBox_Validated, driven by whether the tag
                    ' already holds a TBU007 key.
                    If valueId = 0 Then
                        'add
                        If record.Add() Then

                            record.PutField("FLU001", objectDetailId)
                            record.PutField("FLU002", valueTypeId)
                            record.PutField("FLU003", DBNull.Value)

                            ' EditorType decides the target column: 2 writes text to FLU004, 5
                            ' writes a number to FLU006, and 6 writes to FLU007. The two columns
                            ' not used are reset, FLU006 to 0 and the others to null. Any other
                            ' EditorType writes only the key columns and the cleared FLU003.
                            Select Case DirectCast(.Tag, ComponentValueBaseEditorTag).EditorType
                                Case 2
                                    'string
                                    record.PutField("FLU004", value)
                                    record.PutField("FLU006", 0)
                                    record.PutField("FLU007", DBNull.Value)
                                Case 5
                                    record.PutField("FLU004", DBNull.Value)
                                    record.PutField("FLU006", value)
                                    record.PutField("FLU007", DBNull.Value)
                                Case 6
                                    record.PutField("FLU007", value)
                                    record.PutField("FLU006", 0)
                                    record.PutField("FLU004", DBNull.Value)
                            End Select

                            If Not record.Save(message) Then
                                MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
                            Else
                                DirectCast(.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId = record.GetField("KEYID")
                                DirectCast(.Tag, BaseEditorTag).IsChanged = False
                                ' Set only after a successful save, so the refresh below never
                                ' runs after a failed write.
                                update = True
                            End If

                        End If
                    Else
                        'edit

                        If record.Load(valueId) Then


                            ' FLU003 is cleared on every edit because these editors never store a
                            ' list value.
                            record.PutField("FLU003", DBNull.Value)

                            Select Case DirectCast(.Tag, ComponentValueBaseEditorTag).EditorType
                                Case 2
                                    'string
                                    record.PutField("FLU004", value)
                                    record.PutField("FLU006", 0)
                                    record.PutField("FLU007", DBNull.Value)
                                Case 5
                                    record.PutField("FLU004", DBNull.Value)
                                    record.PutField("FLU006", value)
                                    record.PutField("FLU007", DBNull.Value)
                                Case 6
                                    record.PutField("FLU007", value)
                                    record.PutField("FLU006", 0)
                                    record.PutField("FLU004", DBNull.Value)
                            End Select


                            If Not record.Save(message) Then
                                MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
                            Else
                                DirectCast(.Tag, BaseEditorTag).IsChanged = False
                                update = True

                            End If
                        End If

                    End If
                    ' Both refreshes use the object detail id from the tag, which stays set even
                    ' after the value key has been stored.
                    If update Then
                        RefreshComponentValues(DirectCast(.Tag, ComponentValueBaseEditorTag).ObjectDetailId)
                        RefreshOHP(DirectCast(.Tag, ComponentValueBaseEditorTag).ObjectDetailId)
                    End If


                End With

            End If

    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Reads the TAB028 rows whose FLD004 equals the object detail id. For every OHPEditorTag
    ''' control whose OHPId equals a row's KEYID, the control's value is set from the row column
    ''' named by the tag's OHPField. An id of 0 or below, or a failed query, leaves the controls
    ''' unchanged.
    ''' </summary>
    Private Sub RefreshOHP(objectDetailId As Int32)

        Dim sql As String
        Dim dt As DataTable
        Dim errorText As String = ""


        If objectDetailId > 0 Then
            ' The id is an Int32, so formatting it into the SQL can only insert digits.
            sql = String.Format("SELECT * FROM TAB028 WHERE TAB028.FLD004 = {0}", objectDetailId)
            If SW.GetDataDB(dt, sql, "TAB028", errorText) Then
                For Each row As DataRow In dt.Rows
                    For Each control In listControls
                        If TypeOf control.tag Is OHPEditorTag AndAlso DirectCast(control.tag, OHPEditorTag).OHPId = row("KEYID") Then
                            'update text met fld
                            control.value = row(DirectCast(control.tag, OHPEditorTag).OHPField)
                        End If
                    Next
                Next
            End If
        End If


    End Sub

    ''' <summary>
    ''' Reloads the component values of one TAB034 row and copies numeric values back into matching
    ''' editors. Only UltraNumericEditor controls are updated here; other matching editors keep what
    ''' they show.
    ''' </summary>
    Private Sub RefreshComponentValues(objectDetailId As Int32)

        Dim sql As String
        Dim dt As DataTable
        Dim errorText As String = ""


        If objectDetailId > 0 Then

            ' Placeholder {0} is the TAB034 key and {1} is the current organisation's base id.
            ' TBU010 rows count when their FLD_AD equals the component's own FLD_AD or that base
            ' id. TBU007 is outer-joined, so a value type without a stored value still returns a
            ' row, with TBU007_KEYID -1 and NumValue 0.
            sql = "SELECT TBU001.KEYID AS TBU001_KEYID, ISNULL(TBU007.KEYID, -1) AS TBU007_KEYID, TAB034.KEYID AS TAB034_KEYID, TBU008.KEYID AS TBU008_KEYID, TBU012.KEYID AS TBU012_KEYID, TBU012.FLU001 AS DocType, ISNULL(T26_1.FLD_OM, T26_2.FLD_OM) AS Soort, ISNULL(TBU010.FLD_OM, TBU008.FLD_OM) AS Label, ISNULL(TBU001.FLU008, TBU001.FLD_OM) AS Paspoort, TAB034.FLU003 AS ComponentTitle, TBU010.FLU004 AS Editor, TBU007.FLU003 AS Value , ISNULL(TBU007.FLU002,TBU008.KEYID) AS ValueType, ISNULL(TBU007.FLU006,0) AS NumValue, TBU007.FLU004 AS FreeValue, TBU012.FLU002 AS DocumentName, TBU012.FLU003 AS Document, TBU012.FLU001 AS DocumentType FROM TAB034 INNER JOIN TBU010 ON (TAB034.FLU004 = TBU010.FLU001 AND (TBU010.FLD_AD = TAB034.FLD_AD OR TBU010.FLD_AD = {1})) LEFT OUTER JOIN TBU007 ON (TBU007.FLU001 = TAB034.KEYID AND TBU010.FLU002 = TBU007.FLU002) LEFT OUTER JOIN TBU001 ON (TAB034.FLU004 = TBU001.KEYID) LEFT OUTER JOIN TBU008 ON (TBU010.FLU002 = TBU008.KEYID) LEFT OUTER JOIN TBU026 As T26_1 ON (TAB034.FLU008 = T26_1.KEYID) LEFT OUTER JOIN TBU026 As T26_2 ON (TBU001.FLU012 = T26_2.KEYID) LEFT OUTER JOIN TBU013 ON (TBU013.FLU004 = TAB034.KEYID AND TBU013.FLU002 = '2') LEFT OUTER JOIN TBU012 ON (TBU013.FLU001 = TBU012.KEYID) WHERE TAB034.KEYID = {0}"

            sql = String.Format(sql, objectDetailId, Main.SAMConfig.CurrentOrganisation.BaseId)

            If SW.GetDataDB(dt, sql, "TAB034", errorText) Then
                For Each row As DataRow In dt.Rows
                    For Each control In listControls
                        If TypeOf control.tag Is ComponentValueBaseEditorTag Then
                            ' A control matches either by its stored value key or by the same
                            ' detail id and value type. The second test covers editors whose key
                            ' is still 0. Or evaluates both sides.
                            If DirectCast(control.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId = row("TBU007_KEYID") Or (DirectCast(control.Tag, ComponentValueBaseEditorTag).ObjectDetailId = objectDetailId And DirectCast(control.Tag, ComponentValueBaseEditorTag).ValueTypeId = row("ValueType")) Then
                                If TypeOf control Is UltraNumericEditor Then
                                    control.value = row("NumValue")
                                    ' A -1 key becomes 0 so the next save of that editor takes the
                                    ' add path. For example, a row with TBU007_KEYID -1, ValueType
                                    ' 3 and a control tagged with detail 12 and type 3 gives the
                                    ' value 0 and key 0.
                                    DirectCast(control.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId = IIf(row("TBU007_KEYID") = -1, 0, row("TBU007_KEYID"))
                                End If
                            End If
                        End If

                    Next
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' The wait cursor covers the whole mode switch, including the map refresh when edit mode ends.
    ''' </summary>
    Private Sub btnChange_Click(sender As Object, e As System.EventArgs) Handles btnChange.Click

        Dim busyCursor As New WaitCursor(Me)

            ChangeEditMode()

    End Sub

    ''' <summary>
    ''' Redraws the map from the GPS text boxes. A marker is placed only when both coordinates parse
    ''' to values above 0. gpsx and gpsy then take the marker's latitude and longitude, and only
    ''' then does the map become visible. Any exception is caught and ignored, so a map problem does
    ''' not stop the mode switch.
    ''' </summary>
    Private Sub FillMap()
        Try

            markersOvl.Markers.Clear()

            ' The map type comes from the admin setting MAPTYPE, with "32" as the default.
            MapControl1.l.MapType = Main.GetAdminInfo("MAPTYPE", "32", False).ToInteger

            If (txtGPSX.Text.ToDouble > 0) And (txtGPSY.Text.ToDouble > 0) Then
                Dim temp As GMap.NET.WindowsForms.GMapMarker = MapControl1.AddMarker(txtGPSX.Text.ToDouble, txtGPSY.Text.ToDouble, "FF0000", "home")
                If Not temp Is Nothing Then
                    markersOvl.Markers.Add(temp)
                    gpsx = temp.Position.Lat
                    gpsy = temp.Position.Lng
                    MapControl1.ZoomAndCenterPoint(temp.Position, ZoomCorrection.Subtract)
                    MapControl1.Visible = True
                End If
            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Toggles editMode and applies it to the fixed fields, to every control in listControls, to
    ''' the component and document buttons, and to the map.
    ''' </summary>
    Private Sub ChangeEditMode()

        editMode = Not editMode

        txtKey.ReadOnly = Not editMode
        txtDescription.ReadOnly = Not editMode

        txtBouwjaar.ReadOnly = Not editMode
        txtHuisnr.ReadOnly = Not editMode
        txtPostcode.ReadOnly = Not editMode

        ' The object type combo stays read-only and shows no drop-down button in both modes.
        cmbObjectType.ReadOnly = True
        cmbObjectType.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never

        cmbGemeente.ReadOnly = Not editMode
        cmbGemeente.DropDownButtonDisplayStyle = If(editMode = True, Infragistics.Win.ButtonDisplayStyle.WhenFocused, Infragistics.Win.ButtonDisplayStyle.Never)

        ' An add button shows only when the user has the TOEVOEGEN right for that form code and
        ' edit mode is on. And evaluates the authorization check even when leaving edit mode.
        btnAddGemeente.Visible = (HasWinAuthorizationFromCache(RECHTEN.TOEVOEGEN, "FRA023") And editMode)
        cmbWijk.ReadOnly = Not editMode
        cmbWijk.DropDownButtonDisplayStyle = If(editMode = True, Infragistics.Win.ButtonDisplayStyle.WhenFocused, Infragistics.Win.ButtonDisplayStyle.Never)
        btnAddWijk.Visible = (HasWinAuthorizationFromCache(RECHTEN.TOEVOEGEN, "FRA009") And editMode)

        cmbStraat.ReadOnly = Not editMode
        cmbStraat.DropDownButtonDisplayStyle = If(editMode = True, Infragistics.Win.ButtonDisplayStyle.WhenFocused, Infragistics.Win.ButtonDisplayStyle.Never)
        btnAddStraat.Visible = (HasWinAuthorizationFromCache(RECHTEN.TOEVOEGEN, "FRA008") And editMode)

        cmbObjectSoort.ReadOnly = Not editMode
        cmbObjectSoort.DropDownButtonDisplayStyle = If(editMode = True, Infragistics.Win.ButtonDisplayStyle.WhenFocused, Infragistics.Win.ButtonDisplayStyle.Never)


        txtRemarks.ReadOnly = Not editMode

        txtGPSX.ReadOnly = Not editMode
        txtGPSY.ReadOnly = Not editMode
        txtGPSZ.ReadOnly = Not editMode
        btnMaps.Visible = editMode

        For Each control As Control In listControls


            ' A title field is shown and editable only in edit mode, and its label takes its place
            ' otherwise. OHP editors whose tag is marked ReadOnly stay read-only in both modes.
            ' Every other control simply follows editMode.
            If TypeOf control.Tag Is ComponentTitleFieldTag Then

                CObj(control).readonly = Not editMode
                CObj(control).visible = editMode
                DirectCast(control.Tag, ComponentTitleFieldTag).TitleLabel.visible = Not editMode

            ElseIf TypeOf control.Tag Is OHPEditorTag Then
                If Not DirectCast(control.Tag, OHPEditorTag).ReadOnly Then
                    CObj(control).readonly = Not editMode
                End If
            Else
                CObj(control).readonly = Not editMode
            End If
            If TypeOf control Is UltraCombo Then
                ' Errors while setting the drop-down style are caught and ignored, so one control
                ' cannot stop the loop over the rest.
                Try

                    DirectCast(control, UltraCombo).DropDownButtonDisplayStyle = If(editMode = True, Infragistics.Win.ButtonDisplayStyle.WhenFocused, Infragistics.Win.ButtonDisplayStyle.Never)
                Catch
                End Try
            End If
            If TypeOf control Is UltraComboEditor Then
                Try

                    DirectCast(control, UltraComboEditor).DropDownButtonDisplayStyle = If(editMode = True, Infragistics.Win.ButtonDisplayStyle.WhenFocused, Infragistics.Win.ButtonDisplayStyle.Never)
                Catch
                End Try
            End If

        Next

        For Each control As UltraButton In listComponentAddDeleteControls
            control.Visible = editMode
        Next

        ' The button reads "Wijzigen" when viewing and "Gereed" when editing, and copying is
        ' disabled while editing.
        btnChange.Text = If(Not editMode, "Wijzigen", "Gereed")
        btnCopy.Enabled = Not editMode

        ' The map is redrawn only when editing ends, so edited GPS coordinates are shown after the
        ' change.
        If Not editMode Then
            FillMap()
        End If


    End Sub

    ''' <summary>
    ''' The document add buttons are set from the flag before it flips, so they end up visible
    ''' exactly when documentAddMode becomes True. For example, False makes the buttons visible, the
    ''' flag becomes True, and the button text reads "Gereed".
    ''' </summary>
    Private Sub btnAddDocuments_Click(sender As Object, e As System.EventArgs) Handles btnAddDocuments.Click

        Dim busyCursor As New WaitCursor(Me)

            For Each control As UltraButton In listDocumentAddControls
                control.Visible = Not documentAddMode
            Next

            documentAddMode = Not documentAddMode
            btnAddDocuments.Text = If(Not documentAddMode, "Documenten toevoegen", "Gereed")

    End Sub

#End Region


End Class
