' Stand-in for Infragistics.Win.UltraWinToolTip (not available here), built on the Windows Forms ToolTip.
Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinToolTip

    Public Class UltraToolTipInfo
        Public Sub New()
        End Sub

        Public Sub New(toolTipText As String, toolTipImage As ToolTipImage, toolTipTitle As String, enabled As DefaultableBoolean)
            Me.ToolTipText = toolTipText
            Me.ToolTipImage = toolTipImage
            Me.ToolTipTitle = toolTipTitle
            Me.Enabled = enabled
        End Sub

        Public Property ToolTipText As String
        Public Property ToolTipImage As ToolTipImage
        Public Property ToolTipTitle As String
        Public Property Enabled As DefaultableBoolean
    End Class

    Public Class UltraToolTipManager
        Inherits Component
        Private ReadOnly _toolTip As New ToolTip()
        Private ReadOnly _infos As New Dictionary(Of Control, UltraToolTipInfo)
        Private _shownOn As Control

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property ContainingControl As ContainerControl

        Public Sub SetUltraToolTip(control As Control, info As UltraToolTipInfo)
            _infos(control) = info
            Dim show = info IsNot Nothing AndAlso info.Enabled <> DefaultableBoolean.False
            _toolTip.SetToolTip(control, If(show, info.ToolTipText, Nothing))
            If show AndAlso Not String.IsNullOrEmpty(info.ToolTipTitle) Then _toolTip.ToolTipTitle = info.ToolTipTitle
        End Sub

        Public Function GetUltraToolTip(control As Control) As UltraToolTipInfo
            Dim info As UltraToolTipInfo = Nothing
            If Not _infos.TryGetValue(control, info) Then
                info = New UltraToolTipInfo()
                _infos(control) = info
            End If
            Return info
        End Function

        ' Shows the control's tooltip at the mouse now.
        Public Sub ShowToolTip(control As Control)
            Dim info As UltraToolTipInfo = Nothing
            If Not _infos.TryGetValue(control, info) OrElse info Is Nothing OrElse String.IsNullOrEmpty(info.ToolTipText) Then Return
            _shownOn = control
            Dim p = control.PointToClient(Cursor.Position)
            _toolTip.Show(info.ToolTipText, control, p.X + 12, p.Y + 16, 5000)
        End Sub

        Public Sub HideToolTip()
            If _shownOn IsNot Nothing Then _toolTip.Hide(_shownOn)
            _shownOn = Nothing
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _toolTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
