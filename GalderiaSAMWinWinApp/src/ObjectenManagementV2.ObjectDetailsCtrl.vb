' Builds the component-detail panel of an explorer-bar group at run time from a details table, in
' which each run of rows with the same TAB034_KEYID is one object. Each object gets a bold header
' label, a hidden "+" upload button, an optional document button and then one label and one editor
' per component row. Components are laid out three to a line at a 28 px pitch. The Editor column
' picks a numeric editor, a text or memo box, or a combo whose list comes from the cached TBU009
' table, filtered per row. Editors carry a ComponentValueBaseEditorTag and go into listControls,
' and upload buttons go into listDocumentAddControls, for the class's shared event handlers.
Imports Infragistics.Win.UltraWinToolTip
Imports Galderia.SAM.Win.WinData
Imports Infragistics.Documents.Report
Imports Infragistics.Win.UltraWinListView
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions

Partial Public Class ObjectDetailsCtrl
    Inherits System.Windows.Forms.UserControl

#Region "Selections"

#End Region
#Region "Components"


    ''' <summary>
    ''' Rows must arrive grouped by TAB034_KEYID, because a new object starts only when that key
    ''' differs from the previous row's key. A key of 0 on the first row gets no header, since
    ''' IdSortObject starts at 0. If the TBU009 lookup cannot be loaded, the container is still
    ''' cleared but nothing is rebuilt and the group is not marked filled.
    ''' </summary>
    Private Sub fillComponentsV2(ByRef dtDetails As DataTable, group As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup)

        Dim _ws As New WaitCursor(Me)
        Dim stpWatch = New Stopwatch()
        stpWatch.Start()

        Dim ultraExplorerBarContainer As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl = group.Container
        ' Clearing first means a refill replaces the old controls instead of stacking new ones
        ' beneath them.
        ultraExplorerBarContainer.Controls.Clear()

        Dim dtCombos As DataTable = Nothing
        ' One copy of the TBU009 lookup is shared by every combo in the panel. Each combo later
        ' gets its own filtered view of it.
        If GetDataDBFromCache(dtCombos, _
                              "SELECT KEYID, FLD_OM, FLU001, FLU002, FLU003 " & _
                                "FROM TBU009 " & _
                                "ORDER BY FLD_OM", "TBU009") Then

            Dim dsCombos As New DataSet()
            dsCombos.Tables.Add(dtCombos)
            ' A DataViewManager over the dataset lets CreateDataView hand out an independent
            ' DataView per combo, so one combo's RowFilter does not affect another's.
            Dim dbiCombos = New DataViewManager(dsCombos)

            ultraExplorerBarContainer = group.Container

            Dim IdSortObject As Integer
            Dim componentCtrlIdx As Integer
            Dim textBoxIdx As Integer
            Dim rowsPerObject As Integer = 0
            Dim numberOfComponentsPerObject As Integer = 0
            Dim offsetBase As Integer
            Dim offset As Integer
            Dim dr As DataRow
            Dim controlEditor As Object
            Dim lbl As New Infragistics.Win.Misc.UltraLabel
            ' Layout state: offset is the Y where the current object starts, rowsPerObject is how
            ' many 28 px lines it has used, and numberOfComponentsPerObject picks the column
            ' through Mod 3.
            For Each dr In dtDetails.Rows

                If IdSortObject <> dr("TAB034_KEYID") Then
                    ' On an object change, offset moves past the previous object's lines. For
                    ' example, an object that used 3 lines moves the next object down by 84 px.
                    ' The first object adds 0 because rowsPerObject starts at 0.
                    offsetBase += 1
                    offset += rowsPerObject * 28
                    rowsPerObject = 0
                    numberOfComponentsPerObject = 0
                    IdSortObject = dr("TAB034_KEYID")


                    componentCtrlIdx += 1

                    lbl = New Infragistics.Win.Misc.UltraLabel
                    With lbl
                        .Name = "Label" & componentCtrlIdx
                        .StyleSetName = "ComponentDetailLabel"
                        .Size = New System.Drawing.Size(500, 18)
                        .Text = dr("PaspoortV2").ToString & _
                                        IIf(dr("ComponentExt").ToString.Length > 0, " " & dr("ComponentExt").ToString, "")
                        ' This second StyleSetName assignment overrides the one set a few lines
                        ' earlier, so the header uses "ComponentLabel".
                        .StyleSetName = "ComponentLabel"
                        .Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        .Location = New System.Drawing.Point(0, offset + rowsPerObject * 28 + 4)
                        .WrapText = False
                        ultraExplorerBarContainer.Controls.Add(lbl)
                        .Visible = True
                    End With
                    rowsPerObject = 1

                    '==========================================
                    Dim addButton As New Infragistics.Win.Misc.UltraButton
                    listDocumentAddControls.Add(addButton)

                    With addButton

                        .Text = "+"
                        ' The tag encodes the table name and object key as "TAB034;<key>" for the
                        ' shared click handler.
                        .Tag = "TAB034;" & dr("TAB034_KEYID").ToString

                        ' Right-anchored 25 px from the container's right edge, on the object's
                        ' first component line (offset + 30). It starts hidden here.
                        .Location = New Point(ultraExplorerBarContainer.ClientSize.Width - 25, offset + rowsPerObject * 28 + 2)
                        .Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)

                        .Size = New Size(20, 20)

                        ultraExplorerBarContainer.Controls.Add(addButton)

                        Dim ttip As New UltraToolTipInfo
                        ttip.ToolTipText = "Document uploaden"
                        Me.UltraToolTipManager1.SetUltraToolTip(addButton, ttip)


                        AddHandler .Click, AddressOf Me.btnAddDocument_Click
                        .Visible = False
                    End With


                    ' Only the document on the object's first row gets a button. The tooltip is
                    ' the file name after the last backslash of the stored path.
                    If Not IsDBNull(dr("Document")) Then
                        ' addButton has already been added to the container, which
                        ' AddDocumentButton needs because it uses the button's Parent.
                        AddDocumentButton(addButton, dr("TBU012_KEYID").ToString, dr("DocType"), dr("Document").ToString.GetLastToken("\"c))

                    End If

                    '==========================================
                End If


                ' The count is 1-based, so Mod 3 gives 1, 2, 0 for the left, middle and right
                ' columns. Only the left column opens a new line.
                numberOfComponentsPerObject += 1

                componentCtrlIdx += 1


                lbl = New Infragistics.Win.Misc.UltraLabel
                With lbl
                    .Name = "Label" & componentCtrlIdx
                    .StyleSetName = "ComponentDetailLabel"
                    .Size = New System.Drawing.Size(80, 18)
                    Select Case numberOfComponentsPerObject Mod 3
                        Case 1
                            rowsPerObject += 1
                            .Text = dr("Label").ToString
                            .Location = New System.Drawing.Point(0, offset + (rowsPerObject - 1) * 28 + 4)
                        Case 2
                            .Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            .Text = dr("Label").ToString
                            .Location = New System.Drawing.Point(290, offset + (rowsPerObject - 1) * 28 + 4)
                        Case Else
                            .Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            .Text = dr("Label").ToString
                            .Location = New System.Drawing.Point(540, offset + (rowsPerObject - 1) * 28 + 4)
                    End Select

                    .WrapText = False
                    ultraExplorerBarContainer.Controls.Add(lbl)
                    .Visible = True
                End With

                Dim controlLocation As System.Drawing.Point
                ' Editors sit 4 px above their labels at x = 133, 383 and 623. The right column
                ' also takes any count the memo case has pushed forward.
                Select Case numberOfComponentsPerObject Mod 3
                    Case 1
                        controlLocation = New System.Drawing.Point(10 + 123, offset + (rowsPerObject - 1) * 28)
                    Case 2
                        controlLocation = New System.Drawing.Point(10 + 123 + 250, offset + (rowsPerObject - 1) * 28)
                    Case Else '0 en overgeblevene
                        controlLocation = New System.Drawing.Point(10 + 123 + 250 + 240, offset + (rowsPerObject - 1) * 28)
                End Select

                ' Editor codes: "5" numeric, "2" single-line text, "6" memo, "1" closed-list combo
                ' and "3" combo that also accepts free text. Any other code gets a label but no
                ' editor.
                Select Case dr("Editor").ToString
                    Case "5"
                        Dim txtNumber As New Infragistics.Win.UltraWinEditors.UltraNumericEditor
                        listControls.Add(txtNumber)

                        With txtNumber
                            .Name = "Numeric" & textBoxIdx
                            .NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
                            ' Up to five integer digits and two decimals, entered as a Double.
                            .MaskInput = "nnnnn.nn"
                            .MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
                            .Location = controlLocation
                            .Size = New System.Drawing.Size(150, 22)
                            .Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
                            .TabIndex = textBoxIdx
                            .Value = dr("NumValue")

                            ' A TBU007_KEYID means a stored value already exists, so the tag
                            ' references that record. Otherwise the tag carries the object key,
                            ' the component key and the editor type, so a new value can be
                            ' identified.
                            If IsDBNull(dr("TBU007_KEYID")) = False Then
                                .Tag = New ComponentValueBaseEditorTag(dr("TBU007_KEYID"))
                                With CType(.Tag, ComponentValueBaseEditorTag)
                                    .ObjectDetailId = dr("TAB034_KEYID")
                                    .EditorType = 5
                                End With

                            Else
                                .Tag = New ComponentValueBaseEditorTag(dr("TAB034_KEYID"), dr("TBU008_KEYID"), 5)
                            End If

                            .StyleSetName = "ControlObjectEditor"
                            ultraExplorerBarContainer.Controls.Add(txtNumber)
                            ' Editors are always created, and editMode only toggles read-only, so
                            ' one build serves both viewing and editing.
                            .ReadOnly = Not editMode
                            .Visible = True
                        End With


                        controlEditor = txtNumber
                        AddHandler txtNumber.Validated, AddressOf Me.TextBox_Validated
                        AddHandler txtNumber.ValueChanged, AddressOf Me.Editor_ValueChanged
                    Case "2", "6"
                        Dim txtFree As New Infragistics.Win.UltraWinEditors.UltraTextEditor
                        listControls.Add(txtFree)
                        With txtFree
                            .Name = "Text" & textBoxIdx
                            .Location = controlLocation
                            .TabIndex = textBoxIdx
                            If dr("Editor").ToString = "2" Then
                                .Value = dr("FreeValue")
                                .Size = New System.Drawing.Size(150, 22)
                            Else 'memo
                                .Value = dr("MemoValue")
                                .Multiline = True
                                .AcceptsReturn = True
                                ' The memo stretches from its column to x = 773. For example, from
                                ' the left column it is 773 − 133 = 640 px wide and 78 px tall.
                                .Size = New System.Drawing.Size(773 - controlLocation.X, 78)

                                ' Advancing the count to the next multiple of 3 makes the
                                ' following component start a fresh line instead of sitting beside
                                ' the memo.
                                Select Case numberOfComponentsPerObject Mod 3
                                    Case 1
                                        numberOfComponentsPerObject += 2
                                    Case 2
                                        numberOfComponentsPerObject += 1
                                    Case Else '0
                                End Select

                                rowsPerObject += 2
                            End If

                            If Not IsDBNull(dr("TBU007_KEYID")) Then
                                .Tag = New ComponentValueBaseEditorTag(dr("TBU007_KEYID"))
                                With CType(.Tag, ComponentValueBaseEditorTag)
                                    .ObjectDetailId = dr("TAB034_KEYID")
                                    .EditorType = CInt(dr("Editor")) '2 of 6
                                End With
                            Else
                                .Tag = New ComponentValueBaseEditorTag(dr("TAB034_KEYID"), dr("TBU008_KEYID"), CInt(dr("Editor")))
                            End If
                            .StyleSetName = "ControlObjectEditor"
                            AddHandler .Validated, AddressOf Me.TextBox_Validated
                            AddHandler .ValueChanged, AddressOf Editor_ValueChanged
                            ultraExplorerBarContainer.Controls.Add(txtFree)
                            .ReadOnly = (Not editMode)
                            .Visible = True
                        End With

                        controlEditor = txtFree

                    Case "1", "3"
                        Dim cmbText As New Infragistics.Win.UltraWinGrid.UltraCombo
                        listControls.Add(cmbText)
                        With cmbText
                            .Name = "Combo" & textBoxIdx
                            ' combosLoaded receives textBoxIdx for each combo built.
                            combosLoaded = textBoxIdx

                            ' Column keys match the TBU009 query. Only FLD_OM is shown, KEYID is
                            ' the value and the FLU columns are used just for filtering.
                            Dim col0 As New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
                            col0.Header.VisiblePosition = 0
                            col0.Hidden = True

                            Dim col1 As New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
                            col1.Header.Caption = "Omschrijving"
                            col1.Header.VisiblePosition = 2
                            col1.Width = 200

                            Dim col2 As New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLU001")
                            col2.Header.VisiblePosition = 0
                            col2.Hidden = True

                            Dim col3 As New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLU002")
                            col3.Header.VisiblePosition = 0
                            col3.Hidden = True

                            Dim col4 As New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLU003")
                            col4.Header.VisiblePosition = 0
                            col4.Hidden = True

                            Dim band0 As New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
                            band0.Columns.AddRange(New Object() {col0, col1, col2, col3, col4})
                            band0.HeaderVisible = False

                            .DisplayLayout.BandsSerializer.Add(band0)
                            .CheckedListSettings.CheckStateMember = ""

                            .Location = controlLocation
                            .Size = New System.Drawing.Size(150, 22)

                            .TabIndex = textBoxIdx

                            .StyleSetName = "ControlObjectEditor"

                            Dim dbiComboView As DataView = Nothing
                            dbiComboView = dbiCombos.CreateDataView(dtCombos)
                            ' First tries the list specific to both this component (TBU008_KEYID)
                            ' and the TBU001_KEYID value on the row. If that is empty, it falls
                            ' back to the generic list whose FLU002 is null. The keys are put
                            ' straight into the filter text.
                            dbiComboView.RowFilter = String.Format("FLU001 = {0} AND FLU002 = {1}", dr("TBU008_KEYID"), dr("TBU001_KEYID"))
                            If dbiComboView.Count = 0 Then
                                dbiComboView.RowFilter = String.Format("FLU002 IS NULL AND FLU001 = {0}", dr("TBU008_KEYID"))
                            End If
                            .DataSource = dbiComboView
                            .ValueMember = "KEYID"
                            .DisplayMember = "FLD_OM"


                            .AllowNull = Infragistics.Win.DefaultableBoolean.True
                            ' Editor "3" accepts typed text that is not in the list. Editor "1"
                            ' restricts input, and its not-in-list case goes to
                            ' ComboBox_ItemNotInList.
                            If dr("Editor").ToString = "3" Then 'free text
                                .LimitToList = False
                            Else

                                .LimitToList = True
                                AddHandler .ItemNotInList, AddressOf Me.ComboBox_ItemNotInList
                            End If

                            If IsDBNull(dr("TBU007_KEYID")) = False Then
                                ' A non-empty FreeValue (typed text) takes priority over the
                                ' stored list key in Value.
                                If dr("FreeValue").ToString.Length = 0 Then
                                    .Value = dr("Value")
                                Else
                                    .Value = dr("FreeValue")
                                End If
                                .Tag = New ComponentValueBaseEditorTag(dr("TBU007_KEYID"))
                                With CType(.Tag, ComponentValueBaseEditorTag)
                                    .ObjectDetailId = dr("TAB034_KEYID")
                                    .EditorType = CInt(dr("Editor"))
                                End With
                            Else
                                .Value = DBNull.Value
                                .Tag = New ComponentValueBaseEditorTag(dr("TAB034_KEYID"), dr("TBU008_KEYID"), dr("Editor"))
                            End If
                            AddHandler .BeforeDropDown, AddressOf Me.comboBox_BeforeDropDown

                            AddHandler .Validated, AddressOf Me.ComboBox_Validated
                            AddHandler .ValueChanged, AddressOf Me.Editor_ValueChanged
                            .Visible = True
                            .ReadOnly = Not editMode
                            ' In edit mode the drop-down arrow is always visible, and in view mode
                            ' it appears only on hover.
                            .DropDownButtonDisplayStyle = If(editMode, Infragistics.Win.ButtonDisplayStyle.Always, Infragistics.Win.ButtonDisplayStyle.OnMouseEnter)
                            ultraExplorerBarContainer.Controls.Add(cmbText)
                            controlEditor = cmbText
                        End With
                End Select
                ' Once an editor exists, the container height is reset after every field to the
                ' bottom of the latest editor plus 4 px. After the loop it fits the last control placed.
                If controlEditor IsNot Nothing Then ultraExplorerBarContainer.Size = New Size(ultraExplorerBarContainer.Size.Width, controlEditor.location.Y + controlEditor.size.Height + 4)
            Next

            'used for reading
            CType(group.Tag, groupTag).Filled = True

        End If

        stpWatch.Stop()

    End Sub


    ''' <summary>
    ''' Creates a button for an existing document, placed 25 px left of the object's upload button
    ''' on the same line and right-anchored with it, so both stay aligned when the container is
    ''' resized.
    ''' </summary>
    Private Sub AddDocumentButton(ByRef AddButton As Infragistics.Win.Misc.UltraButton, DocumentId As String, DocType As String, tooltip As String)

        Dim btnDocument As New Infragistics.Win.Misc.UltraButton()

        With btnDocument

            ' The DocType code only selects the icon: "1" image, "2" Word, "3" Excel, "5" PDF, and
            ' anything else gets the generic icon.
            Select Case DocType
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
            Dim ttip As New UltraToolTipInfo
            ttip.ToolTipText = tooltip
            Me.UltraToolTipManager1.SetUltraToolTip(btnDocument, ttip)


            ' The document id in Tag is what ButtonDocument_Click receives through the sender.
            .Tag = DocumentId

            .Location = New System.Drawing.Point(AddButton.Location.X - 25, AddButton.Location.Y)

            .Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)

            .Size = New Size(20, 25)

            ' This uses the upload button's parent instead of a passed container, so AddButton
            ' must already be placed in a container before the call.
            AddButton.Parent.Controls.Add(btnDocument)


            AddHandler .Click, AddressOf Me.ButtonDocument_Click

            .Visible = True
        End With

    End Sub

#End Region

End Class
