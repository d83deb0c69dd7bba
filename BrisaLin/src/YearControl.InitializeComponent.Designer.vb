Partial Class YearControl
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._chkCheckboxes_0 = New System.Windows.Forms.CheckBox()
        Me.FraLicense = New System.Windows.Forms.GroupBox()
        Me._chkCheckboxes_4 = New System.Windows.Forms.CheckBox()
        Me._chkCheckboxes_5 = New System.Windows.Forms.CheckBox()
        Me.Picture2 = New System.Windows.Forms.PictureBox()
        Me._chkCheckboxes_6 = New System.Windows.Forms.CheckBox()
        Me._chkCheckboxes_7 = New System.Windows.Forms.CheckBox()
        Me.PicPasswordContainer = New System.Windows.Forms.Panel()
        Me._cmdArea_0 = New System.Windows.Forms.Button()
        Me.CmdChangePassword = New System.Windows.Forms.Button()
        Me.CmdLock = New System.Windows.Forms.Button()
        Me.TxtPassword = New System.Windows.Forms.TextBox()
        Me.ImgLocked = New System.Windows.Forms.PictureBox()
        Me.ImgUnlocked = New System.Windows.Forms.PictureBox()
        Me.LblPassword = New System.Windows.Forms.Label()
        Me._fraFrames_5 = New System.Windows.Forms.GroupBox()
        Me.txtbCurrencyRate = New System.Windows.Forms.TextBox()
        Me._lblLabels_21 = New System.Windows.Forms.Label()
        Me._chkCheckboxes_1 = New System.Windows.Forms.CheckBox()
        Me._chkCheckboxes_8 = New System.Windows.Forms.CheckBox()
        Me.CboCFYearStart = New System.Windows.Forms.ComboBox()
        Me._fraFrames_4 = New System.Windows.Forms.GroupBox()
        Me._txtFields_6 = New System.Windows.Forms.TextBox()
        Me._lblLabels_6 = New System.Windows.Forms.Label()
        Me._fraFrames_2 = New System.Windows.Forms.GroupBox()
        Me._cmdArea_1 = New System.Windows.Forms.Button()
        Me._txtArea_11 = New System.Windows.Forms.TextBox()
        Me._txtArea_10 = New System.Windows.Forms.TextBox()
        Me._txtFields_5 = New System.Windows.Forms.TextBox()
        Me._chkCheckboxes_3 = New System.Windows.Forms.CheckBox()
        Me.CboOperator = New System.Windows.Forms.ComboBox()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me._txtArea_21 = New System.Windows.Forms.TextBox()
        Me._txtArea_18 = New System.Windows.Forms.TextBox()
        Me._txtArea_7 = New System.Windows.Forms.TextBox()
        Me._txtArea_3 = New System.Windows.Forms.TextBox()
        Me._txtArea_5 = New System.Windows.Forms.TextBox()
        Me._txtArea_16 = New System.Windows.Forms.TextBox()
        Me._lblLabels_20 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblOther2 = New System.Windows.Forms.Label()
        Me.LblOther = New System.Windows.Forms.Label()
        Me._lblLabels_13 = New System.Windows.Forms.Label()
        Me._lblLabels_18 = New System.Windows.Forms.Label()
        Me._lblLabels_19 = New System.Windows.Forms.Label()
        Me._lblLabels_16 = New System.Windows.Forms.Label()
        Me._lblLabels_17 = New System.Windows.Forms.Label()
        Me._Line1_1 = New System.Windows.Forms.Label()
        Me._lblLabels_10 = New System.Windows.Forms.Label()
        Me.LblLicenseExpiry = New System.Windows.Forms.Label()
        Me._lblLabels_14 = New System.Windows.Forms.Label()
        Me._lblLabels_9 = New System.Windows.Forms.Label()
        Me.UpYear = New System.Windows.Forms.NumericUpDown()
        Me._fraFrames_1 = New System.Windows.Forms.GroupBox()
        Me._optPhysFinancial_0 = New System.Windows.Forms.RadioButton()
        Me._optPhysFinancial_1 = New System.Windows.Forms.RadioButton()
        Me.TxtHelpText = New System.Windows.Forms.TextBox()
        Me._txtFields_2 = New System.Windows.Forms.TextBox()
        Me._txtFields_3 = New System.Windows.Forms.TextBox()
        Me._txtFields_4 = New System.Windows.Forms.TextBox()
        Me._cboFields_0 = New System.Windows.Forms.ComboBox()
        Me._fraFrames_0 = New System.Windows.Forms.GroupBox()
        Me._optActual_1 = New System.Windows.Forms.RadioButton()
        Me._optActual_0 = New System.Windows.Forms.RadioButton()
        Me._cboFields_1 = New System.Windows.Forms.ComboBox()
        Me._txtFields_0 = New System.Windows.Forms.TextBox()
        Me._chkCheckboxes_2 = New System.Windows.Forms.CheckBox()
        Me._lblLabels_8 = New System.Windows.Forms.Label()
        Me._lblLabels_0 = New System.Windows.Forms.Label()
        Me._lblLabels_1 = New System.Windows.Forms.Label()
        Me._lblLabels_2 = New System.Windows.Forms.Label()
        Me._lblLabels_7 = New System.Windows.Forms.Label()
        Me._lblLabels_5 = New System.Windows.Forms.Label()
        Me._lblLabels_4 = New System.Windows.Forms.Label()
        Me._lblLabels_3 = New System.Windows.Forms.Label()
        Me._Line1_0 = New System.Windows.Forms.Label()
        Me.Line2 = New System.Windows.Forms.Label()
        Me.FraAnimation = New System.Windows.Forms.GroupBox()
        Me._fmeCover_3 = New System.Windows.Forms.Panel()
        Me._fmeCover_2 = New System.Windows.Forms.Panel()
        Me._fmeCover_1 = New System.Windows.Forms.Panel()
        Me._fmeCover_0 = New System.Windows.Forms.Panel()
        Me.Animation1 = New System.Windows.Forms.PictureBox()
        Me.LblProgress = New System.Windows.Forms.Label()
        Me.FraLicense.SuspendLayout()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PicPasswordContainer.SuspendLayout()
        CType(Me.ImgLocked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgUnlocked, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._fraFrames_5.SuspendLayout()
        Me._fraFrames_4.SuspendLayout()
        Me._fraFrames_2.SuspendLayout()
        Me.Picture1.SuspendLayout()
        CType(Me.UpYear, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._fraFrames_1.SuspendLayout()
        Me._fraFrames_0.SuspendLayout()
        Me.FraAnimation.SuspendLayout()
        CType(Me.Animation1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_chkCheckboxes_0
        '
        Me._chkCheckboxes_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkCheckboxes_0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkCheckboxes_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkCheckboxes_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkCheckboxes_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkCheckboxes_0.Location = New System.Drawing.Point(632, 357)
        Me._chkCheckboxes_0.Name = "_chkCheckboxes_0"
        Me._chkCheckboxes_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkCheckboxes_0.Size = New System.Drawing.Size(316, 29)
        Me._chkCheckboxes_0.TabIndex = 77
        Me._chkCheckboxes_0.TabStop = False
        Me._chkCheckboxes_0.Tag = "License Model"
        Me._chkCheckboxes_0.Text = "&4Yr Avg Values = Market Values"
        Me.ToolTip1.SetToolTip(Me._chkCheckboxes_0, "Combine entry of 4-Year Rolling Average Values and Market values into a single Ma" &
        "rket Value Entry only. This means market and 4-Year values are assumed to be ide" &
        "ntical.")
        Me._chkCheckboxes_0.UseVisualStyleBackColor = True
        '
        'FraLicense
        '
        Me.FraLicense.BackColor = System.Drawing.SystemColors.Control
        Me.FraLicense.Controls.Add(Me._chkCheckboxes_4)
        Me.FraLicense.Controls.Add(Me._chkCheckboxes_5)
        Me.FraLicense.Controls.Add(Me.Picture2)
        Me.FraLicense.Controls.Add(Me._chkCheckboxes_6)
        Me.FraLicense.Controls.Add(Me._chkCheckboxes_7)
        Me.FraLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraLicense.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraLicense.Location = New System.Drawing.Point(623, 214)
        Me.FraLicense.Name = "FraLicense"
        Me.FraLicense.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraLicense.Size = New System.Drawing.Size(337, 115)
        Me.FraLicense.TabIndex = 71
        Me.FraLicense.TabStop = False
        Me.FraLicense.Tag = "License Model"
        Me.FraLicense.Text = "Licensing Model:"
        '
        '_chkCheckboxes_4
        '
        Me._chkCheckboxes_4.BackColor = System.Drawing.SystemColors.Control
        Me._chkCheckboxes_4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkCheckboxes_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkCheckboxes_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkCheckboxes_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkCheckboxes_4.Location = New System.Drawing.Point(60, 21)
        Me._chkCheckboxes_4.Name = "_chkCheckboxes_4"
        Me._chkCheckboxes_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkCheckboxes_4.Size = New System.Drawing.Size(227, 17)
        Me._chkCheckboxes_4.TabIndex = 76
        Me._chkCheckboxes_4.TabStop = False
        Me._chkCheckboxes_4.Tag = "License Model"
        Me._chkCheckboxes_4.Text = "Annual Report License"
        Me._chkCheckboxes_4.UseVisualStyleBackColor = True
        '
        '_chkCheckboxes_5
        '
        Me._chkCheckboxes_5.BackColor = System.Drawing.SystemColors.Control
        Me._chkCheckboxes_5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkCheckboxes_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkCheckboxes_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkCheckboxes_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkCheckboxes_5.Location = New System.Drawing.Point(60, 42)
        Me._chkCheckboxes_5.Name = "_chkCheckboxes_5"
        Me._chkCheckboxes_5.Size = New System.Drawing.Size(227, 17)
        Me._chkCheckboxes_5.TabIndex = 75
        Me._chkCheckboxes_5.TabStop = False
        Me._chkCheckboxes_5.Tag = "License Model"
        Me._chkCheckboxes_5.Text = "Physical Upgrade License"
        Me._chkCheckboxes_5.UseVisualStyleBackColor = True
        '
        'Picture2
        '
        Me.Picture2.BackColor = System.Drawing.SystemColors.Control
        Me.Picture2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture2.Location = New System.Drawing.Point(6, 84)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.Size = New System.Drawing.Size(321, 4)
        Me.Picture2.TabIndex = 74
        Me.Picture2.TabStop = False
        Me.Picture2.Tag = "License Model"
        '
        '_chkCheckboxes_6
        '
        Me._chkCheckboxes_6.BackColor = System.Drawing.SystemColors.Control
        Me._chkCheckboxes_6.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkCheckboxes_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkCheckboxes_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkCheckboxes_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkCheckboxes_6.Location = New System.Drawing.Point(60, clngDAYS_PER_UPGRADETOPHYSICAL_LICENSE)
        Me._chkCheckboxes_6.Name = "_chkCheckboxes_6"
        Me._chkCheckboxes_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkCheckboxes_6.Size = New System.Drawing.Size(227, 17)
        Me._chkCheckboxes_6.TabIndex = 73
        Me._chkCheckboxes_6.TabStop = False
        Me._chkCheckboxes_6.Tag = "License Model"
        Me._chkCheckboxes_6.Text = "Upgrade to Full License"
        Me._chkCheckboxes_6.UseVisualStyleBackColor = True
        '
        '_chkCheckboxes_7
        '
        Me._chkCheckboxes_7.BackColor = System.Drawing.SystemColors.Control
        Me._chkCheckboxes_7.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkCheckboxes_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkCheckboxes_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkCheckboxes_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkCheckboxes_7.Location = New System.Drawing.Point(60, 90)
        Me._chkCheckboxes_7.Name = "_chkCheckboxes_7"
        Me._chkCheckboxes_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkCheckboxes_7.Size = New System.Drawing.Size(227, 17)
        Me._chkCheckboxes_7.TabIndex = 72
        Me._chkCheckboxes_7.TabStop = False
        Me._chkCheckboxes_7.Tag = "License Model"
        Me._chkCheckboxes_7.Text = "Full BrisaLin License"
        Me._chkCheckboxes_7.UseVisualStyleBackColor = True
        '
        'PicPasswordContainer
        '
        Me.PicPasswordContainer.BackColor = System.Drawing.SystemColors.Control
        Me.PicPasswordContainer.Controls.Add(Me._cmdArea_0)
        Me.PicPasswordContainer.Controls.Add(Me.CmdChangePassword)
        Me.PicPasswordContainer.Controls.Add(Me.CmdLock)
        Me.PicPasswordContainer.Controls.Add(Me.TxtPassword)
        Me.PicPasswordContainer.Controls.Add(Me.ImgLocked)
        Me.PicPasswordContainer.Controls.Add(Me.ImgUnlocked)
        Me.PicPasswordContainer.Controls.Add(Me.LblPassword)
        Me.PicPasswordContainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicPasswordContainer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicPasswordContainer.Location = New System.Drawing.Point(3, 493)
        Me.PicPasswordContainer.Name = "PicPasswordContainer"
        Me.PicPasswordContainer.Size = New System.Drawing.Size(640, 31)
        Me.PicPasswordContainer.TabIndex = 55
        Me.PicPasswordContainer.TabStop = True
        Me.PicPasswordContainer.Tag = "Lock Password"
        '
        '_cmdArea_0
        '
        Me._cmdArea_0.BackColor = System.Drawing.SystemColors.Control
        Me._cmdArea_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdArea_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdArea_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdArea_0.Location = New System.Drawing.Point(70, 3)
        Me._cmdArea_0.Name = "_cmdArea_0"
        Me._cmdArea_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdArea_0.Size = New System.Drawing.Size(175, 27)
        Me._cmdArea_0.TabIndex = 60
        Me._cmdArea_0.Tag = "Edit Area Details"
        Me._cmdArea_0.Text = "View Area Details"
        Me._cmdArea_0.UseVisualStyleBackColor = True
        Me._cmdArea_0.Visible = False
        '
        'CmdChangePassword
        '
        Me.CmdChangePassword.BackColor = System.Drawing.SystemColors.Control
        Me.CmdChangePassword.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdChangePassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdChangePassword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdChangePassword.Location = New System.Drawing.Point(335, 3)
        Me.CmdChangePassword.Name = "CmdChangePassword"
        Me.CmdChangePassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdChangePassword.Size = New System.Drawing.Size(87, 25)
        Me.CmdChangePassword.TabIndex = 58
        Me.CmdChangePassword.Tag = "Lock Password"
        Me.CmdChangePassword.Text = "Password.."
        Me.CmdChangePassword.UseVisualStyleBackColor = True
        Me.CmdChangePassword.Visible = False
        '
        'CmdLock
        '
        Me.CmdLock.BackColor = System.Drawing.SystemColors.Control
        Me.CmdLock.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdLock.Enabled = False
        Me.CmdLock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdLock.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdLock.Location = New System.Drawing.Point(257, 3)
        Me.CmdLock.Name = "CmdLock"
        Me.CmdLock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdLock.Size = New System.Drawing.Size(74, 25)
        Me.CmdLock.TabIndex = 57
        Me.CmdLock.Tag = "Lock Password"
        Me.CmdLock.Text = "&Lock..."
        Me.CmdLock.UseVisualStyleBackColor = True
        Me.CmdLock.Visible = False
        '
        'TxtPassword
        '
        Me.TxtPassword.AcceptsReturn = True
        Me.TxtPassword.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPassword.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtPassword.Location = New System.Drawing.Point(113, 3)
        Me.TxtPassword.MaxLength = 0
        Me.TxtPassword.Name = "TxtPassword"
        Me.TxtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPassword.Size = New System.Drawing.Size(73, 20)
        Me.TxtPassword.TabIndex = 56
        Me.TxtPassword.Visible = False
        '
        'ImgLocked
        '
        Me.ImgLocked.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImgLocked.Location = New System.Drawing.Point(15, 0)
        Me.ImgLocked.Name = "ImgLocked"
        Me.ImgLocked.Size = New System.Drawing.Size(32, 32)
        Me.ImgLocked.TabIndex = 61
        Me.ImgLocked.TabStop = False
        Me.ImgLocked.Visible = False
        '
        'ImgUnlocked
        '
        Me.ImgUnlocked.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImgUnlocked.Location = New System.Drawing.Point(9, 0)
        Me.ImgUnlocked.Name = "ImgUnlocked"
        Me.ImgUnlocked.Size = New System.Drawing.Size(32, 32)
        Me.ImgUnlocked.TabIndex = 62
        Me.ImgUnlocked.TabStop = False
        '
        'LblPassword
        '
        Me.LblPassword.BackColor = System.Drawing.SystemColors.Control
        Me.LblPassword.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPassword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblPassword.Location = New System.Drawing.Point(66, 9)
        Me.LblPassword.Name = "LblPassword"
        Me.LblPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblPassword.Size = New System.Drawing.Size(81, 21)
        Me.LblPassword.TabIndex = 59
        Me.LblPassword.Text = "Password 1:"
        Me.LblPassword.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LblPassword.Visible = False
        '
        '_fraFrames_5
        '
        Me._fraFrames_5.BackColor = System.Drawing.SystemColors.Control
        Me._fraFrames_5.Controls.Add(Me.txtbCurrencyRate)
        Me._fraFrames_5.Controls.Add(Me._lblLabels_21)
        Me._fraFrames_5.Controls.Add(Me._chkCheckboxes_1)
        Me._fraFrames_5.Controls.Add(Me.FraLicense)
        Me._fraFrames_5.Controls.Add(Me._chkCheckboxes_0)
        Me._fraFrames_5.Controls.Add(Me._chkCheckboxes_8)
        Me._fraFrames_5.Controls.Add(Me.CboCFYearStart)
        Me._fraFrames_5.Controls.Add(Me._fraFrames_4)
        Me._fraFrames_5.Controls.Add(Me._fraFrames_2)
        Me._fraFrames_5.Controls.Add(Me.UpYear)
        Me._fraFrames_5.Controls.Add(Me._fraFrames_1)
        Me._fraFrames_5.Controls.Add(Me.TxtHelpText)
        Me._fraFrames_5.Controls.Add(Me._txtFields_2)
        Me._fraFrames_5.Controls.Add(Me._txtFields_3)
        Me._fraFrames_5.Controls.Add(Me._txtFields_4)
        Me._fraFrames_5.Controls.Add(Me._cboFields_0)
        Me._fraFrames_5.Controls.Add(Me._fraFrames_0)
        Me._fraFrames_5.Controls.Add(Me._cboFields_1)
        Me._fraFrames_5.Controls.Add(Me._txtFields_0)
        Me._fraFrames_5.Controls.Add(Me._chkCheckboxes_2)
        Me._fraFrames_5.Controls.Add(Me._lblLabels_8)
        Me._fraFrames_5.Controls.Add(Me._lblLabels_0)
        Me._fraFrames_5.Controls.Add(Me._lblLabels_1)
        Me._fraFrames_5.Controls.Add(Me._lblLabels_2)
        Me._fraFrames_5.Controls.Add(Me._lblLabels_7)
        Me._fraFrames_5.Controls.Add(Me._lblLabels_5)
        Me._fraFrames_5.Controls.Add(Me._lblLabels_4)
        Me._fraFrames_5.Controls.Add(Me._lblLabels_3)
        Me._fraFrames_5.Controls.Add(Me._Line1_0)
        Me._fraFrames_5.Controls.Add(Me.Line2)
        Me._fraFrames_5.Dock = System.Windows.Forms.DockStyle.Fill
        Me._fraFrames_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraFrames_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._fraFrames_5.Location = New System.Drawing.Point(0, 0)
        Me._fraFrames_5.Name = "_fraFrames_5"
        Me._fraFrames_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraFrames_5.Size = New System.Drawing.Size(975, 525)
        Me._fraFrames_5.TabIndex = 6
        Me._fraFrames_5.TabStop = False
        Me._fraFrames_5.Tag = "General Frame"
        '
        'txtbCurrencyRate
        '
        Me.txtbCurrencyRate.AcceptsReturn = True
        Me.txtbCurrencyRate.BackColor = System.Drawing.Color.White
        Me.txtbCurrencyRate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtbCurrencyRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbCurrencyRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtbCurrencyRate.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtbCurrencyRate.Location = New System.Drawing.Point(209, 382)
        Me.txtbCurrencyRate.MaxLength = 0
        Me.txtbCurrencyRate.Name = "txtbCurrencyRate"
        Me.txtbCurrencyRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtbCurrencyRate.Size = New System.Drawing.Size(93, 20)
        Me.txtbCurrencyRate.TabIndex = 81
        Me.txtbCurrencyRate.Tag = "Currency Conv"
        Me.txtbCurrencyRate.Text = "1.0000"
        '
        '_lblLabels_21
        '
        Me._lblLabels_21.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_21.Location = New System.Drawing.Point(14, 385)
        Me._lblLabels_21.Name = "_lblLabels_21"
        Me._lblLabels_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_21.Size = New System.Drawing.Size(189, 17)
        Me._lblLabels_21.TabIndex = 82
        Me._lblLabels_21.Tag = "Currency Conversion"
        Me._lblLabels_21.Text = "Currency Conversion"
        '
        '_chkCheckboxes_1
        '
        Me._chkCheckboxes_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkCheckboxes_1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkCheckboxes_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkCheckboxes_1.Enabled = False
        Me._chkCheckboxes_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkCheckboxes_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkCheckboxes_1.Location = New System.Drawing.Point(438, 363)
        Me._chkCheckboxes_1.Name = "_chkCheckboxes_1"
        Me._chkCheckboxes_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkCheckboxes_1.Size = New System.Drawing.Size(119, 17)
        Me._chkCheckboxes_1.TabIndex = 22
        Me._chkCheckboxes_1.TabStop = False
        Me._chkCheckboxes_1.Tag = "Already Calculated"
        Me._chkCheckboxes_1.Text = "Synchronised"
        Me._chkCheckboxes_1.UseVisualStyleBackColor = True
        '
        '_chkCheckboxes_8
        '
        Me._chkCheckboxes_8.BackColor = System.Drawing.SystemColors.Control
        Me._chkCheckboxes_8.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkCheckboxes_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkCheckboxes_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkCheckboxes_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkCheckboxes_8.Location = New System.Drawing.Point(632, 335)
        Me._chkCheckboxes_8.Name = "_chkCheckboxes_8"
        Me._chkCheckboxes_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkCheckboxes_8.Size = New System.Drawing.Size(316, 29)
        Me._chkCheckboxes_8.TabIndex = 70
        Me._chkCheckboxes_8.TabStop = False
        Me._chkCheckboxes_8.Tag = "License Model"
        Me._chkCheckboxes_8.Text = "Use Stock Reconciliation"
        Me._chkCheckboxes_8.UseVisualStyleBackColor = True
        '
        'CboCFYearStart
        '
        Me.CboCFYearStart.BackColor = System.Drawing.SystemColors.Window
        Me.CboCFYearStart.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCFYearStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCFYearStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCFYearStart.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCFYearStart.Location = New System.Drawing.Point(172, 39)
        Me.CboCFYearStart.Name = "CboCFYearStart"
        Me.CboCFYearStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCFYearStart.Size = New System.Drawing.Size(135, 21)
        Me.CboCFYearStart.TabIndex = clngDAYS_PER_UPGRADETOPHYSICAL_LICENSE
        Me.CboCFYearStart.Tag = "Start Of Financial Year"
        '
        '_fraFrames_4
        '
        Me._fraFrames_4.BackColor = System.Drawing.SystemColors.Control
        Me._fraFrames_4.Controls.Add(Me._txtFields_6)
        Me._fraFrames_4.Controls.Add(Me._lblLabels_6)
        Me._fraFrames_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraFrames_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraFrames_4.Location = New System.Drawing.Point(12, 333)
        Me._fraFrames_4.Name = "_fraFrames_4"
        Me._fraFrames_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraFrames_4.Size = New System.Drawing.Size(356, 46)
        Me._fraFrames_4.TabIndex = 53
        Me._fraFrames_4.TabStop = False
        Me._fraFrames_4.Tag = "Parameters Frame"
        Me._fraFrames_4.Text = "&Parameters"
        '
        '_txtFields_6
        '
        Me._txtFields_6.AcceptsReturn = True
        Me._txtFields_6.BackColor = System.Drawing.SystemColors.Control
        Me._txtFields_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFields_6.Enabled = False
        Me._txtFields_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtFields_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFields_6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txtFields_6.Location = New System.Drawing.Point(228, 18)
        Me._txtFields_6.MaxLength = 7
        Me._txtFields_6.Name = "_txtFields_6"
        Me._txtFields_6.ReadOnly = True
        Me._txtFields_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFields_6.Size = New System.Drawing.Size(105, 20)
        Me._txtFields_6.TabIndex = 68
        Me._txtFields_6.TabStop = False
        Me._txtFields_6.Tag = "Oportunity Cost of Capital"
        '
        '_lblLabels_6
        '
        Me._lblLabels_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_6.Location = New System.Drawing.Point(12, 21)
        Me._lblLabels_6.Name = "_lblLabels_6"
        Me._lblLabels_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_6.Size = New System.Drawing.Size(230, 18)
        Me._lblLabels_6.TabIndex = 54
        Me._lblLabels_6.Tag = "Opportunity Cost label"
        Me._lblLabels_6.Text = "Opportunity Cost of Capital:"
        '
        '_fraFrames_2
        '
        Me._fraFrames_2.BackColor = System.Drawing.SystemColors.Control
        Me._fraFrames_2.Controls.Add(Me._cmdArea_1)
        Me._fraFrames_2.Controls.Add(Me._txtArea_11)
        Me._fraFrames_2.Controls.Add(Me._txtArea_10)
        Me._fraFrames_2.Controls.Add(Me._txtFields_5)
        Me._fraFrames_2.Controls.Add(Me._chkCheckboxes_3)
        Me._fraFrames_2.Controls.Add(Me.CboOperator)
        Me._fraFrames_2.Controls.Add(Me.Picture1)
        Me._fraFrames_2.Controls.Add(Me._lblLabels_16)
        Me._fraFrames_2.Controls.Add(Me._lblLabels_17)
        Me._fraFrames_2.Controls.Add(Me._Line1_1)
        Me._fraFrames_2.Controls.Add(Me._lblLabels_10)
        Me._fraFrames_2.Controls.Add(Me.LblLicenseExpiry)
        Me._fraFrames_2.Controls.Add(Me._lblLabels_14)
        Me._fraFrames_2.Controls.Add(Me._lblLabels_9)
        Me._fraFrames_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraFrames_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraFrames_2.Location = New System.Drawing.Point(12, 144)
        Me._fraFrames_2.Name = "_fraFrames_2"
        Me._fraFrames_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraFrames_2.Size = New System.Drawing.Size(598, 185)
        Me._fraFrames_2.TabIndex = 33
        Me._fraFrames_2.TabStop = False
        Me._fraFrames_2.Tag = "Area Frame"
        Me._fraFrames_2.Text = "Ar&ea"
        '
        '_cmdArea_1
        '
        Me._cmdArea_1.BackColor = System.Drawing.SystemColors.Control
        Me._cmdArea_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdArea_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdArea_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdArea_1.Location = New System.Drawing.Point(9, 102)
        Me._cmdArea_1.Name = "_cmdArea_1"
        Me._cmdArea_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdArea_1.Size = New System.Drawing.Size(175, 27)
        Me._cmdArea_1.TabIndex = 61
        Me._cmdArea_1.Tag = "Edit Area Details"
        Me._cmdArea_1.Text = "View Area Details"
        Me._cmdArea_1.UseVisualStyleBackColor = True
        '
        '_txtArea_11
        '
        Me._txtArea_11.AcceptsReturn = True
        Me._txtArea_11.BackColor = System.Drawing.SystemColors.Control
        Me._txtArea_11.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtArea_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtArea_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtArea_11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me._txtArea_11.Location = New System.Drawing.Point(507, 132)
        Me._txtArea_11.MaxLength = 0
        Me._txtArea_11.Name = "_txtArea_11"
        Me._txtArea_11.ReadOnly = True
        Me._txtArea_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtArea_11.Size = New System.Drawing.Size(66, 13)
        Me._txtArea_11.TabIndex = 46
        Me._txtArea_11.TabStop = False
        Me._txtArea_11.Text = "0.0"
        Me._txtArea_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtArea_10
        '
        Me._txtArea_10.AcceptsReturn = True
        Me._txtArea_10.BackColor = System.Drawing.SystemColors.Control
        Me._txtArea_10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtArea_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtArea_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtArea_10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me._txtArea_10.Location = New System.Drawing.Point(507, 116)
        Me._txtArea_10.MaxLength = 0
        Me._txtArea_10.Name = "_txtArea_10"
        Me._txtArea_10.ReadOnly = True
        Me._txtArea_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtArea_10.Size = New System.Drawing.Size(66, 13)
        Me._txtArea_10.TabIndex = 45
        Me._txtArea_10.TabStop = False
        Me._txtArea_10.Text = "0.0"
        Me._txtArea_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtFields_5
        '
        Me._txtFields_5.AcceptsReturn = True
        Me._txtFields_5.BackColor = System.Drawing.SystemColors.Control
        Me._txtFields_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFields_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtFields_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFields_5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txtFields_5.Location = New System.Drawing.Point(289, 44)
        Me._txtFields_5.MaxLength = 7
        Me._txtFields_5.Name = "_txtFields_5"
        Me._txtFields_5.ReadOnly = True
        Me._txtFields_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFields_5.Size = New System.Drawing.Size(32, 20)
        Me._txtFields_5.TabIndex = 44
        Me._txtFields_5.TabStop = False
        '
        '_chkCheckboxes_3
        '
        Me._chkCheckboxes_3.BackColor = System.Drawing.SystemColors.Control
        Me._chkCheckboxes_3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkCheckboxes_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkCheckboxes_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkCheckboxes_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkCheckboxes_3.Location = New System.Drawing.Point(10, 17)
        Me._chkCheckboxes_3.Name = "_chkCheckboxes_3"
        Me._chkCheckboxes_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkCheckboxes_3.Size = New System.Drawing.Size(198, 18)
        Me._chkCheckboxes_3.TabIndex = 1
        Me._chkCheckboxes_3.Tag = "Make Area Editable"
        Me._chkCheckboxes_3.Text = "Make Editable Area Year"
        Me._chkCheckboxes_3.UseVisualStyleBackColor = True
        '
        'CboOperator
        '
        Me.CboOperator.BackColor = System.Drawing.SystemColors.Window
        Me.CboOperator.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOperator.Enabled = False
        Me.CboOperator.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboOperator.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboOperator.Location = New System.Drawing.Point(10, 153)
        Me.CboOperator.Name = "CboOperator"
        Me.CboOperator.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboOperator.Size = New System.Drawing.Size(405, 21)
        Me.CboOperator.TabIndex = 43
        Me.CboOperator.TabStop = False
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.Controls.Add(Me._txtArea_21)
        Me.Picture1.Controls.Add(Me._txtArea_18)
        Me.Picture1.Controls.Add(Me._txtArea_7)
        Me.Picture1.Controls.Add(Me._txtArea_3)
        Me.Picture1.Controls.Add(Me._txtArea_5)
        Me.Picture1.Controls.Add(Me._txtArea_16)
        Me.Picture1.Controls.Add(Me._lblLabels_20)
        Me.Picture1.Controls.Add(Me.Label1)
        Me.Picture1.Controls.Add(Me.LblOther2)
        Me.Picture1.Controls.Add(Me.LblOther)
        Me.Picture1.Controls.Add(Me._lblLabels_13)
        Me.Picture1.Controls.Add(Me._lblLabels_18)
        Me.Picture1.Controls.Add(Me._lblLabels_19)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Enabled = False
        Me.Picture1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.Location = New System.Drawing.Point(340, 19)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(238, 88)
        Me.Picture1.TabIndex = 34
        Me.Picture1.TabStop = True
        '
        '_txtArea_21
        '
        Me._txtArea_21.AcceptsReturn = True
        Me._txtArea_21.BackColor = System.Drawing.SystemColors.Control
        Me._txtArea_21.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtArea_21.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtArea_21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtArea_21.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtArea_21.Location = New System.Drawing.Point(178, 45)
        Me._txtArea_21.MaxLength = 0
        Me._txtArea_21.Name = "_txtArea_21"
        Me._txtArea_21.ReadOnly = True
        Me._txtArea_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtArea_21.Size = New System.Drawing.Size(55, 13)
        Me._txtArea_21.TabIndex = 66
        Me._txtArea_21.TabStop = False
        Me._txtArea_21.Text = "0.0"
        Me._txtArea_21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtArea_18
        '
        Me._txtArea_18.AcceptsReturn = True
        Me._txtArea_18.BackColor = System.Drawing.SystemColors.Control
        Me._txtArea_18.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtArea_18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtArea_18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtArea_18.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtArea_18.Location = New System.Drawing.Point(178, 75)
        Me._txtArea_18.MaxLength = 0
        Me._txtArea_18.Name = "_txtArea_18"
        Me._txtArea_18.ReadOnly = True
        Me._txtArea_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtArea_18.Size = New System.Drawing.Size(55, 13)
        Me._txtArea_18.TabIndex = 64
        Me._txtArea_18.TabStop = False
        Me._txtArea_18.Text = "0.0"
        Me._txtArea_18.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtArea_7
        '
        Me._txtArea_7.AcceptsReturn = True
        Me._txtArea_7.BackColor = System.Drawing.SystemColors.Control
        Me._txtArea_7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtArea_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtArea_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtArea_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtArea_7.Location = New System.Drawing.Point(178, 60)
        Me._txtArea_7.MaxLength = 0
        Me._txtArea_7.Name = "_txtArea_7"
        Me._txtArea_7.ReadOnly = True
        Me._txtArea_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtArea_7.Size = New System.Drawing.Size(55, 13)
        Me._txtArea_7.TabIndex = 38
        Me._txtArea_7.TabStop = False
        Me._txtArea_7.Text = "0.0"
        Me._txtArea_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtArea_3
        '
        Me._txtArea_3.AcceptsReturn = True
        Me._txtArea_3.BackColor = System.Drawing.SystemColors.Control
        Me._txtArea_3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtArea_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtArea_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtArea_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtArea_3.Location = New System.Drawing.Point(178, 15)
        Me._txtArea_3.MaxLength = 0
        Me._txtArea_3.Name = "_txtArea_3"
        Me._txtArea_3.ReadOnly = True
        Me._txtArea_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtArea_3.Size = New System.Drawing.Size(55, 13)
        Me._txtArea_3.TabIndex = 37
        Me._txtArea_3.TabStop = False
        Me._txtArea_3.Text = "0.0"
        Me._txtArea_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtArea_5
        '
        Me._txtArea_5.AcceptsReturn = True
        Me._txtArea_5.BackColor = System.Drawing.SystemColors.Control
        Me._txtArea_5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtArea_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtArea_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtArea_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtArea_5.Location = New System.Drawing.Point(178, 30)
        Me._txtArea_5.MaxLength = 0
        Me._txtArea_5.Name = "_txtArea_5"
        Me._txtArea_5.ReadOnly = True
        Me._txtArea_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtArea_5.Size = New System.Drawing.Size(55, 13)
        Me._txtArea_5.TabIndex = 36
        Me._txtArea_5.TabStop = False
        Me._txtArea_5.Text = "0.0"
        Me._txtArea_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtArea_16
        '
        Me._txtArea_16.AcceptsReturn = True
        Me._txtArea_16.BackColor = System.Drawing.SystemColors.Control
        Me._txtArea_16.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtArea_16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtArea_16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtArea_16.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtArea_16.Location = New System.Drawing.Point(178, 0)
        Me._txtArea_16.MaxLength = 0
        Me._txtArea_16.Name = "_txtArea_16"
        Me._txtArea_16.ReadOnly = True
        Me._txtArea_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtArea_16.Size = New System.Drawing.Size(55, 13)
        Me._txtArea_16.TabIndex = 35
        Me._txtArea_16.TabStop = False
        Me._txtArea_16.Text = "0.0"
        Me._txtArea_16.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_lblLabels_20
        '
        Me._lblLabels_20.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me._lblLabels_20.Location = New System.Drawing.Point(6, 0)
        Me._lblLabels_20.Name = "_lblLabels_20"
        Me._lblLabels_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_20.Size = New System.Drawing.Size(92, 29)
        Me._lblLabels_20.TabIndex = 69
        Me._lblLabels_20.Text = "Effecti&ve Areas:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(109, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(66, 14)
        Me.Label1.TabIndex = 67
        Me.Label1.Text = "Crops"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblOther2
        '
        Me.LblOther2.BackColor = System.Drawing.Color.Transparent
        Me.LblOther2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblOther2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOther2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LblOther2.Location = New System.Drawing.Point(1, 75)
        Me.LblOther2.Name = "LblOther2"
        Me.LblOther2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblOther2.Size = New System.Drawing.Size(174, 14)
        Me.LblOther2.TabIndex = 65
        Me.LblOther2.Text = "Other2"
        Me.LblOther2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblOther
        '
        Me.LblOther.BackColor = System.Drawing.Color.Transparent
        Me.LblOther.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblOther.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOther.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LblOther.Location = New System.Drawing.Point(1, 60)
        Me.LblOther.Name = "LblOther"
        Me.LblOther.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblOther.Size = New System.Drawing.Size(174, 14)
        Me.LblOther.TabIndex = 42
        Me.LblOther.Text = "Other"
        Me.LblOther.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblLabels_13
        '
        Me._lblLabels_13.BackColor = System.Drawing.Color.Transparent
        Me._lblLabels_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lblLabels_13.Location = New System.Drawing.Point(109, 29)
        Me._lblLabels_13.Name = "_lblLabels_13"
        Me._lblLabels_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_13.Size = New System.Drawing.Size(66, 14)
        Me._lblLabels_13.TabIndex = 41
        Me._lblLabels_13.Text = "Beef"
        Me._lblLabels_13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblLabels_18
        '
        Me._lblLabels_18.BackColor = System.Drawing.Color.Transparent
        Me._lblLabels_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_18.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lblLabels_18.Location = New System.Drawing.Point(109, 14)
        Me._lblLabels_18.Name = "_lblLabels_18"
        Me._lblLabels_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_18.Size = New System.Drawing.Size(66, 14)
        Me._lblLabels_18.TabIndex = 40
        Me._lblLabels_18.Text = "Sheep"
        Me._lblLabels_18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblLabels_19
        '
        Me._lblLabels_19.BackColor = System.Drawing.Color.Transparent
        Me._lblLabels_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_19.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lblLabels_19.Location = New System.Drawing.Point(109, 0)
        Me._lblLabels_19.Name = "_lblLabels_19"
        Me._lblLabels_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_19.Size = New System.Drawing.Size(66, 14)
        Me._lblLabels_19.TabIndex = 39
        Me._lblLabels_19.Text = "Dairy"
        Me._lblLabels_19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblLabels_16
        '
        Me._lblLabels_16.BackColor = System.Drawing.Color.Transparent
        Me._lblLabels_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me._lblLabels_16.Location = New System.Drawing.Point(334, 116)
        Me._lblLabels_16.Name = "_lblLabels_16"
        Me._lblLabels_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_16.Size = New System.Drawing.Size(183, 17)
        Me._lblLabels_16.TabIndex = 52
        Me._lblLabels_16.Tag = "&Password:"
        Me._lblLabels_16.Text = "Total Effective Area:"
        '
        '_lblLabels_17
        '
        Me._lblLabels_17.BackColor = System.Drawing.Color.Transparent
        Me._lblLabels_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me._lblLabels_17.Location = New System.Drawing.Point(334, 132)
        Me._lblLabels_17.Name = "_lblLabels_17"
        Me._lblLabels_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_17.Size = New System.Drawing.Size(183, 17)
        Me._lblLabels_17.TabIndex = 51
        Me._lblLabels_17.Tag = "&Password:"
        Me._lblLabels_17.Text = "Total Area:"
        '
        '_Line1_1
        '
        Me._Line1_1.BackColor = System.Drawing.SystemColors.WindowText
        Me._Line1_1.Location = New System.Drawing.Point(339, 113)
        Me._Line1_1.Name = "_Line1_1"
        Me._Line1_1.Size = New System.Drawing.Size(241, 1)
        Me._Line1_1.TabIndex = 62
        '
        '_lblLabels_10
        '
        Me._lblLabels_10.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_10.Location = New System.Drawing.Point(11, 47)
        Me._lblLabels_10.Name = "_lblLabels_10"
        Me._lblLabels_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_10.Size = New System.Drawing.Size(274, 18)
        Me._lblLabels_10.TabIndex = MAX_TEXT_FIELD_LENGTH
        Me._lblLabels_10.Tag = "Years with Editable Areas Left"
        Me._lblLabels_10.Text = "Years with editable areas left on this license*:"
        '
        'LblLicenseExpiry
        '
        Me.LblLicenseExpiry.BackColor = System.Drawing.SystemColors.Control
        Me.LblLicenseExpiry.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblLicenseExpiry.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblLicenseExpiry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLicenseExpiry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblLicenseExpiry.Location = New System.Drawing.Point(135, 75)
        Me.LblLicenseExpiry.Name = "LblLicenseExpiry"
        Me.LblLicenseExpiry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblLicenseExpiry.Size = New System.Drawing.Size(91, 19)
        Me.LblLicenseExpiry.TabIndex = 49
        Me.LblLicenseExpiry.Text = "01/01/02"
        Me.LblLicenseExpiry.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblLabels_14
        '
        Me._lblLabels_14.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_14.ForeColor = System.Drawing.Color.Black
        Me._lblLabels_14.Location = New System.Drawing.Point(9, 75)
        Me._lblLabels_14.Name = "_lblLabels_14"
        Me._lblLabels_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_14.Size = New System.Drawing.Size(122, 20)
        Me._lblLabels_14.TabIndex = 48
        Me._lblLabels_14.Text = "Licence Expiry:"
        '
        '_lblLabels_9
        '
        Me._lblLabels_9.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_9.ForeColor = System.Drawing.Color.Black
        Me._lblLabels_9.Location = New System.Drawing.Point(10, 137)
        Me._lblLabels_9.Name = "_lblLabels_9"
        Me._lblLabels_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_9.Size = New System.Drawing.Size(119, 17)
        Me._lblLabels_9.TabIndex = 47
        Me._lblLabels_9.Tag = "Operator Status"
        Me._lblLabels_9.Text = "Operator Status:"
        '
        'UpYear
        '
        Me.UpYear.BackColor = System.Drawing.Color.White
        Me.UpYear.Location = New System.Drawing.Point(379, 39)
        Me.UpYear.Maximum = New Decimal(New Integer() {2050, 0, 0, 0})
        Me.UpYear.Minimum = New Decimal(New Integer() {1950, 0, 0, 0})
        Me.UpYear.Name = "UpYear"
        Me.UpYear.Size = New System.Drawing.Size(80, 20)
        Me.UpYear.TabIndex = 10
        Me.UpYear.Value = New Decimal(New Integer() {1950, 0, 0, 0})
        '
        '_fraFrames_1
        '
        Me._fraFrames_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraFrames_1.Controls.Add(Me._optPhysFinancial_0)
        Me._fraFrames_1.Controls.Add(Me._optPhysFinancial_1)
        Me._fraFrames_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraFrames_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraFrames_1.Location = New System.Drawing.Point(770, 144)
        Me._fraFrames_1.Name = "_fraFrames_1"
        Me._fraFrames_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraFrames_1.Size = New System.Drawing.Size(190, 67)
        Me._fraFrames_1.TabIndex = 25
        Me._fraFrames_1.TabStop = False
        Me._fraFrames_1.Tag = "Accounts Frame"
        Me._fraFrames_1.Text = "Data Entry Level:"
        '
        '_optPhysFinancial_0
        '
        Me._optPhysFinancial_0.BackColor = System.Drawing.SystemColors.Control
        Me._optPhysFinancial_0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._optPhysFinancial_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPhysFinancial_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optPhysFinancial_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optPhysFinancial_0.Location = New System.Drawing.Point(6, 38)
        Me._optPhysFinancial_0.Name = "_optPhysFinancial_0"
        Me._optPhysFinancial_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPhysFinancial_0.Size = New System.Drawing.Size(162, 17)
        Me._optPhysFinancial_0.TabIndex = 5
        Me._optPhysFinancial_0.TabStop = True
        Me._optPhysFinancial_0.Tag = "Long Accounts"
        Me._optPhysFinancial_0.Text = "Financial && &Physical"
        Me._optPhysFinancial_0.UseVisualStyleBackColor = True
        '
        '_optPhysFinancial_1
        '
        Me._optPhysFinancial_1.BackColor = System.Drawing.SystemColors.Control
        Me._optPhysFinancial_1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._optPhysFinancial_1.Checked = True
        Me._optPhysFinancial_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPhysFinancial_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optPhysFinancial_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optPhysFinancial_1.Location = New System.Drawing.Point(6, 18)
        Me._optPhysFinancial_1.Name = "_optPhysFinancial_1"
        Me._optPhysFinancial_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPhysFinancial_1.Size = New System.Drawing.Size(162, 17)
        Me._optPhysFinancial_1.TabIndex = 4
        Me._optPhysFinancial_1.TabStop = True
        Me._optPhysFinancial_1.Tag = "Short Accounts"
        Me._optPhysFinancial_1.Text = "Financial &Only"
        Me._optPhysFinancial_1.UseVisualStyleBackColor = True
        '
        'TxtHelpText
        '
        Me.TxtHelpText.AcceptsReturn = True
        Me.TxtHelpText.BackColor = System.Drawing.SystemColors.Info
        Me.TxtHelpText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtHelpText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtHelpText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHelpText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtHelpText.Location = New System.Drawing.Point(12, 412)
        Me.TxtHelpText.MaxLength = 0
        Me.TxtHelpText.Multiline = True
        Me.TxtHelpText.Name = "TxtHelpText"
        Me.TxtHelpText.ReadOnly = True
        Me.TxtHelpText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtHelpText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtHelpText.Size = New System.Drawing.Size(945, 74)
        Me.TxtHelpText.TabIndex = 24
        Me.TxtHelpText.TabStop = False
        Me.TxtHelpText.Visible = False
        '
        '_txtFields_2
        '
        Me._txtFields_2.AcceptsReturn = True
        Me._txtFields_2.BackColor = System.Drawing.SystemColors.Menu
        Me._txtFields_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFields_2.Enabled = False
        Me._txtFields_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtFields_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFields_2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txtFields_2.Location = New System.Drawing.Point(609, 78)
        Me._txtFields_2.MaxLength = 0
        Me._txtFields_2.Name = "_txtFields_2"
        Me._txtFields_2.ReadOnly = True
        Me._txtFields_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFields_2.Size = New System.Drawing.Size(351, 20)
        Me._txtFields_2.TabIndex = 18
        '
        '_txtFields_3
        '
        Me._txtFields_3.AcceptsReturn = True
        Me._txtFields_3.BackColor = System.Drawing.SystemColors.Menu
        Me._txtFields_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFields_3.Enabled = False
        Me._txtFields_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtFields_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFields_3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txtFields_3.Location = New System.Drawing.Point(609, 104)
        Me._txtFields_3.MaxLength = 0
        Me._txtFields_3.Name = "_txtFields_3"
        Me._txtFields_3.ReadOnly = True
        Me._txtFields_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFields_3.Size = New System.Drawing.Size(351, 20)
        Me._txtFields_3.TabIndex = 20
        '
        '_txtFields_4
        '
        Me._txtFields_4.AcceptsReturn = True
        Me._txtFields_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtFields_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFields_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtFields_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFields_4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txtFields_4.Location = New System.Drawing.Point(109, 78)
        Me._txtFields_4.MaxLength = 255
        Me._txtFields_4.Multiline = True
        Me._txtFields_4.Name = "_txtFields_4"
        Me._txtFields_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFields_4.Size = New System.Drawing.Size(406, 42)
        Me._txtFields_4.TabIndex = 16
        Me._txtFields_4.Tag = "Description"
        '
        '_cboFields_0
        '
        Me._cboFields_0.BackColor = System.Drawing.SystemColors.Window
        Me._cboFields_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboFields_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboFields_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboFields_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboFields_0.Location = New System.Drawing.Point(590, 10)
        Me._cboFields_0.Name = "_cboFields_0"
        Me._cboFields_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboFields_0.Size = New System.Drawing.Size(370, 21)
        Me._cboFields_0.TabIndex = 12
        Me._cboFields_0.Tag = "Client/Owner"
        '
        '_fraFrames_0
        '
        Me._fraFrames_0.BackColor = System.Drawing.SystemColors.Control
        Me._fraFrames_0.Controls.Add(Me._optActual_1)
        Me._fraFrames_0.Controls.Add(Me._optActual_0)
        Me._fraFrames_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraFrames_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraFrames_0.Location = New System.Drawing.Point(622, 144)
        Me._fraFrames_0.Name = "_fraFrames_0"
        Me._fraFrames_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraFrames_0.Size = New System.Drawing.Size(139, 67)
        Me._fraFrames_0.TabIndex = 21
        Me._fraFrames_0.TabStop = False
        Me._fraFrames_0.Tag = "Actual or Budget Frame"
        Me._fraFrames_0.Text = "Actual/Budget"
        '
        '_optActual_1
        '
        Me._optActual_1.BackColor = System.Drawing.SystemColors.Control
        Me._optActual_1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._optActual_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optActual_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optActual_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optActual_1.Location = New System.Drawing.Point(8, 38)
        Me._optActual_1.Name = "_optActual_1"
        Me._optActual_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optActual_1.Size = New System.Drawing.Size(106, 17)
        Me._optActual_1.TabIndex = 3
        Me._optActual_1.TabStop = True
        Me._optActual_1.Tag = "Budget"
        Me._optActual_1.Text = "&Budget"
        Me._optActual_1.UseVisualStyleBackColor = True
        '
        '_optActual_0
        '
        Me._optActual_0.BackColor = System.Drawing.SystemColors.Control
        Me._optActual_0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._optActual_0.Checked = True
        Me._optActual_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optActual_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optActual_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optActual_0.Location = New System.Drawing.Point(8, 18)
        Me._optActual_0.Name = "_optActual_0"
        Me._optActual_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optActual_0.Size = New System.Drawing.Size(106, 17)
        Me._optActual_0.TabIndex = 2
        Me._optActual_0.TabStop = True
        Me._optActual_0.Tag = "Actual"
        Me._optActual_0.Text = "&Actual"
        Me._optActual_0.UseVisualStyleBackColor = True
        '
        '_cboFields_1
        '
        Me._cboFields_1.BackColor = System.Drawing.SystemColors.Window
        Me._cboFields_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboFields_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboFields_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboFields_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboFields_1.Location = New System.Drawing.Point(590, 34)
        Me._cboFields_1.Name = "_cboFields_1"
        Me._cboFields_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboFields_1.Size = New System.Drawing.Size(370, 21)
        Me._cboFields_1.TabIndex = 14
        Me._cboFields_1.Tag = "Farm Name"
        '
        '_txtFields_0
        '
        Me._txtFields_0.AcceptsReturn = True
        Me._txtFields_0.BackColor = System.Drawing.Color.White
        Me._txtFields_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFields_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtFields_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFields_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txtFields_0.Location = New System.Drawing.Point(109, 10)
        Me._txtFields_0.MaxLength = 0
        Me._txtFields_0.Name = "_txtFields_0"
        Me._txtFields_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFields_0.Size = New System.Drawing.Size(351, 20)
        Me._txtFields_0.TabIndex = 0
        Me._txtFields_0.Tag = "Year Name"
        '
        '_chkCheckboxes_2
        '
        Me._chkCheckboxes_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkCheckboxes_2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkCheckboxes_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkCheckboxes_2.Enabled = False
        Me._chkCheckboxes_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkCheckboxes_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkCheckboxes_2.Location = New System.Drawing.Point(743, 339)
        Me._chkCheckboxes_2.Name = "_chkCheckboxes_2"
        Me._chkCheckboxes_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkCheckboxes_2.Size = New System.Drawing.Size(157, 17)
        Me._chkCheckboxes_2.TabIndex = 23
        Me._chkCheckboxes_2.TabStop = False
        Me._chkCheckboxes_2.Tag = "Modified Since Syncronise"
        Me._chkCheckboxes_2.Text = "Modified Since Calc"
        Me._chkCheckboxes_2.UseVisualStyleBackColor = True
        Me._chkCheckboxes_2.Visible = False
        '
        '_lblLabels_8
        '
        Me._lblLabels_8.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_8.Location = New System.Drawing.Point(15, 42)
        Me._lblLabels_8.Name = "_lblLabels_8"
        Me._lblLabels_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_8.Size = New System.Drawing.Size(170, 17)
        Me._lblLabels_8.TabIndex = 62
        Me._lblLabels_8.Tag = "Start Of Financial Year"
        Me._lblLabels_8.Text = "Start of Financial Year:"
        '
        '_lblLabels_0
        '
        Me._lblLabels_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_0.Location = New System.Drawing.Point(523, 77)
        Me._lblLabels_0.Name = "_lblLabels_0"
        Me._lblLabels_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_0.Size = New System.Drawing.Size(93, 21)
        Me._lblLabels_0.TabIndex = 17
        Me._lblLabels_0.Text = "&Franchise:"
        '
        '_lblLabels_1
        '
        Me._lblLabels_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_1.Location = New System.Drawing.Point(523, 104)
        Me._lblLabels_1.Name = "_lblLabels_1"
        Me._lblLabels_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_1.Size = New System.Drawing.Size(93, 21)
        Me._lblLabels_1.TabIndex = 19
        Me._lblLabels_1.Text = "&Consultant:"
        '
        '_lblLabels_2
        '
        Me._lblLabels_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_2.Location = New System.Drawing.Point(16, 81)
        Me._lblLabels_2.Name = "_lblLabels_2"
        Me._lblLabels_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_2.Size = New System.Drawing.Size(93, 17)
        Me._lblLabels_2.TabIndex = 15
        Me._lblLabels_2.Tag = "Description Label"
        Me._lblLabels_2.Text = "&Description:"
        '
        '_lblLabels_7
        '
        Me._lblLabels_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_7.Location = New System.Drawing.Point(468, 12)
        Me._lblLabels_7.Name = "_lblLabels_7"
        Me._lblLabels_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_7.Size = New System.Drawing.Size(123, 18)
        Me._lblLabels_7.TabIndex = 11
        Me._lblLabels_7.Tag = "Farmer/Client"
        Me._lblLabels_7.Text = "Farmer/Cl&ient:"
        Me._lblLabels_7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblLabels_5
        '
        Me._lblLabels_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_5.Location = New System.Drawing.Point(336, 41)
        Me._lblLabels_5.Name = "_lblLabels_5"
        Me._lblLabels_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_5.Size = New System.Drawing.Size(46, 17)
        Me._lblLabels_5.TabIndex = 8
        Me._lblLabels_5.Tag = "Year Label"
        Me._lblLabels_5.Text = "&Year:"
        '
        '_lblLabels_4
        '
        Me._lblLabels_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_4.Location = New System.Drawing.Point(468, 40)
        Me._lblLabels_4.Name = "_lblLabels_4"
        Me._lblLabels_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_4.Size = New System.Drawing.Size(123, 15)
        Me._lblLabels_4.TabIndex = 13
        Me._lblLabels_4.Tag = "Farm name Label"
        Me._lblLabels_4.Text = "Fa&rm Name:"
        Me._lblLabels_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblLabels_3
        '
        Me._lblLabels_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_3.Location = New System.Drawing.Point(16, 13)
        Me._lblLabels_3.Name = "_lblLabels_3"
        Me._lblLabels_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_3.Size = New System.Drawing.Size(93, 17)
        Me._lblLabels_3.TabIndex = 7
        Me._lblLabels_3.Tag = "Year Name Label"
        Me._lblLabels_3.Text = "Year &Name:"
        '
        '_Line1_0
        '
        Me._Line1_0.BackColor = System.Drawing.Color.Gray
        Me._Line1_0.Location = New System.Drawing.Point(14, 66)
        Me._Line1_0.Name = "_Line1_0"
        Me._Line1_0.Size = New System.Drawing.Size(942, 1)
        Me._Line1_0.TabIndex = 78
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.Color.Gray
        Me.Line2.Location = New System.Drawing.Point(14, 136)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(942, 1)
        Me.Line2.TabIndex = 79
        '
        'FraAnimation
        '
        Me.FraAnimation.BackColor = System.Drawing.SystemColors.Control
        Me.FraAnimation.Controls.Add(Me._fmeCover_3)
        Me.FraAnimation.Controls.Add(Me._fmeCover_2)
        Me.FraAnimation.Controls.Add(Me._fmeCover_1)
        Me.FraAnimation.Controls.Add(Me._fmeCover_0)
        Me.FraAnimation.Controls.Add(Me.Animation1)
        Me.FraAnimation.Controls.Add(Me.LblProgress)
        Me.FraAnimation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraAnimation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraAnimation.Location = New System.Drawing.Point(300, 168)
        Me.FraAnimation.Name = "FraAnimation"
        Me.FraAnimation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraAnimation.Size = New System.Drawing.Size(374, 164)
        Me.FraAnimation.TabIndex = 26
        Me.FraAnimation.TabStop = False
        Me.FraAnimation.Visible = False
        '
        '_fmeCover_3
        '
        Me._fmeCover_3.BackColor = System.Drawing.SystemColors.Control
        Me._fmeCover_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._fmeCover_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fmeCover_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fmeCover_3.Location = New System.Drawing.Point(115, 40)
        Me._fmeCover_3.Name = "_fmeCover_3"
        Me._fmeCover_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fmeCover_3.Size = New System.Drawing.Size(127, 11)
        Me._fmeCover_3.TabIndex = 32
        '
        '_fmeCover_2
        '
        Me._fmeCover_2.BackColor = System.Drawing.SystemColors.Control
        Me._fmeCover_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._fmeCover_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fmeCover_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fmeCover_2.Location = New System.Drawing.Point(126, 120)
        Me._fmeCover_2.Name = "_fmeCover_2"
        Me._fmeCover_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fmeCover_2.Size = New System.Drawing.Size(127, 11)
        Me._fmeCover_2.TabIndex = 31
        '
        '_fmeCover_1
        '
        Me._fmeCover_1.BackColor = System.Drawing.SystemColors.Control
        Me._fmeCover_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._fmeCover_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fmeCover_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fmeCover_1.Location = New System.Drawing.Point(232, 14)
        Me._fmeCover_1.Name = "_fmeCover_1"
        Me._fmeCover_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fmeCover_1.Size = New System.Drawing.Size(27, 109)
        Me._fmeCover_1.TabIndex = 30
        '
        '_fmeCover_0
        '
        Me._fmeCover_0.BackColor = System.Drawing.SystemColors.Control
        Me._fmeCover_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._fmeCover_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fmeCover_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fmeCover_0.Location = New System.Drawing.Point(106, 12)
        Me._fmeCover_0.Name = "_fmeCover_0"
        Me._fmeCover_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fmeCover_0.Size = New System.Drawing.Size(27, 119)
        Me._fmeCover_0.TabIndex = 29
        '
        'Animation1
        '
        Me.Animation1.Location = New System.Drawing.Point(130, 15)
        Me.Animation1.Name = "Animation1"
        Me.Animation1.Size = New System.Drawing.Size(160, 120)
        Me.Animation1.TabIndex = 27
        Me.Animation1.TabStop = False
        '
        'LblProgress
        '
        Me.LblProgress.BackColor = System.Drawing.SystemColors.Control
        Me.LblProgress.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblProgress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProgress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblProgress.Location = New System.Drawing.Point(58, 130)
        Me.LblProgress.Name = "LblProgress"
        Me.LblProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblProgress.Size = New System.Drawing.Size(273, 21)
        Me.LblProgress.TabIndex = 28
        Me.LblProgress.Text = "Rollover calculations.. Please be patient"
        Me.LblProgress.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'YearControl
        '
        Me.Controls.Add(Me.PicPasswordContainer)
        Me.Controls.Add(Me._fraFrames_5)
        Me.Controls.Add(Me.FraAnimation)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "YearControl"
        Me.Size = New System.Drawing.Size(975, 525)
        Me.FraLicense.ResumeLayout(False)
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PicPasswordContainer.ResumeLayout(False)
        Me.PicPasswordContainer.PerformLayout()
        CType(Me.ImgLocked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgUnlocked, System.ComponentModel.ISupportInitialize).EndInit()
        Me._fraFrames_5.ResumeLayout(False)
        Me._fraFrames_5.PerformLayout()
        Me._fraFrames_4.ResumeLayout(False)
        Me._fraFrames_4.PerformLayout()
        Me._fraFrames_2.ResumeLayout(False)
        Me._fraFrames_2.PerformLayout()
        Me.Picture1.ResumeLayout(False)
        Me.Picture1.PerformLayout()
        CType(Me.UpYear, System.ComponentModel.ISupportInitialize).EndInit()
        Me._fraFrames_1.ResumeLayout(False)
        Me._fraFrames_0.ResumeLayout(False)
        Me.FraAnimation.ResumeLayout(False)
        CType(Me.Animation1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
