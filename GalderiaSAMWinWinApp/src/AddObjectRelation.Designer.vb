<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddObjectRelation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Cancel = New Infragistics.Win.Misc.UltraButton()
        Me.Ok = New Infragistics.Win.Misc.UltraButton()
        Me.txtRelationType = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtObject1 = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblRelation1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtObject2 = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblRelation2 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnSwitchObject = New Infragistics.Win.Misc.UltraButton()
        CType(Me.txtRelationType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtObject1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtObject2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(466, 93)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(86, 24)
        Me.Cancel.TabIndex = 19
        Me.Cancel.Text = "Annuleer"
        '
        'Ok
        '
        Me.Ok.Location = New System.Drawing.Point(374, 93)
        Me.Ok.Name = "Ok"
        Me.Ok.Size = New System.Drawing.Size(86, 24)
        Me.Ok.TabIndex = 18
        Me.Ok.Text = "OK"
        '
        'txtRelationType
        '
        Me.txtRelationType.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.txtRelationType.AutoSuggestFilterMode = Infragistics.Win.AutoSuggestFilterMode.Contains
        Me.txtRelationType.Location = New System.Drawing.Point(112, 12)
        Me.txtRelationType.Name = "txtRelationType"
        Me.txtRelationType.Size = New System.Drawing.Size(406, 21)
        Me.txtRelationType.StyleSetName = "ControlObjectEditor"
        Me.txtRelationType.TabIndex = 21
        Me.txtRelationType.Tag = "FLU003"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(6, 17)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(85, 23)
        Me.UltraLabel2.TabIndex = 20
        Me.UltraLabel2.Text = "Relatie"
        '
        'txtObject1
        '
        Me.txtObject1.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.txtObject1.AutoSuggestFilterMode = Infragistics.Win.AutoSuggestFilterMode.Contains
        Me.txtObject1.LimitToList = True
        Me.txtObject1.Location = New System.Drawing.Point(112, 39)
        Me.txtObject1.Name = "txtObject1"
        Me.txtObject1.Size = New System.Drawing.Size(406, 21)
        Me.txtObject1.StyleSetName = "ControlObjectEditor"
        Me.txtObject1.TabIndex = 23
        Me.txtObject1.Tag = "FLU001"
        '
        'lblRelation1
        '
        Me.lblRelation1.Location = New System.Drawing.Point(6, 44)
        Me.lblRelation1.Name = "lblRelation1"
        Me.lblRelation1.Size = New System.Drawing.Size(85, 23)
        Me.lblRelation1.TabIndex = 22
        Me.lblRelation1.Text = "Voorziening 1"
        '
        'txtObject2
        '
        Me.txtObject2.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.txtObject2.AutoSuggestFilterMode = Infragistics.Win.AutoSuggestFilterMode.Contains
        Me.txtObject2.LimitToList = True
        Me.txtObject2.Location = New System.Drawing.Point(112, 66)
        Me.txtObject2.Name = "txtObject2"
        Me.txtObject2.Size = New System.Drawing.Size(406, 21)
        Me.txtObject2.StyleSetName = "ControlObjectEditor"
        Me.txtObject2.TabIndex = 25
        Me.txtObject2.Tag = "FLU002"
        '
        'lblRelation2
        '
        Me.lblRelation2.Location = New System.Drawing.Point(6, 71)
        Me.lblRelation2.Name = "lblRelation2"
        Me.lblRelation2.Size = New System.Drawing.Size(85, 23)
        Me.lblRelation2.TabIndex = 24
        Me.lblRelation2.Text = "Voorziening 2"
        '
        'btnSwitchObject
        '
        Me.btnSwitchObject.Location = New System.Drawing.Point(524, 39)
        Me.btnSwitchObject.Name = "btnSwitchObject"
        Me.btnSwitchObject.Size = New System.Drawing.Size(28, 48)
        Me.btnSwitchObject.TabIndex = 26
        Me.btnSwitchObject.Text = "Wissel"
        '
        'AddObjectRelation
        '
        Me.AcceptButton = Me.Ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(563, 123)
        Me.Controls.Add(Me.btnSwitchObject)
        Me.Controls.Add(Me.txtObject2)
        Me.Controls.Add(Me.lblRelation2)
        Me.Controls.Add(Me.txtObject1)
        Me.Controls.Add(Me.lblRelation1)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Ok)
        Me.Controls.Add(Me.txtRelationType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddObjectRelation"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Relatie tussen voorziening toevoegen"
        CType(Me.txtRelationType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtObject1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtObject2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Ok As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtRelationType As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtObject1 As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblRelation1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtObject2 As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblRelation2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnSwitchObject As Infragistics.Win.Misc.UltraButton
End Class
