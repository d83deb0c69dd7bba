<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmLicenseAgree
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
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
	Public WithEvents TxtLicense As System.Windows.Forms.TextBox
	Public WithEvents CmdAgree As System.Windows.Forms.Button
	Public WithEvents CmdDisagree As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TxtLicense = New System.Windows.Forms.TextBox()
        Me.CmdAgree = New System.Windows.Forms.Button()
        Me.CmdDisagree = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TxtLicense
        '
        Me.TxtLicense.AcceptsReturn = True
        Me.TxtLicense.BackColor = System.Drawing.SystemColors.Window
        Me.TxtLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLicense.Location = New System.Drawing.Point(8, 8)
        Me.TxtLicense.Name = "TxtLicense"
        Me.TxtLicense.Size = New System.Drawing.Size(384, 170)
        Me.TxtLicense.TabIndex = 0
        Me.TxtLicense.Text = "BrisaLin is licensed, not sold. Each Farmer/Client you create is registered with the BrisaLin synchronisation service, and the farms and years of this Farmer/Client are licensed through it: licence charges are shown and must be confirmed when they are synchronised. The data you enter remains yours; the software may not be copied, resold or used to process farms that are not licensed. Choose I Agree to accept these terms and create the Farmer/Client, or I Do Not Agree to cancel."
        Me.TxtLicense.Multiline = True
        Me.TxtLicense.ReadOnly = True
        Me.TxtLicense.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtLicense.TabStop = False
        '
        'CmdAgree
        '
        Me.CmdAgree.BackColor = System.Drawing.SystemColors.Control
        Me.CmdAgree.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAgree.Location = New System.Drawing.Point(192, 188)
        Me.CmdAgree.Name = "CmdAgree"
        Me.CmdAgree.Size = New System.Drawing.Size(96, 24)
        Me.CmdAgree.TabIndex = 1
        Me.CmdAgree.Tag = "I Agree"
        Me.CmdAgree.Text = "I &Agree"
        Me.CmdAgree.UseVisualStyleBackColor = True
        '
        'CmdDisagree
        '
        Me.CmdDisagree.BackColor = System.Drawing.SystemColors.Control
        Me.CmdDisagree.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDisagree.Location = New System.Drawing.Point(296, 188)
        Me.CmdDisagree.Name = "CmdDisagree"
        Me.CmdDisagree.Size = New System.Drawing.Size(96, 24)
        Me.CmdDisagree.TabIndex = 2
        Me.CmdDisagree.Tag = "I Do Not Agree"
        Me.CmdDisagree.Text = "I &Do Not Agree"
        Me.CmdDisagree.UseVisualStyleBackColor = True
        Me.CmdDisagree.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'FrmLicenseAgree
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CmdDisagree
        Me.ClientSize = New System.Drawing.Size(400, 220)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "Licence Agreement"
        Me.Text = "Licence Agreement"
        Me.Controls.Add(Me.TxtLicense)
        Me.Controls.Add(Me.CmdAgree)
        Me.Controls.Add(Me.CmdDisagree)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FrmLicenseAgree"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
