' Builds the rows of editors for one inspection group inside an explorer bar group's container,
' and writes user edits back into the inspection model objects. FillComponents reads the group
' from the explorer bar group's Tag. It lays out a header row, then one or more 28-pixel rows per
' component, and stores the model object (or a comboBoxTag wrapping it) in each editor's Tag. The
' event handlers below read that Tag back to find which Condition, Remarks, Value or FreeValue to
' update, and each of them does nothing once _inspectionIsClosed is set. LoadReportButton
' separately sets up the report button for the inspection's attached document.
Imports Galderia.SAM.Library.DBARdusDataSetTableAdapters
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.TSWControl.WinApp.FormText
Imports System.ComponentModel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolTip
Imports Galderia.SAM.Library

Partial Public Class ObjectInspectionV2Ctrl
    Inherits System.Windows.Forms.UserControl

#Region " Class Members "

#End Region


#Region " Group Initializer "

    ''' <summary>
    ''' Adds header labels, component rows and value rows to the group's container, growing the
    ''' container's height as rows are added. Columns sit at x 0 (names), 250 (values), 380
    ''' (condition) and 500 (advice/remarks or right-hand values). The shared fields _tabIndexCount
    ''' and _combosLoaded are advanced here, so repeated calls keep counting on from earlier ones.
    ''' </summary>
    Private Sub FillComponents(ByRef explorerBarGroup As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup, Optional isPump As Boolean = False)


        Dim label As New Infragistics.Win.Misc.UltraLabel()
        Dim labelHead As New Infragistics.Win.Misc.UltraLabel()
        Dim textBox As Infragistics.Win.UltraWinEditors.UltraTextEditor
        Dim container As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl = Nothing
        Dim comboBox As Infragistics.Win.UltraWinEditors.UltraComboEditor
        Dim lastControl As Control = Nothing

        Dim infoOHP As UltraToolTipInfo

        ' counter is the 1-based row number and row 1 is the header. Labels go at y = (counter -
        ' 1) * 28 + 4 and editors at (counter - 1) * 28, so row 3 puts its labels at y 60 and its
        ' editors at y 56.
        Dim counter As Integer
        Dim textControlNr As Integer
        Dim comboControlNr As Integer
        Dim tabIndex As Integer

        Dim watch As New Stopwatch()
        watch.Start()

        ' The group's Tag must hold a groupTag; any other object makes this CType throw before any
        ' control is created.
        Dim inspectionGroup As InspectionGroup = CType(explorerBarGroup.Tag, groupTag).Group

        counter = 1
        container = explorerBarGroup.Container

        '' Kolommen op voorhand kunnen bepalen
        textControlNr += 1
        ' The "Waarde" header is kept in its own variable and starts hidden. It is only shown when
        ' a value text box is placed in the left value column at x 250.
        labelHead = New Infragistics.Win.Misc.UltraLabel
        labelHead.Name = "Label" & textControlNr
        labelHead.Text = "Waarde "

        With labelHead
            .Appearance.FontData.Bold = DefaultableBoolean.True
            .StyleSetName = "ControlLabelInspectionHeader"
            .Location = New Point(250, (((counter - 1) * 28) + 4))
            .WrapText = False
            .Size = New Size(100, 18)
            .Visible = False 'default false
        End With
        container.Controls.Add(labelHead)

        textControlNr += 1
        label = New Infragistics.Win.Misc.UltraLabel
        label.Name = "Label" & textControlNr
        label.Text = "Conditie"

        With label
            .Appearance.FontData.Bold = DefaultableBoolean.True
            .StyleSetName = "ControlLabelInspectionHeader"
            .Location = New Point(380, (((counter - 1) * 28) + 4))
            .WrapText = False
            .Size = New Size(100, 18)
        End With
        container.Controls.Add(label)
        label.Visible = True

        textControlNr += 1
        label = New Infragistics.Win.Misc.UltraLabel
        label.Name = "Label" & textControlNr
        label.Text = "Advies/opmerking"

        With label
            .Appearance.FontData.Bold = DefaultableBoolean.True
            .StyleSetName = "ControlLabelInspectionHeader"
            .Location = New Point(500, (((counter - 1) * 28) + 4))
            .WrapText = False
            .Size = New Size(140, 18)
        End With
        container.Controls.Add(label)
        label.Visible = True

        'Loop through all components and add a line for each component
        For Each ibComponent As InspectionBaseComponent In inspectionGroup.Components

            ' Reset for each component, so the left/right column choice for values starts again at
            ' the left for every component.
            Dim valueCounter As Integer = 0

            counter += 1

            textControlNr += 1

            ' Each component gets a name label at x 0 on a new row, which is the row its condition
            ' combo and advice box share.
            label = New Infragistics.Win.Misc.UltraLabel() ' Create label again for each component in this group
            label.Name = "Label" & textControlNr
            label.Text = ibComponent.LabelText
            ' Cleared for each component so that a tooltip from the previous component is not
            ' attached to this component's combo further down.
            infoOHP = Nothing
            If Not ibComponent.ToolTipText Is Nothing AndAlso ibComponent.ToolTipText.Length > 0 Then
                infoOHP = New UltraToolTipInfo
                infoOHP.ToolTipText = ibComponent.ToolTipText
                UltraToolTipManager1.SetUltraToolTip(label, infoOHP)
            End If
            label.Location = New Point(0, (((counter - 1) * 28) + 4))
            label.WrapText = False
            label.Size = New Size(250, 18)
            container.Controls.Add(label)
            label.Visible = True

            '---------------------------------------------------------
            ' OHP
            '---------------------------------------------------------
            If TypeOf ibComponent Is InspectionOHPComponent Then

                ' OHP components show a bold label and always get a condition combo and a remarks
                ' box, even when the condition list is empty.
                Dim component As InspectionOHPComponent = CType(ibComponent, InspectionOHPComponent)

                With label
                    .Appearance.FontData.Bold = DefaultableBoolean.True
                    .StyleSetName = "ControlLabelInspectionOHP"
                End With
                comboControlNr += 1

                comboBox = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
                comboBox.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
                comboBox.Nullable = True

                ' The "condition" field must exist on the component. Each value item becomes a
                ' list entry whose data value is its Id and whose display text is its Description.
                For Each item As baseModelValueItem In component.Fields("condition").values
                    comboBox.Items.Add(New ValueListItem(item.Id, item.Description))
                Next

                With comboBox
                    .Name = "Combo" & comboControlNr
                    .StyleSetName = "ControlComboEditorInspectionOHP"
                    ' _combosLoaded only keeps the number of the most recently created combo.
                    _combosLoaded = comboControlNr
                    .Location = New Point(380, ((counter - 1) * 28))
                    .Size = New Size(100, 22)
                    .TabIndex = tabIndex
                    tabIndex += 1
                    _tabIndexCount += 1
                End With

                ' The ValueChanged handler is attached only after the initial Condition and Tag
                ' are in place, so loading the saved value does not run comboBoxOHP_ValueChanged
                ' and write back to the component.
                RemoveHandler comboBox.ValueChanged, AddressOf comboBoxOHP_ValueChanged
                comboBox.Value = component.Condition
                comboBox.Tag = New comboBoxTag(component, explorerBarGroup)
                ' Stretches the container to the bottom of this row; on row 2 the height becomes
                ' 28 + 24 = 52.
                container.Size = New Size(container.Size.Width, ((counter - 1) * 28) + 24)

                AddHandler comboBox.ValueChanged, AddressOf comboBoxOHP_ValueChanged

                ' Only the most recently created condition combo carries
                ' lastInspectionControl_GotFocus. The previous one is switched to
                ' inspectionControl_GotFocus, so after the loop just the last condition combo in
                ' the group uses the "last" handler.
                If Not lastControl Is Nothing Then
                    RemoveHandler lastControl.GotFocus, AddressOf lastInspectionControl_GotFocus
                    AddHandler lastControl.GotFocus, AddressOf inspectionControl_GotFocus
                End If
                lastControl = comboBox
                AddHandler comboBox.GotFocus, AddressOf lastInspectionControl_GotFocus
                comboBox.Visible = True
                ' In a closed inspection the combo is read-only and its drop-down button is never
                ' shown. Otherwise the button appears on mouse hover.
                comboBox.ReadOnly = _inspectionIsClosed
                If _inspectionIsClosed Then
                    comboBox.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
                Else
                    comboBox.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
                End If

                'Attach tooltips if any
                If Not infoOHP Is Nothing Then UltraToolTipManager1.SetUltraToolTip(comboBox, infoOHP)

                'create new textbox
                container.Controls.Add(comboBox)
                textBox = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
                textBox.Name = "TextOHP" & comboControlNr

                textBox.Location = New Point(500, ((counter - 1) * 28))
                textBox.Size = New Size(250, 20)
                ' TabStop is False, so the Tab key skips remarks boxes even though they are given
                ' a TabIndex.
                textBox.TabStop = False
                textBox.TabIndex = tabIndex
                tabIndex += 1
                _tabIndexCount += 1
                textBox.Value = component.Remarks
                ' The component itself goes in the Tag, not a comboBoxTag as on the combo;
                ' OHPTextBox_Validated casts the Tag straight to InspectionOHPComponent.
                textBox.Tag = component
                textBox.StyleSetName = "ControlObjectEditor"
                AddHandler textBox.Validated, AddressOf OHPTextBox_Validated
                container.Controls.Add(textBox)
                textBox.Visible = True
                textBox.ReadOnly = _inspectionIsClosed

            Else
                '---------------------------------------------------------
                ' Normal component
                '---------------------------------------------------------

                Dim component As InspectionBRLComponent = CType(ibComponent, InspectionBRLComponent)


                ' Every component that is not OHP reaches this branch and is cast to
                ' InspectionBRLComponent; a component of any other type would make that cast
                ' throw.
                With label
                    .StyleSetName = "ControlLabelInspectionBRL"
                End With

                ' Voor elk component een conditie
                If component.Fields("condition").values.Count > 0 Then

                    ' A BRL component gets a condition combo and an advice box only when it has at
                    ' least one condition value. Otherwise its row holds just the name label and
                    ' any value editors.
                    comboControlNr += 1
                    comboBox = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
                    comboBox.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
                    comboBox.Nullable = True
                    For Each item As baseModelValueItem In component.Fields("condition").values
                        comboBox.Items.Add(New ValueListItem(item.Id, item.Description))
                    Next

                    comboBox.Location = New Point(380, ((counter - 1) * 28))
                    comboBox.Name = "Combo" & comboControlNr
                    comboBox.StyleSetName = "ControlComboEditorInspectionBRL"
                    comboBox.Size = New Size(100, 22)
                    comboBox.TabIndex = tabIndex
                    tabIndex += 1
                    _tabIndexCount += 1
                    ' As with the OHP combo, the handler is attached only after the saved
                    ' Condition is loaded, so loading does not write back.
                    RemoveHandler comboBox.ValueChanged, AddressOf BRLComboBox_ValueChanged
                    comboBox.Value = component.Condition
                    comboBox.Tag = New comboBoxTag(component, explorerBarGroup)
                    container.Size = New Size(container.Size.Width, ((counter - 1) * 28) + 24)
                    AddHandler comboBox.ValueChanged, AddressOf BRLComboBox_ValueChanged

                    If Not lastControl Is Nothing Then
                        RemoveHandler lastControl.GotFocus, AddressOf lastInspectionControl_GotFocus
                        AddHandler lastControl.GotFocus, AddressOf inspectionControl_GotFocus
                    End If
                    lastControl = comboBox
                    AddHandler comboBox.GotFocus, AddressOf lastInspectionControl_GotFocus
                    comboBox.Visible = True
                    comboBox.ReadOnly = _inspectionIsClosed
                    If _inspectionIsClosed Then
                        comboBox.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
                    Else
                        comboBox.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
                    End If

                    'Attach tooltips if any
                    If Not infoOHP Is Nothing Then UltraToolTipManager1.SetUltraToolTip(comboBox, infoOHP)

                    'create new textbox
                    container.Controls.Add(comboBox)

                    textBox = New Infragistics.Win.UltraWinEditors.UltraTextEditor
                    textBox.Name = "TextAdvise" & comboControlNr

                    textBox.Location = New Point(500, ((counter - 1) * 28))
                    textBox.Size = New Size(250, 20)
                    textBox.TabStop = False
                    textBox.TabIndex = _tabIndexCount
                    _tabIndexCount += 1
                    textBox.Value = component.Remarks
                    textBox.Tag = component
                    textBox.StyleSetName = "ControlObjectEditor"
                    ' The Tag is the component itself, which BRLTextBox_Validated casts to
                    ' InspectionBRLComponent to store Remarks.
                    AddHandler textBox.Validated, AddressOf BRLTextBox_Validated
                    container.Controls.Add(textBox)
                    textBox.Visible = True
                    textBox.ReadOnly = _inspectionIsClosed

                End If

            End If


            '---------------------------------------------------------------------------------
            ' Process _Values
            '---------------------------------------------------------------------------------

            For Each iV As InspectionComponentValue In ibComponent.Values

                ' Value layout, traced for a component on row 2. Value 1 stays on row 2 with its
                ' editor at x 250. Value 2 moves to row 3 with a right-aligned label at x 290 and
                ' its editor at x 500. Value 3 moves to row 4 back at x 0 and x 250, and so on.
                ' Every value after the first takes a new row.
                valueCounter += 1

                textControlNr += 1

                label = New Infragistics.Win.Misc.UltraLabel
                label.Name = "Label" & textControlNr
                label.StyleSetName = "ControlLabelInspectionBRL"

                'Kaders
                label.WrapText = False
                label.Size = New Size(80, 18)

                ' Links
                Select Case valueCounter Mod 2
                    ' Odd values go in the left column with a 250-wide label; even values keep the
                    ' 80-wide label set above.
                    Case 1
                        ' Kader
                        label.Size = New Size(250, 18)
                        ' The first value shares the component's row, so counter is not advanced
                        ' and the label repeats the component's text at the same spot as the
                        ' component label.
                        If valueCounter = 1 Then
                            'Label is bij eerste item gelijk aan het eerste label
                            label.Text = ibComponent.LabelText
                            label.Location = New Point(0, (((counter - 1) * 28) + 4))
                        Else
                            'Andere labels worden op voorhand al verwijderd
                            counter += 1
                            label.Text = iV.LabelText
                            label.Location = New Point(0, (((counter - 1) * 28) + 4))
                        End If


                    ' Even values always start a new row and label the right-hand column.
                    Case Else
                        counter += 1
                        label.Appearance.TextHAlign = HAlign.Right
                        label.Text = iV.LabelText
                        label.Location = New Point(290, (((counter - 1) * 28) + 4))
                End Select

                container.Controls.Add(label)
                label.Visible = True

                ' Editor is a string code: "2" builds a text box, while "1" and "3" build a combo.
                ' Any other code leaves the value with only its label.
                Select Case iv.Editor
                    Case "2"

                        ''''''''''''''''''''''''''''''''''''''''''''
                        '' Textbox
                        ''''''''''''''''''''''''''''''''''''''''''''

                        textBox = New Infragistics.Win.UltraWinEditors.UltraTextEditor
                        textBox.Name = "Text" & textControlNr
                        ' A left-column text box sits under the "Waarde" header, which is made
                        ' visible the first time this happens.
                        Select Case valueCounter Mod 2
                            Case 1
                                'Kader
                                textBox.Location = New Point(250, ((counter - 1) * 28))
                                'Waarde kolom
                                labelHead.Visible = True
                            Case Else
                                textBox.Location = New Point(500, ((counter - 1) * 28))
                        End Select
                        textBox.Size = New Size(100, 22)
                        textBox.TabStop = False
                        textBox.TabIndex = _tabIndexCount
                        _tabIndexCount += 1
                        textBox.Value = iV.FreeValue
                        ' The Tag holds the InspectionComponentValue, so ValueTextBox_Validated
                        ' can store the typed text in its FreeValue.
                        textBox.Tag = iV
                        textBox.StyleSetName = "ControlObjectEditor"
                        AddHandler textBox.Validated, AddressOf ValueTextBox_Validated
                        container.Controls.Add(textBox)
                        textBox.Visible = True
                        textBox.ReadOnly = _inspectionIsClosed

                    Case "1", "3"

                        ''''''''''''''''''''''''''''''''''''''''''''
                        '' ComboBox
                        ''''''''''''''''''''''''''''''''''''''''''''

                        comboBox = New Infragistics.Win.UltraWinEditors.UltraComboEditor
                        comboBox.Name = "Combo" & textControlNr
                        ' Value combos are numbered with textControlNr, not comboControlNr, and
                        ' this overwrites _combosLoaded with that number.
                        _combosLoaded = textControlNr

                        Select Case valueCounter Mod 2
                            'Links
                            Case 1
                                comboBox.Location = New Point(250, ((counter - 1) * 28))
                            Case Else
                                comboBox.Location = New Point(500, ((counter - 1) * 28))
                        End Select

                        comboBox.Size = New Size(100, 22)
                        comboBox.TabStop = False
                        comboBox.TabIndex = _tabIndexCount
                        _tabIndexCount += 1

                        comboBox.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
                        comboBox.Nullable = True
                        ' A blank entry with a DBNull data value comes first so the user can clear
                        ' the choice; ValueComboBox_ValueChanged turns it into 0.
                        comboBox.Items.Add(New ValueListItem(System.DBNull.Value, ""))
                        For Each item As baseModelValueItem In iv.ValueItems
                            comboBox.Items.Add(New ValueListItem(item.Id, item.Description))
                        Next
                        comboBox.StyleSetName = "ControlObjectEditor"
                        ' Code "3" allows text outside the list, which ValueComboBox_Validated
                        ' saves as FreeValue. Code "1" restricts input to the list and saves only
                        ' the numeric Value.
                        If iv.Editor = "3" Then
                            comboBox.LimitToList = False
                            AddHandler comboBox.Validated, AddressOf ValueComboBox_Validated
                        Else
                            comboBox.LimitToList = True
                        End If
                        ' FreeValue takes precedence: with FreeValue "12 mm" the combo shows that
                        ' text, while with an empty FreeValue it shows the list item whose Id
                        ' equals Value.
                        comboBox.Value = DBNull.Value
                        If iV.FreeValue.Length = 0 Then
                            comboBox.Value = iV.Value
                        Else
                            comboBox.Value = iV.FreeValue
                        End If
                        comboBox.Tag = iV

                        ' Attached after the initial value is set, so loading does not change the
                        ' component value.
                        AddHandler comboBox.ValueChanged, AddressOf ValueComboBox_ValueChanged
                        comboBox.Visible = True
                        comboBox.ReadOnly = _inspectionIsClosed
                        If _inspectionIsClosed Then
                            comboBox.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
                        Else
                            comboBox.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
                        End If
                        container.Controls.Add(comboBox)
                        container.Size = New Size(container.Size.Width, ((counter - 1) * 28) + 24)
                        ' This second assignment replaces the first and sizes the container to the
                        ' combo's bottom plus 4. A combo on row 4 at y 84 with height 22 gives 84
                        ' + 22 + 4 = 110.
                        container.Size = New Size(container.Size.Width, comboBox.Location.Y + comboBox.Size.Height + 4)

                End Select
            Next ' _Values

        Next 'Component values and actual comboboxes

        watch.Stop()

    End Sub

