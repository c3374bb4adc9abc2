''' <summary>
''' Wraps a FormProgress window to report progress, busy states and cancellation to callers. Each
''' Show method sets the text, the total and whether the close button is visible, then shows the
''' window over the main form. On the first show it pumps Application.DoEvents until the Shown event
''' clears formMustBeBuild. A cancel click raises CancelAction with Cancel set to True, and
''' IsCancelled becomes True only if no handler resets it. ShowContinuousProgress starts a 500 ms
''' timer that steps the bar and reverses direction at either end; ShowProgress and Hide stop that
''' timer.
''' </summary>
Public Class ProgressForm

    Public Event CancelAction(ByRef Cancel As Boolean)
    Private WithEvents formProgress As New FormProgress
    Private WithEvents autoRunTimer As New Timers.Timer
    Private formMustBeBuild As Boolean = True

    Public WriteOnly Property Message() As String
        Set(ByVal value As String)
            formProgress.Text = value
        End Set
    End Property

    Public WriteOnly Property Maximum() As Integer
        Set(ByVal value As Integer)
            formProgress.Total = value
        End Set
    End Property

    Public Property Value() As Integer
        Get
            Return formProgress.Value
        End Get

        Set(ByVal value As Integer)
            formProgress.Value = value
            Application.DoEvents()
        End Set
    End Property

    Public Sub Addvalue()
        Addvalue(1)
    End Sub
    Public Sub Addvalue(ByVal value As Integer)
        Me.Value = formProgress.UltraProgressBar1.Value + value
    End Sub

    Private Sub Show()
        formProgress.Show(Main.MainForm)

        While formMustBeBuild
            Application.DoEvents()
        End While
    End Sub

    Public Sub ShowProgress(ByVal canCancel As Boolean)
        ShowProgress("", -1, canCancel)
    End Sub

    Public Sub ShowProgress(ByVal Message As String, ByVal Maximum As Integer, ByVal canCancel As Boolean)
        autoRunTimer.Stop()

        If Maximum >= 0 Then formProgress.Total = Maximum
        If Len(Message) > 0 Then formProgress.Text = Message
        formProgress.UltraProgressBar1.Text = "[Formatted]"
        formProgress.Value = 0
        formProgress.btnClose.Visible = canCancel
        IsCancelled = False
        Show()

        Application.DoEvents()
    End Sub

    Public Sub ShowProgress(ByVal Maximum As Integer, ByVal canCancel As Boolean)
        ShowProgress("", Maximum, canCancel)
    End Sub

    Public Sub ShowProgress(ByVal Message As String)
        ShowProgress(Message, -1, False)
    End Sub

    Public Sub ShowProgress(ByVal Message As String, ByVal Maximum As Integer)
        ShowProgress(Message, Maximum, False)
    End Sub


    Public Sub ShowBusy(ByVal Message As String, Optional ByVal canCancel As Boolean = False)
        If Len(Message) > 0 Then formProgress.Text = Message
        formProgress.UltraProgressBar1.Text = "Even geduld..."
        formProgress.btnClose.Visible = canCancel
        Show()
    End Sub

    Public Sub ShowContinuousProgress(ByVal Message As String, Optional ByVal canCancel As Boolean = False)
        If Len(Message) > 0 Then formProgress.Text = Message
        autoRunTimer.Interval = 500
        autoRunTimer.SynchronizingObject = formProgress
        autoRunTimer.Start()
        formProgress.UltraProgressBar1.Text = "Even geduld..."
        formProgress.btnClose.Visible = canCancel
        Show()
    End Sub

    Public Sub Hide()
        autoRunTimer.Stop()
        formProgress.Hide()
    End Sub

    Public Property IsCancelled() As Boolean

    Public Property Result As String

    Private Sub formProgress_cancelAction() Handles formProgress.cancelAction
        Dim cancel As Boolean = True
        RaiseEvent CancelAction(cancel)
        If cancel Then
            IsCancelled = True
        End If
    End Sub

    Private Sub formProgress_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles formProgress.Shown
        formMustBeBuild = False
    End Sub

    Public Sub ShowCloseButton(ByVal message As String)
        formProgress.Text = message
        ShowCloseButton()
    End Sub

    Public Sub ShowCloseButton()
        formProgress.ShowClose = True
    End Sub

    Private Sub autoRunTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles autoRunTimer.Elapsed
        Dim currentValue As Integer = formProgress.UltraProgressBar1.Value
        Dim maxValue As Integer = formProgress.UltraProgressBar1.Maximum
        Dim minValue As Integer = formProgress.UltraProgressBar1.Minimum
        Dim aStep As Integer = formProgress.UltraProgressBar1.Step

        If currentValue = maxValue AndAlso aStep > 0 OrElse currentValue = minValue AndAlso aStep < 0 Then
            formProgress.UltraProgressBar1.Step *= -1
        End If
        formProgress.UltraProgressBar1.PerformStep()
    End Sub
End Class
