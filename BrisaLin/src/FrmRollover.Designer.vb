<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRollover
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
	Public WithEvents CmdCancel As System.Windows.Forms.Button
	Public WithEvents CmdOK As System.Windows.Forms.Button
	Public WithEvents FlexStockAndArea As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents TxtYearName As System.Windows.Forms.TextBox
	Public WithEvents LblTotalStockInc As System.Windows.Forms.Label
	Public WithEvents LblTotalAreaInc As System.Windows.Forms.Label
	Public WithEvents LblTotalStock As System.Windows.Forms.Label
	Public WithEvents LblTotalArea As System.Windows.Forms.Label
	Private WithEvents _lblLabels_1 As System.Windows.Forms.Label
	Private WithEvents _lblLabels_0 As System.Windows.Forms.Label
	Private WithEvents _lblLabels_3 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public LblLabels(3) As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRollover))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdOK = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.FlexStockAndArea = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.TabStripTop = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.TxtYearName = New System.Windows.Forms.TextBox
        Me.LblTotalStockInc = New System.Windows.Forms.Label
        Me.LblTotalAreaInc = New System.Windows.Forms.Label
        Me.LblTotalStock = New System.Windows.Forms.Label
        Me.LblTotalArea = New System.Windows.Forms.Label
        Me._lblLabels_1 = New System.Windows.Forms.Label
        Me._lblLabels_0 = New System.Windows.Forms.Label
        Me._lblLabels_3 = New System.Windows.Forms.Label
        Me.Frame1.SuspendLayout()
        CType(Me.FlexStockAndArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabStripTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdCancel
        '
        Me.CmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdCancel.Location = New System.Drawing.Point(884, 431)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdCancel.Size = New System.Drawing.Size(76, 24)
        Me.CmdCancel.TabIndex = 4
        Me.CmdCancel.Tag = "Cancel"
        Me.CmdCancel.Text = "Cancel"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'CmdOK
        '
        Me.CmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.CmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdOK.Location = New System.Drawing.Point(802, 431)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOK.Size = New System.Drawing.Size(76, 24)
        Me.CmdOK.TabIndex = 3
        Me.CmdOK.Tag = "OK"
        Me.CmdOK.Text = "OK"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'Frame1
        '
        Me.Frame1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.FlexStockAndArea)
        Me.Frame1.Controls.Add(Me.TabStripTop)
        Me.Frame1.Controls.Add(Me.TxtYearName)
        Me.Frame1.Controls.Add(Me.LblTotalStockInc)
        Me.Frame1.Controls.Add(Me.LblTotalAreaInc)
        Me.Frame1.Controls.Add(Me.LblTotalStock)
        Me.Frame1.Controls.Add(Me.LblTotalArea)
        Me.Frame1.Controls.Add(Me._lblLabels_1)
        Me.Frame1.Controls.Add(Me._lblLabels_0)
        Me.Frame1.Controls.Add(Me._lblLabels_3)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(3, -3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(974, 428)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        Me.Frame1.Tag = "Null Tag"
        '
        'FlexStockAndArea
        '
        Me.FlexStockAndArea.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexStockAndArea.Cols = 12
        Me.FlexStockAndArea.ColumnInfo = "12,0,0,0,0,85,Columns:"
        Me.FlexStockAndArea.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.FlexStockAndArea.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExMove
        Me.FlexStockAndArea.FixedCols = 0
        Me.FlexStockAndArea.GridColor = System.Drawing.SystemColors.ControlDark
        Me.FlexStockAndArea.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.FlexStockAndArea.Location = New System.Drawing.Point(18, 118)
        Me.FlexStockAndArea.Name = "FlexStockAndArea"
        Me.FlexStockAndArea.NodeClosedPicture = Nothing
        Me.FlexStockAndArea.NodeOpenPicture = Nothing
        Me.FlexStockAndArea.OutlineCol = -1
        Me.FlexStockAndArea.Rows = 1
        Me.FlexStockAndArea.Size = New System.Drawing.Size(940, 294)
        Me.FlexStockAndArea.StyleInfo = resources.GetString("FlexStockAndArea.StyleInfo")
        Me.FlexStockAndArea.TabIndex = 6
        Me.FlexStockAndArea.TreeColor = System.Drawing.Color.DarkGray
        '
        'TabStripTop
        '
        Me.TabStripTop.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabStripTop.Controls.Add(Me.TabPage1)
        Me.TabStripTop.Controls.Add(Me.TabPage2)
        Me.TabStripTop.Controls.Add(Me.TabPage3)
        Me.TabStripTop.Controls.Add(Me.TabPage4)
        Me.TabStripTop.Controls.Add(Me.TabPage5)
        Me.TabStripTop.Controls.Add(Me.TabPage6)
        Me.TabStripTop.ItemSize = New System.Drawing.Size(157, 20)
        Me.TabStripTop.Location = New System.Drawing.Point(8, 88)
        Me.TabStripTop.Name = "TabStripTop"
        Me.TabStripTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TabStripTop.SelectedIndex = 0
        Me.TabStripTop.Size = New System.Drawing.Size(960, 334)
        Me.TabStripTop.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabStripTop.TabIndex = 13
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(952, 306)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Dairy"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(952, 306)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Sheep"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(952, 306)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Beef"
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Location = New System.Drawing.Point(4, 24)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(952, 306)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Cropping"
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage5.Location = New System.Drawing.Point(4, 24)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(952, 306)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Other"
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage6.Location = New System.Drawing.Point(4, 24)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(952, 306)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Other 2"
        '
        'TxtYearName
        '
        Me.TxtYearName.AcceptsReturn = True
        Me.TxtYearName.BackColor = System.Drawing.Color.White
        Me.TxtYearName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtYearName.Enabled = False
        Me.TxtYearName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtYearName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtYearName.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtYearName.Location = New System.Drawing.Point(96, 24)
        Me.TxtYearName.MaxLength = 0
        Me.TxtYearName.Name = "TxtYearName"
        Me.TxtYearName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtYearName.Size = New System.Drawing.Size(261, 20)
        Me.TxtYearName.TabIndex = 1
        Me.TxtYearName.Tag = "Year Name"
        '
        'LblTotalStockInc
        '
        Me.LblTotalStockInc.BackColor = System.Drawing.SystemColors.Control
        Me.LblTotalStockInc.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblTotalStockInc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTotalStockInc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblTotalStockInc.Location = New System.Drawing.Point(200, 64)
        Me.LblTotalStockInc.Name = "LblTotalStockInc"
        Me.LblTotalStockInc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblTotalStockInc.Size = New System.Drawing.Size(334, 17)
        Me.LblTotalStockInc.TabIndex = 12
        Me.LblTotalStockInc.Tag = ""
        Me.LblTotalStockInc.Text = "Increase = 150 "
        '
        'LblTotalAreaInc
        '
        Me.LblTotalAreaInc.BackColor = System.Drawing.SystemColors.Control
        Me.LblTotalAreaInc.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblTotalAreaInc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTotalAreaInc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblTotalAreaInc.Location = New System.Drawing.Point(200, 48)
        Me.LblTotalAreaInc.Name = "LblTotalAreaInc"
        Me.LblTotalAreaInc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblTotalAreaInc.Size = New System.Drawing.Size(334, 17)
        Me.LblTotalAreaInc.TabIndex = 11
        Me.LblTotalAreaInc.Tag = ""
        Me.LblTotalAreaInc.Text = "Increase = 150 "
        '
        'LblTotalStock
        '
        Me.LblTotalStock.BackColor = System.Drawing.SystemColors.Control
        Me.LblTotalStock.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblTotalStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTotalStock.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblTotalStock.Location = New System.Drawing.Point(104, 64)
        Me.LblTotalStock.Name = "LblTotalStock"
        Me.LblTotalStock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblTotalStock.Size = New System.Drawing.Size(105, 17)
        Me.LblTotalStock.TabIndex = 10
        Me.LblTotalStock.Tag = ""
        Me.LblTotalStock.Text = "1200 "
        '
        'LblTotalArea
        '
        Me.LblTotalArea.BackColor = System.Drawing.SystemColors.Control
        Me.LblTotalArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblTotalArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTotalArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblTotalArea.Location = New System.Drawing.Point(104, 48)
        Me.LblTotalArea.Name = "LblTotalArea"
        Me.LblTotalArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblTotalArea.Size = New System.Drawing.Size(105, 17)
        Me.LblTotalArea.TabIndex = 9
        Me.LblTotalArea.Tag = ""
        Me.LblTotalArea.Text = "100 "
        '
        '_lblLabels_1
        '
        Me._lblLabels_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_1.Location = New System.Drawing.Point(8, 64)
        Me._lblLabels_1.Name = "_lblLabels_1"
        Me._lblLabels_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_1.Size = New System.Drawing.Size(97, 17)
        Me._lblLabels_1.TabIndex = 8
        Me._lblLabels_1.Tag = ""
        Me._lblLabels_1.Text = "Total Stock Equiv:"
        '
        '_lblLabels_0
        '
        Me._lblLabels_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_0.Location = New System.Drawing.Point(8, 48)
        Me._lblLabels_0.Name = "_lblLabels_0"
        Me._lblLabels_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_0.Size = New System.Drawing.Size(89, 17)
        Me._lblLabels_0.TabIndex = 7
        Me._lblLabels_0.Tag = ""
        Me._lblLabels_0.Text = "Total Area:"
        '
        '_lblLabels_3
        '
        Me._lblLabels_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblLabels_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_3.Location = New System.Drawing.Point(8, 26)
        Me._lblLabels_3.Name = "_lblLabels_3"
        Me._lblLabels_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_3.Size = New System.Drawing.Size(97, 17)
        Me._lblLabels_3.TabIndex = 0
        Me._lblLabels_3.Tag = ""
        Me._lblLabels_3.Text = "New Year &Name:"
        '
        'FrmRollover
        '
        Me.AcceptButton = Me.CmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(980, 460)
        Me.ControlBox = False
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "FrmRollover"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Copy/Rollover Year"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.FlexStockAndArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabStripTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents TabStripTop As System.Windows.Forms.TabControl
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
#End Region 
End Class
