<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmYearCompYears
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    Private WithEvents _cmdCommand_5 As System.Windows.Forms.Button
    Private WithEvents _cmdCommand_4 As System.Windows.Forms.Button
    Private WithEvents _cmdCommand_3 As System.Windows.Forms.Button
    Private WithEvents _cmdCommand_2 As System.Windows.Forms.Button
    Private WithEvents _cmdCommand_1 As System.Windows.Forms.Button
    Private WithEvents _cmdCommand_0 As System.Windows.Forms.Button
    Public WithEvents TxtComparisonYearsHelp As System.Windows.Forms.TextBox
    Private WithEvents _vsflexComparison_0 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Private WithEvents _vsflexComparison_1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Private WithEvents _lbl_1 As System.Windows.Forms.Label
    Private WithEvents _lbl_0 As System.Windows.Forms.Label
    Public CmdCommand(5) As System.Windows.Forms.Button
    Public Lbl(1) As System.Windows.Forms.Label
    Public VsflexComparison(1) As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmYearCompYears))
        Me._cmdCommand_5 = New System.Windows.Forms.Button()
        Me._cmdCommand_4 = New System.Windows.Forms.Button()
        Me._cmdCommand_3 = New System.Windows.Forms.Button()
        Me._cmdCommand_2 = New System.Windows.Forms.Button()
        Me._cmdCommand_1 = New System.Windows.Forms.Button()
        Me._cmdCommand_0 = New System.Windows.Forms.Button()
        Me.TxtComparisonYearsHelp = New System.Windows.Forms.TextBox()
        Me._vsflexComparison_0 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me._vsflexComparison_1 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me._lbl_1 = New System.Windows.Forms.Label()
        Me._lbl_0 = New System.Windows.Forms.Label()
        CType(Me._vsflexComparison_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._vsflexComparison_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_cmdCommand_5
        '
        Me._cmdCommand_5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._cmdCommand_5.BackColor = System.Drawing.SystemColors.Control
        Me._cmdCommand_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdCommand_5.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._cmdCommand_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdCommand_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdCommand_5.Location = New System.Drawing.Point(597, 393)
        Me._cmdCommand_5.Name = "_cmdCommand_5"
        Me._cmdCommand_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdCommand_5.Size = New System.Drawing.Size(81, 25)
        Me._cmdCommand_5.TabIndex = 7
        Me._cmdCommand_5.Text = "&Cancel"
        Me._cmdCommand_5.UseVisualStyleBackColor = True
        '
        '_cmdCommand_4
        '
        Me._cmdCommand_4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._cmdCommand_4.BackColor = System.Drawing.SystemColors.Control
        Me._cmdCommand_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdCommand_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdCommand_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdCommand_4.Location = New System.Drawing.Point(510, 393)
        Me._cmdCommand_4.Name = "_cmdCommand_4"
        Me._cmdCommand_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdCommand_4.Size = New System.Drawing.Size(81, 25)
        Me._cmdCommand_4.TabIndex = 6
        Me._cmdCommand_4.Text = "&OK"
        Me._cmdCommand_4.UseVisualStyleBackColor = True
        '
        '_cmdCommand_3
        '
        Me._cmdCommand_3.BackColor = System.Drawing.SystemColors.Control
        Me._cmdCommand_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdCommand_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdCommand_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdCommand_3.Location = New System.Drawing.Point(304, 156)
        Me._cmdCommand_3.Name = "_cmdCommand_3"
        Me._cmdCommand_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdCommand_3.Size = New System.Drawing.Size(88, 25)
        Me._cmdCommand_3.TabIndex = 5
        Me._cmdCommand_3.Text = "<< Remove All"
        Me._cmdCommand_3.UseVisualStyleBackColor = True
        '
        '_cmdCommand_2
        '
        Me._cmdCommand_2.BackColor = System.Drawing.SystemColors.Control
        Me._cmdCommand_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdCommand_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdCommand_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdCommand_2.Location = New System.Drawing.Point(304, 126)
        Me._cmdCommand_2.Name = "_cmdCommand_2"
        Me._cmdCommand_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdCommand_2.Size = New System.Drawing.Size(88, 25)
        Me._cmdCommand_2.TabIndex = 4
        Me._cmdCommand_2.Text = "< Remove"
        Me._cmdCommand_2.UseVisualStyleBackColor = True
        '
        '_cmdCommand_1
        '
        Me._cmdCommand_1.BackColor = System.Drawing.SystemColors.Control
        Me._cmdCommand_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdCommand_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdCommand_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdCommand_1.Location = New System.Drawing.Point(304, 96)
        Me._cmdCommand_1.Name = "_cmdCommand_1"
        Me._cmdCommand_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdCommand_1.Size = New System.Drawing.Size(88, 25)
        Me._cmdCommand_1.TabIndex = 3
        Me._cmdCommand_1.Text = "Add All >>"
        Me._cmdCommand_1.UseVisualStyleBackColor = True
        '
        '_cmdCommand_0
        '
        Me._cmdCommand_0.BackColor = System.Drawing.SystemColors.Control
        Me._cmdCommand_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdCommand_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdCommand_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdCommand_0.Location = New System.Drawing.Point(304, 66)
        Me._cmdCommand_0.Name = "_cmdCommand_0"
        Me._cmdCommand_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdCommand_0.Size = New System.Drawing.Size(88, 25)
        Me._cmdCommand_0.TabIndex = 2
        Me._cmdCommand_0.Text = "Add >"
        Me._cmdCommand_0.UseVisualStyleBackColor = True
        '
        'TxtComparisonYearsHelp
        '
        Me.TxtComparisonYearsHelp.AcceptsReturn = True
        Me.TxtComparisonYearsHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtComparisonYearsHelp.BackColor = System.Drawing.SystemColors.Info
        Me.TxtComparisonYearsHelp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtComparisonYearsHelp.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtComparisonYearsHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtComparisonYearsHelp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtComparisonYearsHelp.Location = New System.Drawing.Point(8, 302)
        Me.TxtComparisonYearsHelp.MaxLength = 0
        Me.TxtComparisonYearsHelp.Multiline = True
        Me.TxtComparisonYearsHelp.Name = "TxtComparisonYearsHelp"
        Me.TxtComparisonYearsHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtComparisonYearsHelp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtComparisonYearsHelp.Size = New System.Drawing.Size(672, 85)
        Me.TxtComparisonYearsHelp.TabIndex = 0
        Me.TxtComparisonYearsHelp.Visible = False
        '
        '_vsflexComparison_0
        '
        Me._vsflexComparison_0.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me._vsflexComparison_0.ExtendLastCol = True
        Me._vsflexComparison_0.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me._vsflexComparison_0.Location = New System.Drawing.Point(8, 24)
        Me._vsflexComparison_0.Name = "_vsflexComparison_0"
        Me._vsflexComparison_0.NodeClosedPicture = Nothing
        Me._vsflexComparison_0.NodeOpenPicture = Nothing
        Me._vsflexComparison_0.OutlineCol = -1
        Me._vsflexComparison_0.Size = New System.Drawing.Size(287, 273)
        Me._vsflexComparison_0.StyleInfo = resources.GetString("_vsflexComparison_0.StyleInfo")
        Me._vsflexComparison_0.TabIndex = 1
        Me._vsflexComparison_0.TreeColor = System.Drawing.Color.DarkGray
        '
        '_vsflexComparison_1
        '
        Me._vsflexComparison_1.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me._vsflexComparison_1.ExtendLastCol = True
        Me._vsflexComparison_1.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me._vsflexComparison_1.Location = New System.Drawing.Point(392, 24)
        Me._vsflexComparison_1.Name = "_vsflexComparison_1"
        Me._vsflexComparison_1.NodeClosedPicture = Nothing
        Me._vsflexComparison_1.NodeOpenPicture = Nothing
        Me._vsflexComparison_1.OutlineCol = -1
        Me._vsflexComparison_1.Size = New System.Drawing.Size(287, 273)
        Me._vsflexComparison_1.StyleInfo = resources.GetString("_vsflexComparison_1.StyleInfo")
        Me._vsflexComparison_1.TabIndex = 8
        Me._vsflexComparison_1.TreeColor = System.Drawing.Color.DarkGray
        '
        '_lbl_1
        '
        Me._lbl_1.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me._lbl_1.Location = New System.Drawing.Point(394, 8)
        Me._lbl_1.Name = "_lbl_1"
        Me._lbl_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_1.Size = New System.Drawing.Size(101, 17)
        Me._lbl_1.TabIndex = 10
        Me._lbl_1.Text = "Selected:"
        '
        '_lbl_0
        '
        Me._lbl_0.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me._lbl_0.Location = New System.Drawing.Point(10, 8)
        Me._lbl_0.Name = "_lbl_0"
        Me._lbl_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_0.Size = New System.Drawing.Size(101, 17)
        Me._lbl_0.TabIndex = 9
        Me._lbl_0.Text = "Available:"
        '
        'FrmYearCompYears
        '
        Me.AcceptButton = Me._cmdCommand_4
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me._cmdCommand_5
        Me.ClientSize = New System.Drawing.Size(690, 426)
        Me.Controls.Add(Me._cmdCommand_5)
        Me.Controls.Add(Me._cmdCommand_4)
        Me.Controls.Add(Me._cmdCommand_3)
        Me.Controls.Add(Me._cmdCommand_2)
        Me.Controls.Add(Me._cmdCommand_1)
        Me.Controls.Add(Me._cmdCommand_0)
        Me.Controls.Add(Me.TxtComparisonYearsHelp)
        Me.Controls.Add(Me._vsflexComparison_0)
        Me.Controls.Add(Me._vsflexComparison_1)
        Me.Controls.Add(Me._lbl_1)
        Me.Controls.Add(Me._lbl_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "FrmYearCompYears"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Comparison Years"
        CType(Me._vsflexComparison_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._vsflexComparison_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