#End Region


#Region " Inspection Document support "

    ''' <summary>
    ''' Hides the report button and shows it again only when the inspection has a document with a
    ''' non-zero DocumentId and the application is not in offline mode.
    ''' </summary>
    Private Sub LoadReportButton()

        btnReport.Visible = False

        ' And evaluates both sides, so Main.IsInOfflineMode is read even when there is no
        ' document; the result is the same as with short-circuiting.
        If Not _inspection.Document Is Nothing And Not Main.IsInOfflineMode Then

            If Not _inspection.Document.DocumentId = 0 Then

                With btnReport
                    ' Document types 1, 2, 3 and 5 get their own image; every other type,
                    ' including 4, gets the generic one.
                    Select Case _inspection.Document.Type
                        Case 1
                            .Appearance.Image = My.Resources.Image
                        Case 2
                            .Appearance.Image = My.Resources.Word
                        Case 3
                            .Appearance.Image = My.Resources.Excel
                        Case 5
                            .Appearance.Image = My.Resources.Pdf
                        Case Else
                            .Appearance.Image = My.Resources.Others
                    End Select
                    .ImageTransparentColor = Color.White
                    ' A Length of 0 converts to False, so an empty description falls back to the
                    ' default caption.
                    If _inspection.Document.Description.Length Then
                        .Text = _inspection.Document.Description
                    Else
                        .Text = "Inspectierapport"
                    End If
                    .Visible = True
                    ' Each call builds a new context menu with one "Verwijderen" entry wired to
                    ' DocumentDelete, replacing any menu from an earlier call.
                    .ContextMenu = New ContextMenu
                    .ContextMenu.MenuItems.Add("Verwijderen", New EventHandler(AddressOf DocumentDelete))
                End With

            End If

        End If

    End Sub

