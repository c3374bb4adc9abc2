<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ObjectInspectionCivielCtrl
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
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Een monteur toevoegen aan lijst met standaard monteurs", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Omschrijving toevoegen aan lijst met standaards", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ObjectInspectionCivielCtrl))
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INSP_DATE", 0)
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INSP_BY", 1)
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.txtInspectedBy = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.cmdAddPersonel = New Infragistics.Win.Misc.UltraButton
        Me.cmdAddDesc = New Infragistics.Win.Misc.UltraButton
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.btnReport = New Infragistics.Win.Misc.UltraButton
        Me.txtInspectionDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.txtInspection = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cmbInspection = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel
        Me.btnCopy = New Infragistics.Win.Misc.UltraButton
        Me.btnToPDF = New Infragistics.Win.Misc.UltraButton
        Me.btnPrint = New Infragistics.Win.Misc.UltraButton
        Me.btnCloseInspection = New Infragistics.Win.Misc.UltraButton
        Me.btnAddDocument = New Infragistics.Win.Misc.UltraButton
        Me.btnNew = New Infragistics.Win.Misc.UltraButton
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraExplorerBarContainerControl1.SuspendLayout()
        CType(Me.txtInspectedBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInspectionDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInspection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbInspection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtInspectedBy)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmdAddPersonel)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmdAddDesc)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtDescription)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.btnReport)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtInspectionDate)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel4)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel3)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel1)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtInspection)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbInspection)
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(28, 49)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(851, 90)
        Me.UltraExplorerBarContainerControl1.TabIndex = 0
        '
        'txtInspectedBy
        '
        Me.txtInspectedBy.Location = New System.Drawing.Point(133, 58)
        Me.txtInspectedBy.Name = "txtInspectedBy"
        Me.txtInspectedBy.Size = New System.Drawing.Size(442, 21)
        Me.txtInspectedBy.TabIndex = 9
        Me.txtInspectedBy.Tag = "FLU004"
        '
        'cmdAddPersonel
        '
        Me.cmdAddPersonel.Location = New System.Drawing.Point(581, 57)
        Me.cmdAddPersonel.Name = "cmdAddPersonel"
        Me.cmdAddPersonel.Size = New System.Drawing.Size(21, 22)
        Me.cmdAddPersonel.TabIndex = 10
        Me.cmdAddPersonel.Text = "+"
        UltraToolTipInfo1.ToolTipText = "Een monteur toevoegen aan lijst met standaard monteurs"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cmdAddPersonel, UltraToolTipInfo1)
        '
        'cmdAddDesc
        '
        Me.cmdAddDesc.Location = New System.Drawing.Point(581, 31)
        Me.cmdAddDesc.Name = "cmdAddDesc"
        Me.cmdAddDesc.Size = New System.Drawing.Size(21, 22)
        Me.cmdAddDesc.TabIndex = 7
        Me.cmdAddDesc.Text = "+"
        UltraToolTipInfo2.ToolTipText = "Omschrijving toevoegen aan lijst met standaards"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cmdAddDesc, UltraToolTipInfo2)
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(133, 31)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(442, 21)
        Me.txtDescription.TabIndex = 6
        Me.txtDescription.Tag = "FLD_OM"
        '
        'btnReport
        '
        Me.btnReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.btnReport.Appearance = Appearance2
        Me.btnReport.ImageSize = New System.Drawing.Size(20, 20)
        Me.btnReport.ImageTransparentColor = System.Drawing.Color.White
        Me.btnReport.Location = New System.Drawing.Point(704, 49)
        Me.btnReport.Name = "btnReport"
        Me.btnReport.Size = New System.Drawing.Size(144, 31)
        Me.btnReport.TabIndex = 11
        Me.btnReport.Visible = False
        '
        'txtInspectionDate
        '
        Me.txtInspectionDate.Location = New System.Drawing.Point(477, 4)
        Me.txtInspectionDate.Name = "txtInspectionDate"
        Me.txtInspectionDate.Size = New System.Drawing.Size(98, 21)
        Me.txtInspectionDate.TabIndex = 4
        Me.txtInspectionDate.Tag = "FLU002"
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Location = New System.Drawing.Point(378, 8)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(61, 21)
        Me.UltraLabel4.TabIndex = 3
        Me.UltraLabel4.Text = "Datum"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Location = New System.Drawing.Point(1, 63)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel3.TabIndex = 8
        Me.UltraLabel3.Text = "Door"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(0, 35)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 5
        Me.UltraLabel2.Text = "Omschrijving"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(1, 7)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Inspectie"
        '
        'txtInspection
        '
        Me.txtInspection.Location = New System.Drawing.Point(133, 3)
        Me.txtInspection.Name = "txtInspection"
        Me.txtInspection.Size = New System.Drawing.Size(100, 21)
        Me.txtInspection.TabIndex = 2
        Me.txtInspection.TabStop = False
        Me.txtInspection.Tag = "FLD_ID"
        Me.txtInspection.Visible = False
        '
        'cmbInspection
        '
        '
        '
        '
        Me.cmbInspection.CheckedListSettings.CheckStateMember = ""
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.Caption = "Code"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn3.Header.Caption = "Omschrijving"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 200
        UltraGridColumn4.Header.Caption = "Datum"
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn5.Header.Caption = "Door"
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5})
        Me.cmbInspection.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.cmbInspection.DisplayMember = "FLD_ID"
        Me.cmbInspection.Location = New System.Drawing.Point(133, 3)
        Me.cmbInspection.Name = "cmbInspection"
        Me.cmbInspection.Size = New System.Drawing.Size(197, 22)
        Me.cmbInspection.TabIndex = 1
        Me.cmbInspection.Tag = ""
        Me.cmbInspection.ValueMember = "KEYID"
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnCopy)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnToPDF)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnPrint)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnCloseInspection)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnAddDocument)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnNew)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 413)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(900, 42)
        Me.UltraPanel1.StyleSetName = "ButtonPanel"
        Me.UltraPanel1.TabIndex = 49
        '
        'btnCopy
        '
        Me.btnCopy.Location = New System.Drawing.Point(406, 6)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(80, 29)
        Me.btnCopy.TabIndex = 5
        Me.btnCopy.Text = "Kopieer"
        '
        'btnToPDF
        '
        Me.btnToPDF.Location = New System.Drawing.Point(314, 6)
        Me.btnToPDF.Name = "btnToPDF"
        Me.btnToPDF.Size = New System.Drawing.Size(86, 29)
        Me.btnToPDF.TabIndex = 3
        Me.btnToPDF.Text = "Naar PDF"
        Me.btnToPDF.Visible = False
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(222, 6)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(86, 29)
        Me.btnPrint.TabIndex = 2
        Me.btnPrint.Text = "Afdrukken"
        Me.btnPrint.Visible = False
        '
        'btnCloseInspection
        '
        Me.btnCloseInspection.Location = New System.Drawing.Point(100, 6)
        Me.btnCloseInspection.Name = "btnCloseInspection"
        Me.btnCloseInspection.Size = New System.Drawing.Size(116, 29)
        Me.btnCloseInspection.TabIndex = 1
        Me.btnCloseInspection.Text = "Inspectie afsluiten"
        '
        'btnAddDocument
        '
        Me.btnAddDocument.Location = New System.Drawing.Point(492, 6)
        Me.btnAddDocument.Name = "btnAddDocument"
        Me.btnAddDocument.Size = New System.Drawing.Size(126, 29)
        Me.btnAddDocument.TabIndex = 4
        Me.btnAddDocument.Text = "Document toevoegen"
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(14, 6)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(80, 29)
        Me.btnNew.TabIndex = 0
        Me.btnNew.Text = "Nieuw"
        '
        'UltraExplorerBar1
        '
        Me.UltraExplorerBar1.AutoScrollStyle = Infragistics.Win.UltraWinExplorerBar.AutoScrollStyle.Item
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl1)
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarGroup1.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup1.Settings.ContainerHeight = 90
        UltraExplorerBarGroup1.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.Office2007
        UltraExplorerBarGroup1.Tag = " conform BRL 14020/01"
        UltraExplorerBarGroup1.Text = "Inspectie"
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1})
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(0, 0)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.ShowDefaultContextMenu = False
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(900, 413)
        Me.UltraExplorerBar1.TabIndex = 50
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'ObjectInspectionSAM2Ctrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UltraExplorerBar1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Name = "ObjectInspectionSAM2Ctrl"
        Me.Size = New System.Drawing.Size(900, 455)
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.PerformLayout()
        CType(Me.txtInspectedBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInspectionDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInspection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbInspection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBar1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents btnCloseInspection As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAddDocument As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNew As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraExplorerBar1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents UltraExplorerBarContainerControl1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents txtInspectionDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtInspection As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnReport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmbInspection As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents btnPrint As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnToPDF As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtDescription As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmdAddDesc As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents cmdAddPersonel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtInspectedBy As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents btnCopy As Infragistics.Win.Misc.UltraButton
End Class
