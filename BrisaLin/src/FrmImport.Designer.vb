<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmImport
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
	Public WithEvents ChkShowOffice2000Warning As System.Windows.Forms.CheckBox
	Public WithEvents CmdYears As System.Windows.Forms.Button
	Public WithEvents TxtYearName As System.Windows.Forms.TextBox
	Public WithEvents CmdLocationDB As System.Windows.Forms.Button
	Public WithEvents TxtSpreadsheet As System.Windows.Forms.TextBox
	Public WithEvents CmdCancel As System.Windows.Forms.Button
	Public WithEvents CmdOK As System.Windows.Forms.Button
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents LblExplanation As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(FrmImport))
        Me.ChkShowOffice2000Warning = New System.Windows.Forms.CheckBox()
        Me.CmdYears = New System.Windows.Forms.Button()
        Me.TxtYearName = New System.Windows.Forms.TextBox()
        Me.CmdLocationDB = New System.Windows.Forms.Button()
        Me.TxtSpreadsheet = New System.Windows.Forms.TextBox()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdOK = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LblExplanation = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ChkShowOffice2000Warning
        '
        Me.ChkShowOffice2000Warning.BackColor = System.Drawing.SystemColors.Control
        Me.ChkShowOffice2000Warning.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkShowOffice2000Warning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkShowOffice2000Warning.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkShowOffice2000Warning.Location = New System.Drawing.Point(9, 220)
        Me.ChkShowOffice2000Warning.Name = "ChkShowOffice2000Warning"
        Me.ChkShowOffice2000Warning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkShowOffice2000Warning.Size = New System.Drawing.Size(169, 22)
        Me.ChkShowOffice2000Warning.TabIndex = 12
        Me.ChkShowOffice2000Warning.Text = "Show Office 2000 Warning"
        Me.ChkShowOffice2000Warning.UseVisualStyleBackColor = True
        '
        'CmdYears
        '
        Me.CmdYears.BackColor = System.Drawing.SystemColors.Control
        Me.CmdYears.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdYears.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdYears.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdYears.Location = New System.Drawing.Point(219, 186)
        Me.CmdYears.Name = "CmdYears"
        Me.CmdYears.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdYears.Size = New System.Drawing.Size(58, 24)
        Me.CmdYears.TabIndex = 8
        Me.CmdYears.Tag = "OK"
        Me.CmdYears.Text = "Years.."
        Me.CmdYears.UseVisualStyleBackColor = True
        '
        'TxtYearName
        '
        Me.TxtYearName.AcceptsReturn = True
        Me.TxtYearName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtYearName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtYearName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtYearName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtYearName.Location = New System.Drawing.Point(9, 186)
        Me.TxtYearName.MaxLength = 0
        Me.TxtYearName.Name = "TxtYearName"
        Me.TxtYearName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtYearName.Size = New System.Drawing.Size(209, 20)
        Me.TxtYearName.TabIndex = 7
        '
        'CmdLocationDB
        '
        Me.CmdLocationDB.BackColor = System.Drawing.SystemColors.Control
        Me.CmdLocationDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdLocationDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdLocationDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdLocationDB.Location = New System.Drawing.Point(393, 114)
        Me.CmdLocationDB.Name = "CmdLocationDB"
        Me.CmdLocationDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdLocationDB.Size = New System.Drawing.Size(27, 21)
        Me.CmdLocationDB.TabIndex = 3
        Me.CmdLocationDB.Text = "..."
        Me.CmdLocationDB.UseVisualStyleBackColor = True
        '
        'TxtSpreadsheet
        '
        Me.TxtSpreadsheet.AcceptsReturn = True
        Me.TxtSpreadsheet.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSpreadsheet.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSpreadsheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSpreadsheet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtSpreadsheet.Location = New System.Drawing.Point(9, 114)
        Me.TxtSpreadsheet.MaxLength = 0
        Me.TxtSpreadsheet.Name = "TxtSpreadsheet"
        Me.TxtSpreadsheet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSpreadsheet.Size = New System.Drawing.Size(377, 20)
        Me.TxtSpreadsheet.TabIndex = 2
        Me.TxtSpreadsheet.Text = "C:\Program Files\Database\BrisaLinImport.xlsx"
        '
        'CmdCancel
        '
        Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdCancel.Location = New System.Drawing.Point(351, 223)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdCancel.Size = New System.Drawing.Size(76, 24)
        Me.CmdCancel.TabIndex = 1
        Me.CmdCancel.Tag = "Cancel"
        Me.CmdCancel.Text = "Cancel"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'CmdOK
        '
        Me.CmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.CmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdOK.Location = New System.Drawing.Point(267, 223)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOK.Size = New System.Drawing.Size(76, 24)
        Me.CmdOK.TabIndex = 0
        Me.CmdOK.Tag = "OK"
        Me.CmdOK.Text = "OK"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(9, 150)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(363, 36)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Select an Existing Year (or create a New Year) to Import your Spreadsheet into:"
        '
        'LblExplanation
        '
        Me.LblExplanation.BackColor = System.Drawing.SystemColors.Control
        Me.LblExplanation.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblExplanation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblExplanation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblExplanation.Location = New System.Drawing.Point(9, 9)
        Me.LblExplanation.Name = "LblExplanation"
        Me.LblExplanation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblExplanation.Size = New System.Drawing.Size(403, 70)
        Me.LblExplanation.TabIndex = 5
        Me.LblExplanation.Text = resources.GetString("LblExplanation.Text")
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(222, 21)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Select spreadsheet:"
        '
        'FrmImport
        '
        Me.AcceptButton = Me.CmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(438, 256)
        Me.Controls.Add(Me.ChkShowOffice2000Warning)
        Me.Controls.Add(Me.CmdYears)
        Me.Controls.Add(Me.TxtYearName)
        Me.Controls.Add(Me.CmdLocationDB)
        Me.Controls.Add(Me.TxtSpreadsheet)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LblExplanation)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmImport"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "Login"
        Me.Text = "BrisaLin Special Spreadsheet Import"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
