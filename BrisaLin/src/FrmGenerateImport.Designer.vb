<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmGenerateImport
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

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
    Public WithEvents ChkShowOffice2000Warning As System.Windows.Forms.CheckBox
    Public WithEvents CmdCancel As System.Windows.Forms.Button
    Public WithEvents CmdOK As System.Windows.Forms.Button
    Public WithEvents LblExplanation As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmGenerateImport))
        Me.ChkShowOffice2000Warning = New System.Windows.Forms.CheckBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdOK = New System.Windows.Forms.Button
        Me.LblExplanation = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ChkShowOffice2000Warning
        '
        Me.ChkShowOffice2000Warning.BackColor = System.Drawing.SystemColors.Control
        Me.ChkShowOffice2000Warning.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkShowOffice2000Warning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkShowOffice2000Warning.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkShowOffice2000Warning.Location = New System.Drawing.Point(9, 60)
        Me.ChkShowOffice2000Warning.Name = "ChkShowOffice2000Warning"
        Me.ChkShowOffice2000Warning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkShowOffice2000Warning.Size = New System.Drawing.Size(169, 22)
        Me.ChkShowOffice2000Warning.TabIndex = 6
        Me.ChkShowOffice2000Warning.Text = "Show Office 2000 Warning"
        Me.ChkShowOffice2000Warning.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdCancel.Location = New System.Drawing.Point(300, 62)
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
        Me.CmdOK.Location = New System.Drawing.Point(210, 62)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOK.Size = New System.Drawing.Size(76, 24)
        Me.CmdOK.TabIndex = 0
        Me.CmdOK.Tag = "OK"
        Me.CmdOK.Text = "OK"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'LblExplanation
        '
        Me.LblExplanation.BackColor = System.Drawing.SystemColors.Control
        Me.LblExplanation.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblExplanation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblExplanation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblExplanation.Location = New System.Drawing.Point(15, 9)
        Me.LblExplanation.Name = "LblExplanation"
        Me.LblExplanation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblExplanation.Size = New System.Drawing.Size(358, 50)
        Me.LblExplanation.TabIndex = 2
        Me.LblExplanation.Text = "This will generate a spreadsheet that can be populated with data from a farm and " & _
            "then imported into BrisaLin using the Excel import function."
        '
        'FrmGenerateImport
        '
        Me.AcceptButton = Me.CmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(385, 93)
        Me.Controls.Add(Me.ChkShowOffice2000Warning)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.LblExplanation)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmGenerateImport"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "Login"
        Me.Text = "BrisaLin Generate Special Import Spreadsheet"
        Me.ResumeLayout(False)

    End Sub
End Class
