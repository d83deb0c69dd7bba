<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmUserPassword
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		InitializeLblLabels()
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
	Private WithEvents _lblLabels_0 As System.Windows.Forms.Label
	Public WithEvents TxtUserName As System.Windows.Forms.TextBox
	Private WithEvents _lblLabels_1 As System.Windows.Forms.Label
	Public WithEvents TxtPassword As System.Windows.Forms.TextBox
	Public WithEvents CmdOK As System.Windows.Forms.Button
	Public WithEvents CmdCancel As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me._lblLabels_0 = New System.Windows.Forms.Label()
        Me.TxtUserName = New System.Windows.Forms.TextBox()
        Me._lblLabels_1 = New System.Windows.Forms.Label()
        Me.TxtPassword = New System.Windows.Forms.TextBox()
        Me.CmdOK = New System.Windows.Forms.Button()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        '_lblLabels_0
        '
        Me._lblLabels_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_0.Location = New System.Drawing.Point(8, 12)
        Me._lblLabels_0.Name = "_lblLabels_0"
        Me._lblLabels_0.Size = New System.Drawing.Size(90, 17)
        Me._lblLabels_0.TabIndex = 0
        Me._lblLabels_0.Tag = "Login Name"
        Me._lblLabels_0.Text = "&Login Name:"
        '
        'TxtUserName
        '
        Me.TxtUserName.AcceptsReturn = True
        Me.TxtUserName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUserName.Location = New System.Drawing.Point(100, 9)
        Me.TxtUserName.Name = "TxtUserName"
        Me.TxtUserName.Size = New System.Drawing.Size(160, 20)
        Me.TxtUserName.TabIndex = 1
        Me.TxtUserName.Tag = "Login Name"
        Me.TxtUserName.MaxLength = 50
        '
        '_lblLabels_1
        '
        Me._lblLabels_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_1.Location = New System.Drawing.Point(8, 38)
        Me._lblLabels_1.Name = "_lblLabels_1"
        Me._lblLabels_1.Size = New System.Drawing.Size(90, 17)
        Me._lblLabels_1.TabIndex = 2
        Me._lblLabels_1.Tag = "Password"
        Me._lblLabels_1.Text = "&Password:"
        '
        'TxtPassword
        '
        Me.TxtPassword.AcceptsReturn = True
        Me.TxtPassword.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPassword.Location = New System.Drawing.Point(100, 35)
        Me.TxtPassword.Name = "TxtPassword"
        Me.TxtPassword.Size = New System.Drawing.Size(160, 20)
        Me.TxtPassword.TabIndex = 3
        Me.TxtPassword.Tag = "Password"
        Me.TxtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPassword.MaxLength = 50
        '
        'CmdOK
        '
        Me.CmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.CmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOK.Location = New System.Drawing.Point(98, 68)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(76, 24)
        Me.CmdOK.TabIndex = 4
        Me.CmdOK.Tag = "OK"
        Me.CmdOK.Text = "OK"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Location = New System.Drawing.Point(184, 68)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(76, 24)
        Me.CmdCancel.TabIndex = 5
        Me.CmdCancel.Tag = "Cancel"
        Me.CmdCancel.Text = "Cancel"
        Me.CmdCancel.UseVisualStyleBackColor = True
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'FrmUserPassword
        '
        Me.AcceptButton = Me.CmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(270, 102)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "Retrieve Farmer/Client"
        Me.Text = "Retrieve Farmer/Client"
        Me.Controls.Add(Me._lblLabels_0)
        Me.Controls.Add(Me.TxtUserName)
        Me.Controls.Add(Me._lblLabels_1)
        Me.Controls.Add(Me.TxtPassword)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.CmdCancel)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FrmUserPassword"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public LblLabels(1) As System.Windows.Forms.Label
    Public Sub InitializeLblLabels()
        LblLabels(1) = _lblLabels_1
        LblLabels(0) = _lblLabels_0
    End Sub
#End Region 
End Class
