<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DashboardMapItem
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.ObjectsOnMap1 = New Galderia.SAM.Win.WinApp.ObjectsOnMap()
        Me.SuspendLayout()
        '
        'ObjectsOnMap1
        '
        Me.ObjectsOnMap1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ObjectsOnMap1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ObjectsOnMap1.Location = New System.Drawing.Point(3, 3)
        Me.ObjectsOnMap1.Name = "ObjectsOnMap1"
        Me.ObjectsOnMap1.Size = New System.Drawing.Size(198, 187)
        Me.ObjectsOnMap1.TabIndex = 0
        '
        'DashboardMapItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ObjectsOnMap1)
        Me.Name = "DashboardMapItem"
        Me.Size = New System.Drawing.Size(206, 194)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ObjectsOnMap1 As Galderia.SAM.Win.WinApp.ObjectsOnMap

End Class
