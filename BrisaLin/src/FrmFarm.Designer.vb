<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmFarm
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		InitializeFields()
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
	Public WithEvents FraFarm As System.Windows.Forms.GroupBox
	Public WithEvents CmdOK As System.Windows.Forms.Button
	Public WithEvents CmdCancel As System.Windows.Forms.Button
	Private WithEvents _lblLabels_0 As System.Windows.Forms.Label
	Private WithEvents _txtFields_0 As System.Windows.Forms.TextBox
	Private WithEvents _lblLabels_1 As System.Windows.Forms.Label
	Private WithEvents _cboFields_0 As System.Windows.Forms.ComboBox
	Private WithEvents _lblLabels_2 As System.Windows.Forms.Label
	Private WithEvents _cboFields_1 As System.Windows.Forms.ComboBox
	Private WithEvents _lblLabels_3 As System.Windows.Forms.Label
	Private WithEvents _cboFields_2 As System.Windows.Forms.ComboBox
	Private WithEvents _lblLabels_4 As System.Windows.Forms.Label
	Private WithEvents _txtFields_1 As System.Windows.Forms.TextBox
	Private WithEvents _lblLabels_5 As System.Windows.Forms.Label
	Private WithEvents _txtFields_2 As System.Windows.Forms.TextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FraFarm = New System.Windows.Forms.GroupBox()
        Me.CmdOK = New System.Windows.Forms.Button()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me._lblLabels_0 = New System.Windows.Forms.Label()
        Me._txtFields_0 = New System.Windows.Forms.TextBox()
        Me._lblLabels_1 = New System.Windows.Forms.Label()
        Me._cboFields_0 = New System.Windows.Forms.ComboBox()
        Me._lblLabels_2 = New System.Windows.Forms.Label()
        Me._cboFields_1 = New System.Windows.Forms.ComboBox()
        Me._lblLabels_3 = New System.Windows.Forms.Label()
        Me._cboFields_2 = New System.Windows.Forms.ComboBox()
        Me._lblLabels_4 = New System.Windows.Forms.Label()
        Me._txtFields_1 = New System.Windows.Forms.TextBox()
        Me._lblLabels_5 = New System.Windows.Forms.Label()
        Me._txtFields_2 = New System.Windows.Forms.TextBox()
        Me.FraFarm.SuspendLayout()
        Me.SuspendLayout()
        '
        'FraFarm
        '
        Me.FraFarm.BackColor = System.Drawing.SystemColors.Control
        Me.FraFarm.Location = New System.Drawing.Point(8, 8)
        Me.FraFarm.Name = "FraFarm"
        Me.FraFarm.Size = New System.Drawing.Size(344, 180)
        Me.FraFarm.TabIndex = 0
        Me.FraFarm.Text = "Farm"
        Me.FraFarm.Controls.Add(Me._lblLabels_0)
        Me.FraFarm.Controls.Add(Me._txtFields_0)
        Me.FraFarm.Controls.Add(Me._lblLabels_1)
        Me.FraFarm.Controls.Add(Me._cboFields_0)
        Me.FraFarm.Controls.Add(Me._lblLabels_2)
        Me.FraFarm.Controls.Add(Me._cboFields_1)
        Me.FraFarm.Controls.Add(Me._lblLabels_3)
        Me.FraFarm.Controls.Add(Me._cboFields_2)
        Me.FraFarm.Controls.Add(Me._lblLabels_4)
        Me.FraFarm.Controls.Add(Me._txtFields_1)
        Me.FraFarm.Controls.Add(Me._lblLabels_5)
        Me.FraFarm.Controls.Add(Me._txtFields_2)
        '
        'CmdOK
        '
        Me.CmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.CmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOK.Location = New System.Drawing.Point(190, 196)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(76, 24)
        Me.CmdOK.TabIndex = 1
        Me.CmdOK.Tag = "OK"
        Me.CmdOK.Text = "OK"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Location = New System.Drawing.Point(276, 196)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(76, 24)
        Me.CmdCancel.TabIndex = 2
        Me.CmdCancel.Tag = "Cancel"
        Me.CmdCancel.Text = "Cancel"
        Me.CmdCancel.UseVisualStyleBackColor = True
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        '_lblLabels_0
        '
        Me._lblLabels_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_0.Location = New System.Drawing.Point(8, 23)
        Me._lblLabels_0.Name = "_lblLabels_0"
        Me._lblLabels_0.Size = New System.Drawing.Size(96, 17)
        Me._lblLabels_0.TabIndex = 0
        Me._lblLabels_0.Tag = "Farm &Name:"
        Me._lblLabels_0.Text = "Farm &Name:"
        '
        '_txtFields_0
        '
        Me._txtFields_0.AcceptsReturn = True
        Me._txtFields_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtFields_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtFields_0.Location = New System.Drawing.Point(110, 20)
        Me._txtFields_0.Name = "_txtFields_0"
        Me._txtFields_0.Size = New System.Drawing.Size(220, 21)
        Me._txtFields_0.TabIndex = 1
        Me._txtFields_0.Tag = "Farm Name"
        Me._txtFields_0.MaxLength = 0
        '
        '_lblLabels_1
        '
        Me._lblLabels_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_1.Location = New System.Drawing.Point(8, 49)
        Me._lblLabels_1.Name = "_lblLabels_1"
        Me._lblLabels_1.Size = New System.Drawing.Size(96, 17)
        Me._lblLabels_1.TabIndex = 2
        Me._lblLabels_1.Tag = "&Farmer/Client:"
        Me._lblLabels_1.Text = "&Farmer/Client:"
        '
        '_cboFields_0
        '
        Me._cboFields_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboFields_0.Location = New System.Drawing.Point(110, 46)
        Me._cboFields_0.Name = "_cboFields_0"
        Me._cboFields_0.Size = New System.Drawing.Size(220, 21)
        Me._cboFields_0.TabIndex = 3
        Me._cboFields_0.Tag = "Farmer/Client"
        Me._cboFields_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        '_lblLabels_2
        '
        Me._lblLabels_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_2.Location = New System.Drawing.Point(8, 75)
        Me._lblLabels_2.Name = "_lblLabels_2"
        Me._lblLabels_2.Size = New System.Drawing.Size(96, 17)
        Me._lblLabels_2.TabIndex = 4
        Me._lblLabels_2.Tag = "&Locale:"
        Me._lblLabels_2.Text = "&Locale:"
        '
        '_cboFields_1
        '
        Me._cboFields_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboFields_1.Location = New System.Drawing.Point(110, 72)
        Me._cboFields_1.Name = "_cboFields_1"
        Me._cboFields_1.Size = New System.Drawing.Size(220, 21)
        Me._cboFields_1.TabIndex = 5
        Me._cboFields_1.Tag = "Locale"
        Me._cboFields_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        '_lblLabels_3
        '
        Me._lblLabels_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_3.Location = New System.Drawing.Point(8, 101)
        Me._lblLabels_3.Name = "_lblLabels_3"
        Me._lblLabels_3.Size = New System.Drawing.Size(96, 17)
        Me._lblLabels_3.TabIndex = 6
        Me._lblLabels_3.Tag = "L&ocation:"
        Me._lblLabels_3.Text = "L&ocation:"
        '
        '_cboFields_2
        '
        Me._cboFields_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboFields_2.Location = New System.Drawing.Point(110, 98)
        Me._cboFields_2.Name = "_cboFields_2"
        Me._cboFields_2.Size = New System.Drawing.Size(220, 21)
        Me._cboFields_2.TabIndex = 7
        Me._cboFields_2.Tag = "Location"
        Me._cboFields_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        '_lblLabels_4
        '
        Me._lblLabels_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_4.Location = New System.Drawing.Point(8, 127)
        Me._lblLabels_4.Name = "_lblLabels_4"
        Me._lblLabels_4.Size = New System.Drawing.Size(96, 17)
        Me._lblLabels_4.TabIndex = 8
        Me._lblLabels_4.Tag = "F&ranchise:"
        Me._lblLabels_4.Text = "F&ranchise:"
        '
        '_txtFields_1
        '
        Me._txtFields_1.AcceptsReturn = True
        Me._txtFields_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtFields_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtFields_1.Location = New System.Drawing.Point(110, 124)
        Me._txtFields_1.Name = "_txtFields_1"
        Me._txtFields_1.Size = New System.Drawing.Size(220, 21)
        Me._txtFields_1.TabIndex = 9
        Me._txtFields_1.Tag = "Franchise"
        Me._txtFields_1.MaxLength = 0
        '
        '_lblLabels_5
        '
        Me._lblLabels_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_5.Location = New System.Drawing.Point(8, 153)
        Me._lblLabels_5.Name = "_lblLabels_5"
        Me._lblLabels_5.Size = New System.Drawing.Size(96, 17)
        Me._lblLabels_5.TabIndex = 10
        Me._lblLabels_5.Tag = "&Consultant:"
        Me._lblLabels_5.Text = "&Consultant:"
        '
        '_txtFields_2
        '
        Me._txtFields_2.AcceptsReturn = True
        Me._txtFields_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtFields_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtFields_2.Location = New System.Drawing.Point(110, 150)
        Me._txtFields_2.Name = "_txtFields_2"
        Me._txtFields_2.Size = New System.Drawing.Size(220, 21)
        Me._txtFields_2.TabIndex = 11
        Me._txtFields_2.Tag = "Consultant"
        Me._txtFields_2.MaxLength = 0
        '
        'FrmFarm
        '
        Me.AcceptButton = Me.CmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(360, 228)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "Farm"
        Me.Text = "Farm"
        Me.Controls.Add(Me.FraFarm)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.CmdCancel)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FrmFarm"
        Me.FraFarm.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public TxtFields(2) As System.Windows.Forms.TextBox
    Public CboFields(2) As System.Windows.Forms.ComboBox
    Public LblLabels(5) As System.Windows.Forms.Label
    Public Sub InitializeFields()
        TxtFields(0) = _txtFields_0
        TxtFields(1) = _txtFields_1
        TxtFields(2) = _txtFields_2
        CboFields(0) = _cboFields_0
        CboFields(1) = _cboFields_1
        CboFields(2) = _cboFields_2
        LblLabels(0) = _lblLabels_0
        LblLabels(1) = _lblLabels_1
        LblLabels(2) = _lblLabels_2
        LblLabels(3) = _lblLabels_3
        LblLabels(4) = _lblLabels_4
        LblLabels(5) = _lblLabels_5
    End Sub
#End Region 
End Class
