<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmUsers
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents CmdRetrieve As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdNew As System.Windows.Forms.Button
    Public WithEvents VsflexUsers As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmUsers))
        Me.CmdOK = New System.Windows.Forms.Button
        Me.CmdRetrieve = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdNew = New System.Windows.Forms.Button
        Me.VsflexUsers = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        CType(Me.VsflexUsers, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.CmdOK.Location = New System.Drawing.Point(353, 141)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOK.Size = New System.Drawing.Size(76, 24)
        Me.CmdOK.TabIndex = 5
        Me.CmdOK.Tag = "OK"
        Me.CmdOK.Text = "&Close"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'CmdRetrieve
        '
        Me.CmdRetrieve.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdRetrieve.BackColor = System.Drawing.SystemColors.Control
        Me.CmdRetrieve.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdRetrieve.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdRetrieve.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdRetrieve.Location = New System.Drawing.Point(353, 72)
        Me.CmdRetrieve.Name = "CmdRetrieve"
        Me.CmdRetrieve.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdRetrieve.Size = New System.Drawing.Size(76, 24)
        Me.CmdRetrieve.TabIndex = 3
        Me.CmdRetrieve.Tag = "OK"
        Me.CmdRetrieve.Text = "Retrieve..."
        Me.CmdRetrieve.UseVisualStyleBackColor = True
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdDelete.BackColor = System.Drawing.SystemColors.Control
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdDelete.Location = New System.Drawing.Point(353, 102)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(76, 24)
        Me.CmdDelete.TabIndex = 4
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
        Me.CmdEdit.Location = New System.Drawing.Point(353, 12)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(76, 24)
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
        Me.CmdNew.Location = New System.Drawing.Point(353, 42)
        Me.CmdNew.Name = "CmdNew"
        Me.CmdNew.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdNew.Size = New System.Drawing.Size(76, 24)
        Me.CmdNew.TabIndex = 2
        Me.CmdNew.Tag = "OK"
        Me.CmdNew.Text = "&New"
        Me.CmdNew.UseVisualStyleBackColor = True
        '
        'VsflexUsers
        '
        Me.VsflexUsers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VsflexUsers.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.VsflexUsers.ExtendLastCol = True
        Me.VsflexUsers.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.VsflexUsers.Location = New System.Drawing.Point(12, 12)
        Me.VsflexUsers.Name = "VsflexUsers"
        Me.VsflexUsers.NodeClosedPicture = Nothing
        Me.VsflexUsers.NodeOpenPicture = Nothing
        Me.VsflexUsers.OutlineCol = -1
        Me.VsflexUsers.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.VsflexUsers.Size = New System.Drawing.Size(335, 356)
        Me.VsflexUsers.StyleInfo = resources.GetString("VsflexUsers.StyleInfo")
        Me.VsflexUsers.TabIndex = 0
        Me.VsflexUsers.TreeColor = System.Drawing.Color.DarkGray
        '
        'FrmUsers
        '
        Me.AcceptButton = Me.CmdEdit
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CmdOK
        Me.ClientSize = New System.Drawing.Size(441, 380)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.CmdRetrieve)
        Me.Controls.Add(Me.CmdDelete)
        Me.Controls.Add(Me.CmdEdit)
        Me.Controls.Add(Me.CmdNew)
        Me.Controls.Add(Me.VsflexUsers)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "FrmUsers"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Farmer/Client Maintenance"
        CType(Me.VsflexUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
