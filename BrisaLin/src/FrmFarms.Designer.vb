<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmFarms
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
	Public WithEvents CmdOK As System.Windows.Forms.Button
	Public WithEvents CmdJoinGroups As System.Windows.Forms.Button
	Public WithEvents CmdDelete As System.Windows.Forms.Button
	Public WithEvents CmdEdit As System.Windows.Forms.Button
	Public WithEvents CmdNew As System.Windows.Forms.Button
	Public WithEvents VsflexFarms As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmFarms))
		Me.CmdOK = New System.Windows.Forms.Button()
		Me.CmdJoinGroups = New System.Windows.Forms.Button()
		Me.CmdDelete = New System.Windows.Forms.Button()
		Me.CmdEdit = New System.Windows.Forms.Button()
		Me.CmdNew = New System.Windows.Forms.Button()
		Me.VsflexFarms = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
		CType(Me.VsflexFarms, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'CmdOK
		'
		Me.CmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.CmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.CmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdOK.Location = New System.Drawing.Point(345, 141)
		Me.CmdOK.Name = "CmdOK"
		Me.CmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdOK.Size = New System.Drawing.Size(84, 24)
		Me.CmdOK.TabIndex = 5
		Me.CmdOK.Tag = "OK"
		Me.CmdOK.Text = "&Close"
		Me.CmdOK.UseVisualStyleBackColor = True
		'
		'CmdJoinGroups
		'
		Me.CmdJoinGroups.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CmdJoinGroups.BackColor = System.Drawing.SystemColors.Control
		Me.CmdJoinGroups.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdJoinGroups.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdJoinGroups.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdJoinGroups.Location = New System.Drawing.Point(345, 102)
		Me.CmdJoinGroups.Name = "CmdJoinGroups"
		Me.CmdJoinGroups.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdJoinGroups.Size = New System.Drawing.Size(84, 24)
		Me.CmdJoinGroups.TabIndex = 4
		Me.CmdJoinGroups.Tag = "OK"
		Me.CmdJoinGroups.Text = "&Join Groups..."
		Me.CmdJoinGroups.UseVisualStyleBackColor = True
		'
		'CmdDelete
		'
		Me.CmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CmdDelete.BackColor = System.Drawing.SystemColors.Control
		Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdDelete.Location = New System.Drawing.Point(345, 72)
		Me.CmdDelete.Name = "CmdDelete"
		Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdDelete.Size = New System.Drawing.Size(84, 24)
		Me.CmdDelete.TabIndex = 3
		Me.CmdDelete.Tag = "OK"
		Me.CmdDelete.Text = "&Delete"
		Me.CmdDelete.UseVisualStyleBackColor = True
		'
		'CmdEdit
		'
		Me.CmdEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CmdEdit.BackColor = System.Drawing.SystemColors.Control
		Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdEdit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdEdit.Location = New System.Drawing.Point(345, 12)
		Me.CmdEdit.Name = "CmdEdit"
		Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdEdit.Size = New System.Drawing.Size(84, 24)
		Me.CmdEdit.TabIndex = 1
		Me.CmdEdit.Tag = "OK"
		Me.CmdEdit.Text = "&Edit"
		Me.CmdEdit.UseVisualStyleBackColor = True
		'
		'CmdNew
		'
		Me.CmdNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CmdNew.BackColor = System.Drawing.SystemColors.Control
		Me.CmdNew.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdNew.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdNew.Location = New System.Drawing.Point(345, 42)
		Me.CmdNew.Name = "CmdNew"
		Me.CmdNew.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdNew.Size = New System.Drawing.Size(84, 24)
		Me.CmdNew.TabIndex = 2
		Me.CmdNew.Tag = "OK"
		Me.CmdNew.Text = "&New"
		Me.CmdNew.UseVisualStyleBackColor = True
		'
		'VsflexFarms
		'
		Me.VsflexFarms.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
						Or System.Windows.Forms.AnchorStyles.Left) _
						Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.VsflexFarms.ColumnInfo = "10,1,0,0,0,85,Columns:"
		Me.VsflexFarms.ExtendLastCol = True
		Me.VsflexFarms.GridColorFixed = System.Drawing.SystemColors.ControlDark
		Me.VsflexFarms.Location = New System.Drawing.Point(12, 12)
		Me.VsflexFarms.Name = "VsflexFarms"
		Me.VsflexFarms.NodeClosedPicture = Nothing
		Me.VsflexFarms.NodeOpenPicture = Nothing
		Me.VsflexFarms.OutlineCol = -1
		Me.VsflexFarms.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
		Me.VsflexFarms.Size = New System.Drawing.Size(327, 356)
		Me.VsflexFarms.StyleInfo = resources.GetString("VsflexFarms.StyleInfo")
		Me.VsflexFarms.TabIndex = 0
		Me.VsflexFarms.TreeColor = System.Drawing.Color.DarkGray
		'
		'FrmFarms
		'
		Me.AcceptButton = Me.CmdEdit
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.AutoScroll = True
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.CmdOK
		Me.ClientSize = New System.Drawing.Size(441, 380)
		Me.Controls.Add(Me.CmdOK)
		Me.Controls.Add(Me.CmdJoinGroups)
		Me.Controls.Add(Me.CmdDelete)
		Me.Controls.Add(Me.CmdEdit)
		Me.Controls.Add(Me.CmdNew)
		Me.Controls.Add(Me.VsflexFarms)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Name = "FrmFarms"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Farm Maintenance"
		CType(Me.VsflexFarms, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
