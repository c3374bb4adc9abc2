''' <summary>
''' Shows a progress dialog; its write-only properties set the message, the bar maximum and the
''' close or cancel button, and Value advances the bar. The single button raises cancelAction when
''' cancelling is enabled and otherwise closes the form.
''' </summary>
Public NotInheritable Class FormProgress

    Public Event cancelAction()
    Dim _canCancel As Boolean
    Dim _mustClose As Boolean

    Private Sub ProgressForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

	Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
		If _canCancel Then
			RaiseEvent cancelAction()
		Else
			Me.Close()
		End If
	End Sub

	WriteOnly Property ShowClose() As Boolean
		Set(value As Boolean)
			Me._mustClose = value

			If Me._mustClose Then
				btnClose.Visible = True
				btnClose.Text = "Sluiten"
			End If
		End Set
	End Property

	WriteOnly Property ShowCancel() As Boolean
		Set(value As Boolean)
			Me._canCancel = value
			btnClose.Visible = value
		End Set
	End Property

	WriteOnly Property Text() As String
		Set(value As String)
			lblText.Text = value
			lblText.Refresh()
		End Set
	End Property

	WriteOnly Property Total() As Integer
		Set(value As Integer)
			' Sets the bar back to zero before changing the maximum, so each new total starts from
			' empty.
			UltraProgressBar1.Value = 0
			UltraProgressBar1.Maximum = value
		End Set
	End Property

	Property Value() As Integer
		Get
			Return UltraProgressBar1.Value
		End Get
		Set(value As Integer)
			' A value above Maximum is ignored and the bar stays where it was, but the refresh
			' still runs.
			If value <= UltraProgressBar1.Maximum Then UltraProgressBar1.Value = value
			UltraProgressBar1.Refresh()
		End Set
	End Property

End Class
