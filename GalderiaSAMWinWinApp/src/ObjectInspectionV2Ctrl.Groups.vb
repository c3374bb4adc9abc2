' Fills the inspection screen's explorer bar from the loaded inspection and rebuilds its dynamic
' groups. LoadInspection copies the inspection into the header editors, sets read-only state from
' the inspection state and the cached authorizations, and adds a pump selector group when there is
' more than one pump. It then calls CreateGroups for the inspection-level groups and
' CreatePumpGroups for the selected pump. Finally it loads measurements and documents. The first
' five explorer bar groups are fixed and never removed, and each dynamic group gets a groupTag
' that later passes use to decide what to remove and what to collapse. _dataIsLoading stays True
' for the whole load, and _containerCount numbers every container added.
Imports Galderia.SAM.BL
Imports BelmeDex.AldeNor.SmartWare.Library
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions

Partial Public Class ObjectInspectionV2Ctrl
    Inherits System.Windows.Forms.UserControl

#Region " private variables"

#End Region

#Region " private methods"

    ''' <summary>
    ''' Rebuilds the whole view for _inspection. It drops every group past the five fixed ones, so
    ''' calling it again for another inspection does not stack groups.
    ''' </summary>
    Private Sub LoadInspection()
        ' remove all existing groups
        Do While Me.UltraExplorerBar1.Groups.Count > 5
            Me.UltraExplorerBar1.Groups.RemoveAt(Me.UltraExplorerBar1.Groups.Count - 1)
        Loop
        _tabIndexCount = 1

        ' Container names and tab indices continue from 5, after the fixed groups' containers, so
        ' each new container gets a distinct "ContainerN" name.
        _containerCount = 5
        _dataIsLoading = True

        ' hide output button
        Me.dbtnOutput.Visible = False

        _inspectionId = _inspection.Id
        ' The inspection counts as closed when its state is "2" or the user lacks the update
        ' authorization. Every editor's ReadOnly flag and the save and close buttons follow this
        ' one value.
        _inspectionIsClosed = _inspection.State = "2" Or Not main.HasWinAuthorizationFromCache(AutorisatieGrondslag.AccesControle.Updaten, "FRU005")

        Me.txtInspection.Text = _inspection.Key
        Me.txtInspection.ReadOnly = True

        With Me.txtDescription
            .Text = _inspection.Description
            .ReadOnly = _inspectionIsClosed
            .DropDownButtonDisplayStyle = If(_inspectionIsClosed, Infragistics.Win.ButtonDisplayStyle.Never, Infragistics.Win.ButtonDisplayStyle.OnMouseEnter)
        End With

        With Me.txtRemarks
            .Text = _inspection.Remarks
            .ReadOnly = _inspectionIsClosed
        End With
        Me.txtInspectionDate.Value = _inspection.InspectionDate
        Me.txtInspectionDate.ReadOnly = _inspectionIsClosed

        Dim selectedPump As InspectionPump
        Dim tabIndexPumpControls As Integer = 0
        ' Walks backwards so that removing an item does not shift the indices still to be visited.
        ' States "2", "3" and "4" are removed here and only the current one is added back, so they
        ' appear only when already set. For example, with state "3" the list ends with "Vervallen"
        ' but not "Afgesloten" or "Offline".
        For i As Integer = Me.cmbStatus.ValueList.ValueListItems.Count - 1 To 0 Step -1
            Dim vli As Infragistics.Win.ValueListItem = Me.cmbStatus.ValueList.ValueListItems(i)
            If vli.DataValue = "4" Then
                Me.cmbStatus.ValueList.ValueListItems.Remove(vli)
            End If
            If vli.DataValue = "3" Then
                Me.cmbStatus.ValueList.ValueListItems.Remove(vli)
            End If
            If vli.DataValue = "2" Then
                Me.cmbStatus.ValueList.ValueListItems.Remove(vli)
            End If
        Next
        If Me._inspection.State = "4" Then
            Me.cmbStatus.ValueList.ValueListItems.Add("4").DisplayText = "Offline"
        End If
        If Me._inspection.State = "3" Then
            Me.cmbStatus.ValueList.ValueListItems.Add("3").DisplayText = "Vervallen"
        End If
        If Me._inspection.State = "2" Then
            Me.cmbStatus.ValueList.ValueListItems.Add("2").DisplayText = "Afgesloten"
        End If

        Me.cmbStatus.Value = _inspection.State
        Me.cmbStatus.ReadOnly = _inspectionIsClosed

        With Me.txtInspectedBy
            .Items.Clear()
            ' The leading DBNull item with empty text lets the user clear the inspected-by choice.
            .Items.Add(New Infragistics.Win.ValueListItem(DBNull.Value, ""))
            For Each baseModelValue As baseModelValueItem In _inspection.Fields("inspectedby").Values
                .Items.Add(New Infragistics.Win.ValueListItem(baseModelValue.Id, baseModelValue.Description))
            Next
            .Text = _inspection.InspectedBy
            .ReadOnly = _inspectionIsClosed
            .DropDownButtonDisplayStyle = If(_inspectionIsClosed, Infragistics.Win.ButtonDisplayStyle.Never, Infragistics.Win.ButtonDisplayStyle.OnMouseEnter)
        End With
        With Me.cmbPersonel
            Me.cmbPersonel.ReadOnly = _inspectionIsClosed
            .DataSource = _inspection.Fields("inspector").Values
            .DisplayMember = "Description"
            .ValueMember = "Id"
            ' An inspector id of 0 means none, so the combo is left without a value instead of
            ' looking for an item with Id 0.
            .Value = IIf(_inspection.Inspector = 0, Nothing, _inspection.Inspector)
        End With

        Me.cmbSupplier.ReadOnly = _inspectionIsClosed
        ' The supplier label and combo are shown only when the inspection offers supplier values.
        ' The label text comes from the admin setting "NAMESUPPLIER", falling back to
        ' "Leverancier".
        If _inspection.Fields("supplier").Values.Count > 0 Then
            With Me.cmbSupplier
                .DataSource = _inspection.Fields("supplier").Values
                .DisplayMember = "Description"
                .ValueMember = "Id"
                .Value = IIf(_inspection.Supplier = 0, Nothing, _inspection.Supplier)
            End With
            Me.lblSupplier.Text = Main.GetAdminInfo("NAMESUPPLIER", "Leverancier", False)
            Me.lblSupplier.Visible = True
            Me.cmbSupplier.Visible = True
        End If

        Me.txtDescription.Enabled = True
        Me.txtRemarks.Enabled = True
        Me.txtInspectedBy.Enabled = True
        Me.cmbPersonel.Enabled = True
        Me.cmbSupplier.Enabled = True
        Me.txtInspectionDate.Enabled = True
        Me.cmbStatus.Enabled = True

        ' set autorisation access
        Me.btnSave.Visible = True
        Me.btnCloseInspection.Visible = Not _inspectionIsClosed
        Me.btnSave.Visible = Not _inspectionIsClosed

        Me.btnAddDocument.Visible = main.HasWinAuthorizationFromCache(AutorisatieGrondslag.AccesControle.Koppelen, "FRU005")

        ' create pumps
        If (Main.SAMConfig.CurrentSupplier.Id > 0 AndAlso Me.cmbSupplier.Value IsNot Nothing) Then 'Regulier (gekoppeld)
            ' When a current supplier is configured and the inspection already has a supplier, the
            ' supplier can no longer be changed.
            Me.cmbSupplier.Enabled = False
        End If
        tabIndexPumpControls = 0
        ' Only with two or more pumps is a selector group built. Its buttons are 145 px wide and
        ' placed 150 px apart, starting at x = 10, so the third button starts at 310. The first
        ' pump's button gets the selected style and becomes selectedPump. The group is tagged with
        ' groupTag(True), which CreateGroups checks through IsPumps.
        If _inspection.Pumps.Count > 1 Then
            Dim pumpContainerCtrl As New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
            pumpContainerCtrl.Location = New System.Drawing.Point(28, 47)
            pumpContainerCtrl.Name = "Container" & _containerCount
            pumpContainerCtrl.TabIndex = _containerCount
            _containerCount += 1
            pumpContainerCtrl.Size = New System.Drawing.Size(699, 40)
            Dim pumpGroup As New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
            pumpGroup.Container = pumpContainerCtrl
            pumpGroup.Settings.ContainerHeight = 40
            pumpGroup.Expanded = True
            pumpGroup.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.Office2007
            pumpGroup.Tag = New groupTag(True)
            pumpGroup.Tag.Filled = True
            Me.UltraExplorerBar1.Controls.Add(pumpContainerCtrl)
            Me.UltraExplorerBar1.Groups.Add(pumpGroup)
            pumpGroup.Text = "Pompen"
            Dim pumpLeft As Integer = 10
            For Each pump As InspectionPump In _inspection.Pumps
                Dim btnpump As New Infragistics.Win.Misc.UltraButton
                btnpump.Text = pump.Description
                btnpump.Tag = pump
                If selectedPump Is Nothing Then
                    selectedPump = pump
                    btnpump.StyleSetName = "ControlButtonPumpSelected"
                Else
                    btnpump.StyleSetName = "ControlButtonPump"
                End If
                btnpump.Location = New System.Drawing.Point(pumpLeft, 0)
                btnpump.Size = New System.Drawing.Size(145, 40)
                pumpContainerCtrl.Controls.Add(btnpump)
                AddHandler btnpump.Click, AddressOf btnPump_Click
                btnpump.Visible = True
                btnpump.TabIndex = tabIndexPumpControls
                tabIndexPumpControls += 1
                pumpLeft += 150
            Next
        Else
            ' With exactly one pump there is no selector, and that pump is used directly. With no
            ' pumps selectedPump stays Nothing and no pump groups are built.
            If selectedPump Is Nothing And _inspection.Pumps.Count > 0 Then
                selectedPump = _inspection.Pumps.Item(0)
            End If
        End If
        ' Inspection-level groups are appended first. CreatePumpGroups then inserts the pump's
        ' groups ahead of them, at index 5 or 6.
        CreateGroups(_inspection.Groups)

        If Not selectedPump Is Nothing Then
            CreatePumpGroups(selectedPump)
        End If

        ' show output dropdownbutton
        Me.dbtnOutput.Visible = True
        ' Index 2 is the fixed documents group.
        Me.UltraExplorerBar1.Groups(2).Visible = True ' show documents
        Me.btnCopy.Visible = Main.HasWinAuthorizationFromCache(AutorisatieGrondslag.AccesControle.Aanmaken, "FRU005")

        ' load measurements
        LoadMeasurements()

        ' load documents
        LoadDocuments()
        _dataIsLoading = False
    End Sub


    ''' <summary>
    ''' Online, the measurements group (fixed index 3) is shown only with read authorization on
    ''' "FRU026". Its container is cleared first and the measurements are displayed with the
    ''' inspection's closed state. Offline, the container is not cleared, and the group is shown
    ''' only when DisplayMeasurements returns True. In that case the read-only flag passed is always
    ''' False.
    ''' </summary>
    Private Sub LoadMeasurements()
        ' create measurements
        If Not Main.IsInOfflineMode Then
            If main.HasWinAuthorizationFromCache(AutorisatieGrondslag.AccesControle.Lezen, "FRU026") Then ' 3 = meting

                Me.UltraExplorerBar1.Groups.Item(3).Visible = True
                Me.UltraExplorerBarContainerControl4.Controls.Clear()
                _inspection.Measurements.DisplayMeasurements(UltraExplorerBarContainerControl4, _inspectionIsClosed)
            Else
                Me.UltraExplorerBar1.Groups.Item(3).Visible = False
            End If
        Else
            ' in offlinemode
            If _inspection.Measurements.DisplayMeasurements(UltraExplorerBarContainerControl4, False) Then
                Me.UltraExplorerBar1.Groups.Item(3).Visible = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Builds one collapsed explorer bar group, with an 82 px container, for each InspectionGroup,
    ''' and returns the first one created. It returns Nothing when groups is empty. Without a pump,
    ''' groups are appended at the end. With a pump, they are inserted in dictionary order starting
    ''' at preIndex, so they sit between the fixed groups (or the pump selector) and the
    ''' inspection-level groups.
    ''' </summary>
    Private Function CreateGroups(ByRef groups As Dictionary(Of String, InspectionGroup), Optional ByRef pump As InspectionPump = Nothing) As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim firstGroup As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = Nothing
        Dim pumpFolder As String = "" ' set muv vervangen
        ' voor reguliere pompen maakten (pomp tussen 1 en 5)
        Dim actGroupId As String
        Dim actGroup As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = Nothing
        Dim actContainer As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Dim currentWaitCursor As WaitCursor = New WaitCursor(Me)

        Dim preIndex As Integer = 5
        ' remove all groups to create INSIDE create measurements

        For i As Integer = Me.UltraExplorerBar1.Groups.Count - 1 To 5 Step -1
            If CType(Me.UltraExplorerBar1.Groups(i).Tag, groupTag).IsPumps Then
                preIndex = 6
            End If
            ' verwijder de pompen grouptag
            If Me.UltraExplorerBar1.Groups(i).Tag Is Nothing OrElse CType(Me.UltraExplorerBar1.Groups(i).Tag, groupTag).IsPump Then
                Me.UltraExplorerBar1.Groups.RemoveAt(i)
            End If

        Next


        For Each grp As InspectionGroup In groups.Values

            actContainer = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
            actContainer.Location = New System.Drawing.Point(28, 47)
            actContainer.Name = "Container" & _containerCount
            actContainer.Size = New System.Drawing.Size(699, 82)

            actGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
            actGroup.Container = actContainer

            actGroup.Settings.ContainerHeight = 82
            actGroup.Expanded = False
            actGroup.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.Office2007
            ' The tag keeps the source group and pump, and later passes read it through IsPump and
            ' Filled.
            actGroup.Tag = New groupTag(grp, pump)
            actGroup.Settings.AppearancesSmall.Appearance.BackColor = Color.White
            If firstGroup Is Nothing Then
                firstGroup = actGroup
            End If

            Me.UltraExplorerBar1.Controls.Add(actContainer)
            actContainer.TabIndex = _containerCount

            _containerCount += 1

            If pump Is Nothing Then
                Me.UltraExplorerBar1.Groups.Add(actGroup)

            Else
                Me.UltraExplorerBar1.Groups.Insert(preIndex, actGroup)

                preIndex = preIndex + 1

            End If
            ' group is source
            Select Case grp.Id
                Case "1"
                    pumpFolder = ""
                    If Not pump Is Nothing AndAlso pump.Description.Length > 0 Then
                        pumpFolder = pump.Description
                        actGroup.Text = pumpFolder
                    Else
                        actGroup.Text = "Pomp"
                    End If
                Case "2"
                    actGroup.Text = String.Format("Mechanische installatie {0}", pumpFolder)
                Case "3"
                    actGroup.Text = String.Format("Electrische installatie {0}", pumpFolder)
                Case "4"
                    actGroup.Text = String.Format("Bouwkundig {0}", pumpFolder)
                Case Else
                    actGroupId = grp.Id
                    ' When the first space-separated token of the id is numeric, the id is
                    ' replaced by GetLastTokens(-1, " ") before it is used in the title.
                    If actGroupId.GetFirstToken(" "c).IsNumeric Then
                        actGroupId = actGroupId.GetLastTokens(-1, " "c)
                    End If
                    actGroup.Text = String.Format("{0} {1}", actGroupId, pumpFolder)
            End Select


        Next

        ' Walks back from the end and collapses every group until the first IsPump group is
        ' reached. This leaves the newly inserted pump groups as they are and collapses the
        ' inspection-level groups after them.
        If Not pump Is Nothing Then
            ' collapse other groups (except pumps)
            For i As Integer = Me.UltraExplorerBar1.Groups.Count - 1 To 5 Step -1
                If CType(Me.UltraExplorerBar1.Groups(i).Tag, groupTag).IsPump Then
                    Exit For
                End If
                Me.UltraExplorerBar1.Groups.Item(i).Expanded = False
            Next
        End If
        Return firstGroup
    End Function

    ''' <summary>
    ''' Resets every pump button in the same container to the normal style, marks the clicked one as
    ''' selected, and rebuilds the pump groups. The button's Tag holds the InspectionPump set in
    ''' LoadInspection, and the late-bound sender.tag access depends on Option Strict being off.
    ''' </summary>
    Private Sub btnPump_Click(ByVal sender As Object, ByVal e As EventArgs)
        For Each ctrl As Object In DirectCast(sender, Infragistics.Win.Misc.UltraButton).Parent.Controls
            If TypeOf ctrl Is Infragistics.Win.Misc.UltraButton Then
                If TypeOf DirectCast(ctrl, Infragistics.Win.Misc.UltraButton).Tag Is InspectionPump Then
                    DirectCast(ctrl, Infragistics.Win.Misc.UltraButton).StyleSetName = "ControlButtonPump"
                End If
            End If
        Next
        DirectCast(sender, Infragistics.Win.Misc.UltraButton).StyleSetName = "ControlButtonPumpSelected"

        CreatePumpGroups(sender.tag)
    End Sub


    ''' <summary>
    ''' Only a pump with at least one group triggers CreateGroups. Otherwise the method returns
    ''' Nothing, and the previous pump's groups stay in place, because removal happens only inside
    ''' CreateGroups. The first new group is filled right away, marked Filled and expanded.
    ''' </summary>
    Private Function CreatePumpGroups(ByRef pump As InspectionPump) As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim currentWaitCursor As WaitCursor = New WaitCursor(Me)
        Dim firstGroup As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = Nothing

        ' create pump groups

        If pump.Groups.Count > 0 Then
            firstGroup = CreateGroups(pump.Groups, pump)

            ' fill first group
            FillGroup(firstGroup)

            CType(firstGroup.Tag, groupTag).Filled = True
            firstGroup.Expanded = True

        End If

        Return firstGroup
    End Function


    ''' <summary>
    ''' Delegates to FillComponents for the given group, passing False.
    ''' </summary>
    Private Sub FillGroup(ByVal group As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup)
        FillComponents(group, False)
    End Sub
#End Region

End Class
