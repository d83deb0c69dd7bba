Partial Class FrmYear
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tprYear = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.cmdRunall = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.ucYearControl = New BrisaLin.YearControl
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me._UcPasswordGrid_0 = New BrisaLin.PasswordGrid
        Me._TabStripSide_0 = New System.Windows.Forms.TabControl
        Me.TabPage14 = New System.Windows.Forms.TabPage
        Me._TabStripTop_0 = New System.Windows.Forms.TabControl
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me._UcPasswordGrid_1 = New BrisaLin.PasswordGrid
        Me._TabStripSide_1 = New System.Windows.Forms.TabControl
        Me.TabPage15 = New System.Windows.Forms.TabPage
        Me._TabStripTop_1 = New System.Windows.Forms.TabControl
        Me.TabPage9 = New System.Windows.Forms.TabPage
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me._UcPasswordGrid_2 = New BrisaLin.PasswordGrid
        Me._TabStripSide_2 = New System.Windows.Forms.TabControl
        Me.TabPage16 = New System.Windows.Forms.TabPage
        Me._TabStripTop_2 = New System.Windows.Forms.TabControl
        Me.TabPage10 = New System.Windows.Forms.TabPage
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me._UcPasswordGrid_3 = New BrisaLin.PasswordGrid
        Me._TabStripSide_3 = New System.Windows.Forms.TabControl
        Me.TabPage17 = New System.Windows.Forms.TabPage
        Me._TabStripTop_3 = New System.Windows.Forms.TabControl
        Me.TabPage11 = New System.Windows.Forms.TabPage
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me._UcPasswordGrid_4 = New BrisaLin.PasswordGrid
        Me._TabStripSide_4 = New System.Windows.Forms.TabControl
        Me.TabPage18 = New System.Windows.Forms.TabPage
        Me._TabStripTop_4 = New System.Windows.Forms.TabControl
        Me.TabPage12 = New System.Windows.Forms.TabPage
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me._UcPasswordGrid_5 = New BrisaLin.PasswordGrid
        Me._TabStripSide_5 = New System.Windows.Forms.TabControl
        Me.TabPage19 = New System.Windows.Forms.TabPage
        Me._TabStripTop_5 = New System.Windows.Forms.TabControl
        Me.TabPage13 = New System.Windows.Forms.TabPage
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tprYear.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me._TabStripSide_0.SuspendLayout()
        Me._TabStripTop_0.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me._TabStripSide_1.SuspendLayout()
        Me._TabStripTop_1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me._TabStripSide_2.SuspendLayout()
        Me._TabStripTop_2.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me._TabStripSide_3.SuspendLayout()
        Me._TabStripTop_3.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me._TabStripSide_4.SuspendLayout()
        Me._TabStripTop_4.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me._TabStripSide_5.SuspendLayout()
        Me._TabStripTop_5.SuspendLayout()
        Me.SuspendLayout()
        '
        'tprYear
        '
        Me.tprYear.Controls.Add(Me.TabPage1)
        Me.tprYear.Controls.Add(Me.TabPage2)
        Me.tprYear.Controls.Add(Me.TabPage3)
        Me.tprYear.Controls.Add(Me.TabPage4)
        Me.tprYear.Controls.Add(Me.TabPage5)
        Me.tprYear.Controls.Add(Me.TabPage6)
        Me.tprYear.Controls.Add(Me.TabPage7)
        Me.tprYear.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tprYear.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.tprYear.ItemSize = New System.Drawing.Size(50, 43)
        Me.tprYear.Location = New System.Drawing.Point(0, 0)
        Me.tprYear.Name = "tprYear"
        Me.tprYear.SelectedIndex = 0
        Me.tprYear.Size = New System.Drawing.Size(692, 513)
        Me.tprYear.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tprYear.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.cmdRunall)
        Me.TabPage1.Controls.Add(Me.cmdOK)
        Me.TabPage1.Controls.Add(Me.cmdCancel)
        Me.TabPage1.Controls.Add(Me.ucYearControl)
        Me.TabPage1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabPage1.Location = New System.Drawing.Point(4, 47)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(684, 462)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        '
        'cmdRunall
        '
        Me.cmdRunall.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRunall.Location = New System.Drawing.Point(368, 430)
        Me.cmdRunall.Name = "cmdRunall"
        Me.cmdRunall.Size = New System.Drawing.Size(96, 24)
        Me.cmdRunall.TabIndex = 2
        Me.cmdRunall.Text = "Run All Calcs"
        Me.cmdRunall.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(470, 430)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(96, 24)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "Save"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(572, 430)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(96, 24)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "Close"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'ucYearControl
        '
        Me.ucYearControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucYearControl.CurrencyConversionRate = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ucYearControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ucYearControl.HasChanged = True
        Me.ucYearControl.HasCombined4YearMarket = False
        Me.ucYearControl.HasSheepBeef = False
        Me.ucYearControl.Location = New System.Drawing.Point(0, 0)
        Me.ucYearControl.Mode = ElriDor.ClsGlobal.EmEditMode.emNone
        Me.ucYearControl.Name = "ucYearControl"
        Me.ucYearControl.Other2Name = "Other2"
        Me.ucYearControl.OtherName = "Other"
        Me.ucYearControl.Password = ""
        Me.ucYearControl.RegisteredFlag = False
        Me.ucYearControl.SheepBeefPercent = 0
        Me.ucYearControl.Size = New System.Drawing.Size(684, 424)
        Me.ucYearControl.TabIndex = 3
        Me.ucYearControl.YearID = 0
        Me.ucYearControl.YearStart = 0
        Me.ucYearControl.YearYear = "1950"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me._UcPasswordGrid_0)
        Me.TabPage2.Controls.Add(Me._TabStripSide_0)
        Me.TabPage2.Controls.Add(Me._TabStripTop_0)
        Me.TabPage2.Location = New System.Drawing.Point(4, 47)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(684, 462)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Financial"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        '_UcPasswordGrid_0
        '
        Me._UcPasswordGrid_0.BackColor = System.Drawing.SystemColors.Control
        Me._UcPasswordGrid_0.Dirty = True
        Me._UcPasswordGrid_0.DisplayYears = 1
        Me._UcPasswordGrid_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me._UcPasswordGrid_0.FarmID = 0
        Me._UcPasswordGrid_0.FarmName = ""
        Me._UcPasswordGrid_0.FinancialOnly = False
        Me._UcPasswordGrid_0.Finished_Renamed = False
        Me._UcPasswordGrid_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._UcPasswordGrid_0.FundsReceived = 1
        Me._UcPasswordGrid_0.HasCombined4YearMarket = False
        Me._UcPasswordGrid_0.HasSheepBeef = False
        Me._UcPasswordGrid_0.Hide2ndStocktype = False
        Me._UcPasswordGrid_0.LocaleID = ""
        Me._UcPasswordGrid_0.Location = New System.Drawing.Point(37, 46)
        Me._UcPasswordGrid_0.Monthly = False
        Me._UcPasswordGrid_0.Name = "_UcPasswordGrid_0"
        Me._UcPasswordGrid_0.Notes = ""
        Me._UcPasswordGrid_0.OpeningBalance = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UcPasswordGrid_0.Other2Name = ""
        Me._UcPasswordGrid_0.OtherName = ""
        Me._UcPasswordGrid_0.OwnerName = ""
        Me._UcPasswordGrid_0.Password = ""
        Me._UcPasswordGrid_0.PasswordOK = False
        Me._UcPasswordGrid_0.PasswordSection = BrisaLin.PasswordGrid.EnumPasswordSection.psGeneralFinanical
        Me._UcPasswordGrid_0.PaymentsMade = 1
        Me._UcPasswordGrid_0.ReportName = ""
        Me._UcPasswordGrid_0.RsGridData = Nothing
        Me._UcPasswordGrid_0.SectionID = 0
        Me._UcPasswordGrid_0.SheepBeefPercent = 0
        Me._UcPasswordGrid_0.SheepBeefPresent = False
        Me._UcPasswordGrid_0.SheepPresent = False
        Me._UcPasswordGrid_0.ShowHelpTips = False
        Me._UcPasswordGrid_0.Size = New System.Drawing.Size(647, 416)
        Me._UcPasswordGrid_0.StartFinancialYear = 1
        Me._UcPasswordGrid_0.StockRec = False
        Me._UcPasswordGrid_0.TabIndex = 2
        Me._UcPasswordGrid_0.TriggerFinished = False
        Me._UcPasswordGrid_0.YearID = 0
        Me._UcPasswordGrid_0.YearName = ""
        '
        '_TabStripSide_0
        '
        Me._TabStripSide_0.Alignment = System.Windows.Forms.TabAlignment.Left
        Me._TabStripSide_0.Controls.Add(Me.TabPage14)
        Me._TabStripSide_0.Dock = System.Windows.Forms.DockStyle.Left
        Me._TabStripSide_0.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me._TabStripSide_0.ItemSize = New System.Drawing.Size(100, 37)
        Me._TabStripSide_0.Location = New System.Drawing.Point(0, 46)
        Me._TabStripSide_0.Multiline = True
        Me._TabStripSide_0.Name = "_TabStripSide_0"
        Me._TabStripSide_0.SelectedIndex = 0
        Me._TabStripSide_0.Size = New System.Drawing.Size(37, 416)
        Me._TabStripSide_0.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me._TabStripSide_0.TabIndex = 1
        '
        'TabPage14
        '
        Me.TabPage14.Location = New System.Drawing.Point(41, 4)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage14.Size = New System.Drawing.Size(0, 408)
        Me.TabPage14.TabIndex = 0
        Me.TabPage14.Text = "TabPage14"
        Me.TabPage14.UseVisualStyleBackColor = True
        '
        '_TabStripTop_0
        '
        Me._TabStripTop_0.Controls.Add(Me.TabPage8)
        Me._TabStripTop_0.Dock = System.Windows.Forms.DockStyle.Top
        Me._TabStripTop_0.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me._TabStripTop_0.ItemSize = New System.Drawing.Size(OP_PROFIT_STOCK_CATEGORY, 36)
        Me._TabStripTop_0.Location = New System.Drawing.Point(0, 0)
        Me._TabStripTop_0.Name = "_TabStripTop_0"
        Me._TabStripTop_0.SelectedIndex = 0
        Me._TabStripTop_0.Size = New System.Drawing.Size(684, 46)
        Me._TabStripTop_0.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me._TabStripTop_0.TabIndex = 0
        '
        'TabPage8
        '
        Me.TabPage8.Location = New System.Drawing.Point(4, 40)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(676, 2)
        Me.TabPage8.TabIndex = 0
        Me.TabPage8.Text = "TabPage8"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me._UcPasswordGrid_1)
        Me.TabPage3.Controls.Add(Me._TabStripSide_1)
        Me.TabPage3.Controls.Add(Me._TabStripTop_1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 47)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(684, 462)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Livestock"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        '_UcPasswordGrid_1
        '
        Me._UcPasswordGrid_1.BackColor = System.Drawing.SystemColors.Control
        Me._UcPasswordGrid_1.Dirty = True
        Me._UcPasswordGrid_1.DisplayYears = 1
        Me._UcPasswordGrid_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me._UcPasswordGrid_1.FarmID = 0
        Me._UcPasswordGrid_1.FarmName = ""
        Me._UcPasswordGrid_1.FinancialOnly = False
        Me._UcPasswordGrid_1.Finished_Renamed = False
        Me._UcPasswordGrid_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._UcPasswordGrid_1.FundsReceived = 1
        Me._UcPasswordGrid_1.HasCombined4YearMarket = False
        Me._UcPasswordGrid_1.HasSheepBeef = False
        Me._UcPasswordGrid_1.Hide2ndStocktype = False
        Me._UcPasswordGrid_1.LocaleID = ""
        Me._UcPasswordGrid_1.Location = New System.Drawing.Point(37, 36)
        Me._UcPasswordGrid_1.Monthly = False
        Me._UcPasswordGrid_1.Name = "_UcPasswordGrid_1"
        Me._UcPasswordGrid_1.Notes = ""
        Me._UcPasswordGrid_1.OpeningBalance = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UcPasswordGrid_1.Other2Name = ""
        Me._UcPasswordGrid_1.OtherName = ""
        Me._UcPasswordGrid_1.OwnerName = ""
        Me._UcPasswordGrid_1.Password = ""
        Me._UcPasswordGrid_1.PasswordOK = False
        Me._UcPasswordGrid_1.PasswordSection = BrisaLin.PasswordGrid.EnumPasswordSection.psGeneralFinanical
        Me._UcPasswordGrid_1.PaymentsMade = 1
        Me._UcPasswordGrid_1.ReportName = ""
        Me._UcPasswordGrid_1.RsGridData = Nothing
        Me._UcPasswordGrid_1.SectionID = 0
        Me._UcPasswordGrid_1.SheepBeefPercent = 0
        Me._UcPasswordGrid_1.SheepBeefPresent = False
        Me._UcPasswordGrid_1.SheepPresent = False
        Me._UcPasswordGrid_1.ShowHelpTips = False
        Me._UcPasswordGrid_1.Size = New System.Drawing.Size(647, 426)
        Me._UcPasswordGrid_1.StartFinancialYear = 1
        Me._UcPasswordGrid_1.StockRec = False
        Me._UcPasswordGrid_1.TabIndex = 3
        Me._UcPasswordGrid_1.TriggerFinished = False
        Me._UcPasswordGrid_1.YearID = 0
        Me._UcPasswordGrid_1.YearName = ""
        '
        '_TabStripSide_1
        '
        Me._TabStripSide_1.Alignment = System.Windows.Forms.TabAlignment.Left
        Me._TabStripSide_1.Controls.Add(Me.TabPage15)
        Me._TabStripSide_1.Dock = System.Windows.Forms.DockStyle.Left
        Me._TabStripSide_1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me._TabStripSide_1.ItemSize = New System.Drawing.Size(100, 37)
        Me._TabStripSide_1.Location = New System.Drawing.Point(0, 36)
        Me._TabStripSide_1.Multiline = True
        Me._TabStripSide_1.Name = "_TabStripSide_1"
        Me._TabStripSide_1.SelectedIndex = 0
        Me._TabStripSide_1.Size = New System.Drawing.Size(37, 426)
        Me._TabStripSide_1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me._TabStripSide_1.TabIndex = 2
        '
        'TabPage15
        '
        Me.TabPage15.Location = New System.Drawing.Point(41, 4)
        Me.TabPage15.Name = "TabPage15"
        Me.TabPage15.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage15.Size = New System.Drawing.Size(0, 418)
        Me.TabPage15.TabIndex = 0
        Me.TabPage15.Text = "TabPage15"
        Me.TabPage15.UseVisualStyleBackColor = True
        '
        '_TabStripTop_1
        '
        Me._TabStripTop_1.Controls.Add(Me.TabPage9)
        Me._TabStripTop_1.Dock = System.Windows.Forms.DockStyle.Top
        Me._TabStripTop_1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me._TabStripTop_1.ItemSize = New System.Drawing.Size(OP_PROFIT_STOCK_CATEGORY, 36)
        Me._TabStripTop_1.Location = New System.Drawing.Point(0, 0)
        Me._TabStripTop_1.Name = "_TabStripTop_1"
        Me._TabStripTop_1.SelectedIndex = 0
        Me._TabStripTop_1.Size = New System.Drawing.Size(684, 36)
        Me._TabStripTop_1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me._TabStripTop_1.TabIndex = 1
        '
        'TabPage9
        '
        Me.TabPage9.Location = New System.Drawing.Point(4, 40)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(676, 0)
        Me.TabPage9.TabIndex = 0
        Me.TabPage9.Text = "TabPage9"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me._UcPasswordGrid_2)
        Me.TabPage4.Controls.Add(Me._TabStripSide_2)
        Me.TabPage4.Controls.Add(Me._TabStripTop_2)
        Me.TabPage4.Location = New System.Drawing.Point(4, 47)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(684, 462)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Feed"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        '_UcPasswordGrid_2
        '
        Me._UcPasswordGrid_2.BackColor = System.Drawing.SystemColors.Control
        Me._UcPasswordGrid_2.Dirty = True
        Me._UcPasswordGrid_2.DisplayYears = 1
        Me._UcPasswordGrid_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me._UcPasswordGrid_2.FarmID = 0
        Me._UcPasswordGrid_2.FarmName = ""
        Me._UcPasswordGrid_2.FinancialOnly = False
        Me._UcPasswordGrid_2.Finished_Renamed = False
        Me._UcPasswordGrid_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._UcPasswordGrid_2.FundsReceived = 1
        Me._UcPasswordGrid_2.HasCombined4YearMarket = False
        Me._UcPasswordGrid_2.HasSheepBeef = False
        Me._UcPasswordGrid_2.Hide2ndStocktype = False
        Me._UcPasswordGrid_2.LocaleID = ""
        Me._UcPasswordGrid_2.Location = New System.Drawing.Point(37, 36)
        Me._UcPasswordGrid_2.Monthly = False
        Me._UcPasswordGrid_2.Name = "_UcPasswordGrid_2"
        Me._UcPasswordGrid_2.Notes = ""
        Me._UcPasswordGrid_2.OpeningBalance = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UcPasswordGrid_2.Other2Name = ""
        Me._UcPasswordGrid_2.OtherName = ""
        Me._UcPasswordGrid_2.OwnerName = ""
        Me._UcPasswordGrid_2.Password = ""
        Me._UcPasswordGrid_2.PasswordOK = False
        Me._UcPasswordGrid_2.PasswordSection = BrisaLin.PasswordGrid.EnumPasswordSection.psGeneralFinanical
        Me._UcPasswordGrid_2.PaymentsMade = 1
        Me._UcPasswordGrid_2.ReportName = ""
        Me._UcPasswordGrid_2.RsGridData = Nothing
        Me._UcPasswordGrid_2.SectionID = 0
        Me._UcPasswordGrid_2.SheepBeefPercent = 0
        Me._UcPasswordGrid_2.SheepBeefPresent = False
        Me._UcPasswordGrid_2.SheepPresent = False
        Me._UcPasswordGrid_2.ShowHelpTips = False
        Me._UcPasswordGrid_2.Size = New System.Drawing.Size(647, 426)
        Me._UcPasswordGrid_2.StartFinancialYear = 1
        Me._UcPasswordGrid_2.StockRec = False
        Me._UcPasswordGrid_2.TabIndex = 4
        Me._UcPasswordGrid_2.TriggerFinished = False
        Me._UcPasswordGrid_2.YearID = 0
        Me._UcPasswordGrid_2.YearName = ""
        '
        '_TabStripSide_2
        '
        Me._TabStripSide_2.Alignment = System.Windows.Forms.TabAlignment.Left
        Me._TabStripSide_2.Controls.Add(Me.TabPage16)
        Me._TabStripSide_2.Dock = System.Windows.Forms.DockStyle.Left
        Me._TabStripSide_2.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me._TabStripSide_2.ItemSize = New System.Drawing.Size(100, 37)
        Me._TabStripSide_2.Location = New System.Drawing.Point(0, 36)
        Me._TabStripSide_2.Multiline = True
        Me._TabStripSide_2.Name = "_TabStripSide_2"
        Me._TabStripSide_2.SelectedIndex = 0
        Me._TabStripSide_2.Size = New System.Drawing.Size(37, 426)
        Me._TabStripSide_2.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me._TabStripSide_2.TabIndex = 2
        '
        'TabPage16
        '
        Me.TabPage16.Location = New System.Drawing.Point(41, 4)
        Me.TabPage16.Name = "TabPage16"
        Me.TabPage16.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage16.Size = New System.Drawing.Size(0, 418)
        Me.TabPage16.TabIndex = 0
        Me.TabPage16.Text = "TabPage16"
        Me.TabPage16.UseVisualStyleBackColor = True
        '
        '_TabStripTop_2
        '
        Me._TabStripTop_2.Controls.Add(Me.TabPage10)
        Me._TabStripTop_2.Dock = System.Windows.Forms.DockStyle.Top
        Me._TabStripTop_2.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me._TabStripTop_2.ItemSize = New System.Drawing.Size(OP_PROFIT_STOCK_CATEGORY, 36)
        Me._TabStripTop_2.Location = New System.Drawing.Point(0, 0)
        Me._TabStripTop_2.Name = "_TabStripTop_2"
        Me._TabStripTop_2.SelectedIndex = 0
        Me._TabStripTop_2.Size = New System.Drawing.Size(684, 36)
        Me._TabStripTop_2.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me._TabStripTop_2.TabIndex = 1
        '
        'TabPage10
        '
        Me.TabPage10.Location = New System.Drawing.Point(4, 40)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage10.Size = New System.Drawing.Size(676, 0)
        Me.TabPage10.TabIndex = 0
        Me.TabPage10.Text = "TabPage10"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me._UcPasswordGrid_3)
        Me.TabPage5.Controls.Add(Me._TabStripSide_3)
        Me.TabPage5.Controls.Add(Me._TabStripTop_3)
        Me.TabPage5.Location = New System.Drawing.Point(4, 47)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(684, 462)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Land & Adjustments"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        '_UcPasswordGrid_3
        '
        Me._UcPasswordGrid_3.BackColor = System.Drawing.SystemColors.Control
        Me._UcPasswordGrid_3.Dirty = True
        Me._UcPasswordGrid_3.DisplayYears = 1
        Me._UcPasswordGrid_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me._UcPasswordGrid_3.FarmID = 0
        Me._UcPasswordGrid_3.FarmName = ""
        Me._UcPasswordGrid_3.FinancialOnly = False
        Me._UcPasswordGrid_3.Finished_Renamed = False
        Me._UcPasswordGrid_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._UcPasswordGrid_3.FundsReceived = 1
        Me._UcPasswordGrid_3.HasCombined4YearMarket = False
        Me._UcPasswordGrid_3.HasSheepBeef = False
        Me._UcPasswordGrid_3.Hide2ndStocktype = False
        Me._UcPasswordGrid_3.LocaleID = ""
        Me._UcPasswordGrid_3.Location = New System.Drawing.Point(37, 36)
        Me._UcPasswordGrid_3.Monthly = False
        Me._UcPasswordGrid_3.Name = "_UcPasswordGrid_3"
        Me._UcPasswordGrid_3.Notes = ""
        Me._UcPasswordGrid_3.OpeningBalance = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UcPasswordGrid_3.Other2Name = ""
        Me._UcPasswordGrid_3.OtherName = ""
        Me._UcPasswordGrid_3.OwnerName = ""
        Me._UcPasswordGrid_3.Password = ""
        Me._UcPasswordGrid_3.PasswordOK = False
        Me._UcPasswordGrid_3.PasswordSection = BrisaLin.PasswordGrid.EnumPasswordSection.psGeneralFinanical
        Me._UcPasswordGrid_3.PaymentsMade = 1
        Me._UcPasswordGrid_3.ReportName = ""
        Me._UcPasswordGrid_3.RsGridData = Nothing
        Me._UcPasswordGrid_3.SectionID = 0
        Me._UcPasswordGrid_3.SheepBeefPercent = 0
        Me._UcPasswordGrid_3.SheepBeefPresent = False
        Me._UcPasswordGrid_3.SheepPresent = False
        Me._UcPasswordGrid_3.ShowHelpTips = False
        Me._UcPasswordGrid_3.Size = New System.Drawing.Size(647, 426)
        Me._UcPasswordGrid_3.StartFinancialYear = 1
        Me._UcPasswordGrid_3.StockRec = False
        Me._UcPasswordGrid_3.TabIndex = 4
        Me._UcPasswordGrid_3.TriggerFinished = False
        Me._UcPasswordGrid_3.YearID = 0
        Me._UcPasswordGrid_3.YearName = ""
        '
        '_TabStripSide_3
        '
        Me._TabStripSide_3.Alignment = System.Windows.Forms.TabAlignment.Left
        Me._TabStripSide_3.Controls.Add(Me.TabPage17)
        Me._TabStripSide_3.Dock = System.Windows.Forms.DockStyle.Left
        Me._TabStripSide_3.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me._TabStripSide_3.ItemSize = New System.Drawing.Size(100, 37)
        Me._TabStripSide_3.Location = New System.Drawing.Point(0, 36)
        Me._TabStripSide_3.Multiline = True
        Me._TabStripSide_3.Name = "_TabStripSide_3"
        Me._TabStripSide_3.SelectedIndex = 0
        Me._TabStripSide_3.Size = New System.Drawing.Size(37, 426)
        Me._TabStripSide_3.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me._TabStripSide_3.TabIndex = 2
        '
        'TabPage17
        '
        Me.TabPage17.Location = New System.Drawing.Point(41, 4)
        Me.TabPage17.Name = "TabPage17"
        Me.TabPage17.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage17.Size = New System.Drawing.Size(0, 418)
        Me.TabPage17.TabIndex = 0
        Me.TabPage17.Text = "TabPage17"
        Me.TabPage17.UseVisualStyleBackColor = True
        '
        '_TabStripTop_3
        '
        Me._TabStripTop_3.Controls.Add(Me.TabPage11)
        Me._TabStripTop_3.Dock = System.Windows.Forms.DockStyle.Top
        Me._TabStripTop_3.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me._TabStripTop_3.ItemSize = New System.Drawing.Size(OP_PROFIT_STOCK_CATEGORY, 36)
        Me._TabStripTop_3.Location = New System.Drawing.Point(0, 0)
        Me._TabStripTop_3.Name = "_TabStripTop_3"
        Me._TabStripTop_3.SelectedIndex = 0
        Me._TabStripTop_3.Size = New System.Drawing.Size(684, 36)
        Me._TabStripTop_3.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me._TabStripTop_3.TabIndex = 1
        '
        'TabPage11
        '
        Me.TabPage11.Location = New System.Drawing.Point(4, 40)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage11.Size = New System.Drawing.Size(676, 0)
        Me.TabPage11.TabIndex = 0
        Me.TabPage11.Text = "TabPage11"
        Me.TabPage11.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me._UcPasswordGrid_4)
        Me.TabPage6.Controls.Add(Me._TabStripSide_4)
        Me.TabPage6.Controls.Add(Me._TabStripTop_4)
        Me.TabPage6.Location = New System.Drawing.Point(4, 47)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(684, 462)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Cashflow"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        '_UcPasswordGrid_4
        '
        Me._UcPasswordGrid_4.BackColor = System.Drawing.SystemColors.Control
        Me._UcPasswordGrid_4.Dirty = True
        Me._UcPasswordGrid_4.DisplayYears = 1
        Me._UcPasswordGrid_4.Dock = System.Windows.Forms.DockStyle.Fill
        Me._UcPasswordGrid_4.FarmID = 0
        Me._UcPasswordGrid_4.FarmName = ""
        Me._UcPasswordGrid_4.FinancialOnly = False
        Me._UcPasswordGrid_4.Finished_Renamed = False
        Me._UcPasswordGrid_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._UcPasswordGrid_4.FundsReceived = 1
        Me._UcPasswordGrid_4.HasCombined4YearMarket = False
        Me._UcPasswordGrid_4.HasSheepBeef = False
        Me._UcPasswordGrid_4.Hide2ndStocktype = False
        Me._UcPasswordGrid_4.LocaleID = ""
        Me._UcPasswordGrid_4.Location = New System.Drawing.Point(37, 36)
        Me._UcPasswordGrid_4.Monthly = False
        Me._UcPasswordGrid_4.Name = "_UcPasswordGrid_4"
        Me._UcPasswordGrid_4.Notes = ""
        Me._UcPasswordGrid_4.OpeningBalance = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UcPasswordGrid_4.Other2Name = ""
        Me._UcPasswordGrid_4.OtherName = ""
        Me._UcPasswordGrid_4.OwnerName = ""
        Me._UcPasswordGrid_4.Password = ""
        Me._UcPasswordGrid_4.PasswordOK = False
        Me._UcPasswordGrid_4.PasswordSection = BrisaLin.PasswordGrid.EnumPasswordSection.psGeneralFinanical
        Me._UcPasswordGrid_4.PaymentsMade = 1
        Me._UcPasswordGrid_4.ReportName = ""
        Me._UcPasswordGrid_4.RsGridData = Nothing
        Me._UcPasswordGrid_4.SectionID = 0
        Me._UcPasswordGrid_4.SheepBeefPercent = 0
        Me._UcPasswordGrid_4.SheepBeefPresent = False
        Me._UcPasswordGrid_4.SheepPresent = False
        Me._UcPasswordGrid_4.ShowHelpTips = False
        Me._UcPasswordGrid_4.Size = New System.Drawing.Size(647, 426)
        Me._UcPasswordGrid_4.StartFinancialYear = 1
        Me._UcPasswordGrid_4.StockRec = False
        Me._UcPasswordGrid_4.TabIndex = 4
        Me._UcPasswordGrid_4.TriggerFinished = False
        Me._UcPasswordGrid_4.YearID = 0
        Me._UcPasswordGrid_4.YearName = ""
        '
        '_TabStripSide_4
        '
        Me._TabStripSide_4.Alignment = System.Windows.Forms.TabAlignment.Left
        Me._TabStripSide_4.Controls.Add(Me.TabPage18)
        Me._TabStripSide_4.Dock = System.Windows.Forms.DockStyle.Left
        Me._TabStripSide_4.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me._TabStripSide_4.ItemSize = New System.Drawing.Size(100, 37)
        Me._TabStripSide_4.Location = New System.Drawing.Point(0, 36)
        Me._TabStripSide_4.Multiline = True
        Me._TabStripSide_4.Name = "_TabStripSide_4"
        Me._TabStripSide_4.SelectedIndex = 0
        Me._TabStripSide_4.Size = New System.Drawing.Size(37, 426)
        Me._TabStripSide_4.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me._TabStripSide_4.TabIndex = 2
        '
        'TabPage18
        '
        Me.TabPage18.Location = New System.Drawing.Point(41, 4)
        Me.TabPage18.Name = "TabPage18"
        Me.TabPage18.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage18.Size = New System.Drawing.Size(0, 418)
        Me.TabPage18.TabIndex = 0
        Me.TabPage18.Text = "TabPage18"
        Me.TabPage18.UseVisualStyleBackColor = True
        '
        '_TabStripTop_4
        '
        Me._TabStripTop_4.Controls.Add(Me.TabPage12)
        Me._TabStripTop_4.Dock = System.Windows.Forms.DockStyle.Top
        Me._TabStripTop_4.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me._TabStripTop_4.ItemSize = New System.Drawing.Size(OP_PROFIT_STOCK_CATEGORY, 36)
        Me._TabStripTop_4.Location = New System.Drawing.Point(0, 0)
        Me._TabStripTop_4.Name = "_TabStripTop_4"
        Me._TabStripTop_4.SelectedIndex = 0
        Me._TabStripTop_4.Size = New System.Drawing.Size(684, 36)
        Me._TabStripTop_4.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me._TabStripTop_4.TabIndex = 1
        '
        'TabPage12
        '
        Me.TabPage12.Location = New System.Drawing.Point(4, 40)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage12.Size = New System.Drawing.Size(676, 0)
        Me.TabPage12.TabIndex = 0
        Me.TabPage12.Text = "TabPage12"
        Me.TabPage12.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage7.Controls.Add(Me._UcPasswordGrid_5)
        Me.TabPage7.Controls.Add(Me._TabStripSide_5)
        Me.TabPage7.Controls.Add(Me._TabStripTop_5)
        Me.TabPage7.Location = New System.Drawing.Point(4, 47)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(684, 462)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Reports"
        '
        '_UcPasswordGrid_5
        '
        Me._UcPasswordGrid_5.Dirty = True
        Me._UcPasswordGrid_5.DisplayYears = 1
        Me._UcPasswordGrid_5.Dock = System.Windows.Forms.DockStyle.Fill
        Me._UcPasswordGrid_5.FarmID = 0
        Me._UcPasswordGrid_5.FarmName = ""
        Me._UcPasswordGrid_5.FinancialOnly = False
        Me._UcPasswordGrid_5.Finished_Renamed = False
        Me._UcPasswordGrid_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._UcPasswordGrid_5.FundsReceived = 1
        Me._UcPasswordGrid_5.HasCombined4YearMarket = False
        Me._UcPasswordGrid_5.HasSheepBeef = False
        Me._UcPasswordGrid_5.Hide2ndStocktype = False
        Me._UcPasswordGrid_5.LocaleID = ""
        Me._UcPasswordGrid_5.Location = New System.Drawing.Point(37, 36)
        Me._UcPasswordGrid_5.Monthly = False
        Me._UcPasswordGrid_5.Name = "_UcPasswordGrid_5"
        Me._UcPasswordGrid_5.Notes = ""
        Me._UcPasswordGrid_5.OpeningBalance = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UcPasswordGrid_5.Other2Name = ""
        Me._UcPasswordGrid_5.OtherName = ""
        Me._UcPasswordGrid_5.OwnerName = ""
        Me._UcPasswordGrid_5.Password = ""
        Me._UcPasswordGrid_5.PasswordOK = False
        Me._UcPasswordGrid_5.PasswordSection = BrisaLin.PasswordGrid.EnumPasswordSection.psGeneralFinanical
        Me._UcPasswordGrid_5.PaymentsMade = 1
        Me._UcPasswordGrid_5.ReportName = ""
        Me._UcPasswordGrid_5.RsGridData = Nothing
        Me._UcPasswordGrid_5.SectionID = 0
        Me._UcPasswordGrid_5.SheepBeefPercent = 0
        Me._UcPasswordGrid_5.SheepBeefPresent = False
        Me._UcPasswordGrid_5.SheepPresent = False
        Me._UcPasswordGrid_5.ShowHelpTips = False
        Me._UcPasswordGrid_5.Size = New System.Drawing.Size(647, 426)
        Me._UcPasswordGrid_5.StartFinancialYear = 1
        Me._UcPasswordGrid_5.StockRec = False
        Me._UcPasswordGrid_5.TabIndex = 4
        Me._UcPasswordGrid_5.TriggerFinished = False
        Me._UcPasswordGrid_5.YearID = 0
        Me._UcPasswordGrid_5.YearName = ""
        '
        '_TabStripSide_5
        '
        Me._TabStripSide_5.Alignment = System.Windows.Forms.TabAlignment.Left
        Me._TabStripSide_5.Controls.Add(Me.TabPage19)
        Me._TabStripSide_5.Dock = System.Windows.Forms.DockStyle.Left
        Me._TabStripSide_5.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me._TabStripSide_5.ItemSize = New System.Drawing.Size(100, 37)
        Me._TabStripSide_5.Location = New System.Drawing.Point(0, 36)
        Me._TabStripSide_5.Multiline = True
        Me._TabStripSide_5.Name = "_TabStripSide_5"
        Me._TabStripSide_5.SelectedIndex = 0
        Me._TabStripSide_5.Size = New System.Drawing.Size(37, 426)
        Me._TabStripSide_5.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me._TabStripSide_5.TabIndex = 2
        '
        'TabPage19
        '
        Me.TabPage19.Location = New System.Drawing.Point(41, 4)
        Me.TabPage19.Name = "TabPage19"
        Me.TabPage19.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage19.Size = New System.Drawing.Size(0, 418)
        Me.TabPage19.TabIndex = 0
        Me.TabPage19.Text = "TabPage19"
        Me.TabPage19.UseVisualStyleBackColor = True
        '
        '_TabStripTop_5
        '
        Me._TabStripTop_5.Controls.Add(Me.TabPage13)
        Me._TabStripTop_5.Dock = System.Windows.Forms.DockStyle.Top
        Me._TabStripTop_5.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me._TabStripTop_5.ItemSize = New System.Drawing.Size(OP_PROFIT_STOCK_CATEGORY, 36)
        Me._TabStripTop_5.Location = New System.Drawing.Point(0, 0)
        Me._TabStripTop_5.Name = "_TabStripTop_5"
        Me._TabStripTop_5.SelectedIndex = 0
        Me._TabStripTop_5.Size = New System.Drawing.Size(684, 36)
        Me._TabStripTop_5.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me._TabStripTop_5.TabIndex = 1
        '
        'TabPage13
        '
        Me.TabPage13.Location = New System.Drawing.Point(4, 40)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage13.Size = New System.Drawing.Size(676, 0)
        Me.TabPage13.TabIndex = 0
        Me.TabPage13.Text = "TabPage13"
        Me.TabPage13.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        '
        'FrmYear
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(692, 513)
        Me.Controls.Add(Me.tprYear)
        Me.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MinimumSize = New System.Drawing.Size(700, 547)
        Me.Name = "FrmYear"
        Me.Text = "Edit Year"
        Me.tprYear.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me._TabStripSide_0.ResumeLayout(False)
        Me._TabStripTop_0.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me._TabStripSide_1.ResumeLayout(False)
        Me._TabStripTop_1.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me._TabStripSide_2.ResumeLayout(False)
        Me._TabStripTop_2.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me._TabStripSide_3.ResumeLayout(False)
        Me._TabStripTop_3.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me._TabStripSide_4.ResumeLayout(False)
        Me._TabStripTop_4.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me._TabStripSide_5.ResumeLayout(False)
        Me._TabStripTop_5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
