Partial Class PasswordGrid
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PasswordGrid))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PicPasswordContainer = New System.Windows.Forms.Panel()
        Me.TxtPassword = New System.Windows.Forms.TextBox()
        Me.CmdLock = New System.Windows.Forms.Button()
        Me.CmdChangePassword = New System.Windows.Forms.Button()
        Me.LblPassword = New System.Windows.Forms.Label()
        Me.CmdCompYears = New System.Windows.Forms.Button()
        Me.CmdPrint = New System.Windows.Forms.Button()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.MnuCalculation = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MnuRecalculate = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuRecalculateAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSetAllFieldsEdited = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuEvenSplitThisRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuEvenSplitAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnusep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdCalculate = New System.Windows.Forms.Button()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.ChkFinished = New System.Windows.Forms.CheckBox()
        Me.VSFlexGrid1 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.TxtHelpText = New System.Windows.Forms.TextBox()
        Me._fraStockReconcil_0 = New System.Windows.Forms.Panel()
        Me._cmdStockReconcil_0 = New System.Windows.Forms.Button()
        Me._cmdStockReconcil_1 = New System.Windows.Forms.Button()
        Me._cmdStockReconcil_2 = New System.Windows.Forms.Button()
        Me._cmdStockReconcil_3 = New System.Windows.Forms.Button()
        Me._cmdStockReconcil_4 = New System.Windows.Forms.Button()
        Me._fraTax_0 = New System.Windows.Forms.GroupBox()
        Me._txtOpeningBalance_0 = New System.Windows.Forms.TextBox()
        Me._Frame4_0 = New System.Windows.Forms.GroupBox()
        Me._chkFinalReturnMonthGST_0 = New System.Windows.Forms.CheckBox()
        Me._Frame6_0 = New System.Windows.Forms.Panel()
        Me._optPaymentsMade_0 = New System.Windows.Forms.RadioButton()
        Me._optPaymentsMade_1 = New System.Windows.Forms.RadioButton()
        Me._optPaymentsMade_2 = New System.Windows.Forms.RadioButton()
        Me._Frame5_0 = New System.Windows.Forms.Panel()
        Me._optFundsReceived_0 = New System.Windows.Forms.RadioButton()
        Me._optFundsReceived_1 = New System.Windows.Forms.RadioButton()
        Me._optFundsReceived_2 = New System.Windows.Forms.RadioButton()
        Me._chkFinalReturnMonthGST_11 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthGST_10 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthGST_9 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthGST_8 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthGST_7 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthGST_6 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthGST_5 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthGST_4 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthGST_3 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthGST_2 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthGST_1 = New System.Windows.Forms.CheckBox()
        Me._lblFinalReturnMonth_11 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonth_10 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonth_9 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonth_8 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonth_7 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonth_6 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonth_5 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonth_4 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonth_3 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonth_2 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonth_1 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonth_0 = New System.Windows.Forms.Label()
        Me._Label15_0 = New System.Windows.Forms.Label()
        Me._Label14_0 = New System.Windows.Forms.Label()
        Me._Label13_0 = New System.Windows.Forms.Label()
        Me.CboCFYearStart = New System.Windows.Forms.ComboBox()
        Me._Label12_0 = New System.Windows.Forms.Label()
        Me._Label11_0 = New System.Windows.Forms.Label()
        Me._fraTax_1 = New System.Windows.Forms.GroupBox()
        Me.TxtStartOfFinancialYear = New System.Windows.Forms.TextBox()
        Me._txtOpeningBalance_1 = New System.Windows.Forms.TextBox()
        Me._Frame4_1 = New System.Windows.Forms.GroupBox()
        Me._txtPaymentPercentage_12 = New System.Windows.Forms.TextBox()
        Me._txtPaymentPercentage_11 = New System.Windows.Forms.TextBox()
        Me._txtPaymentPercentage_10 = New System.Windows.Forms.TextBox()
        Me._txtPaymentPercentage_9 = New System.Windows.Forms.TextBox()
        Me._txtPaymentPercentage_8 = New System.Windows.Forms.TextBox()
        Me._txtPaymentPercentage_7 = New System.Windows.Forms.TextBox()
        Me._txtPaymentPercentage_6 = New System.Windows.Forms.TextBox()
        Me._txtPaymentPercentage_5 = New System.Windows.Forms.TextBox()
        Me._txtPaymentPercentage_4 = New System.Windows.Forms.TextBox()
        Me._txtPaymentPercentage_3 = New System.Windows.Forms.TextBox()
        Me._txtPaymentPercentage_1 = New System.Windows.Forms.TextBox()
        Me._txtPaymentPercentage_2 = New System.Windows.Forms.TextBox()
        Me._txtPaymentPercentage_0 = New System.Windows.Forms.TextBox()
        Me._chkFinalReturnMonthTAX_0 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthTAX_2 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthTAX_3 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthTAX_4 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthTAX_5 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthTAX_6 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthTAX_7 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthTAX_8 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthTAX_9 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthTAX_10 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthTAX_11 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthTAX_12 = New System.Windows.Forms.CheckBox()
        Me._chkFinalReturnMonthTAX_1 = New System.Windows.Forms.CheckBox()
        Me._lblFinalReturnMonthTAX_0 = New System.Windows.Forms.Label()
        Me._Label13_2 = New System.Windows.Forms.Label()
        Me._Label13_1 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonthTAX_1 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonthTAX_2 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonthTAX_3 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonthTAX_4 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonthTAX_5 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonthTAX_6 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonthTAX_7 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonthTAX_8 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonthTAX_9 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonthTAX_10 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonthTAX_11 = New System.Windows.Forms.Label()
        Me._lblFinalReturnMonthTAX_12 = New System.Windows.Forms.Label()
        Me._Label11_1 = New System.Windows.Forms.Label()
        Me._Label12_1 = New System.Windows.Forms.Label()
        Me.ImgUnlocked = New System.Windows.Forms.PictureBox()
        Me.ImgLocked = New System.Windows.Forms.PictureBox()
        Me.CmdPrintAll = New System.Windows.Forms.Button()
        Me.PicPasswordContainer.SuspendLayout()
        Me.MnuCalculation.SuspendLayout()
        CType(Me.VSFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._fraStockReconcil_0.SuspendLayout()
        Me._fraTax_0.SuspendLayout()
        Me._Frame4_0.SuspendLayout()
        Me._Frame6_0.SuspendLayout()
        Me._Frame5_0.SuspendLayout()
        Me._fraTax_1.SuspendLayout()
        Me._Frame4_1.SuspendLayout()
        CType(Me.ImgUnlocked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgLocked, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 500000000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        '
        'PicPasswordContainer
        '
        Me.PicPasswordContainer.BackColor = System.Drawing.SystemColors.Control
        Me.PicPasswordContainer.Controls.Add(Me.TxtPassword)
        Me.PicPasswordContainer.Controls.Add(Me.CmdLock)
        Me.PicPasswordContainer.Controls.Add(Me.CmdChangePassword)
        Me.PicPasswordContainer.Controls.Add(Me.LblPassword)
        Me.PicPasswordContainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicPasswordContainer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicPasswordContainer.Location = New System.Drawing.Point(108, 435)
        Me.PicPasswordContainer.Name = "PicPasswordContainer"
        Me.PicPasswordContainer.Size = New System.Drawing.Size(271, 28)
        Me.PicPasswordContainer.TabIndex = 98
        Me.PicPasswordContainer.TabStop = True
        Me.PicPasswordContainer.Tag = "Lock Password"
        '
        'TxtPassword
        '
        Me.TxtPassword.AcceptsReturn = True
        Me.TxtPassword.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPassword.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtPassword.Location = New System.Drawing.Point(62, 3)
        Me.TxtPassword.MaxLength = 0
        Me.TxtPassword.Name = "TxtPassword"
        Me.TxtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPassword.Size = New System.Drawing.Size(73, 20)
        Me.TxtPassword.TabIndex = 101
        '
        'CmdLock
        '
        Me.CmdLock.BackColor = System.Drawing.SystemColors.Control
        Me.CmdLock.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdLock.Enabled = False
        Me.CmdLock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdLock.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdLock.Location = New System.Drawing.Point(141, 3)
        Me.CmdLock.Name = "CmdLock"
        Me.CmdLock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdLock.Size = New System.Drawing.Size(57, 25)
        Me.CmdLock.TabIndex = 100
        Me.CmdLock.Tag = "Lock Password"
        Me.CmdLock.Text = "&Lock..."
        Me.CmdLock.UseVisualStyleBackColor = True
        '
        'CmdChangePassword
        '
        Me.CmdChangePassword.BackColor = System.Drawing.SystemColors.Control
        Me.CmdChangePassword.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdChangePassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdChangePassword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdChangePassword.Location = New System.Drawing.Point(200, 3)
        Me.CmdChangePassword.Name = "CmdChangePassword"
        Me.CmdChangePassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdChangePassword.Size = New System.Drawing.Size(67, 25)
        Me.CmdChangePassword.TabIndex = 99
        Me.CmdChangePassword.Tag = "Lock Password"
        Me.CmdChangePassword.Text = "Password.."
        Me.CmdChangePassword.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CmdChangePassword.UseVisualStyleBackColor = True
        '
        'LblPassword
        '
        Me.LblPassword.BackColor = System.Drawing.SystemColors.Control
        Me.LblPassword.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPassword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblPassword.Location = New System.Drawing.Point(-2, 7)
        Me.LblPassword.Name = "LblPassword"
        Me.LblPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblPassword.Size = New System.Drawing.Size(70, 21)
        Me.LblPassword.TabIndex = 102
        Me.LblPassword.Text = "Password 0:"
        Me.LblPassword.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CmdCompYears
        '
        Me.CmdCompYears.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCompYears.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdCompYears.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCompYears.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdCompYears.Location = New System.Drawing.Point(556, 438)
        Me.CmdCompYears.Name = "CmdCompYears"
        Me.CmdCompYears.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdCompYears.Size = New System.Drawing.Size(79, 25)
        Me.CmdCompYears.TabIndex = 8
        Me.CmdCompYears.Text = "Comparison"
        Me.CmdCompYears.UseVisualStyleBackColor = True
        '
        'CmdPrint
        '
        Me.CmdPrint.BackColor = System.Drawing.SystemColors.Control
        Me.CmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(450, 438)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdPrint.Size = New System.Drawing.Size(33, 25)
        Me.CmdPrint.TabIndex = 6
        Me.CmdPrint.Tag = "Print..."
        Me.CmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CmdPrint.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.ContextMenuStrip = Me.MnuCalculation
        Me.RichTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox1.MaxLength = 1600
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox1.Size = New System.Drawing.Size(85, 56)
        Me.RichTextBox1.TabIndex = 1
        Me.RichTextBox1.Text = ""
        '
        'MnuCalculation
        '
        Me.MnuCalculation.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuRecalculate, Me.MnuRecalculateAll, Me.MnuSetAllFieldsEdited, Me.MnuSeparator, Me.MnuEvenSplitThisRow, Me.MnuEvenSplitAll, Me.Mnusep2, Me.MnuCut, Me.MnuCopy, Me.MnuPaste})
        Me.MnuCalculation.Name = "mnuCalculation"
        Me.MnuCalculation.ShowCheckMargin = True
        Me.MnuCalculation.ShowImageMargin = False
        Me.MnuCalculation.Size = New System.Drawing.Size(275, 192)
        Me.MnuCalculation.Text = "Calculation"
        '
        'MnuRecalculate
        '
        Me.MnuRecalculate.Name = "MnuRecalculate"
        Me.MnuRecalculate.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.MnuRecalculate.Size = New System.Drawing.Size(274, 22)
        Me.MnuRecalculate.Text = "Recalculate This Row..."
        '
        'MnuRecalculateAll
        '
        Me.MnuRecalculateAll.Enabled = False
        Me.MnuRecalculateAll.Name = "MnuRecalculateAll"
        Me.MnuRecalculateAll.Size = New System.Drawing.Size(274, 22)
        Me.MnuRecalculateAll.Text = "Recalculate All..."
        '
        'MnuSetAllFieldsEdited
        '
        Me.MnuSetAllFieldsEdited.Name = "MnuSetAllFieldsEdited"
        Me.MnuSetAllFieldsEdited.Size = New System.Drawing.Size(274, 22)
        Me.MnuSetAllFieldsEdited.Text = "&Set All Fields Edited"
        '
        'MnuSeparator
        '
        Me.MnuSeparator.Name = "MnuSeparator"
        Me.MnuSeparator.Size = New System.Drawing.Size(271, 6)
        '
        'MnuEvenSplitThisRow
        '
        Me.MnuEvenSplitThisRow.Name = "MnuEvenSplitThisRow"
        Me.MnuEvenSplitThisRow.Size = New System.Drawing.Size(274, 22)
        Me.MnuEvenSplitThisRow.Text = "Even Split: This row across 12 months"
        '
        'MnuEvenSplitAll
        '
        Me.MnuEvenSplitAll.Name = "MnuEvenSplitAll"
        Me.MnuEvenSplitAll.Size = New System.Drawing.Size(274, 22)
        Me.MnuEvenSplitAll.Text = "Even Split: ALL rows across 12 months"
        '
        'Mnusep2
        '
        Me.Mnusep2.Name = "Mnusep2"
        Me.Mnusep2.Size = New System.Drawing.Size(271, 6)
        '
        'MnuCut
        '
        Me.MnuCut.Name = "MnuCut"
        Me.MnuCut.Size = New System.Drawing.Size(274, 22)
        Me.MnuCut.Text = "&Cut"
        '
        'MnuCopy
        '
        Me.MnuCopy.Name = "MnuCopy"
        Me.MnuCopy.Size = New System.Drawing.Size(274, 22)
        Me.MnuCopy.Text = "&Copy"
        '
        'MnuPaste
        '
        Me.MnuPaste.Name = "MnuPaste"
        Me.MnuPaste.Size = New System.Drawing.Size(274, 22)
        Me.MnuPaste.Text = "&Paste"
        '
        'CmdCalculate
        '
        Me.CmdCalculate.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCalculate.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdCalculate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCalculate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdCalculate.Location = New System.Drawing.Point(384, 438)
        Me.CmdCalculate.Name = "CmdCalculate"
        Me.CmdCalculate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdCalculate.Size = New System.Drawing.Size(61, 25)
        Me.CmdCalculate.TabIndex = 5
        Me.CmdCalculate.Tag = "Calculate..."
        Me.CmdCalculate.Text = "Calculate"
        Me.CmdCalculate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CmdCalculate.UseVisualStyleBackColor = True
        '
        'CmdClose
        '
        Me.CmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.CmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdClose.Location = New System.Drawing.Point(641, 438)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdClose.Size = New System.Drawing.Size(69, 25)
        Me.CmdClose.TabIndex = 7
        Me.CmdClose.Text = "&Close"
        Me.CmdClose.UseVisualStyleBackColor = True
        '
        'ChkFinished
        '
        Me.ChkFinished.BackColor = System.Drawing.SystemColors.Control
        Me.ChkFinished.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkFinished.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkFinished.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkFinished.Location = New System.Drawing.Point(0, 436)
        Me.ChkFinished.Name = "ChkFinished"
        Me.ChkFinished.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkFinished.Size = New System.Drawing.Size(66, 25)
        Me.ChkFinished.TabIndex = 4
        Me.ChkFinished.Text = "&Finished"
        Me.ChkFinished.UseVisualStyleBackColor = True
        '
        'VSFlexGrid1
        '
        Me.VSFlexGrid1.AutoClipboard = True
        Me.VSFlexGrid1.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.VSFlexGrid1.ContextMenuStrip = Me.MnuCalculation
        Me.VSFlexGrid1.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.VSFlexGrid1.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExMove
        Me.VSFlexGrid1.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.VSFlexGrid1.Location = New System.Drawing.Point(0, 0)
        Me.VSFlexGrid1.Name = "VSFlexGrid1"
        Me.VSFlexGrid1.NodeClosedPicture = Nothing
        Me.VSFlexGrid1.NodeOpenPicture = Nothing
        Me.VSFlexGrid1.OutlineCol = -1
        Me.VSFlexGrid1.Size = New System.Drawing.Size(8, 7)
        Me.VSFlexGrid1.StyleInfo = resources.GetString("VSFlexGrid1.StyleInfo")
        Me.VSFlexGrid1.TabIndex = 2
        Me.VSFlexGrid1.TreeColor = System.Drawing.Color.DarkGray
        Me.VSFlexGrid1.Visible = False
        '
        'TxtHelpText
        '
        Me.TxtHelpText.AcceptsReturn = True
        Me.TxtHelpText.BackColor = System.Drawing.SystemColors.Info
        Me.TxtHelpText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtHelpText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtHelpText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHelpText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtHelpText.Location = New System.Drawing.Point(6, 380)
        Me.TxtHelpText.MaxLength = 0
        Me.TxtHelpText.Multiline = True
        Me.TxtHelpText.Name = "TxtHelpText"
        Me.TxtHelpText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtHelpText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtHelpText.Size = New System.Drawing.Size(641, 48)
        Me.TxtHelpText.TabIndex = 0
        Me.TxtHelpText.TabStop = False
        '
        '_fraStockReconcil_0
        '
        Me._fraStockReconcil_0.BackColor = System.Drawing.SystemColors.Control
        Me._fraStockReconcil_0.Controls.Add(Me._cmdStockReconcil_0)
        Me._fraStockReconcil_0.Controls.Add(Me._cmdStockReconcil_1)
        Me._fraStockReconcil_0.Controls.Add(Me._cmdStockReconcil_2)
        Me._fraStockReconcil_0.Controls.Add(Me._cmdStockReconcil_3)
        Me._fraStockReconcil_0.Controls.Add(Me._cmdStockReconcil_4)
        Me._fraStockReconcil_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._fraStockReconcil_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraStockReconcil_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraStockReconcil_0.Location = New System.Drawing.Point(3, 0)
        Me._fraStockReconcil_0.Name = "_fraStockReconcil_0"
        Me._fraStockReconcil_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraStockReconcil_0.Size = New System.Drawing.Size(811, 430)
        Me._fraStockReconcil_0.TabIndex = 104
        Me._fraStockReconcil_0.Visible = False
        '
        '_cmdStockReconcil_0
        '
        Me._cmdStockReconcil_0.BackColor = System.Drawing.SystemColors.Control
        Me._cmdStockReconcil_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdStockReconcil_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdStockReconcil_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdStockReconcil_0.Location = New System.Drawing.Point(72, 45)
        Me._cmdStockReconcil_0.Name = "_cmdStockReconcil_0"
        Me._cmdStockReconcil_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdStockReconcil_0.Size = New System.Drawing.Size(115, 55)
        Me._cmdStockReconcil_0.TabIndex = 109
        Me._cmdStockReconcil_0.Text = "Stock Reconciliation"
        Me._cmdStockReconcil_0.UseVisualStyleBackColor = True
        '
        '_cmdStockReconcil_1
        '
        Me._cmdStockReconcil_1.BackColor = System.Drawing.SystemColors.Control
        Me._cmdStockReconcil_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdStockReconcil_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdStockReconcil_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdStockReconcil_1.Location = New System.Drawing.Point(288, 48)
        Me._cmdStockReconcil_1.Name = "_cmdStockReconcil_1"
        Me._cmdStockReconcil_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdStockReconcil_1.Size = New System.Drawing.Size(115, 55)
        Me._cmdStockReconcil_1.TabIndex = 108
        Me._cmdStockReconcil_1.Text = "Sales"
        Me._cmdStockReconcil_1.UseVisualStyleBackColor = True
        '
        '_cmdStockReconcil_2
        '
        Me._cmdStockReconcil_2.BackColor = System.Drawing.SystemColors.Control
        Me._cmdStockReconcil_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdStockReconcil_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdStockReconcil_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdStockReconcil_2.Location = New System.Drawing.Point(72, 141)
        Me._cmdStockReconcil_2.Name = "_cmdStockReconcil_2"
        Me._cmdStockReconcil_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdStockReconcil_2.Size = New System.Drawing.Size(115, 55)
        Me._cmdStockReconcil_2.TabIndex = 107
        Me._cmdStockReconcil_2.Text = "Purchases"
        Me._cmdStockReconcil_2.UseVisualStyleBackColor = True
        '
        '_cmdStockReconcil_3
        '
        Me._cmdStockReconcil_3.BackColor = System.Drawing.SystemColors.Control
        Me._cmdStockReconcil_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdStockReconcil_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdStockReconcil_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdStockReconcil_3.Location = New System.Drawing.Point(288, 141)
        Me._cmdStockReconcil_3.Name = "_cmdStockReconcil_3"
        Me._cmdStockReconcil_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdStockReconcil_3.Size = New System.Drawing.Size(115, 55)
        Me._cmdStockReconcil_3.TabIndex = 106
        Me._cmdStockReconcil_3.Text = "Reproduction && Loss Rates"
        Me._cmdStockReconcil_3.UseVisualStyleBackColor = True
        '
        '_cmdStockReconcil_4
        '
        Me._cmdStockReconcil_4.BackColor = System.Drawing.SystemColors.Control
        Me._cmdStockReconcil_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdStockReconcil_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdStockReconcil_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdStockReconcil_4.Location = New System.Drawing.Point(72, 240)
        Me._cmdStockReconcil_4.Name = "_cmdStockReconcil_4"
        Me._cmdStockReconcil_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdStockReconcil_4.Size = New System.Drawing.Size(115, 55)
        Me._cmdStockReconcil_4.TabIndex = 105
        Me._cmdStockReconcil_4.Text = "Wool"
        Me._cmdStockReconcil_4.UseVisualStyleBackColor = True
        '
        '_fraTax_0
        '
        Me._fraTax_0.BackColor = System.Drawing.SystemColors.Control
        Me._fraTax_0.Controls.Add(Me._txtOpeningBalance_0)
        Me._fraTax_0.Controls.Add(Me._Frame4_0)
        Me._fraTax_0.Controls.Add(Me.CboCFYearStart)
        Me._fraTax_0.Controls.Add(Me._Label12_0)
        Me._fraTax_0.Controls.Add(Me._Label11_0)
        Me._fraTax_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraTax_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraTax_0.Location = New System.Drawing.Point(0, 0)
        Me._fraTax_0.Name = "_fraTax_0"
        Me._fraTax_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraTax_0.Size = New System.Drawing.Size(571, 282)
        Me._fraTax_0.TabIndex = 9
        Me._fraTax_0.TabStop = False
        Me._fraTax_0.Text = "GST/Consumption Tax Settings"
        '
        '_txtOpeningBalance_0
        '
        Me._txtOpeningBalance_0.AcceptsReturn = True
        Me._txtOpeningBalance_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtOpeningBalance_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtOpeningBalance_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtOpeningBalance_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtOpeningBalance_0.Location = New System.Drawing.Point(178, 48)
        Me._txtOpeningBalance_0.MaxLength = 0
        Me._txtOpeningBalance_0.Name = "_txtOpeningBalance_0"
        Me._txtOpeningBalance_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtOpeningBalance_0.Size = New System.Drawing.Size(121, 20)
        Me._txtOpeningBalance_0.TabIndex = 11
        Me._txtOpeningBalance_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_Frame4_0
        '
        Me._Frame4_0.BackColor = System.Drawing.SystemColors.Control
        Me._Frame4_0.Controls.Add(Me._chkFinalReturnMonthGST_0)
        Me._Frame4_0.Controls.Add(Me._Frame6_0)
        Me._Frame4_0.Controls.Add(Me._Frame5_0)
        Me._Frame4_0.Controls.Add(Me._chkFinalReturnMonthGST_11)
        Me._Frame4_0.Controls.Add(Me._chkFinalReturnMonthGST_10)
        Me._Frame4_0.Controls.Add(Me._chkFinalReturnMonthGST_9)
        Me._Frame4_0.Controls.Add(Me._chkFinalReturnMonthGST_8)
        Me._Frame4_0.Controls.Add(Me._chkFinalReturnMonthGST_7)
        Me._Frame4_0.Controls.Add(Me._chkFinalReturnMonthGST_6)
        Me._Frame4_0.Controls.Add(Me._chkFinalReturnMonthGST_5)
        Me._Frame4_0.Controls.Add(Me._chkFinalReturnMonthGST_4)
        Me._Frame4_0.Controls.Add(Me._chkFinalReturnMonthGST_3)
        Me._Frame4_0.Controls.Add(Me._chkFinalReturnMonthGST_2)
        Me._Frame4_0.Controls.Add(Me._chkFinalReturnMonthGST_1)
        Me._Frame4_0.Controls.Add(Me._lblFinalReturnMonth_11)
        Me._Frame4_0.Controls.Add(Me._lblFinalReturnMonth_10)
        Me._Frame4_0.Controls.Add(Me._lblFinalReturnMonth_9)
        Me._Frame4_0.Controls.Add(Me._lblFinalReturnMonth_8)
        Me._Frame4_0.Controls.Add(Me._lblFinalReturnMonth_7)
        Me._Frame4_0.Controls.Add(Me._lblFinalReturnMonth_6)
        Me._Frame4_0.Controls.Add(Me._lblFinalReturnMonth_5)
        Me._Frame4_0.Controls.Add(Me._lblFinalReturnMonth_4)
        Me._Frame4_0.Controls.Add(Me._lblFinalReturnMonth_3)
        Me._Frame4_0.Controls.Add(Me._lblFinalReturnMonth_2)
        Me._Frame4_0.Controls.Add(Me._lblFinalReturnMonth_1)
        Me._Frame4_0.Controls.Add(Me._lblFinalReturnMonth_0)
        Me._Frame4_0.Controls.Add(Me._Label15_0)
        Me._Frame4_0.Controls.Add(Me._Label14_0)
        Me._Frame4_0.Controls.Add(Me._Label13_0)
        Me._Frame4_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame4_0.Location = New System.Drawing.Point(33, 81)
        Me._Frame4_0.Name = "_Frame4_0"
        Me._Frame4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame4_0.Size = New System.Drawing.Size(505, 121)
        Me._Frame4_0.TabIndex = 12
        Me._Frame4_0.TabStop = False
        Me._Frame4_0.Text = "GST/Consumption Tax Returns"
        '
        '_chkFinalReturnMonthGST_0
        '
        Me._chkFinalReturnMonthGST_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthGST_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthGST_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthGST_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthGST_0.Location = New System.Drawing.Point(126, 40)
        Me._chkFinalReturnMonthGST_0.Name = "_chkFinalReturnMonthGST_0"
        Me._chkFinalReturnMonthGST_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthGST_0.Size = New System.Drawing.Size(17, 13)
        Me._chkFinalReturnMonthGST_0.TabIndex = 32
        Me._chkFinalReturnMonthGST_0.UseVisualStyleBackColor = True
        '
        '_Frame6_0
        '
        Me._Frame6_0.BackColor = System.Drawing.SystemColors.Control
        Me._Frame6_0.Controls.Add(Me._optPaymentsMade_0)
        Me._Frame6_0.Controls.Add(Me._optPaymentsMade_1)
        Me._Frame6_0.Controls.Add(Me._optPaymentsMade_2)
        Me._Frame6_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Frame6_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame6_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame6_0.Location = New System.Drawing.Point(128, 88)
        Me._Frame6_0.Name = "_Frame6_0"
        Me._Frame6_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame6_0.Size = New System.Drawing.Size(369, 25)
        Me._Frame6_0.TabIndex = 28
        '
        '_optPaymentsMade_0
        '
        Me._optPaymentsMade_0.BackColor = System.Drawing.SystemColors.Control
        Me._optPaymentsMade_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPaymentsMade_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optPaymentsMade_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optPaymentsMade_0.Location = New System.Drawing.Point(0, 0)
        Me._optPaymentsMade_0.Name = "_optPaymentsMade_0"
        Me._optPaymentsMade_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPaymentsMade_0.Size = New System.Drawing.Size(97, 17)
        Me._optPaymentsMade_0.TabIndex = 31
        Me._optPaymentsMade_0.TabStop = True
        Me._optPaymentsMade_0.Text = "1 Month Later"
        Me._optPaymentsMade_0.UseVisualStyleBackColor = True
        '
        '_optPaymentsMade_1
        '
        Me._optPaymentsMade_1.BackColor = System.Drawing.SystemColors.Control
        Me._optPaymentsMade_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPaymentsMade_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optPaymentsMade_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optPaymentsMade_1.Location = New System.Drawing.Point(136, 0)
        Me._optPaymentsMade_1.Name = "_optPaymentsMade_1"
        Me._optPaymentsMade_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPaymentsMade_1.Size = New System.Drawing.Size(97, 17)
        Me._optPaymentsMade_1.TabIndex = 30
        Me._optPaymentsMade_1.TabStop = True
        Me._optPaymentsMade_1.Text = "2 Months Later"
        Me._optPaymentsMade_1.UseVisualStyleBackColor = True
        '
        '_optPaymentsMade_2
        '
        Me._optPaymentsMade_2.BackColor = System.Drawing.SystemColors.Control
        Me._optPaymentsMade_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPaymentsMade_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optPaymentsMade_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optPaymentsMade_2.Location = New System.Drawing.Point(272, 0)
        Me._optPaymentsMade_2.Name = "_optPaymentsMade_2"
        Me._optPaymentsMade_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPaymentsMade_2.Size = New System.Drawing.Size(97, 17)
        Me._optPaymentsMade_2.TabIndex = 29
        Me._optPaymentsMade_2.TabStop = True
        Me._optPaymentsMade_2.Text = "3 Months Later"
        Me._optPaymentsMade_2.UseVisualStyleBackColor = True
        '
        '_Frame5_0
        '
        Me._Frame5_0.BackColor = System.Drawing.SystemColors.Control
        Me._Frame5_0.Controls.Add(Me._optFundsReceived_0)
        Me._Frame5_0.Controls.Add(Me._optFundsReceived_1)
        Me._Frame5_0.Controls.Add(Me._optFundsReceived_2)
        Me._Frame5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Frame5_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame5_0.Location = New System.Drawing.Point(128, 64)
        Me._Frame5_0.Name = "_Frame5_0"
        Me._Frame5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame5_0.Size = New System.Drawing.Size(369, 17)
        Me._Frame5_0.TabIndex = 24
        '
        '_optFundsReceived_0
        '
        Me._optFundsReceived_0.BackColor = System.Drawing.SystemColors.Control
        Me._optFundsReceived_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optFundsReceived_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optFundsReceived_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optFundsReceived_0.Location = New System.Drawing.Point(0, 0)
        Me._optFundsReceived_0.Name = "_optFundsReceived_0"
        Me._optFundsReceived_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optFundsReceived_0.Size = New System.Drawing.Size(97, 17)
        Me._optFundsReceived_0.TabIndex = 27
        Me._optFundsReceived_0.TabStop = True
        Me._optFundsReceived_0.Text = "1 Month Later"
        Me._optFundsReceived_0.UseVisualStyleBackColor = True
        '
        '_optFundsReceived_1
        '
        Me._optFundsReceived_1.BackColor = System.Drawing.SystemColors.Control
        Me._optFundsReceived_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optFundsReceived_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optFundsReceived_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optFundsReceived_1.Location = New System.Drawing.Point(136, 0)
        Me._optFundsReceived_1.Name = "_optFundsReceived_1"
        Me._optFundsReceived_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optFundsReceived_1.Size = New System.Drawing.Size(97, 17)
        Me._optFundsReceived_1.TabIndex = C_ACCOUNTS_CATEGORY
        Me._optFundsReceived_1.TabStop = True
        Me._optFundsReceived_1.Text = "2 Months Later"
        Me._optFundsReceived_1.UseVisualStyleBackColor = True
        '
        '_optFundsReceived_2
        '
        Me._optFundsReceived_2.BackColor = System.Drawing.SystemColors.Control
        Me._optFundsReceived_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optFundsReceived_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optFundsReceived_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optFundsReceived_2.Location = New System.Drawing.Point(272, 0)
        Me._optFundsReceived_2.Name = "_optFundsReceived_2"
        Me._optFundsReceived_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optFundsReceived_2.Size = New System.Drawing.Size(97, 17)
        Me._optFundsReceived_2.TabIndex = 25
        Me._optFundsReceived_2.TabStop = True
        Me._optFundsReceived_2.Text = "3 Months Later"
        Me._optFundsReceived_2.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthGST_11
        '
        Me._chkFinalReturnMonthGST_11.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthGST_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthGST_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthGST_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthGST_11.Location = New System.Drawing.Point(480, 40)
        Me._chkFinalReturnMonthGST_11.Name = "_chkFinalReturnMonthGST_11"
        Me._chkFinalReturnMonthGST_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthGST_11.Size = New System.Drawing.Size(17, 13)
        Me._chkFinalReturnMonthGST_11.TabIndex = 23
        Me._chkFinalReturnMonthGST_11.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthGST_10
        '
        Me._chkFinalReturnMonthGST_10.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthGST_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthGST_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthGST_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthGST_10.Location = New System.Drawing.Point(448, 40)
        Me._chkFinalReturnMonthGST_10.Name = "_chkFinalReturnMonthGST_10"
        Me._chkFinalReturnMonthGST_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthGST_10.Size = New System.Drawing.Size(17, 13)
        Me._chkFinalReturnMonthGST_10.TabIndex = 22
        Me._chkFinalReturnMonthGST_10.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthGST_9
        '
        Me._chkFinalReturnMonthGST_9.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthGST_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthGST_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthGST_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthGST_9.Location = New System.Drawing.Point(416, 40)
        Me._chkFinalReturnMonthGST_9.Name = "_chkFinalReturnMonthGST_9"
        Me._chkFinalReturnMonthGST_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthGST_9.Size = New System.Drawing.Size(17, 13)
        Me._chkFinalReturnMonthGST_9.TabIndex = 21
        Me._chkFinalReturnMonthGST_9.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthGST_8
        '
        Me._chkFinalReturnMonthGST_8.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthGST_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthGST_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthGST_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthGST_8.Location = New System.Drawing.Point(384, 40)
        Me._chkFinalReturnMonthGST_8.Name = "_chkFinalReturnMonthGST_8"
        Me._chkFinalReturnMonthGST_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthGST_8.Size = New System.Drawing.Size(17, 13)
        Me._chkFinalReturnMonthGST_8.TabIndex = 20
        Me._chkFinalReturnMonthGST_8.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthGST_7
        '
        Me._chkFinalReturnMonthGST_7.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthGST_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthGST_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthGST_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthGST_7.Location = New System.Drawing.Point(352, 40)
        Me._chkFinalReturnMonthGST_7.Name = "_chkFinalReturnMonthGST_7"
        Me._chkFinalReturnMonthGST_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthGST_7.Size = New System.Drawing.Size(17, 13)
        Me._chkFinalReturnMonthGST_7.TabIndex = 19
        Me._chkFinalReturnMonthGST_7.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthGST_6
        '
        Me._chkFinalReturnMonthGST_6.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthGST_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthGST_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthGST_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthGST_6.Location = New System.Drawing.Point(320, 40)
        Me._chkFinalReturnMonthGST_6.Name = "_chkFinalReturnMonthGST_6"
        Me._chkFinalReturnMonthGST_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthGST_6.Size = New System.Drawing.Size(17, 13)
        Me._chkFinalReturnMonthGST_6.TabIndex = 18
        Me._chkFinalReturnMonthGST_6.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthGST_5
        '
        Me._chkFinalReturnMonthGST_5.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthGST_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthGST_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthGST_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthGST_5.Location = New System.Drawing.Point(288, 40)
        Me._chkFinalReturnMonthGST_5.Name = "_chkFinalReturnMonthGST_5"
        Me._chkFinalReturnMonthGST_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthGST_5.Size = New System.Drawing.Size(17, 13)
        Me._chkFinalReturnMonthGST_5.TabIndex = 17
        Me._chkFinalReturnMonthGST_5.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthGST_4
        '
        Me._chkFinalReturnMonthGST_4.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthGST_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthGST_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthGST_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthGST_4.Location = New System.Drawing.Point(256, 40)
        Me._chkFinalReturnMonthGST_4.Name = "_chkFinalReturnMonthGST_4"
        Me._chkFinalReturnMonthGST_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthGST_4.Size = New System.Drawing.Size(17, 13)
        Me._chkFinalReturnMonthGST_4.TabIndex = 16
        Me._chkFinalReturnMonthGST_4.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthGST_3
        '
        Me._chkFinalReturnMonthGST_3.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthGST_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthGST_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthGST_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthGST_3.Location = New System.Drawing.Point(224, 40)
        Me._chkFinalReturnMonthGST_3.Name = "_chkFinalReturnMonthGST_3"
        Me._chkFinalReturnMonthGST_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthGST_3.Size = New System.Drawing.Size(17, 13)
        Me._chkFinalReturnMonthGST_3.TabIndex = 15
        Me._chkFinalReturnMonthGST_3.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthGST_2
        '
        Me._chkFinalReturnMonthGST_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthGST_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthGST_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthGST_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthGST_2.Location = New System.Drawing.Point(192, 40)
        Me._chkFinalReturnMonthGST_2.Name = "_chkFinalReturnMonthGST_2"
        Me._chkFinalReturnMonthGST_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthGST_2.Size = New System.Drawing.Size(17, 13)
        Me._chkFinalReturnMonthGST_2.TabIndex = 14
        Me._chkFinalReturnMonthGST_2.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthGST_1
        '
        Me._chkFinalReturnMonthGST_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthGST_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthGST_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthGST_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthGST_1.Location = New System.Drawing.Point(160, 40)
        Me._chkFinalReturnMonthGST_1.Name = "_chkFinalReturnMonthGST_1"
        Me._chkFinalReturnMonthGST_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthGST_1.Size = New System.Drawing.Size(17, 13)
        Me._chkFinalReturnMonthGST_1.TabIndex = 13
        Me._chkFinalReturnMonthGST_1.UseVisualStyleBackColor = True
        '
        '_lblFinalReturnMonth_11
        '
        Me._lblFinalReturnMonth_11.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonth_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonth_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonth_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonth_11.Location = New System.Drawing.Point(472, 24)
        Me._lblFinalReturnMonth_11.Name = "_lblFinalReturnMonth_11"
        Me._lblFinalReturnMonth_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonth_11.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonth_11.TabIndex = 47
        Me._lblFinalReturnMonth_11.Text = "Jan"
        Me._lblFinalReturnMonth_11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonth_10
        '
        Me._lblFinalReturnMonth_10.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonth_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonth_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonth_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonth_10.Location = New System.Drawing.Point(440, 24)
        Me._lblFinalReturnMonth_10.Name = "_lblFinalReturnMonth_10"
        Me._lblFinalReturnMonth_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonth_10.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonth_10.TabIndex = 46
        Me._lblFinalReturnMonth_10.Text = "Jan"
        Me._lblFinalReturnMonth_10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonth_9
        '
        Me._lblFinalReturnMonth_9.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonth_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonth_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonth_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonth_9.Location = New System.Drawing.Point(408, 24)
        Me._lblFinalReturnMonth_9.Name = "_lblFinalReturnMonth_9"
        Me._lblFinalReturnMonth_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonth_9.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonth_9.TabIndex = 45
        Me._lblFinalReturnMonth_9.Text = "Jan"
        Me._lblFinalReturnMonth_9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonth_8
        '
        Me._lblFinalReturnMonth_8.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonth_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonth_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonth_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonth_8.Location = New System.Drawing.Point(376, 24)
        Me._lblFinalReturnMonth_8.Name = "_lblFinalReturnMonth_8"
        Me._lblFinalReturnMonth_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonth_8.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonth_8.TabIndex = 44
        Me._lblFinalReturnMonth_8.Text = "Jan"
        Me._lblFinalReturnMonth_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonth_7
        '
        Me._lblFinalReturnMonth_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonth_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonth_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonth_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonth_7.Location = New System.Drawing.Point(344, 24)
        Me._lblFinalReturnMonth_7.Name = "_lblFinalReturnMonth_7"
        Me._lblFinalReturnMonth_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonth_7.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonth_7.TabIndex = 43
        Me._lblFinalReturnMonth_7.Text = "Jan"
        Me._lblFinalReturnMonth_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonth_6
        '
        Me._lblFinalReturnMonth_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonth_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonth_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonth_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonth_6.Location = New System.Drawing.Point(312, 24)
        Me._lblFinalReturnMonth_6.Name = "_lblFinalReturnMonth_6"
        Me._lblFinalReturnMonth_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonth_6.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonth_6.TabIndex = 42
        Me._lblFinalReturnMonth_6.Text = "Jan"
        Me._lblFinalReturnMonth_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonth_5
        '
        Me._lblFinalReturnMonth_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonth_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonth_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonth_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonth_5.Location = New System.Drawing.Point(280, 24)
        Me._lblFinalReturnMonth_5.Name = "_lblFinalReturnMonth_5"
        Me._lblFinalReturnMonth_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonth_5.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonth_5.TabIndex = 41
        Me._lblFinalReturnMonth_5.Text = "Jan"
        Me._lblFinalReturnMonth_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonth_4
        '
        Me._lblFinalReturnMonth_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonth_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonth_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonth_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonth_4.Location = New System.Drawing.Point(248, 24)
        Me._lblFinalReturnMonth_4.Name = "_lblFinalReturnMonth_4"
        Me._lblFinalReturnMonth_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonth_4.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonth_4.TabIndex = 40
        Me._lblFinalReturnMonth_4.Text = "Jan"
        Me._lblFinalReturnMonth_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonth_3
        '
        Me._lblFinalReturnMonth_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonth_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonth_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonth_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonth_3.Location = New System.Drawing.Point(216, 24)
        Me._lblFinalReturnMonth_3.Name = "_lblFinalReturnMonth_3"
        Me._lblFinalReturnMonth_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonth_3.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonth_3.TabIndex = 39
        Me._lblFinalReturnMonth_3.Text = "Jan"
        Me._lblFinalReturnMonth_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonth_2
        '
        Me._lblFinalReturnMonth_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonth_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonth_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonth_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonth_2.Location = New System.Drawing.Point(184, 24)
        Me._lblFinalReturnMonth_2.Name = "_lblFinalReturnMonth_2"
        Me._lblFinalReturnMonth_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonth_2.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonth_2.TabIndex = 38
        Me._lblFinalReturnMonth_2.Text = "Jan"
        Me._lblFinalReturnMonth_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonth_1
        '
        Me._lblFinalReturnMonth_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonth_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonth_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonth_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonth_1.Location = New System.Drawing.Point(152, 24)
        Me._lblFinalReturnMonth_1.Name = "_lblFinalReturnMonth_1"
        Me._lblFinalReturnMonth_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonth_1.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonth_1.TabIndex = 37
        Me._lblFinalReturnMonth_1.Text = "Jan"
        Me._lblFinalReturnMonth_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonth_0
        '
        Me._lblFinalReturnMonth_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonth_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonth_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonth_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonth_0.Location = New System.Drawing.Point(120, 24)
        Me._lblFinalReturnMonth_0.Name = "_lblFinalReturnMonth_0"
        Me._lblFinalReturnMonth_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonth_0.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonth_0.TabIndex = 36
        Me._lblFinalReturnMonth_0.Text = "Jan"
        Me._lblFinalReturnMonth_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label15_0
        '
        Me._Label15_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label15_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label15_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label15_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label15_0.Location = New System.Drawing.Point(8, 88)
        Me._Label15_0.Name = "_Label15_0"
        Me._Label15_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label15_0.Size = New System.Drawing.Size(105, 17)
        Me._Label15_0.TabIndex = 35
        Me._Label15_0.Text = "Payments Made"
        '
        '_Label14_0
        '
        Me._Label14_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label14_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label14_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label14_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label14_0.Location = New System.Drawing.Point(8, 64)
        Me._Label14_0.Name = "_Label14_0"
        Me._Label14_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label14_0.Size = New System.Drawing.Size(105, 17)
        Me._Label14_0.TabIndex = 34
        Me._Label14_0.Text = "Refunds Received"
        '
        '_Label13_0
        '
        Me._Label13_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label13_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label13_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label13_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label13_0.Location = New System.Drawing.Point(8, 40)
        Me._Label13_0.Name = "_Label13_0"
        Me._Label13_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label13_0.Size = New System.Drawing.Size(120, 17)
        Me._Label13_0.TabIndex = 33
        Me._Label13_0.Text = "Final Month for Return"
        '
        'CboCFYearStart
        '
        Me.CboCFYearStart.BackColor = System.Drawing.SystemColors.Window
        Me.CboCFYearStart.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCFYearStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCFYearStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCFYearStart.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCFYearStart.Location = New System.Drawing.Point(178, 16)
        Me.CboCFYearStart.Name = "CboCFYearStart"
        Me.CboCFYearStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCFYearStart.Size = New System.Drawing.Size(121, 21)
        Me.CboCFYearStart.TabIndex = 10
        '
        '_Label12_0
        '
        Me._Label12_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label12_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label12_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label12_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label12_0.Location = New System.Drawing.Point(34, 48)
        Me._Label12_0.Name = "_Label12_0"
        Me._Label12_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label12_0.Size = New System.Drawing.Size(121, 17)
        Me._Label12_0.TabIndex = 49
        Me._Label12_0.Text = "Opening Cash Balance"
        '
        '_Label11_0
        '
        Me._Label11_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label11_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label11_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label11_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label11_0.Location = New System.Drawing.Point(34, 24)
        Me._Label11_0.Name = "_Label11_0"
        Me._Label11_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label11_0.Size = New System.Drawing.Size(140, 17)
        Me._Label11_0.TabIndex = 48
        Me._Label11_0.Text = "Start Date of Financial Year"
        '
        '_fraTax_1
        '
        Me._fraTax_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraTax_1.Controls.Add(Me.TxtStartOfFinancialYear)
        Me._fraTax_1.Controls.Add(Me._txtOpeningBalance_1)
        Me._fraTax_1.Controls.Add(Me._Frame4_1)
        Me._fraTax_1.Controls.Add(Me._Label11_1)
        Me._fraTax_1.Controls.Add(Me._Label12_1)
        Me._fraTax_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraTax_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraTax_1.Location = New System.Drawing.Point(3, 3)
        Me._fraTax_1.Name = "_fraTax_1"
        Me._fraTax_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraTax_1.Size = New System.Drawing.Size(572, 282)
        Me._fraTax_1.TabIndex = 50
        Me._fraTax_1.TabStop = False
        Me._fraTax_1.Text = "Income/Company Tax"
        '
        'TxtStartOfFinancialYear
        '
        Me.TxtStartOfFinancialYear.AcceptsReturn = True
        Me.TxtStartOfFinancialYear.BackColor = System.Drawing.SystemColors.Control
        Me.TxtStartOfFinancialYear.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtStartOfFinancialYear.Enabled = False
        Me.TxtStartOfFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStartOfFinancialYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtStartOfFinancialYear.Location = New System.Drawing.Point(160, 20)
        Me.TxtStartOfFinancialYear.MaxLength = 0
        Me.TxtStartOfFinancialYear.Name = "TxtStartOfFinancialYear"
        Me.TxtStartOfFinancialYear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtStartOfFinancialYear.Size = New System.Drawing.Size(121, 20)
        Me.TxtStartOfFinancialYear.TabIndex = 80
        Me.TxtStartOfFinancialYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtOpeningBalance_1
        '
        Me._txtOpeningBalance_1.AcceptsReturn = True
        Me._txtOpeningBalance_1.BackColor = System.Drawing.SystemColors.Control
        Me._txtOpeningBalance_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtOpeningBalance_1.Enabled = False
        Me._txtOpeningBalance_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtOpeningBalance_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtOpeningBalance_1.Location = New System.Drawing.Point(160, 48)
        Me._txtOpeningBalance_1.MaxLength = 0
        Me._txtOpeningBalance_1.Name = "_txtOpeningBalance_1"
        Me._txtOpeningBalance_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtOpeningBalance_1.Size = New System.Drawing.Size(121, 20)
        Me._txtOpeningBalance_1.TabIndex = 77
        Me._txtOpeningBalance_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_Frame4_1
        '
        Me._Frame4_1.BackColor = System.Drawing.SystemColors.Control
        Me._Frame4_1.Controls.Add(Me._txtPaymentPercentage_12)
        Me._Frame4_1.Controls.Add(Me._txtPaymentPercentage_11)
        Me._Frame4_1.Controls.Add(Me._txtPaymentPercentage_10)
        Me._Frame4_1.Controls.Add(Me._txtPaymentPercentage_9)
        Me._Frame4_1.Controls.Add(Me._txtPaymentPercentage_8)
        Me._Frame4_1.Controls.Add(Me._txtPaymentPercentage_7)
        Me._Frame4_1.Controls.Add(Me._txtPaymentPercentage_6)
        Me._Frame4_1.Controls.Add(Me._txtPaymentPercentage_5)
        Me._Frame4_1.Controls.Add(Me._txtPaymentPercentage_4)
        Me._Frame4_1.Controls.Add(Me._txtPaymentPercentage_3)
        Me._Frame4_1.Controls.Add(Me._txtPaymentPercentage_1)
        Me._Frame4_1.Controls.Add(Me._txtPaymentPercentage_2)
        Me._Frame4_1.Controls.Add(Me._txtPaymentPercentage_0)
        Me._Frame4_1.Controls.Add(Me._chkFinalReturnMonthTAX_0)
        Me._Frame4_1.Controls.Add(Me._chkFinalReturnMonthTAX_2)
        Me._Frame4_1.Controls.Add(Me._chkFinalReturnMonthTAX_3)
        Me._Frame4_1.Controls.Add(Me._chkFinalReturnMonthTAX_4)
        Me._Frame4_1.Controls.Add(Me._chkFinalReturnMonthTAX_5)
        Me._Frame4_1.Controls.Add(Me._chkFinalReturnMonthTAX_6)
        Me._Frame4_1.Controls.Add(Me._chkFinalReturnMonthTAX_7)
        Me._Frame4_1.Controls.Add(Me._chkFinalReturnMonthTAX_8)
        Me._Frame4_1.Controls.Add(Me._chkFinalReturnMonthTAX_9)
        Me._Frame4_1.Controls.Add(Me._chkFinalReturnMonthTAX_10)
        Me._Frame4_1.Controls.Add(Me._chkFinalReturnMonthTAX_11)
        Me._Frame4_1.Controls.Add(Me._chkFinalReturnMonthTAX_12)
        Me._Frame4_1.Controls.Add(Me._chkFinalReturnMonthTAX_1)
        Me._Frame4_1.Controls.Add(Me._lblFinalReturnMonthTAX_0)
        Me._Frame4_1.Controls.Add(Me._Label13_2)
        Me._Frame4_1.Controls.Add(Me._Label13_1)
        Me._Frame4_1.Controls.Add(Me._lblFinalReturnMonthTAX_1)
        Me._Frame4_1.Controls.Add(Me._lblFinalReturnMonthTAX_2)
        Me._Frame4_1.Controls.Add(Me._lblFinalReturnMonthTAX_3)
        Me._Frame4_1.Controls.Add(Me._lblFinalReturnMonthTAX_4)
        Me._Frame4_1.Controls.Add(Me._lblFinalReturnMonthTAX_5)
        Me._Frame4_1.Controls.Add(Me._lblFinalReturnMonthTAX_6)
        Me._Frame4_1.Controls.Add(Me._lblFinalReturnMonthTAX_7)
        Me._Frame4_1.Controls.Add(Me._lblFinalReturnMonthTAX_8)
        Me._Frame4_1.Controls.Add(Me._lblFinalReturnMonthTAX_9)
        Me._Frame4_1.Controls.Add(Me._lblFinalReturnMonthTAX_10)
        Me._Frame4_1.Controls.Add(Me._lblFinalReturnMonthTAX_11)
        Me._Frame4_1.Controls.Add(Me._lblFinalReturnMonthTAX_12)
        Me._Frame4_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame4_1.Location = New System.Drawing.Point(15, 80)
        Me._Frame4_1.Name = "_Frame4_1"
        Me._Frame4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame4_1.Size = New System.Drawing.Size(542, 121)
        Me._Frame4_1.TabIndex = 51
        Me._Frame4_1.TabStop = False
        Me._Frame4_1.Text = "Tax Payments"
        '
        '_txtPaymentPercentage_12
        '
        Me._txtPaymentPercentage_12.AcceptsReturn = True
        Me._txtPaymentPercentage_12.BackColor = System.Drawing.SystemColors.Control
        Me._txtPaymentPercentage_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPaymentPercentage_12.Enabled = False
        Me._txtPaymentPercentage_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPaymentPercentage_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPaymentPercentage_12.Location = New System.Drawing.Point(510, 65)
        Me._txtPaymentPercentage_12.MaxLength = 0
        Me._txtPaymentPercentage_12.Name = "_txtPaymentPercentage_12"
        Me._txtPaymentPercentage_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPaymentPercentage_12.Size = New System.Drawing.Size(27, 20)
        Me._txtPaymentPercentage_12.TabIndex = 96
        Me._txtPaymentPercentage_12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtPaymentPercentage_11
        '
        Me._txtPaymentPercentage_11.AcceptsReturn = True
        Me._txtPaymentPercentage_11.BackColor = System.Drawing.SystemColors.Control
        Me._txtPaymentPercentage_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPaymentPercentage_11.Enabled = False
        Me._txtPaymentPercentage_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPaymentPercentage_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPaymentPercentage_11.Location = New System.Drawing.Point(477, 65)
        Me._txtPaymentPercentage_11.MaxLength = 0
        Me._txtPaymentPercentage_11.Name = "_txtPaymentPercentage_11"
        Me._txtPaymentPercentage_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPaymentPercentage_11.Size = New System.Drawing.Size(27, 20)
        Me._txtPaymentPercentage_11.TabIndex = 95
        Me._txtPaymentPercentage_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtPaymentPercentage_10
        '
        Me._txtPaymentPercentage_10.AcceptsReturn = True
        Me._txtPaymentPercentage_10.BackColor = System.Drawing.SystemColors.Control
        Me._txtPaymentPercentage_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPaymentPercentage_10.Enabled = False
        Me._txtPaymentPercentage_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPaymentPercentage_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPaymentPercentage_10.Location = New System.Drawing.Point(444, 65)
        Me._txtPaymentPercentage_10.MaxLength = 0
        Me._txtPaymentPercentage_10.Name = "_txtPaymentPercentage_10"
        Me._txtPaymentPercentage_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPaymentPercentage_10.Size = New System.Drawing.Size(27, 20)
        Me._txtPaymentPercentage_10.TabIndex = 94
        Me._txtPaymentPercentage_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtPaymentPercentage_9
        '
        Me._txtPaymentPercentage_9.AcceptsReturn = True
        Me._txtPaymentPercentage_9.BackColor = System.Drawing.SystemColors.Control
        Me._txtPaymentPercentage_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPaymentPercentage_9.Enabled = False
        Me._txtPaymentPercentage_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPaymentPercentage_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPaymentPercentage_9.Location = New System.Drawing.Point(411, 65)
        Me._txtPaymentPercentage_9.MaxLength = 0
        Me._txtPaymentPercentage_9.Name = "_txtPaymentPercentage_9"
        Me._txtPaymentPercentage_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPaymentPercentage_9.Size = New System.Drawing.Size(27, 20)
        Me._txtPaymentPercentage_9.TabIndex = 93
        Me._txtPaymentPercentage_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtPaymentPercentage_8
        '
        Me._txtPaymentPercentage_8.AcceptsReturn = True
        Me._txtPaymentPercentage_8.BackColor = System.Drawing.SystemColors.Control
        Me._txtPaymentPercentage_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPaymentPercentage_8.Enabled = False
        Me._txtPaymentPercentage_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPaymentPercentage_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPaymentPercentage_8.Location = New System.Drawing.Point(378, 65)
        Me._txtPaymentPercentage_8.MaxLength = 0
        Me._txtPaymentPercentage_8.Name = "_txtPaymentPercentage_8"
        Me._txtPaymentPercentage_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPaymentPercentage_8.Size = New System.Drawing.Size(27, 20)
        Me._txtPaymentPercentage_8.TabIndex = 92
        Me._txtPaymentPercentage_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtPaymentPercentage_7
        '
        Me._txtPaymentPercentage_7.AcceptsReturn = True
        Me._txtPaymentPercentage_7.BackColor = System.Drawing.SystemColors.Control
        Me._txtPaymentPercentage_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPaymentPercentage_7.Enabled = False
        Me._txtPaymentPercentage_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPaymentPercentage_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPaymentPercentage_7.Location = New System.Drawing.Point(345, 65)
        Me._txtPaymentPercentage_7.MaxLength = 0
        Me._txtPaymentPercentage_7.Name = "_txtPaymentPercentage_7"
        Me._txtPaymentPercentage_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPaymentPercentage_7.Size = New System.Drawing.Size(27, 20)
        Me._txtPaymentPercentage_7.TabIndex = 91
        Me._txtPaymentPercentage_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtPaymentPercentage_6
        '
        Me._txtPaymentPercentage_6.AcceptsReturn = True
        Me._txtPaymentPercentage_6.BackColor = System.Drawing.SystemColors.Control
        Me._txtPaymentPercentage_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPaymentPercentage_6.Enabled = False
        Me._txtPaymentPercentage_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPaymentPercentage_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPaymentPercentage_6.Location = New System.Drawing.Point(312, 65)
        Me._txtPaymentPercentage_6.MaxLength = 0
        Me._txtPaymentPercentage_6.Name = "_txtPaymentPercentage_6"
        Me._txtPaymentPercentage_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPaymentPercentage_6.Size = New System.Drawing.Size(27, 20)
        Me._txtPaymentPercentage_6.TabIndex = 90
        Me._txtPaymentPercentage_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtPaymentPercentage_5
        '
        Me._txtPaymentPercentage_5.AcceptsReturn = True
        Me._txtPaymentPercentage_5.BackColor = System.Drawing.SystemColors.Control
        Me._txtPaymentPercentage_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPaymentPercentage_5.Enabled = False
        Me._txtPaymentPercentage_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPaymentPercentage_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPaymentPercentage_5.Location = New System.Drawing.Point(279, 65)
        Me._txtPaymentPercentage_5.MaxLength = 0
        Me._txtPaymentPercentage_5.Name = "_txtPaymentPercentage_5"
        Me._txtPaymentPercentage_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPaymentPercentage_5.Size = New System.Drawing.Size(27, 20)
        Me._txtPaymentPercentage_5.TabIndex = 89
        Me._txtPaymentPercentage_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtPaymentPercentage_4
        '
        Me._txtPaymentPercentage_4.AcceptsReturn = True
        Me._txtPaymentPercentage_4.BackColor = System.Drawing.SystemColors.Control
        Me._txtPaymentPercentage_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPaymentPercentage_4.Enabled = False
        Me._txtPaymentPercentage_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPaymentPercentage_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPaymentPercentage_4.Location = New System.Drawing.Point(246, 65)
        Me._txtPaymentPercentage_4.MaxLength = 0
        Me._txtPaymentPercentage_4.Name = "_txtPaymentPercentage_4"
        Me._txtPaymentPercentage_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPaymentPercentage_4.Size = New System.Drawing.Size(27, 20)
        Me._txtPaymentPercentage_4.TabIndex = 88
        Me._txtPaymentPercentage_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtPaymentPercentage_3
        '
        Me._txtPaymentPercentage_3.AcceptsReturn = True
        Me._txtPaymentPercentage_3.BackColor = System.Drawing.SystemColors.Control
        Me._txtPaymentPercentage_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPaymentPercentage_3.Enabled = False
        Me._txtPaymentPercentage_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPaymentPercentage_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPaymentPercentage_3.Location = New System.Drawing.Point(213, 65)
        Me._txtPaymentPercentage_3.MaxLength = 0
        Me._txtPaymentPercentage_3.Name = "_txtPaymentPercentage_3"
        Me._txtPaymentPercentage_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPaymentPercentage_3.Size = New System.Drawing.Size(27, 20)
        Me._txtPaymentPercentage_3.TabIndex = 87
        Me._txtPaymentPercentage_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtPaymentPercentage_1
        '
        Me._txtPaymentPercentage_1.AcceptsReturn = True
        Me._txtPaymentPercentage_1.BackColor = System.Drawing.SystemColors.Control
        Me._txtPaymentPercentage_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPaymentPercentage_1.Enabled = False
        Me._txtPaymentPercentage_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPaymentPercentage_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPaymentPercentage_1.Location = New System.Drawing.Point(147, 65)
        Me._txtPaymentPercentage_1.MaxLength = 0
        Me._txtPaymentPercentage_1.Name = "_txtPaymentPercentage_1"
        Me._txtPaymentPercentage_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPaymentPercentage_1.Size = New System.Drawing.Size(27, 20)
        Me._txtPaymentPercentage_1.TabIndex = 86
        Me._txtPaymentPercentage_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtPaymentPercentage_2
        '
        Me._txtPaymentPercentage_2.AcceptsReturn = True
        Me._txtPaymentPercentage_2.BackColor = System.Drawing.SystemColors.Control
        Me._txtPaymentPercentage_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPaymentPercentage_2.Enabled = False
        Me._txtPaymentPercentage_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPaymentPercentage_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPaymentPercentage_2.Location = New System.Drawing.Point(180, 65)
        Me._txtPaymentPercentage_2.MaxLength = 0
        Me._txtPaymentPercentage_2.Name = "_txtPaymentPercentage_2"
        Me._txtPaymentPercentage_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPaymentPercentage_2.Size = New System.Drawing.Size(27, 20)
        Me._txtPaymentPercentage_2.TabIndex = 85
        Me._txtPaymentPercentage_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtPaymentPercentage_0
        '
        Me._txtPaymentPercentage_0.AcceptsReturn = True
        Me._txtPaymentPercentage_0.BackColor = System.Drawing.SystemColors.Control
        Me._txtPaymentPercentage_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPaymentPercentage_0.Enabled = False
        Me._txtPaymentPercentage_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtPaymentPercentage_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPaymentPercentage_0.Location = New System.Drawing.Point(117, 65)
        Me._txtPaymentPercentage_0.MaxLength = 0
        Me._txtPaymentPercentage_0.Name = "_txtPaymentPercentage_0"
        Me._txtPaymentPercentage_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPaymentPercentage_0.Size = New System.Drawing.Size(27, 20)
        Me._txtPaymentPercentage_0.TabIndex = 84
        Me._txtPaymentPercentage_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_chkFinalReturnMonthTAX_0
        '
        Me._chkFinalReturnMonthTAX_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthTAX_0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkFinalReturnMonthTAX_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthTAX_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthTAX_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthTAX_0.Location = New System.Drawing.Point(114, 42)
        Me._chkFinalReturnMonthTAX_0.Name = "_chkFinalReturnMonthTAX_0"
        Me._chkFinalReturnMonthTAX_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthTAX_0.Size = New System.Drawing.Size(27, 13)
        Me._chkFinalReturnMonthTAX_0.TabIndex = 82
        Me._chkFinalReturnMonthTAX_0.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthTAX_2
        '
        Me._chkFinalReturnMonthTAX_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthTAX_2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkFinalReturnMonthTAX_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthTAX_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthTAX_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthTAX_2.Location = New System.Drawing.Point(180, 43)
        Me._chkFinalReturnMonthTAX_2.Name = "_chkFinalReturnMonthTAX_2"
        Me._chkFinalReturnMonthTAX_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthTAX_2.Size = New System.Drawing.Size(27, 13)
        Me._chkFinalReturnMonthTAX_2.TabIndex = 63
        Me._chkFinalReturnMonthTAX_2.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthTAX_3
        '
        Me._chkFinalReturnMonthTAX_3.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthTAX_3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkFinalReturnMonthTAX_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthTAX_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthTAX_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthTAX_3.Location = New System.Drawing.Point(213, 43)
        Me._chkFinalReturnMonthTAX_3.Name = "_chkFinalReturnMonthTAX_3"
        Me._chkFinalReturnMonthTAX_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthTAX_3.Size = New System.Drawing.Size(27, 13)
        Me._chkFinalReturnMonthTAX_3.TabIndex = 62
        Me._chkFinalReturnMonthTAX_3.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthTAX_4
        '
        Me._chkFinalReturnMonthTAX_4.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthTAX_4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkFinalReturnMonthTAX_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthTAX_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthTAX_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthTAX_4.Location = New System.Drawing.Point(246, 43)
        Me._chkFinalReturnMonthTAX_4.Name = "_chkFinalReturnMonthTAX_4"
        Me._chkFinalReturnMonthTAX_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthTAX_4.Size = New System.Drawing.Size(27, 13)
        Me._chkFinalReturnMonthTAX_4.TabIndex = 61
        Me._chkFinalReturnMonthTAX_4.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthTAX_5
        '
        Me._chkFinalReturnMonthTAX_5.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthTAX_5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkFinalReturnMonthTAX_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthTAX_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthTAX_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthTAX_5.Location = New System.Drawing.Point(279, 43)
        Me._chkFinalReturnMonthTAX_5.Name = "_chkFinalReturnMonthTAX_5"
        Me._chkFinalReturnMonthTAX_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthTAX_5.Size = New System.Drawing.Size(27, 13)
        Me._chkFinalReturnMonthTAX_5.TabIndex = C_CHART_CATEGORY
        Me._chkFinalReturnMonthTAX_5.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthTAX_6
        '
        Me._chkFinalReturnMonthTAX_6.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthTAX_6.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkFinalReturnMonthTAX_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthTAX_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthTAX_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthTAX_6.Location = New System.Drawing.Point(312, 43)
        Me._chkFinalReturnMonthTAX_6.Name = "_chkFinalReturnMonthTAX_6"
        Me._chkFinalReturnMonthTAX_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthTAX_6.Size = New System.Drawing.Size(27, 13)
        Me._chkFinalReturnMonthTAX_6.TabIndex = 59
        Me._chkFinalReturnMonthTAX_6.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthTAX_7
        '
        Me._chkFinalReturnMonthTAX_7.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthTAX_7.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkFinalReturnMonthTAX_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthTAX_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthTAX_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthTAX_7.Location = New System.Drawing.Point(345, 43)
        Me._chkFinalReturnMonthTAX_7.Name = "_chkFinalReturnMonthTAX_7"
        Me._chkFinalReturnMonthTAX_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthTAX_7.Size = New System.Drawing.Size(27, 13)
        Me._chkFinalReturnMonthTAX_7.TabIndex = 58
        Me._chkFinalReturnMonthTAX_7.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthTAX_8
        '
        Me._chkFinalReturnMonthTAX_8.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthTAX_8.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkFinalReturnMonthTAX_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthTAX_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthTAX_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthTAX_8.Location = New System.Drawing.Point(378, 43)
        Me._chkFinalReturnMonthTAX_8.Name = "_chkFinalReturnMonthTAX_8"
        Me._chkFinalReturnMonthTAX_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthTAX_8.Size = New System.Drawing.Size(27, 13)
        Me._chkFinalReturnMonthTAX_8.TabIndex = 57
        Me._chkFinalReturnMonthTAX_8.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthTAX_9
        '
        Me._chkFinalReturnMonthTAX_9.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthTAX_9.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkFinalReturnMonthTAX_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthTAX_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthTAX_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthTAX_9.Location = New System.Drawing.Point(411, 43)
        Me._chkFinalReturnMonthTAX_9.Name = "_chkFinalReturnMonthTAX_9"
        Me._chkFinalReturnMonthTAX_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthTAX_9.Size = New System.Drawing.Size(27, 13)
        Me._chkFinalReturnMonthTAX_9.TabIndex = 56
        Me._chkFinalReturnMonthTAX_9.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthTAX_10
        '
        Me._chkFinalReturnMonthTAX_10.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthTAX_10.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkFinalReturnMonthTAX_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthTAX_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthTAX_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthTAX_10.Location = New System.Drawing.Point(444, 43)
        Me._chkFinalReturnMonthTAX_10.Name = "_chkFinalReturnMonthTAX_10"
        Me._chkFinalReturnMonthTAX_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthTAX_10.Size = New System.Drawing.Size(27, 13)
        Me._chkFinalReturnMonthTAX_10.TabIndex = 55
        Me._chkFinalReturnMonthTAX_10.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthTAX_11
        '
        Me._chkFinalReturnMonthTAX_11.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthTAX_11.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkFinalReturnMonthTAX_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthTAX_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthTAX_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthTAX_11.Location = New System.Drawing.Point(477, 43)
        Me._chkFinalReturnMonthTAX_11.Name = "_chkFinalReturnMonthTAX_11"
        Me._chkFinalReturnMonthTAX_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthTAX_11.Size = New System.Drawing.Size(27, 13)
        Me._chkFinalReturnMonthTAX_11.TabIndex = 54
        Me._chkFinalReturnMonthTAX_11.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthTAX_12
        '
        Me._chkFinalReturnMonthTAX_12.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthTAX_12.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkFinalReturnMonthTAX_12.Checked = True
        Me._chkFinalReturnMonthTAX_12.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chkFinalReturnMonthTAX_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthTAX_12.Enabled = False
        Me._chkFinalReturnMonthTAX_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthTAX_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthTAX_12.Location = New System.Drawing.Point(510, 43)
        Me._chkFinalReturnMonthTAX_12.Name = "_chkFinalReturnMonthTAX_12"
        Me._chkFinalReturnMonthTAX_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthTAX_12.Size = New System.Drawing.Size(27, 13)
        Me._chkFinalReturnMonthTAX_12.TabIndex = 53
        Me._chkFinalReturnMonthTAX_12.UseVisualStyleBackColor = True
        '
        '_chkFinalReturnMonthTAX_1
        '
        Me._chkFinalReturnMonthTAX_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkFinalReturnMonthTAX_1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._chkFinalReturnMonthTAX_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFinalReturnMonthTAX_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFinalReturnMonthTAX_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFinalReturnMonthTAX_1.Location = New System.Drawing.Point(147, 43)
        Me._chkFinalReturnMonthTAX_1.Name = "_chkFinalReturnMonthTAX_1"
        Me._chkFinalReturnMonthTAX_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFinalReturnMonthTAX_1.Size = New System.Drawing.Size(27, 13)
        Me._chkFinalReturnMonthTAX_1.TabIndex = 52
        Me._chkFinalReturnMonthTAX_1.UseVisualStyleBackColor = True
        '
        '_lblFinalReturnMonthTAX_0
        '
        Me._lblFinalReturnMonthTAX_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonthTAX_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonthTAX_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonthTAX_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonthTAX_0.Location = New System.Drawing.Point(118, 25)
        Me._lblFinalReturnMonthTAX_0.Name = "_lblFinalReturnMonthTAX_0"
        Me._lblFinalReturnMonthTAX_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonthTAX_0.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonthTAX_0.TabIndex = 83
        Me._lblFinalReturnMonthTAX_0.Text = "Jan"
        Me._lblFinalReturnMonthTAX_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label13_2
        '
        Me._Label13_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label13_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label13_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label13_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label13_2.Location = New System.Drawing.Point(8, 66)
        Me._Label13_2.Name = "_Label13_2"
        Me._Label13_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label13_2.Size = New System.Drawing.Size(105, 13)
        Me._Label13_2.TabIndex = 81
        Me._Label13_2.Text = "Payment Percentage"
        '
        '_Label13_1
        '
        Me._Label13_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label13_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label13_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label13_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label13_1.Location = New System.Drawing.Point(8, 40)
        Me._Label13_1.Name = "_Label13_1"
        Me._Label13_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label13_1.Size = New System.Drawing.Size(105, 17)
        Me._Label13_1.TabIndex = 76
        Me._Label13_1.Text = "Month for Payment"
        '
        '_lblFinalReturnMonthTAX_1
        '
        Me._lblFinalReturnMonthTAX_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonthTAX_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonthTAX_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonthTAX_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonthTAX_1.Location = New System.Drawing.Point(153, 24)
        Me._lblFinalReturnMonthTAX_1.Name = "_lblFinalReturnMonthTAX_1"
        Me._lblFinalReturnMonthTAX_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonthTAX_1.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonthTAX_1.TabIndex = 75
        Me._lblFinalReturnMonthTAX_1.Text = "Jan"
        Me._lblFinalReturnMonthTAX_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonthTAX_2
        '
        Me._lblFinalReturnMonthTAX_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonthTAX_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonthTAX_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonthTAX_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonthTAX_2.Location = New System.Drawing.Point(183, 24)
        Me._lblFinalReturnMonthTAX_2.Name = "_lblFinalReturnMonthTAX_2"
        Me._lblFinalReturnMonthTAX_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonthTAX_2.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonthTAX_2.TabIndex = 74
        Me._lblFinalReturnMonthTAX_2.Text = "Jan"
        Me._lblFinalReturnMonthTAX_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonthTAX_3
        '
        Me._lblFinalReturnMonthTAX_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonthTAX_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonthTAX_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonthTAX_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonthTAX_3.Location = New System.Drawing.Point(216, 24)
        Me._lblFinalReturnMonthTAX_3.Name = "_lblFinalReturnMonthTAX_3"
        Me._lblFinalReturnMonthTAX_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonthTAX_3.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonthTAX_3.TabIndex = 73
        Me._lblFinalReturnMonthTAX_3.Text = "Jan"
        Me._lblFinalReturnMonthTAX_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonthTAX_4
        '
        Me._lblFinalReturnMonthTAX_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonthTAX_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonthTAX_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonthTAX_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonthTAX_4.Location = New System.Drawing.Point(252, 24)
        Me._lblFinalReturnMonthTAX_4.Name = "_lblFinalReturnMonthTAX_4"
        Me._lblFinalReturnMonthTAX_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonthTAX_4.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonthTAX_4.TabIndex = 72
        Me._lblFinalReturnMonthTAX_4.Text = "Jan"
        Me._lblFinalReturnMonthTAX_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonthTAX_5
        '
        Me._lblFinalReturnMonthTAX_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonthTAX_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonthTAX_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonthTAX_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonthTAX_5.Location = New System.Drawing.Point(279, 24)
        Me._lblFinalReturnMonthTAX_5.Name = "_lblFinalReturnMonthTAX_5"
        Me._lblFinalReturnMonthTAX_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonthTAX_5.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonthTAX_5.TabIndex = 71
        Me._lblFinalReturnMonthTAX_5.Text = "Jan"
        Me._lblFinalReturnMonthTAX_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonthTAX_6
        '
        Me._lblFinalReturnMonthTAX_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonthTAX_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonthTAX_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonthTAX_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonthTAX_6.Location = New System.Drawing.Point(312, 24)
        Me._lblFinalReturnMonthTAX_6.Name = "_lblFinalReturnMonthTAX_6"
        Me._lblFinalReturnMonthTAX_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonthTAX_6.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonthTAX_6.TabIndex = 70
        Me._lblFinalReturnMonthTAX_6.Text = "Jan"
        Me._lblFinalReturnMonthTAX_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonthTAX_7
        '
        Me._lblFinalReturnMonthTAX_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonthTAX_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonthTAX_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonthTAX_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonthTAX_7.Location = New System.Drawing.Point(345, 24)
        Me._lblFinalReturnMonthTAX_7.Name = "_lblFinalReturnMonthTAX_7"
        Me._lblFinalReturnMonthTAX_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonthTAX_7.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonthTAX_7.TabIndex = 69
        Me._lblFinalReturnMonthTAX_7.Text = "Jan"
        Me._lblFinalReturnMonthTAX_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonthTAX_8
        '
        Me._lblFinalReturnMonthTAX_8.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonthTAX_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonthTAX_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonthTAX_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonthTAX_8.Location = New System.Drawing.Point(375, 24)
        Me._lblFinalReturnMonthTAX_8.Name = "_lblFinalReturnMonthTAX_8"
        Me._lblFinalReturnMonthTAX_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonthTAX_8.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonthTAX_8.TabIndex = 68
        Me._lblFinalReturnMonthTAX_8.Text = "Jan"
        Me._lblFinalReturnMonthTAX_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonthTAX_9
        '
        Me._lblFinalReturnMonthTAX_9.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonthTAX_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonthTAX_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonthTAX_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonthTAX_9.Location = New System.Drawing.Point(408, 24)
        Me._lblFinalReturnMonthTAX_9.Name = "_lblFinalReturnMonthTAX_9"
        Me._lblFinalReturnMonthTAX_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonthTAX_9.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonthTAX_9.TabIndex = 67
        Me._lblFinalReturnMonthTAX_9.Text = "Jan"
        Me._lblFinalReturnMonthTAX_9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonthTAX_10
        '
        Me._lblFinalReturnMonthTAX_10.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonthTAX_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonthTAX_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonthTAX_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonthTAX_10.Location = New System.Drawing.Point(441, 24)
        Me._lblFinalReturnMonthTAX_10.Name = "_lblFinalReturnMonthTAX_10"
        Me._lblFinalReturnMonthTAX_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonthTAX_10.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonthTAX_10.TabIndex = 66
        Me._lblFinalReturnMonthTAX_10.Text = "Jan"
        Me._lblFinalReturnMonthTAX_10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonthTAX_11
        '
        Me._lblFinalReturnMonthTAX_11.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonthTAX_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonthTAX_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonthTAX_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonthTAX_11.Location = New System.Drawing.Point(474, 24)
        Me._lblFinalReturnMonthTAX_11.Name = "_lblFinalReturnMonthTAX_11"
        Me._lblFinalReturnMonthTAX_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonthTAX_11.Size = New System.Drawing.Size(25, 17)
        Me._lblFinalReturnMonthTAX_11.TabIndex = 65
        Me._lblFinalReturnMonthTAX_11.Text = "Jan"
        Me._lblFinalReturnMonthTAX_11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblFinalReturnMonthTAX_12
        '
        Me._lblFinalReturnMonthTAX_12.BackColor = System.Drawing.SystemColors.Control
        Me._lblFinalReturnMonthTAX_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFinalReturnMonthTAX_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFinalReturnMonthTAX_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFinalReturnMonthTAX_12.Location = New System.Drawing.Point(510, 13)
        Me._lblFinalReturnMonthTAX_12.Name = "_lblFinalReturnMonthTAX_12"
        Me._lblFinalReturnMonthTAX_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFinalReturnMonthTAX_12.Size = New System.Drawing.Size(29, 25)
        Me._lblFinalReturnMonthTAX_12.TabIndex = 64
        Me._lblFinalReturnMonthTAX_12.Text = "Next Year"
        Me._lblFinalReturnMonthTAX_12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label11_1
        '
        Me._Label11_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label11_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label11_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label11_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label11_1.Location = New System.Drawing.Point(16, 24)
        Me._Label11_1.Name = "_Label11_1"
        Me._Label11_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label11_1.Size = New System.Drawing.Size(140, 17)
        Me._Label11_1.TabIndex = 79
        Me._Label11_1.Text = "Start Date of Financial Year"
        '
        '_Label12_1
        '
        Me._Label12_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label12_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label12_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label12_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label12_1.Location = New System.Drawing.Point(16, 48)
        Me._Label12_1.Name = "_Label12_1"
        Me._Label12_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label12_1.Size = New System.Drawing.Size(121, 17)
        Me._Label12_1.TabIndex = 78
        Me._Label12_1.Text = "Opening Cash Balance"
        '
        'ImgUnlocked
        '
        Me.ImgUnlocked.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImgUnlocked.Image = CType(resources.GetObject("ImgUnlocked.Image"), System.Drawing.Image)
        Me.ImgUnlocked.Location = New System.Drawing.Point(66, 432)
        Me.ImgUnlocked.Name = "ImgUnlocked"
        Me.ImgUnlocked.Size = New System.Drawing.Size(32, 32)
        Me.ImgUnlocked.TabIndex = 105
        Me.ImgUnlocked.TabStop = False
        '
        'ImgLocked
        '
        Me.ImgLocked.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImgLocked.Image = CType(resources.GetObject("ImgLocked.Image"), System.Drawing.Image)
        Me.ImgLocked.Location = New System.Drawing.Point(66, 432)
        Me.ImgLocked.Name = "ImgLocked"
        Me.ImgLocked.Size = New System.Drawing.Size(32, 32)
        Me.ImgLocked.TabIndex = 106
        Me.ImgLocked.TabStop = False
        Me.ImgLocked.Visible = False
        '
        'CmdPrintAll
        '
        Me.CmdPrintAll.BackColor = System.Drawing.SystemColors.Control
        Me.CmdPrintAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdPrintAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrintAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdPrintAll.Image = CType(resources.GetObject("CmdPrintAll.Image"), System.Drawing.Image)
        Me.CmdPrintAll.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CmdPrintAll.Location = New System.Drawing.Point(489, 438)
        Me.CmdPrintAll.Name = "CmdPrintAll"
        Me.CmdPrintAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdPrintAll.Size = New System.Drawing.Size(61, 25)
        Me.CmdPrintAll.TabIndex = 107
        Me.CmdPrintAll.Tag = "Print All..."
        Me.CmdPrintAll.Text = "All"
        Me.CmdPrintAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdPrintAll.UseVisualStyleBackColor = True
        '
        'PasswordGrid
        '
        Me.Controls.Add(Me.CmdPrintAll)
        Me.Controls.Add(Me.PicPasswordContainer)
        Me.Controls.Add(Me.CmdCompYears)
        Me.Controls.Add(Me.CmdPrint)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.CmdCalculate)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.ChkFinished)
        Me.Controls.Add(Me.VSFlexGrid1)
        Me.Controls.Add(Me.TxtHelpText)
        Me.Controls.Add(Me._fraStockReconcil_0)
        Me.Controls.Add(Me.ImgUnlocked)
        Me.Controls.Add(Me.ImgLocked)
        Me.Controls.Add(Me._fraTax_0)
        Me.Controls.Add(Me._fraTax_1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "PasswordGrid"
        Me.Size = New System.Drawing.Size(819, 470)
        Me.PicPasswordContainer.ResumeLayout(False)
        Me.PicPasswordContainer.PerformLayout()
        Me.MnuCalculation.ResumeLayout(False)
        CType(Me.VSFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me._fraStockReconcil_0.ResumeLayout(False)
        Me._fraTax_0.ResumeLayout(False)
        Me._fraTax_0.PerformLayout()
        Me._Frame4_0.ResumeLayout(False)
        Me._Frame6_0.ResumeLayout(False)
        Me._Frame5_0.ResumeLayout(False)
        Me._fraTax_1.ResumeLayout(False)
        Me._fraTax_1.PerformLayout()
        Me._Frame4_1.ResumeLayout(False)
        Me._Frame4_1.PerformLayout()
        CType(Me.ImgUnlocked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgLocked, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
