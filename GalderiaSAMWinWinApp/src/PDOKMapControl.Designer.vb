<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PDOKMapControl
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
        Me.PDOKBrowser = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'PDOKBrowser
        '
        Me.PDOKBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PDOKBrowser.Location = New System.Drawing.Point(0, 0)
        Me.PDOKBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.PDOKBrowser.Name = "PDOKBrowser"
        Me.PDOKBrowser.Size = New System.Drawing.Size(475, 297)
        Me.PDOKBrowser.TabIndex = 0
        '
        'PDOKMapControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PDOKBrowser)
        Me.Name = "PDOKMapControl"
        Me.Size = New System.Drawing.Size(475, 297)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PDOKBrowser As System.Windows.Forms.WebBrowser

End Class
