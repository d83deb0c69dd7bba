<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGroup
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		Me.isInitializingComponent = true
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		Me.isInitializingComponent = false
		'Add any initialization after the InitializeComponent() call
		InitializeTxtFields
		InitializeLblGridLabel
		InitializeLblLabels
		InitializeCboFields
		InitializeVSFlexGrid1
		Form_Initialize_Renamed()
	End Sub
	Private Sub ReleaseResources(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Closed
		Dispose(True)
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents CmdCancel As System.Windows.Forms.Button
	Public WithEvents CmdOK As System.Windows.Forms.Button
	Public WithEvents ChkRemember As System.Windows.Forms.CheckBox
	Private WithEvents _txtFields_0 As System.Windows.Forms.TextBox
	Public WithEvents CmdAdd As System.Windows.Forms.Button
	Public WithEvents CmdAddAll As System.Windows.Forms.Button
	Public WithEvents CmdRemove As System.Windows.Forms.Button
	Public WithEvents CmdRemoveAll As System.Windows.Forms.Button
	Private WithEvents _cboFields_0 As System.Windows.Forms.ComboBox
	Public WithEvents CmdChangePassword As System.Windows.Forms.Button
	Public WithEvents TxtPassword As System.Windows.Forms.TextBox
	Private WithEvents _VSFlexGrid1_0 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
	Private WithEvents _VSFlexGrid1_1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
	Private WithEvents _lblLabels_3 As System.Windows.Forms.Label
	Private WithEvents _lblGridLabel_0 As System.Windows.Forms.Label
	Private WithEvents _lblGridLabel_1 As System.Windows.Forms.Label
	Private WithEvents _lblLabels_2 As System.Windows.Forms.Label
	Private WithEvents _lblLabels_1 As System.Windows.Forms.Label
	Public WithEvents FraGroup As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmGroup))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.CmdCancel = New System.Windows.Forms.Button()
		Me.CmdOK = New System.Windows.Forms.Button()
		Me.FraGroup = New System.Windows.Forms.GroupBox()
		Me.ChkRemember = New System.Windows.Forms.CheckBox()
		Me._txtFields_0 = New System.Windows.Forms.TextBox()
		Me.CmdAdd = New System.Windows.Forms.Button()
		Me.CmdAddAll = New System.Windows.Forms.Button()
		Me.CmdRemove = New System.Windows.Forms.Button()
		Me.CmdRemoveAll = New System.Windows.Forms.Button()
		Me._cboFields_0 = New System.Windows.Forms.ComboBox()
		Me.CmdChangePassword = New System.Windows.Forms.Button()
		Me.TxtPassword = New System.Windows.Forms.TextBox()
		Me._VSFlexGrid1_0 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
		Me._VSFlexGrid1_1 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
		Me._lblLabels_3 = New System.Windows.Forms.Label()
		Me._lblGridLabel_0 = New System.Windows.Forms.Label()
		Me._lblGridLabel_1 = New System.Windows.Forms.Label()
		Me._lblLabels_2 = New System.Windows.Forms.Label()
		Me._lblLabels_1 = New System.Windows.Forms.Label()
		Me.FraGroup.SuspendLayout()
		CType(Me._VSFlexGrid1_0, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._VSFlexGrid1_1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'CmdCancel
		'
		Me.CmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdCancel.Location = New System.Drawing.Point(492, 351)
		Me.CmdCancel.Name = "CmdCancel"
		Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdCancel.Size = New System.Drawing.Size(76, 24)
		Me.CmdCancel.TabIndex = 11
		Me.CmdCancel.Tag = "Cancel"
		Me.CmdCancel.Text = "Cancel"
		Me.CmdCancel.UseVisualStyleBackColor = True
		'
		'CmdOK
		'
		Me.CmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.CmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdOK.Location = New System.Drawing.Point(410, 351)
		Me.CmdOK.Name = "CmdOK"
		Me.CmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdOK.Size = New System.Drawing.Size(76, 24)
		Me.CmdOK.TabIndex = 10
		Me.CmdOK.Text = "OK"
		Me.CmdOK.UseVisualStyleBackColor = True
		'
		'FraGroup
		'
		Me.FraGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.FraGroup.BackColor = System.Drawing.SystemColors.Control
		Me.FraGroup.Controls.Add(Me.ChkRemember)
		Me.FraGroup.Controls.Add(Me._txtFields_0)
		Me.FraGroup.Controls.Add(Me.CmdAdd)
		Me.FraGroup.Controls.Add(Me.CmdAddAll)
		Me.FraGroup.Controls.Add(Me.CmdRemove)
		Me.FraGroup.Controls.Add(Me.CmdRemoveAll)
		Me.FraGroup.Controls.Add(Me._cboFields_0)
		Me.FraGroup.Controls.Add(Me.CmdChangePassword)
		Me.FraGroup.Controls.Add(Me.TxtPassword)
		Me.FraGroup.Controls.Add(Me._VSFlexGrid1_0)
		Me.FraGroup.Controls.Add(Me._VSFlexGrid1_1)
		Me.FraGroup.Controls.Add(Me._lblLabels_3)
		Me.FraGroup.Controls.Add(Me._lblGridLabel_0)
		Me.FraGroup.Controls.Add(Me._lblGridLabel_1)
		Me.FraGroup.Controls.Add(Me._lblLabels_2)
		Me.FraGroup.Controls.Add(Me._lblLabels_1)
		Me.FraGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FraGroup.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FraGroup.Location = New System.Drawing.Point(3, -3)
		Me.FraGroup.Name = "FraGroup"
		Me.FraGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FraGroup.Size = New System.Drawing.Size(566, 346)
		Me.FraGroup.TabIndex = 12
		Me.FraGroup.TabStop = False
		Me.FraGroup.Tag = "Null Tag"
		'
		'ChkRemember
		'
		Me.ChkRemember.BackColor = System.Drawing.SystemColors.Control
		Me.ChkRemember.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.ChkRemember.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkRemember.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkRemember.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ChkRemember.Location = New System.Drawing.Point(14, 75)
		Me.ChkRemember.Name = "ChkRemember"
		Me.ChkRemember.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkRemember.Size = New System.Drawing.Size(210, 17)
		Me.ChkRemember.TabIndex = 2
		Me.ChkRemember.Tag = "Remember Group Password"
		Me.ChkRemember.Text = "&Remember Password on this Machine"
		Me.ChkRemember.UseVisualStyleBackColor = True
		'
		'_txtFields_0
		'
		Me._txtFields_0.AcceptsReturn = True
		Me._txtFields_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtFields_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtFields_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtFields_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtFields_0.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me._txtFields_0.Location = New System.Drawing.Point(102, 25)
		Me._txtFields_0.MaxLength = 0
		Me._txtFields_0.Name = "_txtFields_0"
		Me._txtFields_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtFields_0.Size = New System.Drawing.Size(191, 20)
		Me._txtFields_0.TabIndex = 0
		Me._txtFields_0.Tag = "Name"
		'
		'CmdAdd
		'
		Me.CmdAdd.BackColor = System.Drawing.SystemColors.Control
		Me.CmdAdd.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdAdd.Location = New System.Drawing.Point(198, 141)
		Me.CmdAdd.Name = "CmdAdd"
		Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdAdd.Size = New System.Drawing.Size(84, 24)
		Me.CmdAdd.TabIndex = 4
		Me.CmdAdd.Tag = "Add Label"
		Me.CmdAdd.Text = "< Add"
		Me.CmdAdd.UseVisualStyleBackColor = True
		'
		'CmdAddAll
		'
		Me.CmdAddAll.BackColor = System.Drawing.SystemColors.Control
		Me.CmdAddAll.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdAddAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdAddAll.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdAddAll.Location = New System.Drawing.Point(198, 173)
		Me.CmdAddAll.Name = "CmdAddAll"
		Me.CmdAddAll.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdAddAll.Size = New System.Drawing.Size(84, 24)
		Me.CmdAddAll.TabIndex = 5
		Me.CmdAddAll.Tag = "Add All Label"
		Me.CmdAddAll.Text = "<< Add All"
		Me.CmdAddAll.UseVisualStyleBackColor = True
		'
		'CmdRemove
		'
		Me.CmdRemove.BackColor = System.Drawing.SystemColors.Control
		Me.CmdRemove.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdRemove.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdRemove.Location = New System.Drawing.Point(198, 201)
		Me.CmdRemove.Name = "CmdRemove"
		Me.CmdRemove.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdRemove.Size = New System.Drawing.Size(84, 24)
		Me.CmdRemove.TabIndex = 6
		Me.CmdRemove.Tag = "Remove Label"
		Me.CmdRemove.Text = "Remove >"
		Me.CmdRemove.UseVisualStyleBackColor = True
		'
		'CmdRemoveAll
		'
		Me.CmdRemoveAll.BackColor = System.Drawing.SystemColors.Control
		Me.CmdRemoveAll.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdRemoveAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdRemoveAll.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdRemoveAll.Location = New System.Drawing.Point(198, 231)
		Me.CmdRemoveAll.Name = "CmdRemoveAll"
		Me.CmdRemoveAll.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdRemoveAll.Size = New System.Drawing.Size(84, 24)
		Me.CmdRemoveAll.TabIndex = 7
		Me.CmdRemoveAll.Tag = "Remove All Label"
		Me.CmdRemoveAll.Text = "Remove All >>"
		Me.CmdRemoveAll.UseVisualStyleBackColor = True
		'
		'_cboFields_0
		'
		Me._cboFields_0.BackColor = System.Drawing.SystemColors.Window
		Me._cboFields_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboFields_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboFields_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboFields_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboFields_0.Location = New System.Drawing.Point(102, 49)
		Me._cboFields_0.Name = "_cboFields_0"
		Me._cboFields_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboFields_0.Size = New System.Drawing.Size(191, 21)
		Me._cboFields_0.TabIndex = 1
		Me._cboFields_0.Tag = "Type"
		'
		'CmdChangePassword
		'
		Me.CmdChangePassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.CmdChangePassword.BackColor = System.Drawing.SystemColors.Control
		Me.CmdChangePassword.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdChangePassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdChangePassword.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdChangePassword.Location = New System.Drawing.Point(14, 316)
		Me.CmdChangePassword.Name = "CmdChangePassword"
		Me.CmdChangePassword.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdChangePassword.Size = New System.Drawing.Size(102, 24)
		Me.CmdChangePassword.TabIndex = 9
		Me.CmdChangePassword.Tag = "Change Password"
		Me.CmdChangePassword.Text = "&Change Password"
		Me.CmdChangePassword.UseVisualStyleBackColor = True
		'
		'TxtPassword
		'
		Me.TxtPassword.AcceptsReturn = True
		Me.TxtPassword.BackColor = System.Drawing.SystemColors.Window
		Me.TxtPassword.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtPassword.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxtPassword.Location = New System.Drawing.Point(390, 25)
		Me.TxtPassword.MaxLength = 0
		Me.TxtPassword.Name = "TxtPassword"
		Me.TxtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxtPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtPassword.Size = New System.Drawing.Size(155, 20)
		Me.TxtPassword.TabIndex = 15
		Me.TxtPassword.Visible = False
		'
		'_VSFlexGrid1_0
		'
		Me._VSFlexGrid1_0.ColumnInfo = "10,1,0,0,0,85,Columns:"
		Me._VSFlexGrid1_0.ExtendLastCol = True
		Me._VSFlexGrid1_0.GridColorFixed = System.Drawing.SystemColors.ControlDark
		Me._VSFlexGrid1_0.Location = New System.Drawing.Point(14, 117)
		Me._VSFlexGrid1_0.Name = "_VSFlexGrid1_0"
		Me._VSFlexGrid1_0.NodeClosedPicture = Nothing
		Me._VSFlexGrid1_0.NodeOpenPicture = Nothing
		Me._VSFlexGrid1_0.OutlineCol = -1
		Me._VSFlexGrid1_0.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
		Me._VSFlexGrid1_0.Size = New System.Drawing.Size(173, 157)
		Me._VSFlexGrid1_0.StyleInfo = resources.GetString("_VSFlexGrid1_0.StyleInfo")
		Me._VSFlexGrid1_0.TabIndex = 3
		Me._VSFlexGrid1_0.TreeColor = System.Drawing.Color.DarkGray
		'
		'_VSFlexGrid1_1
		'
		Me._VSFlexGrid1_1.ColumnInfo = "10,1,0,0,0,85,Columns:"
		Me._VSFlexGrid1_1.ExtendLastCol = True
		Me._VSFlexGrid1_1.GridColorFixed = System.Drawing.SystemColors.ControlDark
		Me._VSFlexGrid1_1.Location = New System.Drawing.Point(286, 117)
		Me._VSFlexGrid1_1.Name = "_VSFlexGrid1_1"
		Me._VSFlexGrid1_1.NodeClosedPicture = Nothing
		Me._VSFlexGrid1_1.NodeOpenPicture = Nothing
		Me._VSFlexGrid1_1.OutlineCol = -1
		Me._VSFlexGrid1_1.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
		Me._VSFlexGrid1_1.Size = New System.Drawing.Size(173, 157)
		Me._VSFlexGrid1_1.StyleInfo = resources.GetString("_VSFlexGrid1_1.StyleInfo")
		Me._VSFlexGrid1_1.TabIndex = 8
		Me._VSFlexGrid1_1.TreeColor = System.Drawing.Color.DarkGray
		'
		'_lblLabels_3
		'
		Me._lblLabels_3.BackColor = System.Drawing.SystemColors.Control
		Me._lblLabels_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblLabels_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblLabels_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblLabels_3.Location = New System.Drawing.Point(15, 25)
		Me._lblLabels_3.Name = "_lblLabels_3"
		Me._lblLabels_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblLabels_3.Size = New System.Drawing.Size(72, 17)
		Me._lblLabels_3.TabIndex = 13
		Me._lblLabels_3.Tag = "Group Name"
		Me._lblLabels_3.Text = "&Name:"
		'
		'_lblGridLabel_0
		'
		Me._lblGridLabel_0.BackColor = System.Drawing.SystemColors.Control
		Me._lblGridLabel_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblGridLabel_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblGridLabel_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblGridLabel_0.Location = New System.Drawing.Point(14, 97)
		Me._lblGridLabel_0.Name = "_lblGridLabel_0"
		Me._lblGridLabel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblGridLabel_0.Size = New System.Drawing.Size(72, 17)
		Me._lblGridLabel_0.TabIndex = 17
		Me._lblGridLabel_0.Tag = "Farms In Group"
		Me._lblGridLabel_0.Text = "&Farms in Group"
		'
		'_lblGridLabel_1
		'
		Me._lblGridLabel_1.BackColor = System.Drawing.SystemColors.Control
		Me._lblGridLabel_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblGridLabel_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblGridLabel_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblGridLabel_1.Location = New System.Drawing.Point(286, 97)
		Me._lblGridLabel_1.Name = "_lblGridLabel_1"
		Me._lblGridLabel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblGridLabel_1.Size = New System.Drawing.Size(168, 17)
		Me._lblGridLabel_1.TabIndex = 18
		Me._lblGridLabel_1.Tag = "Farms Requesting To Join"
		Me._lblGridLabel_1.Text = "Farms Requesting to &Join Group"
		'
		'_lblLabels_2
		'
		Me._lblLabels_2.BackColor = System.Drawing.SystemColors.Control
		Me._lblLabels_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblLabels_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblLabels_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblLabels_2.Location = New System.Drawing.Point(14, 49)
		Me._lblLabels_2.Name = "_lblLabels_2"
		Me._lblLabels_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblLabels_2.Size = New System.Drawing.Size(88, 17)
		Me._lblLabels_2.TabIndex = 16
		Me._lblLabels_2.Tag = "Group Type"
		Me._lblLabels_2.Text = "Type:"
		'
		'_lblLabels_1
		'
		Me._lblLabels_1.BackColor = System.Drawing.SystemColors.Control
		Me._lblLabels_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblLabels_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblLabels_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblLabels_1.Location = New System.Drawing.Point(298, 26)
		Me._lblLabels_1.Name = "_lblLabels_1"
		Me._lblLabels_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblLabels_1.Size = New System.Drawing.Size(88, 17)
		Me._lblLabels_1.TabIndex = 14
		Me._lblLabels_1.Tag = "Group Password"
		Me._lblLabels_1.Text = "&Password:"
		Me._lblLabels_1.Visible = False
		'
		'FrmGroup
		'
		Me.AcceptButton = Me.CmdOK
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.CmdCancel
		Me.ClientSize = New System.Drawing.Size(573, 379)
		Me.Controls.Add(Me.CmdCancel)
		Me.Controls.Add(Me.CmdOK)
		Me.Controls.Add(Me.FraGroup)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Name = "FrmGroup"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Create New Group"
		Me.FraGroup.ResumeLayout(False)
		Me.FraGroup.PerformLayout()
		CType(Me._VSFlexGrid1_0, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._VSFlexGrid1_1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Public LblGridLabel(1) As System.Windows.Forms.Label
	Public LblLabels(3) As System.Windows.Forms.Label
	Public TxtFields(0) As System.Windows.Forms.TextBox
	Sub InitializeTxtFields()
		'This is called in the Sub New, after any call to InitializeComponent.
		'It sets up the Txt control array so that code can iterate through the controls.
		TxtFields(0) = _txtFields_0
	End Sub
	Sub InitializeLblGridLabel()
		LblGridLabel(0) = _lblGridLabel_0
		LblGridLabel(1) = _lblGridLabel_1
	End Sub
	Sub InitializeLblLabels()
		LblLabels(3) = _lblLabels_3
		LblLabels(2) = _lblLabels_2
		LblLabels(1) = _lblLabels_1
	End Sub
	Public CboFields(0) As System.Windows.Forms.ComboBox
	Sub InitializeCboFields()
		'This is called in the Sub New, after any call to InitializeComponent.
		'It sets up the Cbo control array so that code can iterate through the controls.
		CboFields(0) = _cboFields_0
	End Sub
	Public VSFlexGrid1(1) As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
	Sub InitializeVSFlexGrid1()
		'This is called in the Sub New, after any call to InitializeComponent.
		'It sets up the grid control array so that code can iterate through the controls.
		VSFlexGrid1(0) = _VSFlexGrid1_0
		VSFlexGrid1(1) = _VSFlexGrid1_1
	End Sub
#End Region
End Class
