<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmMainMenu
#Region "Windows Form Designer generated code "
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
	Public WithEvents ChkHide As System.Windows.Forms.CheckBox
	Private WithEvents _cmdCommands_6 As System.Windows.Forms.Button
	Private WithEvents _cmdCommands_5 As System.Windows.Forms.Button
	Private WithEvents _cmdCommands_4 As System.Windows.Forms.Button
	Private WithEvents _cmdCommands_3 As System.Windows.Forms.Button
	Private WithEvents _cmdCommands_2 As System.Windows.Forms.Button
	Private WithEvents _cmdCommands_1 As System.Windows.Forms.Button
	Private WithEvents _cmdCommands_0 As System.Windows.Forms.Button
	Public WithEvents ImgBrisaLinLogo As System.Windows.Forms.PictureBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMainMenu))
		Me.ChkHide = New System.Windows.Forms.CheckBox
		Me._cmdCommands_6 = New System.Windows.Forms.Button
		Me._cmdCommands_5 = New System.Windows.Forms.Button
		Me._cmdCommands_4 = New System.Windows.Forms.Button
		Me._cmdCommands_3 = New System.Windows.Forms.Button
		Me._cmdCommands_2 = New System.Windows.Forms.Button
		Me._cmdCommands_1 = New System.Windows.Forms.Button
		Me._cmdCommands_0 = New System.Windows.Forms.Button
		Me.ImgBrisaLinLogo = New System.Windows.Forms.PictureBox
		CType(Me.ImgBrisaLinLogo, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ChkHide
		'
		Me.ChkHide.BackColor = System.Drawing.SystemColors.Control
		Me.ChkHide.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkHide.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkHide.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ChkHide.Location = New System.Drawing.Point(168, 235)
		Me.ChkHide.Name = "ChkHide"
		Me.ChkHide.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkHide.Size = New System.Drawing.Size(105, 17)
		Me.ChkHide.TabIndex = 7
		Me.ChkHide.TabStop = False
		Me.ChkHide.Text = "Hide this screen"
		Me.ChkHide.UseVisualStyleBackColor = True
		Me.ChkHide.Visible = False
		'
		'_cmdCommands_6
		'
		Me._cmdCommands_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cmdCommands_6.Location = New System.Drawing.Point(96, 199)
		Me._cmdCommands_6.Name = "_cmdCommands_6"
		Me._cmdCommands_6.Size = New System.Drawing.Size(118, 29)
		Me._cmdCommands_6.TabIndex = 4
		Me._cmdCommands_6.Text = "Exit"
		'
		'_cmdCommands_5
		'
		Me._cmdCommands_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cmdCommands_5.Location = New System.Drawing.Point(180, 157)
		Me._cmdCommands_5.Name = "_cmdCommands_5"
		Me._cmdCommands_5.Size = New System.Drawing.Size(118, 29)
		Me._cmdCommands_5.TabIndex = 3
		Me._cmdCommands_5.Text = "Options"
		'
		'_cmdCommands_4
		'
		Me._cmdCommands_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cmdCommands_4.Location = New System.Drawing.Point(180, 115)
		Me._cmdCommands_4.Name = "_cmdCommands_4"
		Me._cmdCommands_4.Size = New System.Drawing.Size(118, 29)
		Me._cmdCommands_4.TabIndex = 2
		Me._cmdCommands_4.Text = "Synchronise"
		'
		'_cmdCommands_3
		'
		Me._cmdCommands_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cmdCommands_3.Location = New System.Drawing.Point(20, 74)
		Me._cmdCommands_3.Name = "_cmdCommands_3"
		Me._cmdCommands_3.Size = New System.Drawing.Size(118, 29)
		Me._cmdCommands_3.TabIndex = 5
		Me._cmdCommands_3.Text = "Farmer/Clients"
		'
		'_cmdCommands_2
		'
		Me._cmdCommands_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cmdCommands_2.Location = New System.Drawing.Point(180, 74)
		Me._cmdCommands_2.Name = "_cmdCommands_2"
		Me._cmdCommands_2.Size = New System.Drawing.Size(118, 29)
		Me._cmdCommands_2.TabIndex = 1
		Me._cmdCommands_2.Text = "Farm Groups"
		'
		'_cmdCommands_1
		'
		Me._cmdCommands_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cmdCommands_1.Location = New System.Drawing.Point(20, 115)
		Me._cmdCommands_1.Name = "_cmdCommands_1"
		Me._cmdCommands_1.Size = New System.Drawing.Size(118, 29)
		Me._cmdCommands_1.TabIndex = 6
		Me._cmdCommands_1.Text = "Farms"
		'
		'_cmdCommands_0
		'
		Me._cmdCommands_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cmdCommands_0.Location = New System.Drawing.Point(20, 157)
		Me._cmdCommands_0.Name = "_cmdCommands_0"
		Me._cmdCommands_0.Size = New System.Drawing.Size(118, 29)
		Me._cmdCommands_0.TabIndex = 0
		Me._cmdCommands_0.Text = "Years"
		'
		'ImgBrisaLinLogo
		'
		Me.ImgBrisaLinLogo.Cursor = System.Windows.Forms.Cursors.Default
		Me.ImgBrisaLinLogo.Image = CType(resources.GetObject("ImgBrisaLinLogo.Image"), System.Drawing.Image)
		Me.ImgBrisaLinLogo.Location = New System.Drawing.Point(-2, -2)
		Me.ImgBrisaLinLogo.Name = "ImgBrisaLinLogo"
		Me.ImgBrisaLinLogo.Size = New System.Drawing.Size(320, 63)
		Me.ImgBrisaLinLogo.TabIndex = 8
		Me.ImgBrisaLinLogo.TabStop = False
		'
		'FrmMainMenu
		'
		Me.AcceptButton = Me._cmdCommands_0
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(318, 256)
		Me.ControlBox = False
		Me.Controls.Add(Me.ChkHide)
		Me.Controls.Add(Me._cmdCommands_6)
		Me.Controls.Add(Me._cmdCommands_5)
		Me.Controls.Add(Me._cmdCommands_4)
		Me.Controls.Add(Me._cmdCommands_3)
		Me.Controls.Add(Me._cmdCommands_2)
		Me.Controls.Add(Me._cmdCommands_1)
		Me.Controls.Add(Me._cmdCommands_0)
		Me.Controls.Add(Me.ImgBrisaLinLogo)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FrmMainMenu"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = " BrisaLin - Main Menu"
		CType(Me.ImgBrisaLinLogo, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
