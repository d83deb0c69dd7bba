<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Public WithEvents MnuFileOpenYears As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuFileOpenUsers As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuFileOpenFarms As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuFileOpenGroups As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuFileBarNeg1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents MnuFileSync As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuFileStatic As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuFileUserPassword As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuDeleteGridColumnSettings As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuFileBar0 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents MnuImport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuGenerateImport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuBrisaLinImport As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MnuMenuBar1 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents MnuFileExit As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MnuFile As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MnuViewMainMenu As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MnuViewHelpTips As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MnuViewStatusBar As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MnuViewBar0 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents MnuViewOptions As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MnuView As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MnuWindowCascade As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MnuWindowTileHorizontal As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MnuWindowTileVertical As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MnuWindowArrangeIcons As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MnuWindow As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MnuHelpContents As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MnuClearMe As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MnuHelpBar0 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents MnuHelpAbout As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MnuHelp As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents ImlToolbarIcons As System.Windows.Forms.ImageList
	Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Private WithEvents _sbStatusBar_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents _sbStatusBar_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents _sbStatusBar_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents _sbStatusBar_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents _sbStatusBar_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents SbStatusBar As System.Windows.Forms.StatusStrip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.MnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuFileOpenYears = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuFileOpenUsers = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuFileOpenFarms = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuFileOpenGroups = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuFileBarNeg1 = New System.Windows.Forms.ToolStripSeparator
        Me.MnuFileSync = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuFileStatic = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuFileUserPassword = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuDeleteGridColumnSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuFileBar0 = New System.Windows.Forms.ToolStripSeparator
        Me.MnuBrisaLinImport = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuImport = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuGenerateImport = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuMenuBar1 = New System.Windows.Forms.ToolStripSeparator
        Me.MnuFileExit = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuViewMainMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuViewHelpTips = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuViewStatusBar = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuViewBar0 = New System.Windows.Forms.ToolStripSeparator
        Me.MnuViewOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuWindow = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuWindowCascade = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuWindowTileHorizontal = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuWindowTileVertical = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuWindowArrangeIcons = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuHelpContents = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuClearMe = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuHelpBar0 = New System.Windows.Forms.ToolStripSeparator
        Me.MnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.ImlToolbarIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.SbStatusBar = New System.Windows.Forms.StatusStrip
        Me._sbStatusBar_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._sbStatusBar_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._sbStatusBar_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me._sbStatusBar_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me._sbStatusBar_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.TimeTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CheckForDOTUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MainMenu1.SuspendLayout()
        Me.SbStatusBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuFile, Me.MnuView, Me.MnuWindow, Me.MnuHelp})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.MdiWindowListItem = Me.MnuWindow
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(787, 24)
        Me.MainMenu1.TabIndex = 3
        '
        'MnuFile
        '
        Me.MnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuFileOpenYears, Me.MnuFileOpenUsers, Me.MnuFileOpenFarms, Me.MnuFileOpenGroups, Me.MnuFileBarNeg1, Me.MnuFileSync, Me.MnuFileStatic, Me.MnuFileUserPassword, Me.MnuDeleteGridColumnSettings, Me.MnuFileBar0, Me.MnuBrisaLinImport, Me.MnuMenuBar1, Me.MnuFileExit})
        Me.MnuFile.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.MnuFile.Name = "MnuFile"
        Me.MnuFile.Size = New System.Drawing.Size(37, 20)
        Me.MnuFile.Text = "&File"
        '
        'MnuFileOpenYears
        '
        Me.MnuFileOpenYears.Name = "MnuFileOpenYears"
        Me.MnuFileOpenYears.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.MnuFileOpenYears.Size = New System.Drawing.Size(259, 22)
        Me.MnuFileOpenYears.Text = "&Years"
        '
        'MnuFileOpenUsers
        '
        Me.MnuFileOpenUsers.Name = "MnuFileOpenUsers"
        Me.MnuFileOpenUsers.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.MnuFileOpenUsers.Size = New System.Drawing.Size(259, 22)
        Me.MnuFileOpenUsers.Text = "&Farmers/Clients"
        '
        'MnuFileOpenFarms
        '
        Me.MnuFileOpenFarms.Name = "MnuFileOpenFarms"
        Me.MnuFileOpenFarms.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.MnuFileOpenFarms.Size = New System.Drawing.Size(259, 22)
        Me.MnuFileOpenFarms.Text = "&Farms"
        '
        'MnuFileOpenGroups
        '
        Me.MnuFileOpenGroups.Name = "MnuFileOpenGroups"
        Me.MnuFileOpenGroups.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.MnuFileOpenGroups.Size = New System.Drawing.Size(259, 22)
        Me.MnuFileOpenGroups.Text = "Farm &Groups"
        '
        'MnuFileBarNeg1
        '
        Me.MnuFileBarNeg1.Name = "MnuFileBarNeg1"
        Me.MnuFileBarNeg1.Size = New System.Drawing.Size(256, 6)
        '
        'MnuFileSync
        '
        Me.MnuFileSync.Name = "MnuFileSync"
        Me.MnuFileSync.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.MnuFileSync.Size = New System.Drawing.Size(259, 22)
        Me.MnuFileSync.Text = "&Synchronise..."
        '
        'MnuFileStatic
        '
        Me.MnuFileStatic.Name = "MnuFileStatic"
        Me.MnuFileStatic.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.MnuFileStatic.Size = New System.Drawing.Size(259, 22)
        Me.MnuFileStatic.Text = "Refresh Static &Data ..."
        '
        'MnuFileUserPassword
        '
        Me.MnuFileUserPassword.Name = "MnuFileUserPassword"
        Me.MnuFileUserPassword.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.MnuFileUserPassword.Size = New System.Drawing.Size(259, 22)
        Me.MnuFileUserPassword.Text = "R&etrieve Farmer/Client..."
        '
        'MnuDeleteGridColumnSettings
        '
        Me.MnuDeleteGridColumnSettings.Name = "MnuDeleteGridColumnSettings"
        Me.MnuDeleteGridColumnSettings.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.MnuDeleteGridColumnSettings.Size = New System.Drawing.Size(259, 22)
        Me.MnuDeleteGridColumnSettings.Text = "&Reset Grid Column Settings"
        '
        'MnuFileBar0
        '
        Me.MnuFileBar0.Name = "MnuFileBar0"
        Me.MnuFileBar0.Size = New System.Drawing.Size(256, 6)
        '
        'MnuBrisaLinImport
        '
        Me.MnuBrisaLinImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuImport, Me.MnuGenerateImport})
        Me.MnuBrisaLinImport.Enabled = False
        Me.MnuBrisaLinImport.Name = "MnuBrisaLinImport"
        Me.MnuBrisaLinImport.Size = New System.Drawing.Size(259, 22)
        Me.MnuBrisaLinImport.Text = "E&xcel Mapped Import"
        '
        'MnuImport
        '
        Me.MnuImport.Name = "MnuImport"
        Me.MnuImport.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.J), System.Windows.Forms.Keys)
        Me.MnuImport.Size = New System.Drawing.Size(244, 22)
        Me.MnuImport.Text = "&Import Excel Spreadsheet"
        '
        'MnuGenerateImport
        '
        Me.MnuGenerateImport.Name = "MnuGenerateImport"
        Me.MnuGenerateImport.Size = New System.Drawing.Size(244, 22)
        Me.MnuGenerateImport.Text = "&Generate Base Spreadsheet"
        '
        'MnuMenuBar1
        '
        Me.MnuMenuBar1.Name = "MnuMenuBar1"
        Me.MnuMenuBar1.Size = New System.Drawing.Size(256, 6)
        '
        'MnuFileExit
        '
        Me.MnuFileExit.Name = "MnuFileExit"
        Me.MnuFileExit.Size = New System.Drawing.Size(259, 22)
        Me.MnuFileExit.Text = "E&xit"
        '
        'MnuView
        '
        Me.MnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuViewMainMenu, Me.MnuViewHelpTips, Me.MnuViewStatusBar, Me.MnuViewBar0, Me.MnuViewOptions})
        Me.MnuView.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.MnuView.Name = "MnuView"
        Me.MnuView.Size = New System.Drawing.Size(44, 20)
        Me.MnuView.Text = "&View"
        '
        'MnuViewMainMenu
        '
        Me.MnuViewMainMenu.Checked = True
        Me.MnuViewMainMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MnuViewMainMenu.Name = "MnuViewMainMenu"
        Me.MnuViewMainMenu.Size = New System.Drawing.Size(135, 22)
        Me.MnuViewMainMenu.Text = "&Main Menu"
        '
        'MnuViewHelpTips
        '
        Me.MnuViewHelpTips.Checked = True
        Me.MnuViewHelpTips.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MnuViewHelpTips.Name = "MnuViewHelpTips"
        Me.MnuViewHelpTips.Size = New System.Drawing.Size(135, 22)
        Me.MnuViewHelpTips.Text = "&Help Tips"
        '
        'MnuViewStatusBar
        '
        Me.MnuViewStatusBar.Checked = True
        Me.MnuViewStatusBar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MnuViewStatusBar.Name = "MnuViewStatusBar"
        Me.MnuViewStatusBar.Size = New System.Drawing.Size(135, 22)
        Me.MnuViewStatusBar.Text = "Status &Bar"
        '
        'MnuViewBar0
        '
        Me.MnuViewBar0.Name = "MnuViewBar0"
        Me.MnuViewBar0.Size = New System.Drawing.Size(132, 6)
        '
        'MnuViewOptions
        '
        Me.MnuViewOptions.Name = "MnuViewOptions"
        Me.MnuViewOptions.Size = New System.Drawing.Size(135, 22)
        Me.MnuViewOptions.Text = "&Options..."
        '
        'MnuWindow
        '
        Me.MnuWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuWindowCascade, Me.MnuWindowTileHorizontal, Me.MnuWindowTileVertical, Me.MnuWindowArrangeIcons})
        Me.MnuWindow.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.MnuWindow.Name = "MnuWindow"
        Me.MnuWindow.Size = New System.Drawing.Size(63, 20)
        Me.MnuWindow.Text = "&Window"
        '
        'MnuWindowCascade
        '
        Me.MnuWindowCascade.Name = "MnuWindowCascade"
        Me.MnuWindowCascade.Size = New System.Drawing.Size(151, 22)
        Me.MnuWindowCascade.Text = "&Cascade"
        '
        'MnuWindowTileHorizontal
        '
        Me.MnuWindowTileHorizontal.Name = "MnuWindowTileHorizontal"
        Me.MnuWindowTileHorizontal.Size = New System.Drawing.Size(151, 22)
        Me.MnuWindowTileHorizontal.Text = "Tile &Horizontal"
        '
        'MnuWindowTileVertical
        '
        Me.MnuWindowTileVertical.Name = "MnuWindowTileVertical"
        Me.MnuWindowTileVertical.Size = New System.Drawing.Size(151, 22)
        Me.MnuWindowTileVertical.Text = "Tile &Vertical"
        '
        'MnuWindowArrangeIcons
        '
        Me.MnuWindowArrangeIcons.Name = "MnuWindowArrangeIcons"
        Me.MnuWindowArrangeIcons.Size = New System.Drawing.Size(151, 22)
        Me.MnuWindowArrangeIcons.Text = "&Arrange Icons"
        '
        'MnuHelp
        '
        Me.MnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuHelpContents, Me.CheckForUpdatesToolStripMenuItem, Me.CheckForDOTUpdatesToolStripMenuItem, Me.MnuClearMe, Me.MnuHelpBar0, Me.MnuHelpAbout})
        Me.MnuHelp.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.MnuHelp.Name = "MnuHelp"
        Me.MnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.MnuHelp.Text = "&Help"
        '
        'MnuHelpContents
        '
        Me.MnuHelpContents.Name = "MnuHelpContents"
        Me.MnuHelpContents.Size = New System.Drawing.Size(236, 22)
        Me.MnuHelpContents.Text = "&User Manual"
        '
        'CheckForUpdatesToolStripMenuItem
        '
        Me.CheckForUpdatesToolStripMenuItem.Name = "CheckForUpdatesToolStripMenuItem"
        Me.CheckForUpdatesToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.CheckForUpdatesToolStripMenuItem.Text = "Check for Updates"
        '
        'MnuClearMe
        '
        Me.MnuClearMe.Name = "MnuClearMe"
        Me.MnuClearMe.Size = New System.Drawing.Size(236, 22)
        Me.MnuClearMe.Text = "I'm Locked up - Clear Me!.."
        '
        'MnuHelpBar0
        '
        Me.MnuHelpBar0.Name = "MnuHelpBar0"
        Me.MnuHelpBar0.Size = New System.Drawing.Size(233, 6)
        '
        'MnuHelpAbout
        '
        Me.MnuHelpAbout.Name = "MnuHelpAbout"
        Me.MnuHelpAbout.Size = New System.Drawing.Size(236, 22)
        Me.MnuHelpAbout.Text = "&About "
        '
        'ImlToolbarIcons
        '
        Me.ImlToolbarIcons.ImageStream = CType(resources.GetObject("ImlToolbarIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImlToolbarIcons.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImlToolbarIcons.Images.SetKeyName(0, "New")
        Me.ImlToolbarIcons.Images.SetKeyName(1, "Open")
        Me.ImlToolbarIcons.Images.SetKeyName(2, "Save")
        Me.ImlToolbarIcons.Images.SetKeyName(3, "Print")
        Me.ImlToolbarIcons.Images.SetKeyName(4, "Cut")
        Me.ImlToolbarIcons.Images.SetKeyName(5, "Copy")
        Me.ImlToolbarIcons.Images.SetKeyName(6, "Paste")
        Me.ImlToolbarIcons.Images.SetKeyName(7, "Bold")
        Me.ImlToolbarIcons.Images.SetKeyName(8, "Italic")
        Me.ImlToolbarIcons.Images.SetKeyName(9, "Underline")
        Me.ImlToolbarIcons.Images.SetKeyName(10, "Align Left")
        Me.ImlToolbarIcons.Images.SetKeyName(11, "Center")
        Me.ImlToolbarIcons.Images.SetKeyName(12, "Align Right")
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 536)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(787, 19)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 1
        '
        'SbStatusBar
        '
        Me.SbStatusBar.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SbStatusBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SbStatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._sbStatusBar_Panel1, Me._sbStatusBar_Panel2, Me._sbStatusBar_Panel3, Me._sbStatusBar_Panel4, Me._sbStatusBar_Panel5})
        Me.SbStatusBar.Location = New System.Drawing.Point(0, 555)
        Me.SbStatusBar.Name = "SbStatusBar"
        Me.SbStatusBar.Size = New System.Drawing.Size(787, 22)
        Me.SbStatusBar.TabIndex = 0
        '
        '_sbStatusBar_Panel1
        '
        Me._sbStatusBar_Panel1.AutoSize = False
        Me._sbStatusBar_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._sbStatusBar_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sbStatusBar_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._sbStatusBar_Panel1.Name = "_sbStatusBar_Panel1"
        Me._sbStatusBar_Panel1.Size = New System.Drawing.Size(369, 22)
        Me._sbStatusBar_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_sbStatusBar_Panel2
        '
        Me._sbStatusBar_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._sbStatusBar_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sbStatusBar_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._sbStatusBar_Panel2.Name = "_sbStatusBar_Panel2"
        Me._sbStatusBar_Panel2.Size = New System.Drawing.Size(4, 22)
        Me._sbStatusBar_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_sbStatusBar_Panel3
        '
        Me._sbStatusBar_Panel3.AutoSize = False
        Me._sbStatusBar_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._sbStatusBar_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sbStatusBar_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._sbStatusBar_Panel3.Name = "_sbStatusBar_Panel3"
        Me._sbStatusBar_Panel3.Size = New System.Drawing.Size(67, 22)
        Me._sbStatusBar_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_sbStatusBar_Panel4
        '
        Me._sbStatusBar_Panel4.AutoSize = False
        Me._sbStatusBar_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._sbStatusBar_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sbStatusBar_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._sbStatusBar_Panel4.Name = "_sbStatusBar_Panel4"
        Me._sbStatusBar_Panel4.Size = New System.Drawing.Size(81, 22)
        '
        '_sbStatusBar_Panel5
        '
        Me._sbStatusBar_Panel5.AutoSize = False
        Me._sbStatusBar_Panel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._sbStatusBar_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sbStatusBar_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._sbStatusBar_Panel5.Name = "_sbStatusBar_Panel5"
        Me._sbStatusBar_Panel5.Size = New System.Drawing.Size(81, 22)
        Me._sbStatusBar_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TimeTimer
        '
        Me.TimeTimer.Interval = 1000
        '
        'CheckForDOTUpdatesToolStripMenuItem
        '
        Me.CheckForDOTUpdatesToolStripMenuItem.Name = "CheckForDOTUpdatesToolStripMenuItem"
        Me.CheckForDOTUpdatesToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.CheckForDOTUpdatesToolStripMenuItem.Text = "Check for DOT Report Updates"
        '
        'FrmMain
        '
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ClientSize = New System.Drawing.Size(787, 577)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.SbStatusBar)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Location = New System.Drawing.Point(11, 30)
        Me.MainMenuStrip = Me.MainMenu1
        Me.Name = "FrmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "BrisaLin"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.SbStatusBar.ResumeLayout(False)
        Me.SbStatusBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TimeTimer As System.Windows.Forms.Timer
    Friend WithEvents CheckForUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForDOTUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
#End Region
End Class
