' Handles the inspection list for ObjectInspectionV2Ctrl. It guards row changes against unsaved
' edits and toggles between the inspection list and a component history pivot. The history button
' stores the visibility of groups 1–3 in fields, and the list button later restores them. The two
' buttons swap visibility, so the calls always alternate.
Imports BelmeDex.Shared.Library.Extensions

Partial Class ObjectInspectionV2Ctrl
    Inherits System.Windows.Forms.UserControl

    Private Sub ListInspections_RowClicking(ByVal sender As Object, ByVal e As ListCtrl.RowClickingEventArgs) Handles ListInspections.RowClicking

        ' A Yes answer cancels the row change so the user can go back and save. DefaultButton2
        ' makes No the Enter choice, and No lets the click go through.
        If _inspection IsNot Nothing AndAlso _inspection.IsChanged() AndAlso MsgBox("De inspectie is nog NIET opgeslagen, wilt u teruggaan om de gegevens alsnog op te slaan?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            e.Cancel = True
        End If

    End Sub

    Private Sub ListCtrl1_RowClicked(ByVal sender As Object, ByVal e As ListCtrl.RowClickedEventArgs) Handles ListInspections.RowClicked

        ' Only numeric keys load an inspection; other keys are ignored.
        If e.Key.ToString().IsNumeric() Then
            LoadInspection(CInt(e.Key))
        End If

    End Sub

    ''' <summary>
    ''' Pairs an inspection component with an explorer bar group.
    ''' </summary>
    Private Class comboBoxTag

        Public Group As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Public Component As InspectionBaseComponent

        Public Sub New(ByRef component As InspectionBaseComponent, ByVal group As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup)

            Me.Component = component
            Me.Group = group

        End Sub

    End Class

    Private Class groupTag

        Public Group As InspectionGroup
        Public Filled As Boolean
        Public IsPump As Boolean
        Public IsPumps As Boolean
        Public Pump As InspectionPump

        Public Sub New(ByVal isPumps As Boolean)

            Me.IsPumps = isPumps

        End Sub

        Public Sub New(ByRef group As InspectionGroup, ByRef pump As InspectionPump)

            Me.Pump = pump
            Me.Group = group
            ' IsPump is true exactly when a pump was passed.
            Me.IsPump = Not pump Is Nothing

        End Sub

    End Class


#Region "History btn"

    Private Sub btnHistorie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHistorie.Click
        CreatePivot()

        Me.UltraExplorerBar1.Groups(0).Text = "Inspectie component historie"
        Me.UltraExplorerBarContainerControl2.Size = New Size(Me.UltraExplorerBarContainerControl2.Size.Width, 750)

        ' These fields are what btnList_Click restores, so they must be set before the groups are
        ' hidden.
        _historyGroup1 = Me.UltraExplorerBar1.Groups(1).Visible
        UltraExplorerBar1.Groups(1).Visible = False
        _historyGroup2 = Me.UltraExplorerBar1.Groups(2).Visible
        UltraExplorerBar1.Groups(2).Visible = False
        _historyGroup3 = Me.UltraExplorerBar1.Groups(3).Visible
        UltraExplorerBar1.Groups(3).Visible = False

        ' Counts down from the last group to index 5. Group 4 is never touched. With 7 groups, 6
        ' and 5 are hidden; with 5 or fewer, nothing is.
        For i = UltraExplorerBar1.Groups.Count - 1 To 5 Step -1
            UltraExplorerBar1.Groups(i).Visible = False
        Next

        Me.btnList.Visible = True
        Me.btnHistorie.Visible = False

    End Sub

    Private Sub btnList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnList.Click

        ' Reloads the list for the current inspection before the layout is restored.
        Me.loadGrid(_inspectionId, False)

        Me.UltraExplorerBar1.Groups(0).Text = "Inspecties"

        UltraExplorerBar1.Groups(1).Visible = _historyGroup1
        UltraExplorerBar1.Groups(2).Visible = _historyGroup2
        UltraExplorerBar1.Groups(3).Visible = _historyGroup3
        ' Groups from index 5 upward become visible whatever their state was before the history
        ' view.
        For i = UltraExplorerBar1.Groups.Count - 1 To 5 Step -1
            UltraExplorerBar1.Groups(i).Visible = True
        Next

        Me.UltraExplorerBarContainerControl2.Size = New Size(Me.UltraExplorerBarContainerControl2.Size.Width, 150)
        Me.btnList.Visible = False
        Me.btnHistorie.Visible = True

    End Sub
#End Region


End Class
