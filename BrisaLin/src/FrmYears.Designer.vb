Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmYears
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
	Public WithEvents CmdRollover As System.Windows.Forms.Button
    Public WithEvents CmdCopy As System.Windows.Forms.Button
	Public WithEvents CmdDelete As System.Windows.Forms.Button
	Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdNew As System.Windows.Forms.Button
    Public WithEvents VsflexYears As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents CmdImport As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmYears))
        Me.CmdOK = New System.Windows.Forms.Button
        Me.CmdRollover = New System.Windows.Forms.Button
        Me.CmdCopy = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdNew = New System.Windows.Forms.Button
        Me.VsflexYears = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.CmdImport = New System.Windows.Forms.Button
        CType(Me.VsflexYears, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.CmdOK.Location = New System.Drawing.Point(353, 171)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOK.Size = New System.Drawing.Size(76, 24)
        Me.CmdOK.TabIndex = 6
        Me.CmdOK.Tag = "OK"
        Me.CmdOK.Text = "&Close"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'CmdRollover
        '
        Me.CmdRollover.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdRollover.BackColor = System.Drawing.SystemColors.Control
        Me.CmdRollover.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdRollover.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdRollover.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdRollover.Location = New System.Drawing.Point(353, 102)
        Me.CmdRollover.Name = "CmdRollover"
        Me.CmdRollover.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdRollover.Size = New System.Drawing.Size(76, 24)
        Me.CmdRollover.TabIndex = 4
        Me.CmdRollover.Tag = "OK"
        Me.CmdRollover.Text = "&Rollover..."
        Me.CmdRollover.UseVisualStyleBackColor = True
        '
        'CmdCopy
        '
        Me.CmdCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdCopy.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCopy.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdCopy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCopy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdCopy.Location = New System.Drawing.Point(353, 72)
        Me.CmdCopy.Name = "CmdCopy"
        Me.CmdCopy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdCopy.Size = New System.Drawing.Size(76, 24)
        Me.CmdCopy.TabIndex = 3
        Me.CmdCopy.Tag = "OK"
        Me.CmdCopy.Text = "Co&py..."
        Me.CmdCopy.UseVisualStyleBackColor = True
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdDelete.BackColor = System.Drawing.SystemColors.Control
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdDelete.Location = New System.Drawing.Point(353, 132)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(76, 24)
        Me.CmdDelete.TabIndex = 5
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
        'VsflexYears
        '
        Me.VsflexYears.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VsflexYears.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.VsflexYears.ExtendLastCol = True
        Me.VsflexYears.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.VsflexYears.Location = New System.Drawing.Point(12, 12)
        Me.VsflexYears.Name = "VsflexYears"
        Me.VsflexYears.NodeClosedPicture = Nothing
        Me.VsflexYears.NodeOpenPicture = Nothing
        Me.VsflexYears.OutlineCol = -1
        Me.VsflexYears.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.VsflexYears.Size = New System.Drawing.Size(335, 356)
        Me.VsflexYears.StyleInfo = resources.GetString("VsflexYears.StyleInfo")
        Me.VsflexYears.TabIndex = 0
        Me.VsflexYears.TreeColor = System.Drawing.Color.DarkGray
        '
        'CmdImport
        '
        Me.CmdImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdImport.BackColor = System.Drawing.SystemColors.Control
        Me.CmdImport.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdImport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdImport.Location = New System.Drawing.Point(353, 12)
        Me.CmdImport.Name = "CmdImport"
        Me.CmdImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdImport.Size = New System.Drawing.Size(76, 24)
        Me.CmdImport.TabIndex = 7
        Me.CmdImport.Tag = "OK"
        Me.CmdImport.Text = "&Import Year.."
        Me.CmdImport.UseVisualStyleBackColor = True
        Me.CmdImport.Visible = False
        '
        'FrmYears
        '
        Me.AcceptButton = Me.CmdEdit
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CmdOK
        Me.ClientSize = New System.Drawing.Size(441, 380)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.CmdRollover)
        Me.Controls.Add(Me.CmdCopy)
        Me.Controls.Add(Me.CmdDelete)
        Me.Controls.Add(Me.CmdEdit)
        Me.Controls.Add(Me.CmdNew)
        Me.Controls.Add(Me.VsflexYears)
        Me.Controls.Add(Me.CmdImport)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "FrmYears"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Year Maintenance"
        CType(Me.VsflexYears, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
