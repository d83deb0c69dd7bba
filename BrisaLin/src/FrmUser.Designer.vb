<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmUser
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		isInitializingComponent = True
		InitializeComponent()
		isInitializingComponent = False
		InitializeTxtFields()
		InitializeLblLabels()
		Form_Initialize_Renamed()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents TxtUserName As System.Windows.Forms.TextBox
    Private WithEvents _txtFields_3 As System.Windows.Forms.TextBox
    Private WithEvents _txtFields_4 As System.Windows.Forms.TextBox
	Public WithEvents CboCardName As System.Windows.Forms.ComboBox
    Private WithEvents _lblLabels_5 As System.Windows.Forms.Label
    Private WithEvents _lblLabels_3 As System.Windows.Forms.Label
    Private WithEvents _lblLabels_2 As System.Windows.Forms.Label
	Public WithEvents FraCreditCard As System.Windows.Forms.GroupBox
    Private WithEvents _txtFields_1 As System.Windows.Forms.TextBox
    Private WithEvents _txtFields_0 As System.Windows.Forms.TextBox
    Private WithEvents _txtFields_2 As System.Windows.Forms.TextBox
    Public WithEvents ChkRemember As System.Windows.Forms.CheckBox
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public WithEvents TxtPassword As System.Windows.Forms.TextBox
    Public WithEvents TxtConfirm As System.Windows.Forms.TextBox
    Public WithEvents ChkRememberCardDetails As System.Windows.Forms.CheckBox
    Private WithEvents _lblLabels_1 As System.Windows.Forms.Label
    Private WithEvents _lblLabels_0 As System.Windows.Forms.Label
    Private WithEvents _lblLabels_4 As System.Windows.Forms.Label
    Private WithEvents _lblLabels_6 As System.Windows.Forms.Label
    Private WithEvents _lblLabels_7 As System.Windows.Forms.Label
	Public WithEvents FraUser As System.Windows.Forms.GroupBox
    Public WithEvents CmdChangePassword As System.Windows.Forms.Button
    Public WithEvents CmdCancel As System.Windows.Forms.Button
    Public WithEvents CmdOK As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Public LblLabels(7) As System.Windows.Forms.Label
    Public TxtFields(4) As TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmUser))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.FraUser = New System.Windows.Forms.GroupBox()
        Me.TxtUserName = New System.Windows.Forms.TextBox()
        Me.FraCreditCard = New System.Windows.Forms.GroupBox()
        Me._txtFields_3 = New System.Windows.Forms.TextBox()
        Me._txtFields_4 = New System.Windows.Forms.TextBox()
        Me.CboCardName = New System.Windows.Forms.ComboBox()
        Me._lblLabels_5 = New System.Windows.Forms.Label()
        Me._lblLabels_3 = New System.Windows.Forms.Label()
        Me._lblLabels_2 = New System.Windows.Forms.Label()
        Me._txtFields_1 = New System.Windows.Forms.TextBox()
        Me._txtFields_0 = New System.Windows.Forms.TextBox()
        Me._txtFields_2 = New System.Windows.Forms.TextBox()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.ChkRemember = New System.Windows.Forms.CheckBox()
        Me.TxtPassword = New System.Windows.Forms.TextBox()
        Me.TxtConfirm = New System.Windows.Forms.TextBox()
        Me.ChkRememberCardDetails = New System.Windows.Forms.CheckBox()
        Me._lblLabels_1 = New System.Windows.Forms.Label()
        Me._lblLabels_0 = New System.Windows.Forms.Label()
        Me._lblLabels_4 = New System.Windows.Forms.Label()
        Me._lblLabels_6 = New System.Windows.Forms.Label()
        Me._lblLabels_7 = New System.Windows.Forms.Label()
        Me.CmdChangePassword = New System.Windows.Forms.Button()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdOK = New System.Windows.Forms.Button()
        Me.FraUser.SuspendLayout()
        Me.FraCreditCard.SuspendLayout()
        Me.Picture1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FraUser
        '
        Me.FraUser.BackColor = System.Drawing.SystemColors.Control
        Me.FraUser.Controls.Add(Me.TxtUserName)
        Me.FraUser.Controls.Add(Me.FraCreditCard)
        Me.FraUser.Controls.Add(Me._txtFields_1)
        Me.FraUser.Controls.Add(Me._txtFields_0)
        Me.FraUser.Controls.Add(Me._txtFields_2)
        Me.FraUser.Controls.Add(Me.Picture1)
        Me.FraUser.Controls.Add(Me.TxtPassword)
        Me.FraUser.Controls.Add(Me.TxtConfirm)
        Me.FraUser.Controls.Add(Me.ChkRememberCardDetails)
        Me.FraUser.Controls.Add(Me._lblLabels_1)
        Me.FraUser.Controls.Add(Me._lblLabels_0)
        Me.FraUser.Controls.Add(Me._lblLabels_4)
        Me.FraUser.Controls.Add(Me._lblLabels_6)
        Me.FraUser.Controls.Add(Me._lblLabels_7)
        Me.FraUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraUser.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraUser.Location = New System.Drawing.Point(10, 5)
        Me.FraUser.Name = "FraUser"
        Me.FraUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraUser.Size = New System.Drawing.Size(291, 311)
        Me.FraUser.TabIndex = 0
        Me.FraUser.TabStop = False
        Me.FraUser.Tag = "Null Tag"
        Me.FraUser.Text = "Farmer/Client:"
        '
        'TxtUserName
        '
        Me.TxtUserName.AcceptsReturn = True
        Me.TxtUserName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtUserName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUserName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtUserName.Location = New System.Drawing.Point(112, 25)
        Me.TxtUserName.MaxLength = 0
        Me.TxtUserName.Name = "TxtUserName"
        Me.TxtUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtUserName.Size = New System.Drawing.Size(155, 20)
        Me.TxtUserName.TabIndex = 2
        Me.TxtUserName.Tag = "Login Name"
        '
        'FraCreditCard
        '
        Me.FraCreditCard.BackColor = System.Drawing.SystemColors.Control
        Me.FraCreditCard.Controls.Add(Me._txtFields_3)
        Me.FraCreditCard.Controls.Add(Me._txtFields_4)
        Me.FraCreditCard.Controls.Add(Me.CboCardName)
        Me.FraCreditCard.Controls.Add(Me._lblLabels_5)
        Me.FraCreditCard.Controls.Add(Me._lblLabels_3)
        Me.FraCreditCard.Controls.Add(Me._lblLabels_2)
        Me.FraCreditCard.Enabled = False
        Me.FraCreditCard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraCreditCard.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraCreditCard.Location = New System.Drawing.Point(20, 176)
        Me.FraCreditCard.Name = "FraCreditCard"
        Me.FraCreditCard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraCreditCard.Size = New System.Drawing.Size(257, 113)
        Me.FraCreditCard.TabIndex = 15
        Me.FraCreditCard.TabStop = False
        Me.FraCreditCard.Tag = "Null tag"
        Me.FraCreditCard.Text = "Cred&it Card:"
        Me.FraCreditCard.Visible = False
        '
        '_txtFields_3
        '
        Me._txtFields_3.AcceptsReturn = True
        Me._txtFields_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtFields_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFields_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtFields_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFields_3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txtFields_3.Location = New System.Drawing.Point(92, 52)
        Me._txtFields_3.MaxLength = 16
        Me._txtFields_3.Name = "_txtFields_3"
        Me._txtFields_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFields_3.Size = New System.Drawing.Size(155, 20)
        Me._txtFields_3.TabIndex = 19
        Me._txtFields_3.Tag = "Card Number"
        '
        '_txtFields_4
        '
        Me._txtFields_4.AcceptsReturn = True
        Me._txtFields_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtFields_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFields_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtFields_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFields_4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txtFields_4.Location = New System.Drawing.Point(92, 80)
        Me._txtFields_4.MaxLength = 4
        Me._txtFields_4.Name = "_txtFields_4"
        Me._txtFields_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFields_4.Size = New System.Drawing.Size(155, 20)
        Me._txtFields_4.TabIndex = 21
        Me._txtFields_4.Tag = "Expiry Date"
        '
        'CboCardName
        '
        Me.CboCardName.BackColor = System.Drawing.SystemColors.Window
        Me.CboCardName.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCardName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCardName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCardName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCardName.Location = New System.Drawing.Point(92, 20)
        Me.CboCardName.Name = "CboCardName"
        Me.CboCardName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCardName.Size = New System.Drawing.Size(157, 21)
        Me.CboCardName.TabIndex = 17
        Me.CboCardName.Tag = "Card Name"
        '
        '_lblLabels_5
        '
        Me._lblLabels_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_5.Location = New System.Drawing.Point(12, 52)
        Me._lblLabels_5.Name = "_lblLabels_5"
        Me._lblLabels_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_5.Size = New System.Drawing.Size(72, 17)
        Me._lblLabels_5.TabIndex = 18
        Me._lblLabels_5.Tag = "Card Number Label"
        Me._lblLabels_5.Text = "&Number:"
        '
        '_lblLabels_3
        '
        Me._lblLabels_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_3.Location = New System.Drawing.Point(12, 25)
        Me._lblLabels_3.Name = "_lblLabels_3"
        Me._lblLabels_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_3.Size = New System.Drawing.Size(72, 17)
        Me._lblLabels_3.TabIndex = 16
        Me._lblLabels_3.Tag = "Card Name Label"
        Me._lblLabels_3.Text = "C&ard Name:"
        '
        '_lblLabels_2
        '
        Me._lblLabels_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_2.Location = New System.Drawing.Point(12, 72)
        Me._lblLabels_2.Name = "_lblLabels_2"
        Me._lblLabels_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_2.Size = New System.Drawing.Size(72, 29)
        Me._lblLabels_2.TabIndex = 20
        Me._lblLabels_2.Tag = "Card Expiry Date Label"
        Me._lblLabels_2.Text = "E&xpiry Date (mmyy):"
        '
        '_txtFields_1
        '
        Me._txtFields_1.AcceptsReturn = True
        Me._txtFields_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtFields_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFields_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtFields_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFields_1.Location = New System.Drawing.Point(112, 72)
        Me._txtFields_1.MaxLength = 0
        Me._txtFields_1.Name = "_txtFields_1"
        Me._txtFields_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFields_1.Size = New System.Drawing.Size(155, 20)
        Me._txtFields_1.TabIndex = 6
        Me._txtFields_1.Tag = "Email "
        '
        '_txtFields_0
        '
        Me._txtFields_0.AcceptsReturn = True
        Me._txtFields_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtFields_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFields_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtFields_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFields_0.Location = New System.Drawing.Point(112, 48)
        Me._txtFields_0.MaxLength = 0
        Me._txtFields_0.Name = "_txtFields_0"
        Me._txtFields_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFields_0.Size = New System.Drawing.Size(155, 20)
        Me._txtFields_0.TabIndex = 4
        Me._txtFields_0.Tag = "Full Name"
        '
        '_txtFields_2
        '
        Me._txtFields_2.AcceptsReturn = True
        Me._txtFields_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtFields_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFields_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtFields_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFields_2.Location = New System.Drawing.Point(112, 96)
        Me._txtFields_2.MaxLength = 20
        Me._txtFields_2.Name = "_txtFields_2"
        Me._txtFields_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFields_2.Size = New System.Drawing.Size(155, 20)
        Me._txtFields_2.TabIndex = 8
        Me._txtFields_2.Tag = "Phone"
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.Controls.Add(Me.ChkRemember)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.Location = New System.Drawing.Point(48, 144)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(221, 21)
        Me.Picture1.TabIndex = 12
        '
        'ChkRemember
        '
        Me.ChkRemember.BackColor = System.Drawing.SystemColors.Control
        Me.ChkRemember.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkRemember.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkRemember.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRemember.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkRemember.Location = New System.Drawing.Point(4, 0)
        Me.ChkRemember.Name = "ChkRemember"
        Me.ChkRemember.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkRemember.Size = New System.Drawing.Size(217, 17)
        Me.ChkRemember.TabIndex = 11
        Me.ChkRemember.Tag = "Remember Password"
        Me.ChkRemember.Text = "&Remember Password on this Machine"
        Me.ChkRemember.UseVisualStyleBackColor = True
        '
        'TxtPassword
        '
        Me.TxtPassword.AcceptsReturn = True
        Me.TxtPassword.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPassword.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtPassword.Location = New System.Drawing.Point(112, 123)
        Me.TxtPassword.MaxLength = 0
        Me.TxtPassword.Name = "TxtPassword"
        Me.TxtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPassword.Size = New System.Drawing.Size(155, 20)
        Me.TxtPassword.TabIndex = 10
        Me.TxtPassword.Visible = False
        '
        'TxtConfirm
        '
        Me.TxtConfirm.AcceptsReturn = True
        Me.TxtConfirm.BackColor = System.Drawing.SystemColors.Window
        Me.TxtConfirm.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtConfirm.Enabled = False
        Me.TxtConfirm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConfirm.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtConfirm.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtConfirm.Location = New System.Drawing.Point(112, 148)
        Me.TxtConfirm.MaxLength = 0
        Me.TxtConfirm.Name = "TxtConfirm"
        Me.TxtConfirm.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtConfirm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtConfirm.Size = New System.Drawing.Size(155, 20)
        Me.TxtConfirm.TabIndex = 14
        Me.TxtConfirm.Visible = False
        '
        'ChkRememberCardDetails
        '
        Me.ChkRememberCardDetails.BackColor = System.Drawing.SystemColors.Control
        Me.ChkRememberCardDetails.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkRememberCardDetails.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkRememberCardDetails.Enabled = False
        Me.ChkRememberCardDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRememberCardDetails.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkRememberCardDetails.Location = New System.Drawing.Point(52, 144)
        Me.ChkRememberCardDetails.Name = "ChkRememberCardDetails"
        Me.ChkRememberCardDetails.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkRememberCardDetails.Size = New System.Drawing.Size(217, 17)
        Me.ChkRememberCardDetails.TabIndex = 13
        Me.ChkRememberCardDetails.Tag = "Remember Card Details"
        Me.ChkRememberCardDetails.Text = "Remember Card &Details on this Machine"
        Me.ChkRememberCardDetails.UseVisualStyleBackColor = True
        Me.ChkRememberCardDetails.Visible = False
        '
        '_lblLabels_1
        '
        Me._lblLabels_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_1.Location = New System.Drawing.Point(20, 124)
        Me._lblLabels_1.Name = "_lblLabels_1"
        Me._lblLabels_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_1.Size = New System.Drawing.Size(88, 17)
        Me._lblLabels_1.TabIndex = 9
        Me._lblLabels_1.Tag = "Password Label"
        Me._lblLabels_1.Text = "&Password:"
        Me._lblLabels_1.Visible = False
        '
        '_lblLabels_0
        '
        Me._lblLabels_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_0.Location = New System.Drawing.Point(20, 26)
        Me._lblLabels_0.Name = "_lblLabels_0"
        Me._lblLabels_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_0.Size = New System.Drawing.Size(88, 17)
        Me._lblLabels_0.TabIndex = 1
        Me._lblLabels_0.Tag = "Login Username"
        Me._lblLabels_0.Text = "Login Name:"
        '
        '_lblLabels_4
        '
        Me._lblLabels_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_4.Location = New System.Drawing.Point(20, 73)
        Me._lblLabels_4.Name = "_lblLabels_4"
        Me._lblLabels_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_4.Size = New System.Drawing.Size(88, 17)
        Me._lblLabels_4.TabIndex = 5
        Me._lblLabels_4.Tag = "Email Label"
        Me._lblLabels_4.Text = "&Email address:"
        '
        '_lblLabels_6
        '
        Me._lblLabels_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_6.Location = New System.Drawing.Point(20, 49)
        Me._lblLabels_6.Name = "_lblLabels_6"
        Me._lblLabels_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_6.Size = New System.Drawing.Size(88, 17)
        Me._lblLabels_6.TabIndex = 3
        Me._lblLabels_6.Tag = "Full Name Label"
        Me._lblLabels_6.Text = "&Full Name:"
        '
        '_lblLabels_7
        '
        Me._lblLabels_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_7.Location = New System.Drawing.Point(20, 97)
        Me._lblLabels_7.Name = "_lblLabels_7"
        Me._lblLabels_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_7.Size = New System.Drawing.Size(88, 17)
        Me._lblLabels_7.TabIndex = 7
        Me._lblLabels_7.Tag = "Phone Label"
        Me._lblLabels_7.Text = "P&hone:"
        '
        'CmdChangePassword
        '
        Me.CmdChangePassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdChangePassword.BackColor = System.Drawing.SystemColors.Control
        Me.CmdChangePassword.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdChangePassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdChangePassword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdChangePassword.Location = New System.Drawing.Point(30, 323)
        Me.CmdChangePassword.Name = "CmdChangePassword"
        Me.CmdChangePassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdChangePassword.Size = New System.Drawing.Size(109, 24)
        Me.CmdChangePassword.TabIndex = 22
        Me.CmdChangePassword.Tag = "Change Password"
        Me.CmdChangePassword.Text = "&Change Password"
        Me.CmdChangePassword.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdCancel.Location = New System.Drawing.Point(223, 323)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdCancel.Size = New System.Drawing.Size(76, 24)
        Me.CmdCancel.TabIndex = 24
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
        Me.CmdOK.Location = New System.Drawing.Point(141, 323)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOK.Size = New System.Drawing.Size(76, 24)
        Me.CmdOK.TabIndex = 23
        Me.CmdOK.Tag = "OK"
        Me.CmdOK.Text = "OK"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'FrmUser
        '
        Me.AcceptButton = Me.CmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(311, 358)
        Me.Controls.Add(Me.FraUser)
        Me.Controls.Add(Me.CmdChangePassword)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmUser"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "Login"
        Me.Text = "Create Farmer/Client"
        Me.FraUser.ResumeLayout(False)
        Me.FraUser.PerformLayout()
        Me.FraCreditCard.ResumeLayout(False)
        Me.FraCreditCard.PerformLayout()
        Me.Picture1.ResumeLayout(False)
        Me.ResumeLayout(False)

	End Sub
	'UPGRADE_NOTE: End of the following procedure is required by the Windows Form Designer. It can now be modified using the Windows Form Designer.
	Public Sub InitializeTxtFields()
		TxtFields(3) = _txtFields_3
		TxtFields(4) = _txtFields_4
		TxtFields(1) = _txtFields_1
		TxtFields(0) = _txtFields_0
		TxtFields(2) = _txtFields_2
	End Sub
	Public Sub InitializeLblLabels()
		LblLabels(5) = _lblLabels_5
		LblLabels(3) = _lblLabels_3
		LblLabels(2) = _lblLabels_2
		LblLabels(1) = _lblLabels_1
		LblLabels(0) = _lblLabels_0
		LblLabels(4) = _lblLabels_4
		LblLabels(6) = _lblLabels_6
		LblLabels(7) = _lblLabels_7
	End Sub
#End Region 
End Class
