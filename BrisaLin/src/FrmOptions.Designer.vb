<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOptions
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
        InitializeTxtTopmostColour()
        InitializeFraOptions()
        InitializeTxtSecondRowColour()
        InitializeTxtSideTabColour()
        InitializeChkImport()
        InitializeChkHideTabs()
    End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents _fraOptions_0 As System.Windows.Forms.GroupBox
    Public WithEvents txtUserID As System.Windows.Forms.TextBox
    Public WithEvents cmdAdminMode As System.Windows.Forms.Button
    Public WithEvents cmdLocationDB As System.Windows.Forms.Button
    Public WithEvents cmdLocationLogo As System.Windows.Forms.Button
    Public WithEvents txtLogo As System.Windows.Forms.TextBox
    Public WithEvents optAccess As System.Windows.Forms.RadioButton
    Public WithEvents optSQLServer As System.Windows.Forms.RadioButton
    Public WithEvents txtDatabase As System.Windows.Forms.TextBox
    Public WithEvents txtServer As System.Windows.Forms.TextBox
    Public WithEvents chkShowSplashScreen As System.Windows.Forms.CheckBox
    Public WithEvents chkCompress As System.Windows.Forms.CheckBox
    Public WithEvents chkDebug As System.Windows.Forms.CheckBox
    Public WithEvents chkTwoPassCalculations As System.Windows.Forms.CheckBox
    Public WithEvents chkReserved As System.Windows.Forms.CheckBox
    Public WithEvents txtFinancialOnlyColour As System.Windows.Forms.TextBox
    Public WithEvents txtPhysicalColour As System.Windows.Forms.TextBox
    Public WithEvents _chkImport_1 As System.Windows.Forms.CheckBox
    Public WithEvents chkAdvancedUser As System.Windows.Forms.CheckBox
    Public WithEvents chkHideBreedType2 As System.Windows.Forms.CheckBox
    Public WithEvents chkDebugSkipSynchDetails As System.Windows.Forms.CheckBox
    Public WithEvents chkHideCashFlowMilkProdScreen As System.Windows.Forms.CheckBox
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblFinancialOnlyColour As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents _fraOptions_2 As System.Windows.Forms.GroupBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _txtSideTabColour_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtSideTabColour_0 As System.Windows.Forms.TextBox
    Public WithEvents txtSideRowTabHeight As System.Windows.Forms.TextBox
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents _txtSecondRowColour_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtSecondRowColour_0 As System.Windows.Forms.TextBox
    Public WithEvents txtSecondRowTabheight As System.Windows.Forms.TextBox
    Public WithEvents txtSecondRowTabheightIcons As System.Windows.Forms.TextBox
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _txtTopmostColour_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtTopmostColour_0 As System.Windows.Forms.TextBox
    Public WithEvents txtTopmostTabheightIcons As System.Windows.Forms.TextBox
    Public WithEvents txtTopmostTabheight As System.Windows.Forms.TextBox
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents chkShowAnimation As System.Windows.Forms.CheckBox
    Public WithEvents txtCalculationDepth As System.Windows.Forms.TextBox
    Public WithEvents chkImmediateCalulations As System.Windows.Forms.CheckBox
    Public WithEvents chkYearTabsEquiSpaced As System.Windows.Forms.CheckBox
    Public WithEvents chkYearTabsShowIcons As System.Windows.Forms.CheckBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents txtDaysPerAnnualLicense As System.Windows.Forms.TextBox
    Public WithEvents txtDaysPerUpgradeToPhysical As System.Windows.Forms.TextBox
    Public WithEvents txtFreeAreasPerFullLicense As System.Windows.Forms.TextBox
    Public WithEvents txtMonthsPerFullLicense As System.Windows.Forms.TextBox
    Public WithEvents txtMonthsThatUpgradeAllowed As System.Windows.Forms.TextBox
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents cmdApply As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me._fraOptions_0 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rdbLanSpanish = New System.Windows.Forms.RadioButton
        Me.rdbLanEnglish = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me._chkHideTabs_2 = New System.Windows.Forms.CheckBox
        Me._chkHideTabs_1 = New System.Windows.Forms.CheckBox
        Me._chkHideTabs_0 = New System.Windows.Forms.CheckBox
        Me.chkUpdates = New System.Windows.Forms.CheckBox
        Me._chkImport_1 = New System.Windows.Forms.CheckBox
        Me.chkHideBreedType2 = New System.Windows.Forms.CheckBox
        Me.chkDebugSkipSynchDetails = New System.Windows.Forms.CheckBox
        Me.chkTwoPassCalculations = New System.Windows.Forms.CheckBox
        Me.chkReserved = New System.Windows.Forms.CheckBox
        Me.chkAdvancedUser = New System.Windows.Forms.CheckBox
        Me.txtUserID = New System.Windows.Forms.TextBox
        Me.cmdAdminMode = New System.Windows.Forms.Button
        Me.cmdLocationDB = New System.Windows.Forms.Button
        Me.cmdLocationLogo = New System.Windows.Forms.Button
        Me.txtLogo = New System.Windows.Forms.TextBox
        Me.optAccess = New System.Windows.Forms.RadioButton
        Me.optSQLServer = New System.Windows.Forms.RadioButton
        Me.txtDatabase = New System.Windows.Forms.TextBox
        Me.txtServer = New System.Windows.Forms.TextBox
        Me.chkShowSplashScreen = New System.Windows.Forms.CheckBox
        Me.chkCompress = New System.Windows.Forms.CheckBox
        Me.chkDebug = New System.Windows.Forms.CheckBox
        Me.txtFinancialOnlyColour = New System.Windows.Forms.TextBox
        Me.txtPhysicalColour = New System.Windows.Forms.TextBox
        Me.chkHideCashFlowMilkProdScreen = New System.Windows.Forms.CheckBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblFinancialOnlyColour = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me._fraOptions_2 = New System.Windows.Forms.GroupBox
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me._txtSideTabColour_1 = New System.Windows.Forms.TextBox
        Me._txtSideTabColour_0 = New System.Windows.Forms.TextBox
        Me.txtSideRowTabHeight = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me._txtSecondRowColour_1 = New System.Windows.Forms.TextBox
        Me._txtSecondRowColour_0 = New System.Windows.Forms.TextBox
        Me.txtSecondRowTabheight = New System.Windows.Forms.TextBox
        Me.txtSecondRowTabheightIcons = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me._txtTopmostColour_1 = New System.Windows.Forms.TextBox
        Me._txtTopmostColour_0 = New System.Windows.Forms.TextBox
        Me.txtTopmostTabheightIcons = New System.Windows.Forms.TextBox
        Me.txtTopmostTabheight = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkShowAnimation = New System.Windows.Forms.CheckBox
        Me.txtCalculationDepth = New System.Windows.Forms.TextBox
        Me.chkImmediateCalulations = New System.Windows.Forms.CheckBox
        Me.chkYearTabsEquiSpaced = New System.Windows.Forms.CheckBox
        Me.chkYearTabsShowIcons = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Frame7 = New System.Windows.Forms.GroupBox
        Me.txtDaysPerAnnualLicense = New System.Windows.Forms.TextBox
        Me.txtDaysPerUpgradeToPhysical = New System.Windows.Forms.TextBox
        Me.txtFreeAreasPerFullLicense = New System.Windows.Forms.TextBox
        Me.txtMonthsPerFullLicense = New System.Windows.Forms.TextBox
        Me.txtMonthsThatUpgradeAllowed = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.cmdApply = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me._fraOptions_0.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me._fraOptions_2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(1, 1)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(781, 350)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me._fraOptions_0)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(773, 324)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        '
        '_fraOptions_0
        '
        Me._fraOptions_0.BackColor = System.Drawing.SystemColors.Control
        Me._fraOptions_0.Controls.Add(Me.GroupBox2)
        Me._fraOptions_0.Controls.Add(Me.GroupBox1)
        Me._fraOptions_0.Controls.Add(Me.chkUpdates)
        Me._fraOptions_0.Controls.Add(Me._chkImport_1)
        Me._fraOptions_0.Controls.Add(Me.chkHideBreedType2)
        Me._fraOptions_0.Controls.Add(Me.chkDebugSkipSynchDetails)
        Me._fraOptions_0.Controls.Add(Me.chkTwoPassCalculations)
        Me._fraOptions_0.Controls.Add(Me.chkReserved)
        Me._fraOptions_0.Controls.Add(Me.chkAdvancedUser)
        Me._fraOptions_0.Controls.Add(Me.txtUserID)
        Me._fraOptions_0.Controls.Add(Me.cmdAdminMode)
        Me._fraOptions_0.Controls.Add(Me.cmdLocationDB)
        Me._fraOptions_0.Controls.Add(Me.cmdLocationLogo)
        Me._fraOptions_0.Controls.Add(Me.txtLogo)
        Me._fraOptions_0.Controls.Add(Me.optAccess)
        Me._fraOptions_0.Controls.Add(Me.optSQLServer)
        Me._fraOptions_0.Controls.Add(Me.txtDatabase)
        Me._fraOptions_0.Controls.Add(Me.txtServer)
        Me._fraOptions_0.Controls.Add(Me.chkShowSplashScreen)
        Me._fraOptions_0.Controls.Add(Me.chkCompress)
        Me._fraOptions_0.Controls.Add(Me.chkDebug)
        Me._fraOptions_0.Controls.Add(Me.txtFinancialOnlyColour)
        Me._fraOptions_0.Controls.Add(Me.txtPhysicalColour)
        Me._fraOptions_0.Controls.Add(Me.chkHideCashFlowMilkProdScreen)
        Me._fraOptions_0.Controls.Add(Me.Label16)
        Me._fraOptions_0.Controls.Add(Me.Label4)
        Me._fraOptions_0.Controls.Add(Me.Label1)
        Me._fraOptions_0.Controls.Add(Me.lblFinancialOnlyColour)
        Me._fraOptions_0.Controls.Add(Me.Label25)
        Me._fraOptions_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraOptions_0.Location = New System.Drawing.Point(7, 5)
        Me._fraOptions_0.Name = "_fraOptions_0"
        Me._fraOptions_0.Padding = New System.Windows.Forms.Padding(0)
        Me._fraOptions_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraOptions_0.Size = New System.Drawing.Size(750, 310)
        Me._fraOptions_0.TabIndex = 1
        Me._fraOptions_0.TabStop = False
        Me._fraOptions_0.Tag = "Sample 1"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rdbLanSpanish)
        Me.GroupBox2.Controls.Add(Me.rdbLanEnglish)
        Me.GroupBox2.Location = New System.Drawing.Point(434, 63)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(213, 37)
        Me.GroupBox2.TabIndex = 40
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Language Translation"
        '
        'rdbLanSpanish
        '
        Me.rdbLanSpanish.AutoSize = True
        Me.rdbLanSpanish.Location = New System.Drawing.Point(79, 14)
        Me.rdbLanSpanish.Name = "rdbLanSpanish"
        Me.rdbLanSpanish.Size = New System.Drawing.Size(63, 17)
        Me.rdbLanSpanish.TabIndex = 1
        Me.rdbLanSpanish.TabStop = True
        Me.rdbLanSpanish.Text = "Spanish"
        Me.rdbLanSpanish.UseVisualStyleBackColor = True
        '
        'rdbLanEnglish
        '
        Me.rdbLanEnglish.AutoSize = True
        Me.rdbLanEnglish.Location = New System.Drawing.Point(8, 14)
        Me.rdbLanEnglish.Name = "rdbLanEnglish"
        Me.rdbLanEnglish.Size = New System.Drawing.Size(59, 17)
        Me.rdbLanEnglish.TabIndex = 0
        Me.rdbLanEnglish.TabStop = True
        Me.rdbLanEnglish.Text = "English"
        Me.rdbLanEnglish.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me._chkHideTabs_2)
        Me.GroupBox1.Controls.Add(Me._chkHideTabs_1)
        Me.GroupBox1.Controls.Add(Me._chkHideTabs_0)
        Me.GroupBox1.Location = New System.Drawing.Point(427, 195)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(305, 92)
        Me.GroupBox1.TabIndex = 39
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Hide Report Tabs"
        '
        '_chkHideTabs_2
        '
        Me._chkHideTabs_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkHideTabs_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHideTabs_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHideTabs_2.Location = New System.Drawing.Point(6, 67)
        Me._chkHideTabs_2.Name = "_chkHideTabs_2"
        Me._chkHideTabs_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHideTabs_2.Size = New System.Drawing.Size(280, 17)
        Me._chkHideTabs_2.TabIndex = 20
        Me._chkHideTabs_2.Text = "Hide Balance Market Report Tab"
        Me._chkHideTabs_2.UseVisualStyleBackColor = True
        '
        '_chkHideTabs_1
        '
        Me._chkHideTabs_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkHideTabs_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHideTabs_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHideTabs_1.Location = New System.Drawing.Point(6, 44)
        Me._chkHideTabs_1.Name = "_chkHideTabs_1"
        Me._chkHideTabs_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHideTabs_1.Size = New System.Drawing.Size(280, 17)
        Me._chkHideTabs_1.TabIndex = 19
        Me._chkHideTabs_1.Text = "Hide Balance Roll Report Tab"
        Me._chkHideTabs_1.UseVisualStyleBackColor = True
        '
        '_chkHideTabs_0
        '
        Me._chkHideTabs_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkHideTabs_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHideTabs_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHideTabs_0.Location = New System.Drawing.Point(6, 21)
        Me._chkHideTabs_0.Name = "_chkHideTabs_0"
        Me._chkHideTabs_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHideTabs_0.Size = New System.Drawing.Size(280, 17)
        Me._chkHideTabs_0.TabIndex = 18
        Me._chkHideTabs_0.Text = "Hide Financials Report Tab"
        Me._chkHideTabs_0.UseVisualStyleBackColor = True
        '
        'chkUpdates
        '
        Me.chkUpdates.BackColor = System.Drawing.SystemColors.Control
        Me.chkUpdates.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUpdates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUpdates.Location = New System.Drawing.Point(436, 18)
        Me.chkUpdates.Name = "chkUpdates"
        Me.chkUpdates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUpdates.Size = New System.Drawing.Size(309, 17)
        Me.chkUpdates.TabIndex = 38
        Me.chkUpdates.Text = "Check Weekly for Updates on Startup"
        Me.chkUpdates.UseVisualStyleBackColor = True
        '
        '_chkImport_1
        '
        Me._chkImport_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkImport_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkImport_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkImport_1.Location = New System.Drawing.Point(16, 245)
        Me._chkImport_1.Name = "_chkImport_1"
        Me._chkImport_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkImport_1.Size = New System.Drawing.Size(393, 17)
        Me._chkImport_1.TabIndex = 7
        Me._chkImport_1.Text = "Make 'Excel Mapped Import' Visible"
        Me._chkImport_1.UseVisualStyleBackColor = True
        '
        'chkHideBreedType2
        '
        Me.chkHideBreedType2.BackColor = System.Drawing.SystemColors.Control
        Me.chkHideBreedType2.Checked = True
        Me.chkHideBreedType2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHideBreedType2.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHideBreedType2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHideBreedType2.Location = New System.Drawing.Point(436, 42)
        Me.chkHideBreedType2.Name = "chkHideBreedType2"
        Me.chkHideBreedType2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHideBreedType2.Size = New System.Drawing.Size(196, 17)
        Me.chkHideBreedType2.TabIndex = 3
        Me.chkHideBreedType2.Text = "Hide Breed Type 2"
        Me.chkHideBreedType2.UseVisualStyleBackColor = True
        '
        'chkDebugSkipSynchDetails
        '
        Me.chkDebugSkipSynchDetails.BackColor = System.Drawing.SystemColors.Control
        Me.chkDebugSkipSynchDetails.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDebugSkipSynchDetails.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDebugSkipSynchDetails.Location = New System.Drawing.Point(228, 83)
        Me.chkDebugSkipSynchDetails.Name = "chkDebugSkipSynchDetails"
        Me.chkDebugSkipSynchDetails.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDebugSkipSynchDetails.Size = New System.Drawing.Size(207, 17)
        Me.chkDebugSkipSynchDetails.TabIndex = 2
        Me.chkDebugSkipSynchDetails.Text = "Debug Skip Synch"
        Me.chkDebugSkipSynchDetails.UseVisualStyleBackColor = True
        '
        'chkTwoPassCalculations
        '
        Me.chkTwoPassCalculations.BackColor = System.Drawing.SystemColors.Control
        Me.chkTwoPassCalculations.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTwoPassCalculations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTwoPassCalculations.Location = New System.Drawing.Point(228, 42)
        Me.chkTwoPassCalculations.Name = "chkTwoPassCalculations"
        Me.chkTwoPassCalculations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTwoPassCalculations.Size = New System.Drawing.Size(196, 17)
        Me.chkTwoPassCalculations.TabIndex = 13
        Me.chkTwoPassCalculations.Text = "Two Pass Calculations"
        Me.chkTwoPassCalculations.UseVisualStyleBackColor = True
        '
        'chkReserved
        '
        Me.chkReserved.BackColor = System.Drawing.SystemColors.Control
        Me.chkReserved.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReserved.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReserved.Location = New System.Drawing.Point(228, 63)
        Me.chkReserved.Name = "chkReserved"
        Me.chkReserved.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReserved.Size = New System.Drawing.Size(196, 17)
        Me.chkReserved.TabIndex = 12
        Me.chkReserved.Text = "Reserved"
        Me.chkReserved.UseVisualStyleBackColor = True
        '
        'chkAdvancedUser
        '
        Me.chkAdvancedUser.BackColor = System.Drawing.SystemColors.Control
        Me.chkAdvancedUser.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAdvancedUser.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAdvancedUser.Location = New System.Drawing.Point(228, 18)
        Me.chkAdvancedUser.Name = "chkAdvancedUser"
        Me.chkAdvancedUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAdvancedUser.Size = New System.Drawing.Size(196, 17)
        Me.chkAdvancedUser.TabIndex = 4
        Me.chkAdvancedUser.Text = "Advanced User"
        Me.chkAdvancedUser.UseVisualStyleBackColor = True
        '
        'txtUserID
        '
        Me.txtUserID.AcceptsReturn = True
        Me.txtUserID.BackColor = System.Drawing.SystemColors.Window
        Me.txtUserID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUserID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUserID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUserID.Location = New System.Drawing.Point(168, 160)
        Me.txtUserID.MaxLength = 0
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.ReadOnly = True
        Me.txtUserID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUserID.Size = New System.Drawing.Size(315, 20)
        Me.txtUserID.TabIndex = 28
        Me.txtUserID.Text = "sa"
        Me.txtUserID.Visible = False
        '
        'cmdAdminMode
        '
        Me.cmdAdminMode.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAdminMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdminMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdminMode.Location = New System.Drawing.Point(499, 104)
        Me.cmdAdminMode.Name = "cmdAdminMode"
        Me.cmdAdminMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdminMode.Size = New System.Drawing.Size(141, 25)
        Me.cmdAdminMode.TabIndex = 27
        Me.cmdAdminMode.Tag = "OK"
        Me.cmdAdminMode.Text = "A&dmin Mode..."
        Me.cmdAdminMode.UseVisualStyleBackColor = True
        '
        'cmdLocationDB
        '
        Me.cmdLocationDB.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLocationDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLocationDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLocationDB.Location = New System.Drawing.Point(694, 134)
        Me.cmdLocationDB.Name = "cmdLocationDB"
        Me.cmdLocationDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLocationDB.Size = New System.Drawing.Size(37, 21)
        Me.cmdLocationDB.TabIndex = 26
        Me.cmdLocationDB.Text = "..."
        Me.cmdLocationDB.UseVisualStyleBackColor = True
        '
        'cmdLocationLogo
        '
        Me.cmdLocationLogo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLocationLogo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLocationLogo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLocationLogo.Location = New System.Drawing.Point(694, 161)
        Me.cmdLocationLogo.Name = "cmdLocationLogo"
        Me.cmdLocationLogo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLocationLogo.Size = New System.Drawing.Size(37, 21)
        Me.cmdLocationLogo.TabIndex = 24
        Me.cmdLocationLogo.Text = "..."
        Me.cmdLocationLogo.UseVisualStyleBackColor = True
        '
        'txtLogo
        '
        Me.txtLogo.AcceptsReturn = True
        Me.txtLogo.BackColor = System.Drawing.SystemColors.Window
        Me.txtLogo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLogo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLogo.Location = New System.Drawing.Point(168, 161)
        Me.txtLogo.MaxLength = 0
        Me.txtLogo.Name = "txtLogo"
        Me.txtLogo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLogo.Size = New System.Drawing.Size(519, 20)
        Me.txtLogo.TabIndex = 23
        '
        'optAccess
        '
        Me.optAccess.BackColor = System.Drawing.SystemColors.Control
        Me.optAccess.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAccess.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAccess.Location = New System.Drawing.Point(525, 279)
        Me.optAccess.Name = "optAccess"
        Me.optAccess.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAccess.Size = New System.Drawing.Size(121, 20)
        Me.optAccess.TabIndex = 22
        Me.optAccess.TabStop = True
        Me.optAccess.Text = "Access"
        Me.optAccess.UseVisualStyleBackColor = True
        Me.optAccess.Visible = False
        '
        'optSQLServer
        '
        Me.optSQLServer.BackColor = System.Drawing.SystemColors.Control
        Me.optSQLServer.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSQLServer.Enabled = False
        Me.optSQLServer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSQLServer.Location = New System.Drawing.Point(604, 280)
        Me.optSQLServer.Name = "optSQLServer"
        Me.optSQLServer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSQLServer.Size = New System.Drawing.Size(130, 20)
        Me.optSQLServer.TabIndex = 21
        Me.optSQLServer.TabStop = True
        Me.optSQLServer.Text = "SQL Server"
        Me.optSQLServer.UseVisualStyleBackColor = True
        Me.optSQLServer.Visible = False
        '
        'txtDatabase
        '
        Me.txtDatabase.AcceptsReturn = True
        Me.txtDatabase.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatabase.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatabase.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatabase.Location = New System.Drawing.Point(168, 134)
        Me.txtDatabase.MaxLength = 0
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatabase.Size = New System.Drawing.Size(519, 20)
        Me.txtDatabase.TabIndex = 19
        Me.txtDatabase.Text = "C:\Program Files\Database\BrisaLin.mdb"
        '
        'txtServer
        '
        Me.txtServer.AcceptsReturn = True
        Me.txtServer.BackColor = System.Drawing.SystemColors.Window
        Me.txtServer.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtServer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtServer.Location = New System.Drawing.Point(168, 106)
        Me.txtServer.MaxLength = 0
        Me.txtServer.Name = "txtServer"
        Me.txtServer.ReadOnly = True
        Me.txtServer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtServer.Size = New System.Drawing.Size(315, 20)
        Me.txtServer.TabIndex = 18
        Me.txtServer.Text = "BrisaLin"
        '
        'chkShowSplashScreen
        '
        Me.chkShowSplashScreen.BackColor = System.Drawing.SystemColors.Control
        Me.chkShowSplashScreen.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowSplashScreen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShowSplashScreen.Location = New System.Drawing.Point(23, 18)
        Me.chkShowSplashScreen.Name = "chkShowSplashScreen"
        Me.chkShowSplashScreen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowSplashScreen.Size = New System.Drawing.Size(204, 17)
        Me.chkShowSplashScreen.TabIndex = 17
        Me.chkShowSplashScreen.Text = "Show Splash Screen"
        Me.chkShowSplashScreen.UseVisualStyleBackColor = True
        '
        'chkCompress
        '
        Me.chkCompress.BackColor = System.Drawing.SystemColors.Control
        Me.chkCompress.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCompress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCompress.Location = New System.Drawing.Point(23, 42)
        Me.chkCompress.Name = "chkCompress"
        Me.chkCompress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCompress.Size = New System.Drawing.Size(204, 17)
        Me.chkCompress.TabIndex = 16
        Me.chkCompress.Text = "Compress DB on Exit"
        Me.chkCompress.UseVisualStyleBackColor = True
        '
        'chkDebug
        '
        Me.chkDebug.BackColor = System.Drawing.SystemColors.Control
        Me.chkDebug.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDebug.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDebug.Location = New System.Drawing.Point(23, 83)
        Me.chkDebug.Name = "chkDebug"
        Me.chkDebug.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDebug.Size = New System.Drawing.Size(204, 17)
        Me.chkDebug.TabIndex = 15
        Me.chkDebug.Text = "Debug Mode"
        Me.chkDebug.UseVisualStyleBackColor = True
        Me.chkDebug.Visible = False
        '
        'txtFinancialOnlyColour
        '
        Me.txtFinancialOnlyColour.AcceptsReturn = True
        Me.txtFinancialOnlyColour.BackColor = System.Drawing.SystemColors.Window
        Me.txtFinancialOnlyColour.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFinancialOnlyColour.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFinancialOnlyColour.Location = New System.Drawing.Point(182, 187)
        Me.txtFinancialOnlyColour.MaxLength = 0
        Me.txtFinancialOnlyColour.Name = "txtFinancialOnlyColour"
        Me.txtFinancialOnlyColour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFinancialOnlyColour.Size = New System.Drawing.Size(89, 20)
        Me.txtFinancialOnlyColour.TabIndex = 11
        '
        'txtPhysicalColour
        '
        Me.txtPhysicalColour.AcceptsReturn = True
        Me.txtPhysicalColour.BackColor = System.Drawing.SystemColors.Window
        Me.txtPhysicalColour.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPhysicalColour.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPhysicalColour.Location = New System.Drawing.Point(182, 211)
        Me.txtPhysicalColour.MaxLength = 0
        Me.txtPhysicalColour.Name = "txtPhysicalColour"
        Me.txtPhysicalColour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPhysicalColour.Size = New System.Drawing.Size(89, 20)
        Me.txtPhysicalColour.TabIndex = 10
        '
        'chkHideCashFlowMilkProdScreen
        '
        Me.chkHideCashFlowMilkProdScreen.BackColor = System.Drawing.SystemColors.Control
        Me.chkHideCashFlowMilkProdScreen.Checked = True
        Me.chkHideCashFlowMilkProdScreen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHideCashFlowMilkProdScreen.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHideCashFlowMilkProdScreen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHideCashFlowMilkProdScreen.Location = New System.Drawing.Point(16, 266)
        Me.chkHideCashFlowMilkProdScreen.Name = "chkHideCashFlowMilkProdScreen"
        Me.chkHideCashFlowMilkProdScreen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHideCashFlowMilkProdScreen.Size = New System.Drawing.Size(393, 33)
        Me.chkHideCashFlowMilkProdScreen.TabIndex = 1
        Me.chkHideCashFlowMilkProdScreen.Text = "Enter Cashflow Milk production in Revenue screen"
        Me.chkHideCashFlowMilkProdScreen.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(20, 165)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(149, 21)
        Me.Label16.TabIndex = 34
        Me.Label16.Text = "Logo File Name:"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(20, 110)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(149, 21)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Server ="
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(20, 138)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(149, 21)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Database = "
        '
        'lblFinancialOnlyColour
        '
        Me.lblFinancialOnlyColour.BackColor = System.Drawing.SystemColors.Control
        Me.lblFinancialOnlyColour.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFinancialOnlyColour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinancialOnlyColour.Location = New System.Drawing.Point(18, 192)
        Me.lblFinancialOnlyColour.Name = "lblFinancialOnlyColour"
        Me.lblFinancialOnlyColour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinancialOnlyColour.Size = New System.Drawing.Size(163, 16)
        Me.lblFinancialOnlyColour.TabIndex = 30
        Me.lblFinancialOnlyColour.Text = "Financial Only Colour"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(18, 216)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(163, 16)
        Me.Label25.TabIndex = 29
        Me.Label25.Text = "Physical Colour"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me._fraOptions_2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(773, 324)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Edit Year"
        '
        '_fraOptions_2
        '
        Me._fraOptions_2.BackColor = System.Drawing.SystemColors.Control
        Me._fraOptions_2.Controls.Add(Me.Frame3)
        Me._fraOptions_2.Controls.Add(Me.Frame2)
        Me._fraOptions_2.Controls.Add(Me.Frame1)
        Me._fraOptions_2.Controls.Add(Me.chkShowAnimation)
        Me._fraOptions_2.Controls.Add(Me.txtCalculationDepth)
        Me._fraOptions_2.Controls.Add(Me.chkImmediateCalulations)
        Me._fraOptions_2.Controls.Add(Me.chkYearTabsEquiSpaced)
        Me._fraOptions_2.Controls.Add(Me.chkYearTabsShowIcons)
        Me._fraOptions_2.Controls.Add(Me.Label5)
        Me._fraOptions_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraOptions_2.Location = New System.Drawing.Point(7, 5)
        Me._fraOptions_2.Name = "_fraOptions_2"
        Me._fraOptions_2.Padding = New System.Windows.Forms.Padding(0)
        Me._fraOptions_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraOptions_2.Size = New System.Drawing.Size(750, 290)
        Me._fraOptions_2.TabIndex = 39
        Me._fraOptions_2.TabStop = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me._txtSideTabColour_1)
        Me.Frame3.Controls.Add(Me._txtSideTabColour_0)
        Me.Frame3.Controls.Add(Me.txtSideRowTabHeight)
        Me.Frame3.Controls.Add(Me.Label24)
        Me.Frame3.Controls.Add(Me.Label23)
        Me.Frame3.Controls.Add(Me.Label10)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(10, 165)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(722, 71)
        Me.Frame3.TabIndex = 62
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Subcategory (Side) Tabs:"
        '
        '_txtSideTabColour_1
        '
        Me._txtSideTabColour_1.AcceptsReturn = True
        Me._txtSideTabColour_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtSideTabColour_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSideTabColour_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSideTabColour_1.Location = New System.Drawing.Point(497, 40)
        Me._txtSideTabColour_1.MaxLength = 0
        Me._txtSideTabColour_1.Name = "_txtSideTabColour_1"
        Me._txtSideTabColour_1.ReadOnly = True
        Me._txtSideTabColour_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSideTabColour_1.Size = New System.Drawing.Size(119, 20)
        Me._txtSideTabColour_1.TabIndex = 65
        '
        '_txtSideTabColour_0
        '
        Me._txtSideTabColour_0.AcceptsReturn = True
        Me._txtSideTabColour_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtSideTabColour_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSideTabColour_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSideTabColour_0.Location = New System.Drawing.Point(497, 15)
        Me._txtSideTabColour_0.MaxLength = 0
        Me._txtSideTabColour_0.Name = "_txtSideTabColour_0"
        Me._txtSideTabColour_0.ReadOnly = True
        Me._txtSideTabColour_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSideTabColour_0.Size = New System.Drawing.Size(119, 20)
        Me._txtSideTabColour_0.TabIndex = 64
        '
        'txtSideRowTabHeight
        '
        Me.txtSideRowTabHeight.AcceptsReturn = True
        Me.txtSideRowTabHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtSideRowTabHeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSideRowTabHeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSideRowTabHeight.Location = New System.Drawing.Point(231, 15)
        Me.txtSideRowTabHeight.MaxLength = 0
        Me.txtSideRowTabHeight.Name = "txtSideRowTabHeight"
        Me.txtSideRowTabHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSideRowTabHeight.Size = New System.Drawing.Size(56, 20)
        Me.txtSideRowTabHeight.TabIndex = 63
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(378, 40)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(128, 16)
        Me.Label24.TabIndex = 68
        Me.Label24.Text = "Inactive Colour:"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(378, 20)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(128, 16)
        Me.Label23.TabIndex = 67
        Me.Label23.Text = "Active Colour:"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(10, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(220, 16)
        Me.Label10.TabIndex = 66
        Me.Label10.Text = "Tab Height"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._txtSecondRowColour_1)
        Me.Frame2.Controls.Add(Me._txtSecondRowColour_0)
        Me.Frame2.Controls.Add(Me.txtSecondRowTabheight)
        Me.Frame2.Controls.Add(Me.txtSecondRowTabheightIcons)
        Me.Frame2.Controls.Add(Me.Label22)
        Me.Frame2.Controls.Add(Me.Label20)
        Me.Frame2.Controls.Add(Me.Label9)
        Me.Frame2.Controls.Add(Me.Label8)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(10, 90)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(722, 71)
        Me.Frame2.TabIndex = 53
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Category (Second Row) Tabs:"
        '
        '_txtSecondRowColour_1
        '
        Me._txtSecondRowColour_1.AcceptsReturn = True
        Me._txtSecondRowColour_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtSecondRowColour_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSecondRowColour_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSecondRowColour_1.Location = New System.Drawing.Point(497, 40)
        Me._txtSecondRowColour_1.MaxLength = 0
        Me._txtSecondRowColour_1.Name = "_txtSecondRowColour_1"
        Me._txtSecondRowColour_1.ReadOnly = True
        Me._txtSecondRowColour_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSecondRowColour_1.Size = New System.Drawing.Size(119, 20)
        Me._txtSecondRowColour_1.TabIndex = 57
        '
        '_txtSecondRowColour_0
        '
        Me._txtSecondRowColour_0.AcceptsReturn = True
        Me._txtSecondRowColour_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtSecondRowColour_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSecondRowColour_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSecondRowColour_0.Location = New System.Drawing.Point(497, 15)
        Me._txtSecondRowColour_0.MaxLength = 0
        Me._txtSecondRowColour_0.Name = "_txtSecondRowColour_0"
        Me._txtSecondRowColour_0.ReadOnly = True
        Me._txtSecondRowColour_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSecondRowColour_0.Size = New System.Drawing.Size(119, 20)
        Me._txtSecondRowColour_0.TabIndex = 56
        '
        'txtSecondRowTabheight
        '
        Me.txtSecondRowTabheight.AcceptsReturn = True
        Me.txtSecondRowTabheight.BackColor = System.Drawing.SystemColors.Window
        Me.txtSecondRowTabheight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSecondRowTabheight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSecondRowTabheight.Location = New System.Drawing.Point(231, 15)
        Me.txtSecondRowTabheight.MaxLength = 0
        Me.txtSecondRowTabheight.Name = "txtSecondRowTabheight"
        Me.txtSecondRowTabheight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSecondRowTabheight.Size = New System.Drawing.Size(56, 20)
        Me.txtSecondRowTabheight.TabIndex = 55
        '
        'txtSecondRowTabheightIcons
        '
        Me.txtSecondRowTabheightIcons.AcceptsReturn = True
        Me.txtSecondRowTabheightIcons.BackColor = System.Drawing.SystemColors.Window
        Me.txtSecondRowTabheightIcons.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSecondRowTabheightIcons.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSecondRowTabheightIcons.Location = New System.Drawing.Point(231, 40)
        Me.txtSecondRowTabheightIcons.MaxLength = 0
        Me.txtSecondRowTabheightIcons.Name = "txtSecondRowTabheightIcons"
        Me.txtSecondRowTabheightIcons.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSecondRowTabheightIcons.Size = New System.Drawing.Size(56, 20)
        Me.txtSecondRowTabheightIcons.TabIndex = 54
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(378, 45)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(128, 16)
        Me.Label22.TabIndex = 61
        Me.Label22.Text = "Inactive Colour:"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(378, 20)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(128, 16)
        Me.Label20.TabIndex = 60
        Me.Label20.Text = "Active Colour:"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(10, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(220, 16)
        Me.Label9.TabIndex = 59
        Me.Label9.Text = "Tab Height"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(10, 45)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(220, 16)
        Me.Label8.TabIndex = 58
        Me.Label8.Text = "Tab Height with Icons"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._txtTopmostColour_1)
        Me.Frame1.Controls.Add(Me._txtTopmostColour_0)
        Me.Frame1.Controls.Add(Me.txtTopmostTabheightIcons)
        Me.Frame1.Controls.Add(Me.txtTopmostTabheight)
        Me.Frame1.Controls.Add(Me.Label21)
        Me.Frame1.Controls.Add(Me.Label19)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(10, 15)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(722, 71)
        Me.Frame1.TabIndex = 44
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Sections (Topmost) Tabs:"
        '
        '_txtTopmostColour_1
        '
        Me._txtTopmostColour_1.AcceptsReturn = True
        Me._txtTopmostColour_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtTopmostColour_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtTopmostColour_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtTopmostColour_1.Location = New System.Drawing.Point(497, 40)
        Me._txtTopmostColour_1.MaxLength = 0
        Me._txtTopmostColour_1.Name = "_txtTopmostColour_1"
        Me._txtTopmostColour_1.ReadOnly = True
        Me._txtTopmostColour_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtTopmostColour_1.Size = New System.Drawing.Size(119, 20)
        Me._txtTopmostColour_1.TabIndex = 48
        '
        '_txtTopmostColour_0
        '
        Me._txtTopmostColour_0.AcceptsReturn = True
        Me._txtTopmostColour_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtTopmostColour_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtTopmostColour_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtTopmostColour_0.Location = New System.Drawing.Point(497, 15)
        Me._txtTopmostColour_0.MaxLength = 0
        Me._txtTopmostColour_0.Name = "_txtTopmostColour_0"
        Me._txtTopmostColour_0.ReadOnly = True
        Me._txtTopmostColour_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtTopmostColour_0.Size = New System.Drawing.Size(119, 20)
        Me._txtTopmostColour_0.TabIndex = 47
        '
        'txtTopmostTabheightIcons
        '
        Me.txtTopmostTabheightIcons.AcceptsReturn = True
        Me.txtTopmostTabheightIcons.BackColor = System.Drawing.SystemColors.Window
        Me.txtTopmostTabheightIcons.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTopmostTabheightIcons.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTopmostTabheightIcons.Location = New System.Drawing.Point(231, 40)
        Me.txtTopmostTabheightIcons.MaxLength = 0
        Me.txtTopmostTabheightIcons.Name = "txtTopmostTabheightIcons"
        Me.txtTopmostTabheightIcons.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTopmostTabheightIcons.Size = New System.Drawing.Size(56, 20)
        Me.txtTopmostTabheightIcons.TabIndex = 46
        '
        'txtTopmostTabheight
        '
        Me.txtTopmostTabheight.AcceptsReturn = True
        Me.txtTopmostTabheight.BackColor = System.Drawing.SystemColors.Window
        Me.txtTopmostTabheight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTopmostTabheight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTopmostTabheight.Location = New System.Drawing.Point(231, 15)
        Me.txtTopmostTabheight.MaxLength = 0
        Me.txtTopmostTabheight.Name = "txtTopmostTabheight"
        Me.txtTopmostTabheight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTopmostTabheight.Size = New System.Drawing.Size(56, 20)
        Me.txtTopmostTabheight.TabIndex = 45
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(378, 45)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(128, 16)
        Me.Label21.TabIndex = 52
        Me.Label21.Text = "Inactive Colour:"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(378, 20)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(128, 16)
        Me.Label19.TabIndex = 51
        Me.Label19.Text = "Active Colour:"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(10, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(220, 16)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "Tab Height with Icons"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(10, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(220, 16)
        Me.Label7.TabIndex = 49
        Me.Label7.Text = "Tab Height"
        '
        'chkShowAnimation
        '
        Me.chkShowAnimation.BackColor = System.Drawing.SystemColors.Control
        Me.chkShowAnimation.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowAnimation.Enabled = False
        Me.chkShowAnimation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShowAnimation.Location = New System.Drawing.Point(22, 245)
        Me.chkShowAnimation.Name = "chkShowAnimation"
        Me.chkShowAnimation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowAnimation.Size = New System.Drawing.Size(189, 17)
        Me.chkShowAnimation.TabIndex = 43
        Me.chkShowAnimation.Text = "Tabs Show Animation "
        Me.chkShowAnimation.UseVisualStyleBackColor = True
        Me.chkShowAnimation.Visible = False
        '
        'txtCalculationDepth
        '
        Me.txtCalculationDepth.AcceptsReturn = True
        Me.txtCalculationDepth.BackColor = System.Drawing.SystemColors.Window
        Me.txtCalculationDepth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCalculationDepth.Enabled = False
        Me.txtCalculationDepth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCalculationDepth.Location = New System.Drawing.Point(513, 270)
        Me.txtCalculationDepth.MaxLength = 0
        Me.txtCalculationDepth.Name = "txtCalculationDepth"
        Me.txtCalculationDepth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCalculationDepth.Size = New System.Drawing.Size(56, 20)
        Me.txtCalculationDepth.TabIndex = 42
        Me.txtCalculationDepth.Visible = False
        '
        'chkImmediateCalulations
        '
        Me.chkImmediateCalulations.BackColor = System.Drawing.SystemColors.Control
        Me.chkImmediateCalulations.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkImmediateCalulations.Enabled = False
        Me.chkImmediateCalulations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkImmediateCalulations.Location = New System.Drawing.Point(268, 240)
        Me.chkImmediateCalulations.Name = "chkImmediateCalulations"
        Me.chkImmediateCalulations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkImmediateCalulations.Size = New System.Drawing.Size(343, 22)
        Me.chkImmediateCalulations.TabIndex = 41
        Me.chkImmediateCalulations.Text = "Immediate Calculations - causes delay after edit"
        Me.chkImmediateCalulations.UseVisualStyleBackColor = True
        Me.chkImmediateCalulations.Visible = False
        '
        'chkYearTabsEquiSpaced
        '
        Me.chkYearTabsEquiSpaced.BackColor = System.Drawing.SystemColors.Control
        Me.chkYearTabsEquiSpaced.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkYearTabsEquiSpaced.Enabled = False
        Me.chkYearTabsEquiSpaced.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkYearTabsEquiSpaced.Location = New System.Drawing.Point(105, 275)
        Me.chkYearTabsEquiSpaced.Name = "chkYearTabsEquiSpaced"
        Me.chkYearTabsEquiSpaced.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkYearTabsEquiSpaced.Size = New System.Drawing.Size(196, 17)
        Me.chkYearTabsEquiSpaced.TabIndex = 40
        Me.chkYearTabsEquiSpaced.Text = "Year Tabs Equi-Spaced"
        Me.chkYearTabsEquiSpaced.UseVisualStyleBackColor = True
        Me.chkYearTabsEquiSpaced.Visible = False
        '
        'chkYearTabsShowIcons
        '
        Me.chkYearTabsShowIcons.BackColor = System.Drawing.SystemColors.Control
        Me.chkYearTabsShowIcons.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkYearTabsShowIcons.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkYearTabsShowIcons.Location = New System.Drawing.Point(20, 268)
        Me.chkYearTabsShowIcons.Name = "chkYearTabsShowIcons"
        Me.chkYearTabsShowIcons.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkYearTabsShowIcons.Size = New System.Drawing.Size(189, 17)
        Me.chkYearTabsShowIcons.TabIndex = 39
        Me.chkYearTabsShowIcons.Text = "Year Tabs Show Icons"
        Me.chkYearTabsShowIcons.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Enabled = False
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(392, 275)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(128, 21)
        Me.Label5.TabIndex = 69
        Me.Label5.Text = "Calculation Depth:"
        Me.Label5.Visible = False
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.Frame7)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(773, 324)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "License Settings (Read Only)"
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me.txtDaysPerAnnualLicense)
        Me.Frame7.Controls.Add(Me.txtDaysPerUpgradeToPhysical)
        Me.Frame7.Controls.Add(Me.txtFreeAreasPerFullLicense)
        Me.Frame7.Controls.Add(Me.txtMonthsPerFullLicense)
        Me.Frame7.Controls.Add(Me.txtMonthsThatUpgradeAllowed)
        Me.Frame7.Controls.Add(Me.Label26)
        Me.Frame7.Controls.Add(Me.Label27)
        Me.Frame7.Controls.Add(Me.Label28)
        Me.Frame7.Controls.Add(Me.Label29)
        Me.Frame7.Controls.Add(Me.Label30)
        Me.Frame7.Controls.Add(Me.Label31)
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(17, 83)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(722, 167)
        Me.Frame7.TabIndex = 71
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "License Settings"
        '
        'txtDaysPerAnnualLicense
        '
        Me.txtDaysPerAnnualLicense.AcceptsReturn = True
        Me.txtDaysPerAnnualLicense.BackColor = System.Drawing.SystemColors.Window
        Me.txtDaysPerAnnualLicense.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDaysPerAnnualLicense.Enabled = False
        Me.txtDaysPerAnnualLicense.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDaysPerAnnualLicense.Location = New System.Drawing.Point(316, 18)
        Me.txtDaysPerAnnualLicense.MaxLength = 0
        Me.txtDaysPerAnnualLicense.Name = "txtDaysPerAnnualLicense"
        Me.txtDaysPerAnnualLicense.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDaysPerAnnualLicense.Size = New System.Drawing.Size(56, 20)
        Me.txtDaysPerAnnualLicense.TabIndex = 75
        '
        'txtDaysPerUpgradeToPhysical
        '
        Me.txtDaysPerUpgradeToPhysical.AcceptsReturn = True
        Me.txtDaysPerUpgradeToPhysical.BackColor = System.Drawing.SystemColors.Window
        Me.txtDaysPerUpgradeToPhysical.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDaysPerUpgradeToPhysical.Enabled = False
        Me.txtDaysPerUpgradeToPhysical.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDaysPerUpgradeToPhysical.Location = New System.Drawing.Point(316, 43)
        Me.txtDaysPerUpgradeToPhysical.MaxLength = 0
        Me.txtDaysPerUpgradeToPhysical.Name = "txtDaysPerUpgradeToPhysical"
        Me.txtDaysPerUpgradeToPhysical.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDaysPerUpgradeToPhysical.Size = New System.Drawing.Size(56, 20)
        Me.txtDaysPerUpgradeToPhysical.TabIndex = 74
        '
        'txtFreeAreasPerFullLicense
        '
        Me.txtFreeAreasPerFullLicense.AcceptsReturn = True
        Me.txtFreeAreasPerFullLicense.BackColor = System.Drawing.SystemColors.Window
        Me.txtFreeAreasPerFullLicense.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFreeAreasPerFullLicense.Enabled = False
        Me.txtFreeAreasPerFullLicense.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFreeAreasPerFullLicense.Location = New System.Drawing.Point(316, 132)
        Me.txtFreeAreasPerFullLicense.MaxLength = 0
        Me.txtFreeAreasPerFullLicense.Name = "txtFreeAreasPerFullLicense"
        Me.txtFreeAreasPerFullLicense.ReadOnly = True
        Me.txtFreeAreasPerFullLicense.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFreeAreasPerFullLicense.Size = New System.Drawing.Size(56, 20)
        Me.txtFreeAreasPerFullLicense.TabIndex = 73
        '
        'txtMonthsPerFullLicense
        '
        Me.txtMonthsPerFullLicense.AcceptsReturn = True
        Me.txtMonthsPerFullLicense.BackColor = System.Drawing.SystemColors.Window
        Me.txtMonthsPerFullLicense.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMonthsPerFullLicense.Enabled = False
        Me.txtMonthsPerFullLicense.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMonthsPerFullLicense.Location = New System.Drawing.Point(316, 106)
        Me.txtMonthsPerFullLicense.MaxLength = 0
        Me.txtMonthsPerFullLicense.Name = "txtMonthsPerFullLicense"
        Me.txtMonthsPerFullLicense.ReadOnly = True
        Me.txtMonthsPerFullLicense.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMonthsPerFullLicense.Size = New System.Drawing.Size(56, 20)
        Me.txtMonthsPerFullLicense.TabIndex = 72
        '
        'txtMonthsThatUpgradeAllowed
        '
        Me.txtMonthsThatUpgradeAllowed.AcceptsReturn = True
        Me.txtMonthsThatUpgradeAllowed.BackColor = System.Drawing.SystemColors.Window
        Me.txtMonthsThatUpgradeAllowed.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMonthsThatUpgradeAllowed.Enabled = False
        Me.txtMonthsThatUpgradeAllowed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMonthsThatUpgradeAllowed.Location = New System.Drawing.Point(316, 66)
        Me.txtMonthsThatUpgradeAllowed.MaxLength = 0
        Me.txtMonthsThatUpgradeAllowed.Name = "txtMonthsThatUpgradeAllowed"
        Me.txtMonthsThatUpgradeAllowed.ReadOnly = True
        Me.txtMonthsThatUpgradeAllowed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMonthsThatUpgradeAllowed.Size = New System.Drawing.Size(56, 20)
        Me.txtMonthsThatUpgradeAllowed.TabIndex = 71
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.SystemColors.Control
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(12, 20)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(291, 16)
        Me.Label26.TabIndex = 81
        Me.Label26.Text = "Days per Annual Report license"
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.SystemColors.Control
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(12, 45)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(291, 16)
        Me.Label27.TabIndex = 80
        Me.Label27.Text = "Days per Upgrade to Physical License"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.SystemColors.Control
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(12, 137)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(291, 16)
        Me.Label28.TabIndex = 79
        Me.Label28.Text = "Free Areas per Full License"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.SystemColors.Control
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(12, 111)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(291, 16)
        Me.Label29.TabIndex = 78
        Me.Label29.Text = "Months per Full License"
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.SystemColors.Control
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(12, 71)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(291, 16)
        Me.Label30.TabIndex = 77
        Me.Label30.Text = "Months that Upgrade allowed"
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.SystemColors.Control
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(387, 45)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(259, 16)
        Me.Label31.TabIndex = 76
        Me.Label31.Text = "(including Annual License days.)"
        '
        'cmdApply
        '
        Me.cmdApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdApply.BackColor = System.Drawing.SystemColors.Control
        Me.cmdApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApply.Location = New System.Drawing.Point(545, 366)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApply.Size = New System.Drawing.Size(73, 25)
        Me.cmdApply.TabIndex = 87
        Me.cmdApply.Tag = "&Apply"
        Me.cmdApply.Text = "&Apply"
        Me.cmdApply.UseVisualStyleBackColor = True
        Me.cmdApply.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(631, 367)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 86
        Me.cmdCancel.Tag = "Cancel"
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(716, 366)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 85
        Me.cmdOK.Tag = "OK"
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'FrmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(789, 396)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "Options"
        Me.Text = "Options"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me._fraOptions_0.ResumeLayout(False)
        Me._fraOptions_0.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me._fraOptions_2.ResumeLayout(False)
        Me._fraOptions_2.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.Frame7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public TxtTopmostColour(1) As TextBox
    Public Sub InitializeTxtTopmostColour()
        TxtTopmostColour(0) = _txtTopmostColour_0
        TxtTopmostColour(1) = _txtTopmostColour_1
    End Sub
    Public FraOptions(3) As GroupBox
    Public Sub InitializeFraOptions()
        FraOptions(0) = _fraOptions_0
        FraOptions(2) = _fraOptions_2
    End Sub
    Public TxtSecondRowColour(1) As TextBox
    Public Sub InitializeTxtSecondRowColour()
        TxtSecondRowColour(0) = _txtSecondRowColour_0
        TxtSecondRowColour(1) = _txtSecondRowColour_1
    End Sub
    Public TxtSideTabColour(1) As TextBox
    Public Sub InitializeTxtSideTabColour()
        TxtSideTabColour(0) = _txtSideTabColour_0
        TxtSideTabColour(1) = _txtSideTabColour_1
    End Sub
    Public ChkImport(1) As CheckBox
    Public Sub InitializeChkImport()
        ChkImport(1) = _chkImport_1
    End Sub
    Public ChkHideTabs(2) As CheckBox
    Public Sub InitializeChkHideTabs()
        ChkHideTabs(0) = _chkHideTabs_0
        ChkHideTabs(1) = _chkHideTabs_1
        ChkHideTabs(2) = _chkHideTabs_2
    End Sub
    Public WithEvents chkUpdates As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents _chkHideTabs_0 As System.Windows.Forms.CheckBox
    Public WithEvents _chkHideTabs_2 As System.Windows.Forms.CheckBox
    Public WithEvents _chkHideTabs_1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rdbLanSpanish As System.Windows.Forms.RadioButton
    Friend WithEvents rdbLanEnglish As System.Windows.Forms.RadioButton
#End Region 
End Class
