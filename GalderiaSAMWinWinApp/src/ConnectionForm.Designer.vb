<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConnectionForm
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
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConnectionForm))
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnShowMapsLogC = New System.Windows.Forms.Button()
        Me.btnShowMapsErrorC = New System.Windows.Forms.Button()
        Me.lblResultMapsC = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel()
        Me.pbMapsC = New System.Windows.Forms.PictureBox()
        Me.btnShowMapsLogB = New System.Windows.Forms.Button()
        Me.btnShowMapsErrorB = New System.Windows.Forms.Button()
        Me.lblResultMapsB = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.pbMapsB = New System.Windows.Forms.PictureBox()
        Me.btnShowGoogleChartLog = New System.Windows.Forms.Button()
        Me.btnShowMapsLogA = New System.Windows.Forms.Button()
        Me.btnShowLicenceLog = New System.Windows.Forms.Button()
        Me.btnShowDataLog = New System.Windows.Forms.Button()
        Me.btnShowUpdateLog = New System.Windows.Forms.Button()
        Me.chkProxyWithUrl = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.pbGoogleChart = New System.Windows.Forms.PictureBox()
        Me.btnShowGoogleChartError = New System.Windows.Forms.Button()
        Me.lblResultGoogleChart = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnShowMapsErrorA = New System.Windows.Forms.Button()
        Me.lblResultMapsA = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.pbMapsA = New System.Windows.Forms.PictureBox()
        Me.lblResultLicense = New Infragistics.Win.Misc.UltraLabel()
        Me.lblResultData = New Infragistics.Win.Misc.UltraLabel()
        Me.lblResultUpdate = New Infragistics.Win.Misc.UltraLabel()
        Me.btnShowLicenceError = New System.Windows.Forms.Button()
        Me.btnShowDataError = New System.Windows.Forms.Button()
        Me.btnShowUpdateError = New System.Windows.Forms.Button()
        Me.btnTestConnection = New System.Windows.Forms.Button()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkDefaultUserSettings = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkHTTP10 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtChkByPassUrl = New System.Windows.Forms.TextBox()
        Me.txtWebserviceUrl = New System.Windows.Forms.TextBox()
        Me.ChkDisableExpect100Continue = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkByPass = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkIE = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.PortTextBox = New System.Windows.Forms.TextBox()
        Me.ServerTextBox = New System.Windows.Forms.TextBox()
        Me.DomainTextBox = New System.Windows.Forms.TextBox()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.UsernameTextBox = New System.Windows.Forms.TextBox()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.lblError = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.pbMapsC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbMapsB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProxyWithUrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbGoogleChart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbMapsA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.chkDefaultUserSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHTTP10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkDisableExpect100Continue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkByPass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.btnShowMapsLogC)
        Me.UltraTabPageControl1.Controls.Add(Me.btnShowMapsErrorC)
        Me.UltraTabPageControl1.Controls.Add(Me.lblResultMapsC)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel14)
        Me.UltraTabPageControl1.Controls.Add(Me.pbMapsC)
        Me.UltraTabPageControl1.Controls.Add(Me.btnShowMapsLogB)
        Me.UltraTabPageControl1.Controls.Add(Me.btnShowMapsErrorB)
        Me.UltraTabPageControl1.Controls.Add(Me.lblResultMapsB)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel13)
        Me.UltraTabPageControl1.Controls.Add(Me.pbMapsB)
        Me.UltraTabPageControl1.Controls.Add(Me.btnShowGoogleChartLog)
        Me.UltraTabPageControl1.Controls.Add(Me.btnShowMapsLogA)
        Me.UltraTabPageControl1.Controls.Add(Me.btnShowLicenceLog)
        Me.UltraTabPageControl1.Controls.Add(Me.btnShowDataLog)
        Me.UltraTabPageControl1.Controls.Add(Me.btnShowUpdateLog)
        Me.UltraTabPageControl1.Controls.Add(Me.chkProxyWithUrl)
        Me.UltraTabPageControl1.Controls.Add(Me.pbGoogleChart)
        Me.UltraTabPageControl1.Controls.Add(Me.btnShowGoogleChartError)
        Me.UltraTabPageControl1.Controls.Add(Me.lblResultGoogleChart)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel12)
        Me.UltraTabPageControl1.Controls.Add(Me.btnShowMapsErrorA)
        Me.UltraTabPageControl1.Controls.Add(Me.lblResultMapsA)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl1.Controls.Add(Me.pbMapsA)
        Me.UltraTabPageControl1.Controls.Add(Me.lblResultLicense)
        Me.UltraTabPageControl1.Controls.Add(Me.lblResultData)
        Me.UltraTabPageControl1.Controls.Add(Me.lblResultUpdate)
        Me.UltraTabPageControl1.Controls.Add(Me.btnShowLicenceError)
        Me.UltraTabPageControl1.Controls.Add(Me.btnShowDataError)
        Me.UltraTabPageControl1.Controls.Add(Me.btnShowUpdateError)
        Me.UltraTabPageControl1.Controls.Add(Me.btnTestConnection)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel3)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(647, 371)
        '
        'btnShowMapsLogC
        '
        Me.btnShowMapsLogC.Location = New System.Drawing.Point(550, 241)
        Me.btnShowMapsLogC.Name = "btnShowMapsLogC"
        Me.btnShowMapsLogC.Size = New System.Drawing.Size(89, 23)
        Me.btnShowMapsLogC.TabIndex = 39
        Me.btnShowMapsLogC.Text = "Toon log"
        '
        'btnShowMapsErrorC
        '
        Me.btnShowMapsErrorC.Location = New System.Drawing.Point(448, 241)
        Me.btnShowMapsErrorC.Name = "btnShowMapsErrorC"
        Me.btnShowMapsErrorC.Size = New System.Drawing.Size(94, 23)
        Me.btnShowMapsErrorC.TabIndex = 38
        Me.btnShowMapsErrorC.Text = "Toon fout"
        Me.btnShowMapsErrorC.Visible = False
        '
        'lblResultMapsC
        '
        Appearance7.BackColor = System.Drawing.Color.White
        Appearance7.TextHAlignAsString = "Center"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblResultMapsC.Appearance = Appearance7
        Me.lblResultMapsC.Location = New System.Drawing.Point(212, 245)
        Me.lblResultMapsC.Name = "lblResultMapsC"
        Me.lblResultMapsC.Size = New System.Drawing.Size(84, 19)
        Me.lblResultMapsC.TabIndex = 37
        Me.lblResultMapsC.Text = "NVT"
        '
        'UltraLabel14
        '
        Appearance2.BackColor = System.Drawing.Color.White
        Appearance2.TextVAlignAsString = "Middle"
        Me.UltraLabel14.Appearance = Appearance2
        Me.UltraLabel14.Location = New System.Drawing.Point(12, 245)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(194, 19)
        Me.UltraLabel14.TabIndex = 36
        Me.UltraLabel14.Text = "Verbinding met de maps server (c)"
        '
        'pbMapsC
        '
        Me.pbMapsC.Location = New System.Drawing.Point(302, 241)
        Me.pbMapsC.Name = "pbMapsC"
        Me.pbMapsC.Size = New System.Drawing.Size(56, 52)
        Me.pbMapsC.TabIndex = 35
        Me.pbMapsC.TabStop = False
        '
        'btnShowMapsLogB
        '
        Me.btnShowMapsLogB.Location = New System.Drawing.Point(550, 183)
        Me.btnShowMapsLogB.Name = "btnShowMapsLogB"
        Me.btnShowMapsLogB.Size = New System.Drawing.Size(89, 23)
        Me.btnShowMapsLogB.TabIndex = 34
        Me.btnShowMapsLogB.Text = "Toon log"
        '
        'btnShowMapsErrorB
        '
        Me.btnShowMapsErrorB.Location = New System.Drawing.Point(448, 183)
        Me.btnShowMapsErrorB.Name = "btnShowMapsErrorB"
        Me.btnShowMapsErrorB.Size = New System.Drawing.Size(94, 23)
        Me.btnShowMapsErrorB.TabIndex = 33
        Me.btnShowMapsErrorB.Text = "Toon fout"
        Me.btnShowMapsErrorB.Visible = False
        '
        'lblResultMapsB
        '
        Appearance1.BackColor = System.Drawing.Color.White
        Appearance1.TextHAlignAsString = "Center"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblResultMapsB.Appearance = Appearance1
        Me.lblResultMapsB.Location = New System.Drawing.Point(212, 187)
        Me.lblResultMapsB.Name = "lblResultMapsB"
        Me.lblResultMapsB.Size = New System.Drawing.Size(84, 19)
        Me.lblResultMapsB.TabIndex = 32
        Me.lblResultMapsB.Text = "NVT"
        '
        'UltraLabel13
        '
        Appearance3.BackColor = System.Drawing.Color.White
        Appearance3.TextVAlignAsString = "Middle"
        Me.UltraLabel13.Appearance = Appearance3
        Me.UltraLabel13.Location = New System.Drawing.Point(12, 187)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(194, 19)
        Me.UltraLabel13.TabIndex = 31
        Me.UltraLabel13.Text = "Verbinding met de maps server (b)"
        '
        'pbMapsB
        '
        Me.pbMapsB.Location = New System.Drawing.Point(302, 183)
        Me.pbMapsB.Name = "pbMapsB"
        Me.pbMapsB.Size = New System.Drawing.Size(56, 52)
        Me.pbMapsB.TabIndex = 30
        Me.pbMapsB.TabStop = False
        '
        'btnShowGoogleChartLog
        '
        Me.btnShowGoogleChartLog.Location = New System.Drawing.Point(550, 306)
        Me.btnShowGoogleChartLog.Name = "btnShowGoogleChartLog"
        Me.btnShowGoogleChartLog.Size = New System.Drawing.Size(89, 23)
        Me.btnShowGoogleChartLog.TabIndex = 29
        Me.btnShowGoogleChartLog.Text = "Toon log"
        '
        'btnShowMapsLogA
        '
        Me.btnShowMapsLogA.Location = New System.Drawing.Point(550, 125)
        Me.btnShowMapsLogA.Name = "btnShowMapsLogA"
        Me.btnShowMapsLogA.Size = New System.Drawing.Size(89, 23)
        Me.btnShowMapsLogA.TabIndex = 28
        Me.btnShowMapsLogA.Text = "Toon log"
        '
        'btnShowLicenceLog
        '
        Me.btnShowLicenceLog.Location = New System.Drawing.Point(550, 86)
        Me.btnShowLicenceLog.Name = "btnShowLicenceLog"
        Me.btnShowLicenceLog.Size = New System.Drawing.Size(89, 23)
        Me.btnShowLicenceLog.TabIndex = 27
        Me.btnShowLicenceLog.Text = "Toon log"
        '
        'btnShowDataLog
        '
        Me.btnShowDataLog.Location = New System.Drawing.Point(550, 51)
        Me.btnShowDataLog.Name = "btnShowDataLog"
        Me.btnShowDataLog.Size = New System.Drawing.Size(89, 23)
        Me.btnShowDataLog.TabIndex = 26
        Me.btnShowDataLog.Text = "Toon log"
        '
        'btnShowUpdateLog
        '
        Me.btnShowUpdateLog.Location = New System.Drawing.Point(550, 14)
        Me.btnShowUpdateLog.Name = "btnShowUpdateLog"
        Me.btnShowUpdateLog.Size = New System.Drawing.Size(89, 23)
        Me.btnShowUpdateLog.TabIndex = 25
        Me.btnShowUpdateLog.Text = "Toon log"
        '
        'chkProxyWithUrl
        '
        Me.chkProxyWithUrl.BackColor = System.Drawing.Color.Transparent
        Me.chkProxyWithUrl.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkProxyWithUrl.Location = New System.Drawing.Point(448, 349)
        Me.chkProxyWithUrl.Name = "chkProxyWithUrl"
        Me.chkProxyWithUrl.Size = New System.Drawing.Size(81, 14)
        Me.chkProxyWithUrl.TabIndex = 24
        Me.chkProxyWithUrl.Text = "Met url"
        '
        'pbGoogleChart
        '
        Me.pbGoogleChart.Location = New System.Drawing.Point(302, 301)
        Me.pbGoogleChart.Name = "pbGoogleChart"
        Me.pbGoogleChart.Size = New System.Drawing.Size(56, 50)
        Me.pbGoogleChart.TabIndex = 19
        Me.pbGoogleChart.TabStop = False
        '
        'btnShowGoogleChartError
        '
        Me.btnShowGoogleChartError.Location = New System.Drawing.Point(448, 306)
        Me.btnShowGoogleChartError.Name = "btnShowGoogleChartError"
        Me.btnShowGoogleChartError.Size = New System.Drawing.Size(94, 23)
        Me.btnShowGoogleChartError.TabIndex = 18
        Me.btnShowGoogleChartError.Text = "Toon fout"
        Me.btnShowGoogleChartError.Visible = False
        '
        'lblResultGoogleChart
        '
        Appearance4.BackColor = System.Drawing.Color.White
        Appearance4.TextHAlignAsString = "Center"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblResultGoogleChart.Appearance = Appearance4
        Me.lblResultGoogleChart.Location = New System.Drawing.Point(212, 310)
        Me.lblResultGoogleChart.Name = "lblResultGoogleChart"
        Me.lblResultGoogleChart.Size = New System.Drawing.Size(84, 19)
        Me.lblResultGoogleChart.TabIndex = 17
        Me.lblResultGoogleChart.Text = "NVT"
        '
        'UltraLabel12
        '
        Appearance5.BackColor = System.Drawing.Color.White
        Appearance5.TextVAlignAsString = "Middle"
        Me.UltraLabel12.Appearance = Appearance5
        Me.UltraLabel12.Location = New System.Drawing.Point(12, 310)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(194, 33)
        Me.UltraLabel12.TabIndex = 16
        Me.UltraLabel12.Text = "Verbinding met de google chart server"
        '
        'btnShowMapsErrorA
        '
        Me.btnShowMapsErrorA.Location = New System.Drawing.Point(448, 125)
        Me.btnShowMapsErrorA.Name = "btnShowMapsErrorA"
        Me.btnShowMapsErrorA.Size = New System.Drawing.Size(94, 23)
        Me.btnShowMapsErrorA.TabIndex = 15
        Me.btnShowMapsErrorA.Text = "Toon fout"
        Me.btnShowMapsErrorA.Visible = False
        '
        'lblResultMapsA
        '
        Appearance6.BackColor = System.Drawing.Color.White
        Appearance6.TextHAlignAsString = "Center"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblResultMapsA.Appearance = Appearance6
        Me.lblResultMapsA.Location = New System.Drawing.Point(212, 129)
        Me.lblResultMapsA.Name = "lblResultMapsA"
        Me.lblResultMapsA.Size = New System.Drawing.Size(84, 19)
        Me.lblResultMapsA.TabIndex = 14
        Me.lblResultMapsA.Text = "NVT"
        '
        'UltraLabel11
        '
        Appearance8.BackColor = System.Drawing.Color.White
        Appearance8.TextVAlignAsString = "Middle"
        Me.UltraLabel11.Appearance = Appearance8
        Me.UltraLabel11.Location = New System.Drawing.Point(12, 129)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(194, 19)
        Me.UltraLabel11.TabIndex = 13
        Me.UltraLabel11.Text = "Verbinding met de maps server (a)"
        '
        'pbMapsA
        '
        Me.pbMapsA.Location = New System.Drawing.Point(302, 125)
        Me.pbMapsA.Name = "pbMapsA"
        Me.pbMapsA.Size = New System.Drawing.Size(56, 52)
        Me.pbMapsA.TabIndex = 12
        Me.pbMapsA.TabStop = False
        '
        'lblResultLicense
        '
        Appearance14.BackColor = System.Drawing.Color.White
        Appearance14.TextHAlignAsString = "Center"
        Appearance14.TextVAlignAsString = "Middle"
        Me.lblResultLicense.Appearance = Appearance14
        Me.lblResultLicense.Location = New System.Drawing.Point(212, 91)
        Me.lblResultLicense.Name = "lblResultLicense"
        Me.lblResultLicense.Size = New System.Drawing.Size(84, 19)
        Me.lblResultLicense.TabIndex = 11
        Me.lblResultLicense.Text = "NVT"
        '
        'lblResultData
        '
        Appearance9.BackColor = System.Drawing.Color.White
        Appearance9.TextHAlignAsString = "Center"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblResultData.Appearance = Appearance9
        Me.lblResultData.Location = New System.Drawing.Point(212, 51)
        Me.lblResultData.Name = "lblResultData"
        Me.lblResultData.Size = New System.Drawing.Size(84, 19)
        Me.lblResultData.TabIndex = 10
        Me.lblResultData.Text = "OK"
        '
        'lblResultUpdate
        '
        Appearance10.BackColor = System.Drawing.Color.White
        Appearance10.TextHAlignAsString = "Center"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblResultUpdate.Appearance = Appearance10
        Me.lblResultUpdate.Location = New System.Drawing.Point(212, 14)
        Me.lblResultUpdate.Name = "lblResultUpdate"
        Me.lblResultUpdate.Size = New System.Drawing.Size(84, 19)
        Me.lblResultUpdate.TabIndex = 9
        Me.lblResultUpdate.Text = "OK"
        '
        'btnShowLicenceError
        '
        Me.btnShowLicenceError.Location = New System.Drawing.Point(448, 86)
        Me.btnShowLicenceError.Name = "btnShowLicenceError"
        Me.btnShowLicenceError.Size = New System.Drawing.Size(94, 23)
        Me.btnShowLicenceError.TabIndex = 8
        Me.btnShowLicenceError.Text = "Toon fout"
        Me.btnShowLicenceError.Visible = False
        '
        'btnShowDataError
        '
        Me.btnShowDataError.Location = New System.Drawing.Point(448, 51)
        Me.btnShowDataError.Name = "btnShowDataError"
        Me.btnShowDataError.Size = New System.Drawing.Size(94, 23)
        Me.btnShowDataError.TabIndex = 7
        Me.btnShowDataError.Text = "Toon resultaat"
        Me.btnShowDataError.Visible = False
        '
        'btnShowUpdateError
        '
        Me.btnShowUpdateError.Location = New System.Drawing.Point(448, 14)
        Me.btnShowUpdateError.Name = "btnShowUpdateError"
        Me.btnShowUpdateError.Size = New System.Drawing.Size(94, 23)
        Me.btnShowUpdateError.TabIndex = 6
        Me.btnShowUpdateError.Text = "Toon fout"
        Me.btnShowUpdateError.Visible = False
        '
        'btnTestConnection
        '
        Me.btnTestConnection.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTestConnection.Location = New System.Drawing.Point(550, 342)
        Me.btnTestConnection.Name = "btnTestConnection"
        Me.btnTestConnection.Size = New System.Drawing.Size(89, 23)
        Me.btnTestConnection.TabIndex = 5
        Me.btnTestConnection.Text = "Test verbinding"
        '
        'UltraLabel3
        '
        Appearance11.BackColor = System.Drawing.Color.White
        Appearance11.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance11
        Me.UltraLabel3.Location = New System.Drawing.Point(12, 51)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(194, 19)
        Me.UltraLabel3.TabIndex = 2
        Me.UltraLabel3.Text = "Verbinding met de data server"
        '
        'UltraLabel2
        '
        Appearance54.BackColor = System.Drawing.Color.White
        Appearance54.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance54
        Me.UltraLabel2.Location = New System.Drawing.Point(12, 91)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(194, 19)
        Me.UltraLabel2.TabIndex = 1
        Me.UltraLabel2.Text = "Verbinding met de helpdesk server"
        '
        'UltraLabel1
        '
        Appearance12.BackColor = System.Drawing.Color.White
        Appearance12.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance12
        Me.UltraLabel1.Location = New System.Drawing.Point(12, 14)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(194, 19)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Verbinding met de update server"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.chkDefaultUserSettings)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel9)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel8)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel7)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel6)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel5)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel4)
        Me.UltraTabPageControl2.Controls.Add(Me.chkHTTP10)
        Me.UltraTabPageControl2.Controls.Add(Me.txtChkByPassUrl)
        Me.UltraTabPageControl2.Controls.Add(Me.txtWebserviceUrl)
        Me.UltraTabPageControl2.Controls.Add(Me.ChkDisableExpect100Continue)
        Me.UltraTabPageControl2.Controls.Add(Me.chkByPass)
        Me.UltraTabPageControl2.Controls.Add(Me.chkIE)
        Me.UltraTabPageControl2.Controls.Add(Me.PortTextBox)
        Me.UltraTabPageControl2.Controls.Add(Me.ServerTextBox)
        Me.UltraTabPageControl2.Controls.Add(Me.DomainTextBox)
        Me.UltraTabPageControl2.Controls.Add(Me.PasswordTextBox)
        Me.UltraTabPageControl2.Controls.Add(Me.UsernameTextBox)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(647, 371)
        '
        'chkDefaultUserSettings
        '
        Me.chkDefaultUserSettings.BackColor = System.Drawing.Color.Transparent
        Me.chkDefaultUserSettings.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkDefaultUserSettings.Location = New System.Drawing.Point(355, 42)
        Me.chkDefaultUserSettings.Name = "chkDefaultUserSettings"
        Me.chkDefaultUserSettings.Size = New System.Drawing.Size(178, 18)
        Me.chkDefaultUserSettings.TabIndex = 35
        Me.chkDefaultUserSettings.Text = "Gebruik huidige inloggegevens"
        '
        'UltraLabel9
        '
        Appearance15.BackColor = System.Drawing.Color.White
        Me.UltraLabel9.Appearance = Appearance15
        Me.UltraLabel9.Location = New System.Drawing.Point(12, 173)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(93, 19)
        Me.UltraLabel9.TabIndex = 34
        Me.UltraLabel9.Text = "Webservice URL"
        '
        'UltraLabel8
        '
        Appearance16.BackColor = System.Drawing.Color.White
        Me.UltraLabel8.Appearance = Appearance16
        Me.UltraLabel8.Location = New System.Drawing.Point(12, 130)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(97, 19)
        Me.UltraLabel8.TabIndex = 33
        Me.UltraLabel8.Text = "Proxy wachtwoord"
        '
        'UltraLabel7
        '
        Appearance17.BackColor = System.Drawing.Color.White
        Me.UltraLabel7.Appearance = Appearance17
        Me.UltraLabel7.Location = New System.Drawing.Point(12, 106)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(92, 19)
        Me.UltraLabel7.TabIndex = 32
        Me.UltraLabel7.Text = "Proxy gebruiker"
        '
        'UltraLabel6
        '
        Appearance18.BackColor = System.Drawing.Color.White
        Me.UltraLabel6.Appearance = Appearance18
        Me.UltraLabel6.Location = New System.Drawing.Point(12, 80)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(79, 19)
        Me.UltraLabel6.TabIndex = 31
        Me.UltraLabel6.Text = "Proxy domein"
        '
        'UltraLabel5
        '
        Appearance19.BackColor = System.Drawing.Color.White
        Me.UltraLabel5.Appearance = Appearance19
        Me.UltraLabel5.Location = New System.Drawing.Point(12, 44)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(79, 19)
        Me.UltraLabel5.TabIndex = 30
        Me.UltraLabel5.Text = "Proxy poort"
        '
        'UltraLabel4
        '
        Appearance20.BackColor = System.Drawing.Color.White
        Me.UltraLabel4.Appearance = Appearance20
        Me.UltraLabel4.Location = New System.Drawing.Point(12, 18)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(79, 19)
        Me.UltraLabel4.TabIndex = 29
        Me.UltraLabel4.Text = "Proxy server"
        '
        'chkHTTP10
        '
        Me.chkHTTP10.BackColor = System.Drawing.Color.Transparent
        Me.chkHTTP10.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkHTTP10.Location = New System.Drawing.Point(356, 86)
        Me.chkHTTP10.Name = "chkHTTP10"
        Me.chkHTTP10.Size = New System.Drawing.Size(178, 18)
        Me.chkHTTP10.TabIndex = 28
        Me.chkHTTP10.Text = "Gebuik HTTP 1.0"
        '
        'txtChkByPassUrl
        '
        Me.txtChkByPassUrl.Enabled = False
        Me.txtChkByPassUrl.Location = New System.Drawing.Point(356, 129)
        Me.txtChkByPassUrl.Name = "txtChkByPassUrl"
        Me.txtChkByPassUrl.Size = New System.Drawing.Size(178, 20)
        Me.txtChkByPassUrl.TabIndex = 27
        '
        'txtWebserviceUrl
        '
        Me.txtWebserviceUrl.Location = New System.Drawing.Point(115, 170)
        Me.txtWebserviceUrl.Name = "txtWebserviceUrl"
        Me.txtWebserviceUrl.Size = New System.Drawing.Size(419, 20)
        Me.txtWebserviceUrl.TabIndex = 26
        '
        'ChkDisableExpect100Continue
        '
        Me.ChkDisableExpect100Continue.BackColor = System.Drawing.Color.Transparent
        Me.ChkDisableExpect100Continue.BackColorInternal = System.Drawing.Color.Transparent
        Me.ChkDisableExpect100Continue.Location = New System.Drawing.Point(356, 65)
        Me.ChkDisableExpect100Continue.Name = "ChkDisableExpect100Continue"
        Me.ChkDisableExpect100Continue.Size = New System.Drawing.Size(178, 18)
        Me.ChkDisableExpect100Continue.TabIndex = 24
        Me.ChkDisableExpect100Continue.Text = "Disable Expect100Continue"
        '
        'chkByPass
        '
        Me.chkByPass.BackColor = System.Drawing.Color.Transparent
        Me.chkByPass.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkByPass.Location = New System.Drawing.Point(356, 110)
        Me.chkByPass.Name = "chkByPass"
        Me.chkByPass.Size = New System.Drawing.Size(157, 14)
        Me.chkByPass.TabIndex = 23
        Me.chkByPass.Text = "URL bypass"
        '
        'chkIE
        '
        Me.chkIE.BackColor = System.Drawing.Color.Transparent
        Me.chkIE.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIE.Location = New System.Drawing.Point(355, 15)
        Me.chkIE.Name = "chkIE"
        Me.chkIE.Size = New System.Drawing.Size(178, 18)
        Me.chkIE.TabIndex = 22
        Me.chkIE.Text = "Gebruik IE Proxy instellingen"
        '
        'PortTextBox
        '
        Me.PortTextBox.Location = New System.Drawing.Point(115, 41)
        Me.PortTextBox.MaxLength = 5
        Me.PortTextBox.Name = "PortTextBox"
        Me.PortTextBox.Size = New System.Drawing.Size(61, 20)
        Me.PortTextBox.TabIndex = 21
        '
        'ServerTextBox
        '
        Me.ServerTextBox.Location = New System.Drawing.Point(115, 15)
        Me.ServerTextBox.Name = "ServerTextBox"
        Me.ServerTextBox.Size = New System.Drawing.Size(220, 20)
        Me.ServerTextBox.TabIndex = 19
        '
        'DomainTextBox
        '
        Me.DomainTextBox.Location = New System.Drawing.Point(115, 77)
        Me.DomainTextBox.Name = "DomainTextBox"
        Me.DomainTextBox.Size = New System.Drawing.Size(220, 20)
        Me.DomainTextBox.TabIndex = 17
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Location = New System.Drawing.Point(115, 129)
        Me.PasswordTextBox.Name = "PasswordTextBox"
        Me.PasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextBox.Size = New System.Drawing.Size(220, 20)
        Me.PasswordTextBox.TabIndex = 15
        '
        'UsernameTextBox
        '
        Me.UsernameTextBox.Location = New System.Drawing.Point(115, 103)
        Me.UsernameTextBox.Name = "UsernameTextBox"
        Me.UsernameTextBox.Size = New System.Drawing.Size(220, 20)
        Me.UsernameTextBox.TabIndex = 13
        '
        'OK
        '
        Me.OK.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(461, 512)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(99, 23)
        Me.OK.TabIndex = 4
        Me.OK.Text = "&OK"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(566, 512)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(97, 23)
        Me.Cancel.TabIndex = 5
        Me.Cancel.Text = "&Cancel"
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Location = New System.Drawing.Point(12, 12)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(651, 397)
        Me.UltraTabControl1.TabIndex = 12
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Verbindingen"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Proxy instellingen"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(647, 371)
        '
        'lblError
        '
        Me.lblError.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblError.Location = New System.Drawing.Point(14, 415)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(649, 91)
        Me.lblError.TabIndex = 13
        Me.lblError.Text = resources.GetString("lblError.Text")
        Me.lblError.Visible = False
        '
        'ConnectionForm
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(675, 543)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.OK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ConnectionForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Verbindingsinstellingen"
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.pbMapsC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbMapsB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProxyWithUrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbGoogleChart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbMapsA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.chkDefaultUserSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHTTP10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkDisableExpect100Continue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkByPass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PortTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ServerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DomainTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UsernameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lblResultLicense As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblResultData As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblResultUpdate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnShowLicenceError As System.Windows.Forms.Button
    Friend WithEvents btnShowDataError As System.Windows.Forms.Button
    Friend WithEvents btnShowUpdateError As System.Windows.Forms.Button
    Friend WithEvents btnTestConnection As System.Windows.Forms.Button
    Friend WithEvents lblError As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkByPass As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIE As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ChkDisableExpect100Continue As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtWebserviceUrl As System.Windows.Forms.TextBox
    Friend WithEvents txtChkByPassUrl As System.Windows.Forms.TextBox
    Friend WithEvents chkHTTP10 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pbMapsA As System.Windows.Forms.PictureBox
    Friend WithEvents btnShowMapsErrorA As System.Windows.Forms.Button
    Friend WithEvents lblResultMapsA As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkDefaultUserSettings As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents pbGoogleChart As System.Windows.Forms.PictureBox
    Friend WithEvents btnShowGoogleChartError As System.Windows.Forms.Button
    Friend WithEvents lblResultGoogleChart As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnShowGoogleChartLog As System.Windows.Forms.Button
    Friend WithEvents btnShowMapsLogA As System.Windows.Forms.Button
    Friend WithEvents btnShowLicenceLog As System.Windows.Forms.Button
    Friend WithEvents btnShowDataLog As System.Windows.Forms.Button
    Friend WithEvents btnShowUpdateLog As System.Windows.Forms.Button
    Friend WithEvents chkProxyWithUrl As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnShowMapsLogC As System.Windows.Forms.Button
    Friend WithEvents btnShowMapsErrorC As System.Windows.Forms.Button
    Friend WithEvents lblResultMapsC As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pbMapsC As System.Windows.Forms.PictureBox
    Friend WithEvents btnShowMapsLogB As System.Windows.Forms.Button
    Friend WithEvents btnShowMapsErrorB As System.Windows.Forms.Button
    Friend WithEvents lblResultMapsB As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pbMapsB As System.Windows.Forms.PictureBox

End Class
