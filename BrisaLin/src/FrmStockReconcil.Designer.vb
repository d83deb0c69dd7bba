<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmStockReconcil
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		Form_Initialize_Renamed()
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents CmdPrint As System.Windows.Forms.Button
	Public WithEvents CmdCalculate As System.Windows.Forms.Button
	Public WithEvents CmdClose As System.Windows.Forms.Button
	Public WithEvents VsFlexStockRec As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmStockReconcil))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmdPrint = New System.Windows.Forms.Button()
        Me.CmdCalculate = New System.Windows.Forms.Button()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.VsFlexStockRec = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        CType(Me.VsFlexStockRec, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmdPrint
        '
        Me.CmdPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdPrint.BackColor = System.Drawing.SystemColors.Control
        Me.CmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(181, 312)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdPrint.Size = New System.Drawing.Size(33, 25)
        Me.CmdPrint.TabIndex = 3
        Me.CmdPrint.Tag = "Print..."
        Me.CmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CmdPrint.UseVisualStyleBackColor = True
        '
        'CmdCalculate
        '
        Me.CmdCalculate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdCalculate.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCalculate.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdCalculate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCalculate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdCalculate.Location = New System.Drawing.Point(220, 312)
        Me.CmdCalculate.Name = "CmdCalculate"
        Me.CmdCalculate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdCalculate.Size = New System.Drawing.Size(73, 25)
        Me.CmdCalculate.TabIndex = 2
        Me.CmdCalculate.Tag = "Cancel"
        Me.CmdCalculate.Text = "Calculate"
        Me.CmdCalculate.UseVisualStyleBackColor = True
        '
        'CmdClose
        '
        Me.CmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.CmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdClose.Location = New System.Drawing.Point(299, 312)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdClose.Size = New System.Drawing.Size(73, 25)
        Me.CmdClose.TabIndex = 0
        Me.CmdClose.Tag = "Cancel"
        Me.CmdClose.Text = "Close"
        Me.CmdClose.UseVisualStyleBackColor = True
        '
        'VsFlexStockRec
        '
        Me.VsFlexStockRec.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.VsFlexStockRec.AutoClipboard = True
        Me.VsFlexStockRec.ColumnInfo = "10,0,0,0,0,85,Columns:"
        Me.VsFlexStockRec.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.VsFlexStockRec.FixedCols = 0
        Me.VsFlexStockRec.GridColor = System.Drawing.SystemColors.ControlDark
        Me.VsFlexStockRec.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.VsFlexStockRec.Location = New System.Drawing.Point(0, 0)
        Me.VsFlexStockRec.Name = "VsFlexStockRec"
        Me.VsFlexStockRec.NodeClosedPicture = Nothing
        Me.VsFlexStockRec.NodeOpenPicture = Nothing
        Me.VsFlexStockRec.OutlineCol = -1
        Me.VsFlexStockRec.Size = New System.Drawing.Size(384, 304)
        Me.VsFlexStockRec.StyleInfo = resources.GetString("VsFlexStockRec.StyleInfo")
        Me.VsFlexStockRec.TabIndex = 1
        Me.VsFlexStockRec.TreeColor = System.Drawing.Color.DarkGray
        '
        'FrmStockReconcil
        '
        Me.AcceptButton = Me.CmdClose
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CmdClose
        Me.ClientSize = New System.Drawing.Size(384, 345)
        Me.Controls.Add(Me.CmdPrint)
        Me.Controls.Add(Me.CmdCalculate)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.VsFlexStockRec)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "FrmStockReconcil"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Stock Reconciliation"
        CType(Me.VsFlexStockRec, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
