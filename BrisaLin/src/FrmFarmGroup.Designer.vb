<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmFarmGroup
	Inherits System.Windows.Forms.Form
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents CmdOK As System.Windows.Forms.Button
	Public WithEvents CmdCancel As System.Windows.Forms.Button
	Private WithEvents _txtFields_0 As System.Windows.Forms.TextBox
	Public WithEvents CmdAdd As System.Windows.Forms.Button
	Public WithEvents CmdAddAll As System.Windows.Forms.Button
	Public WithEvents CmdRemove As System.Windows.Forms.Button
	Public WithEvents CmdRemoveAll As System.Windows.Forms.Button
	Public WithEvents TxtPassword As System.Windows.Forms.TextBox
	Public WithEvents ChkRemember As System.Windows.Forms.CheckBox
	Private WithEvents _vsFarmGroups_0 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
	Private WithEvents _vsFarmGroups_1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
	Private WithEvents _lblLabels_3 As System.Windows.Forms.Label
	Private WithEvents _lblGridLabel_0 As System.Windows.Forms.Label
	Private WithEvents _lblGridLabel_1 As System.Windows.Forms.Label
	Private WithEvents _lblLabels_1 As System.Windows.Forms.Label
	Public WithEvents FraGroup As System.Windows.Forms.GroupBox
	Public LblGridLabel(1) As System.Windows.Forms.Label
	Public LblLabels(3) As System.Windows.Forms.Label
	Public TxtFields(0) As System.Windows.Forms.TextBox
	Public VsFarmGroups(1) As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmFarmGroup))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmdOK = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.FraGroup = New System.Windows.Forms.GroupBox
        Me._txtFields_0 = New System.Windows.Forms.TextBox
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdAddAll = New System.Windows.Forms.Button
        Me.CmdRemove = New System.Windows.Forms.Button
        Me.CmdRemoveAll = New System.Windows.Forms.Button
        Me.TxtPassword = New System.Windows.Forms.TextBox
        Me.ChkRemember = New System.Windows.Forms.CheckBox
        Me._vsFarmGroups_0 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me._vsFarmGroups_1 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me._lblLabels_3 = New System.Windows.Forms.Label
        Me._lblGridLabel_0 = New System.Windows.Forms.Label
        Me._lblGridLabel_1 = New System.Windows.Forms.Label
        Me._lblLabels_1 = New System.Windows.Forms.Label
        Me.FraGroup.SuspendLayout()
        CType(Me._vsFarmGroups_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._vsFarmGroups_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmdOK
        '
        Me.CmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.CmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdOK.Location = New System.Drawing.Point(307, 283)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOK.Size = New System.Drawing.Size(76, 24)
        Me.CmdOK.TabIndex = 15
        Me.CmdOK.Tag = "Farm Group OK"
        Me.CmdOK.Text = "OK"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdCancel.Location = New System.Drawing.Point(389, 283)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdCancel.Size = New System.Drawing.Size(76, 24)
        Me.CmdCancel.TabIndex = 14
        Me.CmdCancel.Tag = "Cancel"
        Me.CmdCancel.Text = "Cancel"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'FraGroup
        '
        Me.FraGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FraGroup.BackColor = System.Drawing.SystemColors.Control
        Me.FraGroup.Controls.Add(Me._txtFields_0)
        Me.FraGroup.Controls.Add(Me.CmdAdd)
        Me.FraGroup.Controls.Add(Me.CmdAddAll)
        Me.FraGroup.Controls.Add(Me.CmdRemove)
        Me.FraGroup.Controls.Add(Me.CmdRemoveAll)
        Me.FraGroup.Controls.Add(Me.TxtPassword)
        Me.FraGroup.Controls.Add(Me.ChkRemember)
        Me.FraGroup.Controls.Add(Me._vsFarmGroups_0)
        Me.FraGroup.Controls.Add(Me._vsFarmGroups_1)
        Me.FraGroup.Controls.Add(Me._lblLabels_3)
        Me.FraGroup.Controls.Add(Me._lblGridLabel_0)
        Me.FraGroup.Controls.Add(Me._lblGridLabel_1)
        Me.FraGroup.Controls.Add(Me._lblLabels_1)
        Me.FraGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraGroup.Location = New System.Drawing.Point(0, 0)
        Me.FraGroup.Name = "FraGroup"
        Me.FraGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraGroup.Size = New System.Drawing.Size(466, 277)
        Me.FraGroup.TabIndex = 0
        Me.FraGroup.TabStop = False
        Me.FraGroup.Tag = "Null Tag"
        '
        '_txtFields_0
        '
        Me._txtFields_0.AcceptsReturn = True
        Me._txtFields_0.BackColor = System.Drawing.SystemColors.Menu
        Me._txtFields_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFields_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtFields_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFields_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txtFields_0.Location = New System.Drawing.Point(82, 18)
        Me._txtFields_0.MaxLength = 0
        Me._txtFields_0.Name = "_txtFields_0"
        Me._txtFields_0.ReadOnly = True
        Me._txtFields_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFields_0.Size = New System.Drawing.Size(191, 20)
        Me._txtFields_0.TabIndex = 7
        Me._txtFields_0.TabStop = False
        '
        'CmdAdd
        '
        Me.CmdAdd.BackColor = System.Drawing.SystemColors.Control
        Me.CmdAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdAdd.Location = New System.Drawing.Point(194, 98)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(84, 24)
        Me.CmdAdd.TabIndex = 6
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
        Me.CmdAddAll.Location = New System.Drawing.Point(194, 130)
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
        Me.CmdRemove.Location = New System.Drawing.Point(194, 158)
        Me.CmdRemove.Name = "CmdRemove"
        Me.CmdRemove.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdRemove.Size = New System.Drawing.Size(84, 24)
        Me.CmdRemove.TabIndex = 4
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
        Me.CmdRemoveAll.Location = New System.Drawing.Point(194, 190)
        Me.CmdRemoveAll.Name = "CmdRemoveAll"
        Me.CmdRemoveAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdRemoveAll.Size = New System.Drawing.Size(84, 24)
        Me.CmdRemoveAll.TabIndex = 3
        Me.CmdRemoveAll.Tag = "Remove All Label"
        Me.CmdRemoveAll.Text = "Remove All >>"
        Me.CmdRemoveAll.UseVisualStyleBackColor = True
        '
        'TxtPassword
        '
        Me.TxtPassword.AcceptsReturn = True
        Me.TxtPassword.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPassword.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtPassword.Location = New System.Drawing.Point(386, 18)
        Me.TxtPassword.MaxLength = 0
        Me.TxtPassword.Name = "TxtPassword"
        Me.TxtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPassword.Size = New System.Drawing.Size(155, 20)
        Me.TxtPassword.TabIndex = 2
        Me.TxtPassword.Tag = "Password"
        Me.TxtPassword.Visible = False
        '
        'ChkRemember
        '
        Me.ChkRemember.BackColor = System.Drawing.SystemColors.Control
        Me.ChkRemember.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkRemember.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRemember.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkRemember.Location = New System.Drawing.Point(283, 15)
        Me.ChkRemember.Name = "ChkRemember"
        Me.ChkRemember.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkRemember.Size = New System.Drawing.Size(169, 29)
        Me.ChkRemember.TabIndex = 1
        Me.ChkRemember.Tag = "Remember Password"
        Me.ChkRemember.Text = "Re&member Password on this Machine"
        Me.ChkRemember.UseVisualStyleBackColor = True
        Me.ChkRemember.Visible = False
        '
        '_vsFarmGroups_0
        '
        Me._vsFarmGroups_0.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me._vsFarmGroups_0.ExtendLastCol = True
        Me._vsFarmGroups_0.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me._vsFarmGroups_0.Location = New System.Drawing.Point(10, 74)
        Me._vsFarmGroups_0.Name = "_vsFarmGroups_0"
        Me._vsFarmGroups_0.NodeClosedPicture = Nothing
        Me._vsFarmGroups_0.NodeOpenPicture = Nothing
        Me._vsFarmGroups_0.OutlineCol = -1
        Me._vsFarmGroups_0.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me._vsFarmGroups_0.Size = New System.Drawing.Size(173, 182)
        Me._vsFarmGroups_0.StyleInfo = resources.GetString("_vsFarmGroups_0.StyleInfo")
        Me._vsFarmGroups_0.TabIndex = 8
        Me._vsFarmGroups_0.TreeColor = System.Drawing.Color.DarkGray
        '
        '_vsFarmGroups_1
        '
        Me._vsFarmGroups_1.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me._vsFarmGroups_1.ExtendLastCol = True
        Me._vsFarmGroups_1.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me._vsFarmGroups_1.Location = New System.Drawing.Point(282, 74)
        Me._vsFarmGroups_1.Name = "_vsFarmGroups_1"
        Me._vsFarmGroups_1.NodeClosedPicture = Nothing
        Me._vsFarmGroups_1.NodeOpenPicture = Nothing
        Me._vsFarmGroups_1.OutlineCol = -1
        Me._vsFarmGroups_1.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me._vsFarmGroups_1.Size = New System.Drawing.Size(173, 187)
        Me._vsFarmGroups_1.StyleInfo = resources.GetString("_vsFarmGroups_1.StyleInfo")
        Me._vsFarmGroups_1.TabIndex = 9
        Me._vsFarmGroups_1.TreeColor = System.Drawing.Color.DarkGray
        '
        '_lblLabels_3
        '
        Me._lblLabels_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_3.Location = New System.Drawing.Point(10, 18)
        Me._lblLabels_3.Name = "_lblLabels_3"
        Me._lblLabels_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_3.Size = New System.Drawing.Size(72, 17)
        Me._lblLabels_3.TabIndex = 13
        Me._lblLabels_3.Tag = "Null Tag"
        Me._lblLabels_3.Text = "&Farm Name:"
        '
        '_lblGridLabel_0
        '
        Me._lblGridLabel_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblGridLabel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblGridLabel_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblGridLabel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblGridLabel_0.Location = New System.Drawing.Point(10, 58)
        Me._lblGridLabel_0.Name = "_lblGridLabel_0"
        Me._lblGridLabel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblGridLabel_0.Size = New System.Drawing.Size(168, 17)
        Me._lblGridLabel_0.TabIndex = 12
        Me._lblGridLabel_0.Tag = "Request To Join These Groups"
        Me._lblGridLabel_0.Text = "&Request to Join these Groups"
        '
        '_lblGridLabel_1
        '
        Me._lblGridLabel_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblGridLabel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblGridLabel_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblGridLabel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblGridLabel_1.Location = New System.Drawing.Point(282, 58)
        Me._lblGridLabel_1.Name = "_lblGridLabel_1"
        Me._lblGridLabel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblGridLabel_1.Size = New System.Drawing.Size(160, 17)
        Me._lblGridLabel_1.TabIndex = 11
        Me._lblGridLabel_1.Tag = "Available Groups To Join"
        Me._lblGridLabel_1.Text = "Available Groups to &Join"
        '
        '_lblLabels_1
        '
        Me._lblLabels_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_1.Location = New System.Drawing.Point(285, 20)
        Me._lblLabels_1.Name = "_lblLabels_1"
        Me._lblLabels_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_1.Size = New System.Drawing.Size(88, 17)
        Me._lblLabels_1.TabIndex = 10
        Me._lblLabels_1.Tag = "&Password:"
        Me._lblLabels_1.Text = "&Password:"
        Me._lblLabels_1.Visible = False
        '
        'FrmFarmGroup
        '
        Me.AcceptButton = Me.CmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(468, 311)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.FraGroup)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "FrmFarmGroup"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Farm Request to Join A Group"
        Me.FraGroup.ResumeLayout(False)
        Me.FraGroup.PerformLayout()
        CType(Me._vsFarmGroups_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._vsFarmGroups_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