#End Region


#Region "Inspection values handlers"

    ''' <summary>
    ''' Writes the chosen list item's Id into the value's Value. A cleared selection is stored as 0,
    ''' while text typed outside the list is left to ValueComboBox_Validated.
    ''' </summary>
    Private Sub ValueComboBox_ValueChanged(sender As Object, e As EventArgs)
        Dim newValue As Integer
        Dim wait = New WaitCursor(Me)

        If Not _inspectionIsClosed Then
            Dim c As UltraComboEditor = CType(sender, UltraComboEditor)

            ' Or evaluates both tests; Nothing and DBNull (the blank entry) both map to 0.
            If c.Value Is Nothing Or IsDBNull(c.Value) Then
                newValue = 0
            Else
                ' Typed text that matches no item leaves Value unchanged.
                If c.IsItemInList = False Then Exit Sub
                ' List item Ids must convert to Integer, or this CType throws.
                newValue = CType(c.Value, Integer)
            End If

            With CType(c.Tag, InspectionComponentValue)
                .Value = newValue
            End With

            c = Nothing
        End If

    End Sub


    ''' <summary>
    ''' Only editor code "3" combos have this handler, since only they accept free text.
    ''' </summary>
    Private Sub ValueComboBox_Validated(sender As Object, e As EventArgs)
        Dim newText As String
        Dim wait = New WaitCursor(Me)

        If Not _inspectionIsClosed Then
            Dim c As UltraComboEditor = CType(sender, UltraComboEditor)

            ' Text typed outside the list becomes FreeValue. Choosing a list item, including the
            ' blank DBNull one, clears FreeValue so the list Id is shown on reload.
            If Not c.IsItemInList Then
                newText = CType(c.Value, String)
            Else
                If Not c.Value Is Nothing Then
                    newText = ""
                Else
                    ' c.Value is Nothing here, so FreeValue becomes Nothing rather than an empty
                    ' string.
                    newText = CType(c.Value, String)
                End If
            End If

            With CType(c.Tag, InspectionComponentValue)
                .FreeValue = newText
            End With

            c = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Text box values are stored only as FreeValue, which FillComponents reads back as the box's
    ''' initial Value.
    ''' </summary>
    Private Sub ValueTextBox_Validated(sender As Object, e As EventArgs)

        Dim wait = New WaitCursor(Me)

        If Not _inspectionIsClosed Then
            Dim t As UltraTextEditor = CType(sender, UltraTextEditor)
            With CType(t.Tag, InspectionComponentValue)
                .FreeValue = CType(t.Value, String)
            End With

            t = Nothing
        End If

    End Sub


    ''' <summary>
    ''' Updates the BRL component's Condition from the condition combo; the Tag must be a
    ''' comboBoxTag whose Component is an InspectionBRLComponent.
    ''' </summary>
    Private Sub BRLComboBox_ValueChanged(sender As Object, e As EventArgs)

        Dim wait = New WaitCursor(Me)

        If Not _inspectionIsClosed Then

            Dim c As UltraComboEditor = CType(sender, UltraComboEditor)

            ' Convert.ToString gives "" for Nothing and DBNull, so a cleared combo makes IIf
            ' return Nothing and CInt(Nothing) stores 0. Choosing an item with Id 3 stores 3.
            CType(CType(CType(c, System.Windows.Forms.Control).Tag, comboBoxTag).Component, InspectionBRLComponent).Condition = CInt(IIf(Convert.ToString(c.Value) = "", Nothing, c.Value))

            c = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Stores the advice box text as the BRL component's Remarks.
    ''' </summary>
    Private Sub BRLTextBox_Validated(sender As Object, e As EventArgs)

        Dim wait = New WaitCursor(Me)

        If Not _inspectionIsClosed Then
            Dim t As UltraTextEditor = CType(sender, UltraTextEditor)
            ' Unlike the combos, the text box Tag is the component itself, not a comboBoxTag.
            CType(CType(t, System.Windows.Forms.Control).Tag, InspectionBRLComponent).Remarks = CType(t.Value, String)
            t = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Stores the remarks box text as the OHP component's Remarks; the Tag must be an
    ''' InspectionOHPComponent.
    ''' </summary>
    Private Sub OHPTextBox_Validated(sender As Object, e As EventArgs)

        Dim wait = New WaitCursor(Me)

        If Not _inspectionIsClosed Then
            Dim t As UltraTextEditor = CType(sender, UltraTextEditor)
            CType(CType(t, System.Windows.Forms.Control).Tag, InspectionOHPComponent).Remarks = CType(t.Value, String)
            t = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Same conversion as BRLComboBox_ValueChanged, applied to the OHP component's Condition: a
    ''' cleared combo stores 0, otherwise the item's Id.
    ''' </summary>
    Private Sub comboBoxOHP_ValueChanged(sender As Object, e As EventArgs)

        Dim wait = New WaitCursor(Me)

        If Not _inspectionIsClosed Then
            Dim c As UltraComboEditor = CType(sender, UltraComboEditor)
            CType(CType(CType(c, System.Windows.Forms.Control).Tag, comboBoxTag).Component, InspectionOHPComponent).Condition = CInt(IIf(Convert.ToString(c.Value) = "", Nothing, c.Value))
            c = Nothing
        End If

    End Sub

#End Region


End Class
