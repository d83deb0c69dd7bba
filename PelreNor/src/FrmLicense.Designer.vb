<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLicense
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		InitializeLine1()
		InitializeTxtDetails()
		InitializeLblDetails()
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
    Public WithEvents CboLocale As System.Windows.Forms.ComboBox
    Private WithEvents _txtDetails_4 As System.Windows.Forms.TextBox
    Private WithEvents _txtDetails_3 As System.Windows.Forms.TextBox
    Private WithEvents _txtDetails_2 As System.Windows.Forms.TextBox
    Private WithEvents _txtDetails_1 As System.Windows.Forms.TextBox
    Private WithEvents _txtDetails_0 As System.Windows.Forms.TextBox
    Private WithEvents _Line1_1 As System.Windows.Forms.Label
    Private WithEvents _lblDetails_8 As System.Windows.Forms.Label
    Private WithEvents _lblDetails_7 As System.Windows.Forms.Label
    Private WithEvents _lblDetails_6 As System.Windows.Forms.Label
    Private WithEvents _lblDetails_1 As System.Windows.Forms.Label
    Private WithEvents _lblDetails_5 As System.Windows.Forms.Label
    Private WithEvents _Line1_0 As System.Windows.Forms.Label
    Private WithEvents _lblDetails_4 As System.Windows.Forms.Label
    Private WithEvents _lblDetails_3 As System.Windows.Forms.Label
    Private WithEvents _lblDetails_2 As System.Windows.Forms.Label
    Private WithEvents _lblDetails_0 As System.Windows.Forms.Label
    Public WithEvents FraChargeBreakdown As System.Windows.Forms.GroupBox
    Public WithEvents CmdOk As System.Windows.Forms.Button
    Public WithEvents Cmdcancel As System.Windows.Forms.Button
    Public WithEvents LblLocale As System.Windows.Forms.Label
    Public Line1(1) As System.Windows.Forms.Label
    Public LblDetails(8) As System.Windows.Forms.Label
    Public TxtDetails(4) As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.CboLocale = New System.Windows.Forms.ComboBox
        Me.FraChargeBreakdown = New System.Windows.Forms.GroupBox
        Me._txtDetails_4 = New System.Windows.Forms.TextBox
        Me._txtDetails_3 = New System.Windows.Forms.TextBox
        Me._txtDetails_2 = New System.Windows.Forms.TextBox
        Me._txtDetails_1 = New System.Windows.Forms.TextBox
        Me._txtDetails_0 = New System.Windows.Forms.TextBox
        Me._Line1_1 = New System.Windows.Forms.Label
        Me._lblDetails_8 = New System.Windows.Forms.Label
        Me._lblDetails_7 = New System.Windows.Forms.Label
        Me._lblDetails_6 = New System.Windows.Forms.Label
        Me._lblDetails_1 = New System.Windows.Forms.Label
        Me._lblDetails_5 = New System.Windows.Forms.Label
        Me._Line1_0 = New System.Windows.Forms.Label
        Me._lblDetails_4 = New System.Windows.Forms.Label
        Me._lblDetails_3 = New System.Windows.Forms.Label
        Me._lblDetails_2 = New System.Windows.Forms.Label
        Me._lblDetails_0 = New System.Windows.Forms.Label
        Me.CmdOk = New System.Windows.Forms.Button
        Me.Cmdcancel = New System.Windows.Forms.Button
        Me.LblLocale = New System.Windows.Forms.Label
        Me.FraChargeBreakdown.SuspendLayout()
        Me.SuspendLayout()
        '
        'CboLocale
        '
        Me.CboLocale.BackColor = System.Drawing.SystemColors.Window
        Me.CboLocale.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboLocale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboLocale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboLocale.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboLocale.Location = New System.Drawing.Point(168, 14)
        Me.CboLocale.Name = "CboLocale"
        Me.CboLocale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboLocale.Size = New System.Drawing.Size(113, 21)
        Me.CboLocale.TabIndex = 2
        '
        'FraChargeBreakdown
        '
        Me.FraChargeBreakdown.BackColor = System.Drawing.SystemColors.Control
        Me.FraChargeBreakdown.Controls.Add(Me._txtDetails_4)
        Me.FraChargeBreakdown.Controls.Add(Me._txtDetails_3)
        Me.FraChargeBreakdown.Controls.Add(Me._txtDetails_2)
        Me.FraChargeBreakdown.Controls.Add(Me._txtDetails_1)
        Me.FraChargeBreakdown.Controls.Add(Me._txtDetails_0)
        Me.FraChargeBreakdown.Controls.Add(Me._Line1_1)
        Me.FraChargeBreakdown.Controls.Add(Me._lblDetails_8)
        Me.FraChargeBreakdown.Controls.Add(Me._lblDetails_7)
        Me.FraChargeBreakdown.Controls.Add(Me._lblDetails_6)
        Me.FraChargeBreakdown.Controls.Add(Me._lblDetails_1)
        Me.FraChargeBreakdown.Controls.Add(Me._lblDetails_5)
        Me.FraChargeBreakdown.Controls.Add(Me._Line1_0)
        Me.FraChargeBreakdown.Controls.Add(Me._lblDetails_4)
        Me.FraChargeBreakdown.Controls.Add(Me._lblDetails_3)
        Me.FraChargeBreakdown.Controls.Add(Me._lblDetails_2)
        Me.FraChargeBreakdown.Controls.Add(Me._lblDetails_0)
        Me.FraChargeBreakdown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraChargeBreakdown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraChargeBreakdown.Location = New System.Drawing.Point(8, 48)
        Me.FraChargeBreakdown.Name = "FraChargeBreakdown"
        Me.FraChargeBreakdown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraChargeBreakdown.Size = New System.Drawing.Size(273, 217)
        Me.FraChargeBreakdown.TabIndex = 8
        Me.FraChargeBreakdown.TabStop = False
        Me.FraChargeBreakdown.Text = "Charge breakdown"
        '
        '_txtDetails_4
        '
        Me._txtDetails_4.AcceptsReturn = True
        Me._txtDetails_4.BackColor = System.Drawing.SystemColors.Menu
        Me._txtDetails_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDetails_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtDetails_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDetails_4.Location = New System.Drawing.Point(160, 184)
        Me._txtDetails_4.MaxLength = 0
        Me._txtDetails_4.Name = "_txtDetails_4"
        Me._txtDetails_4.ReadOnly = True
        Me._txtDetails_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDetails_4.Size = New System.Drawing.Size(97, 19)
        Me._txtDetails_4.TabIndex = 7
        Me._txtDetails_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtDetails_3
        '
        Me._txtDetails_3.AcceptsReturn = True
        Me._txtDetails_3.BackColor = System.Drawing.SystemColors.Menu
        Me._txtDetails_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDetails_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtDetails_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDetails_3.Location = New System.Drawing.Point(160, 136)
        Me._txtDetails_3.MaxLength = 0
        Me._txtDetails_3.Name = "_txtDetails_3"
        Me._txtDetails_3.ReadOnly = True
        Me._txtDetails_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDetails_3.Size = New System.Drawing.Size(97, 19)
        Me._txtDetails_3.TabIndex = 6
        Me._txtDetails_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtDetails_2
        '
        Me._txtDetails_2.AcceptsReturn = True
        Me._txtDetails_2.BackColor = System.Drawing.SystemColors.Menu
        Me._txtDetails_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDetails_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtDetails_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDetails_2.Location = New System.Drawing.Point(160, 104)
        Me._txtDetails_2.MaxLength = 0
        Me._txtDetails_2.Name = "_txtDetails_2"
        Me._txtDetails_2.ReadOnly = True
        Me._txtDetails_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDetails_2.Size = New System.Drawing.Size(97, 19)
        Me._txtDetails_2.TabIndex = 5
        Me._txtDetails_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtDetails_1
        '
        Me._txtDetails_1.AcceptsReturn = True
        Me._txtDetails_1.BackColor = System.Drawing.SystemColors.Menu
        Me._txtDetails_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDetails_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtDetails_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDetails_1.Location = New System.Drawing.Point(160, 56)
        Me._txtDetails_1.MaxLength = 0
        Me._txtDetails_1.Name = "_txtDetails_1"
        Me._txtDetails_1.ReadOnly = True
        Me._txtDetails_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDetails_1.Size = New System.Drawing.Size(97, 19)
        Me._txtDetails_1.TabIndex = 4
        Me._txtDetails_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtDetails_0
        '
        Me._txtDetails_0.AcceptsReturn = True
        Me._txtDetails_0.BackColor = System.Drawing.SystemColors.Menu
        Me._txtDetails_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDetails_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtDetails_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDetails_0.Location = New System.Drawing.Point(160, 24)
        Me._txtDetails_0.MaxLength = 0
        Me._txtDetails_0.Name = "_txtDetails_0"
        Me._txtDetails_0.ReadOnly = True
        Me._txtDetails_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDetails_0.Size = New System.Drawing.Size(97, 19)
        Me._txtDetails_0.TabIndex = 3
        Me._txtDetails_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_Line1_1
        '
        Me._Line1_1.BackColor = System.Drawing.SystemColors.WindowText
        Me._Line1_1.Location = New System.Drawing.Point(8, 168)
        Me._Line1_1.Name = "_Line1_1"
        Me._Line1_1.Size = New System.Drawing.Size(248, 1)
        Me._Line1_1.TabIndex = 8
        '
        '_lblDetails_8
        '
        Me._lblDetails_8.BackColor = System.Drawing.SystemColors.Control
        Me._lblDetails_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblDetails_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblDetails_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblDetails_8.Location = New System.Drawing.Point(128, 187)
        Me._lblDetails_8.Name = "_lblDetails_8"
        Me._lblDetails_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblDetails_8.Size = New System.Drawing.Size(25, 17)
        Me._lblDetails_8.TabIndex = 18
        '
        '_lblDetails_7
        '
        Me._lblDetails_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblDetails_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblDetails_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblDetails_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblDetails_7.Location = New System.Drawing.Point(128, 140)
        Me._lblDetails_7.Name = "_lblDetails_7"
        Me._lblDetails_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblDetails_7.Size = New System.Drawing.Size(25, 17)
        Me._lblDetails_7.TabIndex = 17
        '
        '_lblDetails_6
        '
        Me._lblDetails_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblDetails_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblDetails_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblDetails_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblDetails_6.Location = New System.Drawing.Point(128, 108)
        Me._lblDetails_6.Name = "_lblDetails_6"
        Me._lblDetails_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblDetails_6.Size = New System.Drawing.Size(25, 17)
        Me._lblDetails_6.TabIndex = 16
        '
        '_lblDetails_1
        '
        Me._lblDetails_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblDetails_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblDetails_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblDetails_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblDetails_1.Location = New System.Drawing.Point(8, 57)
        Me._lblDetails_1.Name = "_lblDetails_1"
        Me._lblDetails_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblDetails_1.Size = New System.Drawing.Size(105, 17)
        Me._lblDetails_1.TabIndex = 15
        Me._lblDetails_1.Text = "Cost per License"
        '
        '_lblDetails_5
        '
        Me._lblDetails_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblDetails_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblDetails_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblDetails_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblDetails_5.Location = New System.Drawing.Point(128, 59)
        Me._lblDetails_5.Name = "_lblDetails_5"
        Me._lblDetails_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblDetails_5.Size = New System.Drawing.Size(25, 17)
        Me._lblDetails_5.TabIndex = 14
        '
        '_Line1_0
        '
        Me._Line1_0.BackColor = System.Drawing.SystemColors.WindowText
        Me._Line1_0.Location = New System.Drawing.Point(8, 88)
        Me._Line1_0.Name = "_Line1_0"
        Me._Line1_0.Size = New System.Drawing.Size(248, 1)
        Me._Line1_0.TabIndex = 19
        '
        '_lblDetails_4
        '
        Me._lblDetails_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblDetails_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblDetails_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblDetails_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblDetails_4.Location = New System.Drawing.Point(8, 185)
        Me._lblDetails_4.Name = "_lblDetails_4"
        Me._lblDetails_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblDetails_4.Size = New System.Drawing.Size(137, 17)
        Me._lblDetails_4.TabIndex = 13
        Me._lblDetails_4.Text = "Total"
        '
        '_lblDetails_3
        '
        Me._lblDetails_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblDetails_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblDetails_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblDetails_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblDetails_3.Location = New System.Drawing.Point(8, 137)
        Me._lblDetails_3.Name = "_lblDetails_3"
        Me._lblDetails_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblDetails_3.Size = New System.Drawing.Size(137, 17)
        Me._lblDetails_3.TabIndex = 12
        '
        '_lblDetails_2
        '
        Me._lblDetails_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblDetails_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblDetails_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblDetails_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblDetails_2.Location = New System.Drawing.Point(8, 105)
        Me._lblDetails_2.Name = "_lblDetails_2"
        Me._lblDetails_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblDetails_2.Size = New System.Drawing.Size(137, 17)
        Me._lblDetails_2.TabIndex = 11
        Me._lblDetails_2.Text = "Sub total"
        '
        '_lblDetails_0
        '
        Me._lblDetails_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblDetails_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblDetails_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblDetails_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblDetails_0.Location = New System.Drawing.Point(8, 25)
        Me._lblDetails_0.Name = "_lblDetails_0"
        Me._lblDetails_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblDetails_0.Size = New System.Drawing.Size(129, 17)
        Me._lblDetails_0.TabIndex = 9
        Me._lblDetails_0.Text = "No of Licenses"
        '
        'CmdOk
        '
        Me.CmdOk.BackColor = System.Drawing.SystemColors.Control
        Me.CmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdOk.Location = New System.Drawing.Point(120, 272)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOk.Size = New System.Drawing.Size(76, 24)
        Me.CmdOk.TabIndex = 0
        Me.CmdOk.Tag = "OK"
        Me.CmdOk.Text = "Ok"
        Me.CmdOk.UseVisualStyleBackColor = True
        '
        'Cmdcancel
        '
        Me.Cmdcancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cmdcancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmdcancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cmdcancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmdcancel.Location = New System.Drawing.Point(208, 272)
        Me.Cmdcancel.Name = "Cmdcancel"
        Me.Cmdcancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmdcancel.Size = New System.Drawing.Size(76, 24)
        Me.Cmdcancel.TabIndex = 1
        Me.Cmdcancel.Tag = "OK"
        Me.Cmdcancel.Text = "Cancel"
        Me.Cmdcancel.UseVisualStyleBackColor = True
        '
        'LblLocale
        '
        Me.LblLocale.BackColor = System.Drawing.SystemColors.Control
        Me.LblLocale.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblLocale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLocale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblLocale.Location = New System.Drawing.Point(16, 16)
        Me.LblLocale.Name = "LblLocale"
        Me.LblLocale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblLocale.Size = New System.Drawing.Size(105, 17)
        Me.LblLocale.TabIndex = 10
        Me.LblLocale.Text = "Select Location"
        '
        'FrmLicense
        '
        Me.AcceptButton = Me.CmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(294, 306)
        Me.ControlBox = False
        Me.Controls.Add(Me.CboLocale)
        Me.Controls.Add(Me.FraChargeBreakdown)
        Me.Controls.Add(Me.CmdOk)
        Me.Controls.Add(Me.Cmdcancel)
        Me.Controls.Add(Me.LblLocale)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(184, 250)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmLicense"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Synchronise - "
        Me.FraChargeBreakdown.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
