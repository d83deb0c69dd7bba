Partial Class FrmYearAreaDetail
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmYearAreaDetail))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.CmdCancel = New System.Windows.Forms.Button
		Me.CmdOK = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me._xlabels_8 = New System.Windows.Forms.Label
		Me._txtField_2 = New System.Windows.Forms.TextBox
		Me.txtEffectiveYoung = New System.Windows.Forms.TextBox
		Me.txtEffectiveMilking = New System.Windows.Forms.TextBox
		Me._xlabels_3 = New System.Windows.Forms.Label
		Me._txtField_1 = New System.Windows.Forms.TextBox
		Me._xlabels_31 = New System.Windows.Forms.Label
		Me._chkFarmType_2 = New System.Windows.Forms.CheckBox
		Me._chkFarmType_6 = New System.Windows.Forms.CheckBox
		Me.CboOtherType = New System.Windows.Forms.ComboBox
		Me._chkFarmType_4 = New System.Windows.Forms.CheckBox
		Me._chkFarmType_3 = New System.Windows.Forms.CheckBox
		Me._chkFarmType_1 = New System.Windows.Forms.CheckBox
		Me._txtField_9 = New System.Windows.Forms.TextBox
		Me._txtField_8 = New System.Windows.Forms.TextBox
		Me._txtField_7 = New System.Windows.Forms.TextBox
		Me._txtField_6 = New System.Windows.Forms.TextBox
		Me._txtField_5 = New System.Windows.Forms.TextBox
		Me._txtField_4 = New System.Windows.Forms.TextBox
		Me._txtField_3 = New System.Windows.Forms.TextBox
		Me._txtField_0 = New System.Windows.Forms.TextBox
		Me._txtField_10 = New System.Windows.Forms.TextBox
		Me._txtField_11 = New System.Windows.Forms.TextBox
		Me.CboOther2Type = New System.Windows.Forms.ComboBox
		Me._chkFarmType_7 = New System.Windows.Forms.CheckBox
		Me._txtField_13 = New System.Windows.Forms.TextBox
		Me._txtField_12 = New System.Windows.Forms.TextBox
		Me._chkOtherProductType1_1 = New System.Windows.Forms.CheckBox
		Me._chkOtherProductType1_2 = New System.Windows.Forms.CheckBox
		Me._chkOtherProductType1_3 = New System.Windows.Forms.CheckBox
		Me._chkOtherProductType2_1 = New System.Windows.Forms.CheckBox
		Me._chkOtherProductType2_2 = New System.Windows.Forms.CheckBox
		Me._chkOtherProductType2_3 = New System.Windows.Forms.CheckBox
		Me._txtTotals_3 = New System.Windows.Forms.TextBox
		Me._txtTotals_13 = New System.Windows.Forms.TextBox
		Me._txtTotals_4 = New System.Windows.Forms.TextBox
		Me._txtTotals_12 = New System.Windows.Forms.TextBox
		Me._txtTotals_2 = New System.Windows.Forms.TextBox
		Me._txtField_14 = New System.Windows.Forms.TextBox
		Me._txtField_15 = New System.Windows.Forms.TextBox
		Me._chkFarmType_14 = New System.Windows.Forms.CheckBox
		Me._txtTotals_10 = New System.Windows.Forms.TextBox
		Me._txtTotals_9 = New System.Windows.Forms.TextBox
		Me._txtTotals_8 = New System.Windows.Forms.TextBox
		Me._txtTotals_11 = New System.Windows.Forms.TextBox
		Me._txtTotals_7 = New System.Windows.Forms.TextBox
		Me._txtTotals_6 = New System.Windows.Forms.TextBox
		Me._txtTotals_5 = New System.Windows.Forms.TextBox
		Me._txtTotals_1 = New System.Windows.Forms.TextBox
		Me._txtField_16 = New System.Windows.Forms.TextBox
		Me._txtField_17 = New System.Windows.Forms.TextBox
		Me._Line2_2 = New System.Windows.Forms.Label
		Me._Line2_0 = New System.Windows.Forms.Label
		Me._Line1_2 = New System.Windows.Forms.Label
		Me._Line1_1 = New System.Windows.Forms.Label
		Me._Line1_0 = New System.Windows.Forms.Label
		Me._xlabels_13 = New System.Windows.Forms.Label
		Me._xlabels_12 = New System.Windows.Forms.Label
		Me._xlabels_11 = New System.Windows.Forms.Label
		Me._xlabels_9 = New System.Windows.Forms.Label
		Me._xlabels_7 = New System.Windows.Forms.Label
		Me._xlabels_4 = New System.Windows.Forms.Label
		Me._xlabels_2 = New System.Windows.Forms.Label
		Me._xlabels_1 = New System.Windows.Forms.Label
		Me._xlabels_0 = New System.Windows.Forms.Label
		Me._xlabels_26 = New System.Windows.Forms.Label
		Me._Line1_3 = New System.Windows.Forms.Label
		Me._xlabels_23 = New System.Windows.Forms.Label
		Me._Line2_1 = New System.Windows.Forms.Label
		Me._Line2_3 = New System.Windows.Forms.Label
		Me._Line2_9 = New System.Windows.Forms.Label
		Me._Line2_10 = New System.Windows.Forms.Label
		Me._xlabels_25 = New System.Windows.Forms.Label
		Me._xlabels_24 = New System.Windows.Forms.Label
		Me._xlabels_6 = New System.Windows.Forms.Label
		Me._xlabels_29 = New System.Windows.Forms.Label
		Me._xlabels_21 = New System.Windows.Forms.Label
		Me._lblOther_10 = New System.Windows.Forms.Label
		Me._lblOther2_30 = New System.Windows.Forms.Label
		Me._xlabels_10 = New System.Windows.Forms.Label
		Me._xlabels_22 = New System.Windows.Forms.Label
		Me._Line1_4 = New System.Windows.Forms.Label
		Me._Line2_5 = New System.Windows.Forms.Label
		Me._xlabels_19 = New System.Windows.Forms.Label
		Me._xlabels_18 = New System.Windows.Forms.Label
		Me._xlabels_17 = New System.Windows.Forms.Label
		Me._Line2_7 = New System.Windows.Forms.Label
		Me._Line2_4 = New System.Windows.Forms.Label
		Me._xlabels_20 = New System.Windows.Forms.Label
		Me._xlabels_16 = New System.Windows.Forms.Label
		Me._xlabels_15 = New System.Windows.Forms.Label
		Me._xlabels_14 = New System.Windows.Forms.Label
		Me._Line2_6 = New System.Windows.Forms.Label
		Me._xlabels_5 = New System.Windows.Forms.Label
		Me._xlabels_27 = New System.Windows.Forms.Label
		Me._xlabels_28 = New System.Windows.Forms.Label
		Me._xlabels_30 = New System.Windows.Forms.Label
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'CmdCancel
		'
		Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdCancel.Location = New System.Drawing.Point(2, 504)
		Me.CmdCancel.Name = "CmdCancel"
		Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdCancel.Size = New System.Drawing.Size(91, 27)
		Me.CmdCancel.TabIndex = 82
		Me.CmdCancel.Text = "&Cancel"
		Me.CmdCancel.UseVisualStyleBackColor = True
		'
		'CmdOK
		'
		Me.CmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.CmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdOK.Location = New System.Drawing.Point(480, 504)
		Me.CmdOK.Name = "CmdOK"
		Me.CmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdOK.Size = New System.Drawing.Size(91, 27)
		Me.CmdOK.TabIndex = 81
		Me.CmdOK.Text = "&Accept"
		Me.CmdOK.UseVisualStyleBackColor = True
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me._txtField_2)
		Me.Frame1.Controls.Add(Me.txtEffectiveYoung)
		Me.Frame1.Controls.Add(Me.txtEffectiveMilking)
		Me.Frame1.Controls.Add(Me._xlabels_3)
		Me.Frame1.Controls.Add(Me._txtField_1)
		Me.Frame1.Controls.Add(Me._xlabels_31)
		Me.Frame1.Controls.Add(Me._chkFarmType_2)
		Me.Frame1.Controls.Add(Me._chkFarmType_6)
		Me.Frame1.Controls.Add(Me.CboOtherType)
		Me.Frame1.Controls.Add(Me._chkFarmType_4)
		Me.Frame1.Controls.Add(Me._chkFarmType_3)
		Me.Frame1.Controls.Add(Me._chkFarmType_1)
		Me.Frame1.Controls.Add(Me._txtField_9)
		Me.Frame1.Controls.Add(Me._txtField_8)
		Me.Frame1.Controls.Add(Me._txtField_7)
		Me.Frame1.Controls.Add(Me._txtField_6)
		Me.Frame1.Controls.Add(Me._txtField_5)
		Me.Frame1.Controls.Add(Me._txtField_4)
		Me.Frame1.Controls.Add(Me._txtField_3)
		Me.Frame1.Controls.Add(Me._txtField_0)
		Me.Frame1.Controls.Add(Me._txtField_10)
		Me.Frame1.Controls.Add(Me._txtField_11)
		Me.Frame1.Controls.Add(Me.CboOther2Type)
		Me.Frame1.Controls.Add(Me._chkFarmType_7)
		Me.Frame1.Controls.Add(Me._txtField_13)
		Me.Frame1.Controls.Add(Me._txtField_12)
		Me.Frame1.Controls.Add(Me._chkOtherProductType1_1)
		Me.Frame1.Controls.Add(Me._chkOtherProductType1_2)
		Me.Frame1.Controls.Add(Me._chkOtherProductType1_3)
		Me.Frame1.Controls.Add(Me._chkOtherProductType2_1)
		Me.Frame1.Controls.Add(Me._chkOtherProductType2_2)
		Me.Frame1.Controls.Add(Me._chkOtherProductType2_3)
		Me.Frame1.Controls.Add(Me._txtTotals_3)
		Me.Frame1.Controls.Add(Me._txtTotals_13)
		Me.Frame1.Controls.Add(Me._txtTotals_4)
		Me.Frame1.Controls.Add(Me._txtTotals_12)
		Me.Frame1.Controls.Add(Me._txtTotals_2)
		Me.Frame1.Controls.Add(Me._txtField_14)
		Me.Frame1.Controls.Add(Me._txtField_15)
		Me.Frame1.Controls.Add(Me._chkFarmType_14)
		Me.Frame1.Controls.Add(Me._txtTotals_10)
		Me.Frame1.Controls.Add(Me._txtTotals_9)
		Me.Frame1.Controls.Add(Me._txtTotals_8)
		Me.Frame1.Controls.Add(Me._txtTotals_11)
		Me.Frame1.Controls.Add(Me._txtTotals_7)
		Me.Frame1.Controls.Add(Me._txtTotals_6)
		Me.Frame1.Controls.Add(Me._txtTotals_5)
		Me.Frame1.Controls.Add(Me._txtTotals_1)
		Me.Frame1.Controls.Add(Me._txtField_16)
		Me.Frame1.Controls.Add(Me._txtField_17)
		Me.Frame1.Controls.Add(Me._Line2_2)
		Me.Frame1.Controls.Add(Me._Line2_0)
		Me.Frame1.Controls.Add(Me._Line1_2)
		Me.Frame1.Controls.Add(Me._Line1_1)
		Me.Frame1.Controls.Add(Me._Line1_0)
		Me.Frame1.Controls.Add(Me._xlabels_13)
		Me.Frame1.Controls.Add(Me._xlabels_12)
		Me.Frame1.Controls.Add(Me._xlabels_11)
		Me.Frame1.Controls.Add(Me._xlabels_9)
		Me.Frame1.Controls.Add(Me._xlabels_7)
		Me.Frame1.Controls.Add(Me._xlabels_4)
		Me.Frame1.Controls.Add(Me._xlabels_2)
		Me.Frame1.Controls.Add(Me._xlabels_1)
		Me.Frame1.Controls.Add(Me._xlabels_0)
		Me.Frame1.Controls.Add(Me._xlabels_26)
		Me.Frame1.Controls.Add(Me._Line1_3)
		Me.Frame1.Controls.Add(Me._xlabels_23)
		Me.Frame1.Controls.Add(Me._Line2_1)
		Me.Frame1.Controls.Add(Me._Line2_3)
		Me.Frame1.Controls.Add(Me._Line2_9)
		Me.Frame1.Controls.Add(Me._Line2_10)
		Me.Frame1.Controls.Add(Me._xlabels_25)
		Me.Frame1.Controls.Add(Me._xlabels_24)
		Me.Frame1.Controls.Add(Me._xlabels_6)
		Me.Frame1.Controls.Add(Me._xlabels_29)
		Me.Frame1.Controls.Add(Me._xlabels_21)
		Me.Frame1.Controls.Add(Me._lblOther_10)
		Me.Frame1.Controls.Add(Me._lblOther2_30)
		Me.Frame1.Controls.Add(Me._xlabels_10)
		Me.Frame1.Controls.Add(Me._xlabels_22)
		Me.Frame1.Controls.Add(Me._Line1_4)
		Me.Frame1.Controls.Add(Me._Line2_5)
		Me.Frame1.Controls.Add(Me._xlabels_19)
		Me.Frame1.Controls.Add(Me._xlabels_18)
		Me.Frame1.Controls.Add(Me._xlabels_17)
		Me.Frame1.Controls.Add(Me._Line2_7)
		Me.Frame1.Controls.Add(Me._Line2_4)
		Me.Frame1.Controls.Add(Me._xlabels_20)
		Me.Frame1.Controls.Add(Me._xlabels_16)
		Me.Frame1.Controls.Add(Me._xlabels_15)
		Me.Frame1.Controls.Add(Me._xlabels_14)
		Me.Frame1.Controls.Add(Me._Line2_6)
		Me.Frame1.Controls.Add(Me._xlabels_5)
		Me.Frame1.Controls.Add(Me._xlabels_27)
		Me.Frame1.Controls.Add(Me._xlabels_28)
		Me.Frame1.Controls.Add(Me._xlabels_30)
		Me.Frame1.Controls.Add(Me._xlabels_8)
		Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(8, 0)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(577, 497)
		Me.Frame1.TabIndex = 0
		Me.Frame1.TabStop = False
		'
		'_xlabels_8
		'
		Me._xlabels_8.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._xlabels_8.Location = New System.Drawing.Point(377, 168)
		Me._xlabels_8.Name = "_xlabels_8"
		Me._xlabels_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_8.Size = New System.Drawing.Size(155, 33)
		Me._xlabels_8.TabIndex = 62
		Me._xlabels_8.Text = "Total Sheep <hecac>s"
		'
		'_txtField_2
		'
		Me._txtField_2.AcceptsReturn = True
		Me._txtField_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtField_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtField_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtField_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtField_2.Location = New System.Drawing.Point(217, 112)
		Me._txtField_2.MaxLength = 6
		Me._txtField_2.Name = "_txtField_2"
		Me._txtField_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtField_2.Size = New System.Drawing.Size(59, 20)
		Me._txtField_2.TabIndex = 95
		Me._txtField_2.Tag = "Total Effective Area"
		Me._txtField_2.Text = "0.0"
		Me._txtField_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtEffectiveYoung
		'
		Me.txtEffectiveYoung.AcceptsReturn = True
		Me.txtEffectiveYoung.BackColor = System.Drawing.SystemColors.Control
		Me.txtEffectiveYoung.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txtEffectiveYoung.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtEffectiveYoung.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtEffectiveYoung.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.txtEffectiveYoung.Location = New System.Drawing.Point(218, 65)
		Me.txtEffectiveYoung.MaxLength = 0
		Me.txtEffectiveYoung.Name = "txtEffectiveYoung"
		Me.txtEffectiveYoung.ReadOnly = True
		Me.txtEffectiveYoung.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtEffectiveYoung.Size = New System.Drawing.Size(59, 13)
		Me.txtEffectiveYoung.TabIndex = 94
		Me.txtEffectiveYoung.TabStop = False
		Me.txtEffectiveYoung.Text = "0.0"
		Me.txtEffectiveYoung.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtEffectiveMilking
		'
		Me.txtEffectiveMilking.AcceptsReturn = True
		Me.txtEffectiveMilking.BackColor = System.Drawing.SystemColors.Control
		Me.txtEffectiveMilking.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txtEffectiveMilking.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtEffectiveMilking.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtEffectiveMilking.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.txtEffectiveMilking.Location = New System.Drawing.Point(218, 45)
		Me.txtEffectiveMilking.MaxLength = 0
		Me.txtEffectiveMilking.Name = "txtEffectiveMilking"
		Me.txtEffectiveMilking.ReadOnly = True
		Me.txtEffectiveMilking.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtEffectiveMilking.Size = New System.Drawing.Size(59, 13)
		Me.txtEffectiveMilking.TabIndex = 93
		Me.txtEffectiveMilking.TabStop = False
		Me.txtEffectiveMilking.Text = "0.0"
		Me.txtEffectiveMilking.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_xlabels_3
		'
		Me._xlabels_3.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._xlabels_3.Location = New System.Drawing.Point(80, 115)
		Me._xlabels_3.Name = "_xlabels_3"
		Me._xlabels_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_3.Size = New System.Drawing.Size(147, 17)
		Me._xlabels_3.TabIndex = 61
		Me._xlabels_3.Text = "Total Effective <hecac>s"
		'
		'_txtField_1
		'
		Me._txtField_1.AcceptsReturn = True
		Me._txtField_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtField_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtField_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtField_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtField_1.Location = New System.Drawing.Point(218, 89)
		Me._txtField_1.MaxLength = 6
		Me._txtField_1.Name = "_txtField_1"
		Me._txtField_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtField_1.Size = New System.Drawing.Size(59, 20)
		Me._txtField_1.TabIndex = 91
		Me._txtField_1.Tag = " Effecive Dairy Young + Adjustments"
		Me._txtField_1.Text = "0.0"
		Me._txtField_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_xlabels_31
		'
		Me._xlabels_31.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_31.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_31.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_31.Location = New System.Drawing.Point(80, 86)
		Me._xlabels_31.Name = "_xlabels_31"
		Me._xlabels_31.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_31.Size = New System.Drawing.Size(148, 33)
		Me._xlabels_31.TabIndex = 92
		Me._xlabels_31.Tag = "Effective Area Dairy Young"
		Me._xlabels_31.Text = "Adjustments to Effective <hecac>s - Dairy Young"
		'
		'_chkFarmType_2
		'
		Me._chkFarmType_2.BackColor = System.Drawing.SystemColors.Control
		Me._chkFarmType_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkFarmType_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkFarmType_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._chkFarmType_2.Location = New System.Drawing.Point(293, 123)
		Me._chkFarmType_2.Name = "_chkFarmType_2"
		Me._chkFarmType_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkFarmType_2.Size = New System.Drawing.Size(63, 23)
		Me._chkFarmType_2.TabIndex = 47
		Me._chkFarmType_2.Tag = "Sheep Stock"
		Me._chkFarmType_2.Text = "Sheep:"
		Me._chkFarmType_2.UseVisualStyleBackColor = True
		'
		'_chkFarmType_6
		'
		Me._chkFarmType_6.BackColor = System.Drawing.SystemColors.Control
		Me._chkFarmType_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkFarmType_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkFarmType_6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._chkFarmType_6.Location = New System.Drawing.Point(293, 272)
		Me._chkFarmType_6.Name = "_chkFarmType_6"
		Me._chkFarmType_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkFarmType_6.Size = New System.Drawing.Size(65, 24)
		Me._chkFarmType_6.TabIndex = 46
		Me._chkFarmType_6.Tag = "Beef Stock"
		Me._chkFarmType_6.Text = "Other2:"
		Me._chkFarmType_6.UseVisualStyleBackColor = True
		'
		'CboOtherType
		'
		Me.CboOtherType.BackColor = System.Drawing.SystemColors.Window
		Me.CboOtherType.Cursor = System.Windows.Forms.Cursors.Default
		Me.CboOtherType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CboOtherType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CboOtherType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CboOtherType.Location = New System.Drawing.Point(113, 272)
		Me.CboOtherType.Name = "CboOtherType"
		Me.CboOtherType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CboOtherType.Size = New System.Drawing.Size(161, 21)
		Me.CboOtherType.TabIndex = 45
		Me.CboOtherType.Tag = "Other type"
		'
		'_chkFarmType_4
		'
		Me._chkFarmType_4.BackColor = System.Drawing.SystemColors.Control
		Me._chkFarmType_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkFarmType_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkFarmType_4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._chkFarmType_4.Location = New System.Drawing.Point(8, 272)
		Me._chkFarmType_4.Name = "_chkFarmType_4"
		Me._chkFarmType_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkFarmType_4.Size = New System.Drawing.Size(59, 23)
		Me._chkFarmType_4.TabIndex = 44
		Me._chkFarmType_4.Tag = "Other Stock"
		Me._chkFarmType_4.Text = "Other:"
		Me._chkFarmType_4.UseVisualStyleBackColor = True
		'
		'_chkFarmType_3
		'
		Me._chkFarmType_3.BackColor = System.Drawing.SystemColors.Control
		Me._chkFarmType_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkFarmType_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkFarmType_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._chkFarmType_3.Location = New System.Drawing.Point(293, 195)
		Me._chkFarmType_3.Name = "_chkFarmType_3"
		Me._chkFarmType_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkFarmType_3.Size = New System.Drawing.Size(53, 23)
		Me._chkFarmType_3.TabIndex = 43
		Me._chkFarmType_3.Tag = "Beef Stock"
		Me._chkFarmType_3.Text = "Beef:"
		Me._chkFarmType_3.UseVisualStyleBackColor = True
		'
		'_chkFarmType_1
		'
		Me._chkFarmType_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkFarmType_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkFarmType_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkFarmType_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._chkFarmType_1.Location = New System.Drawing.Point(8, 41)
		Me._chkFarmType_1.Name = "_chkFarmType_1"
		Me._chkFarmType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkFarmType_1.Size = New System.Drawing.Size(57, 19)
		Me._chkFarmType_1.TabIndex = 42
		Me._chkFarmType_1.Tag = "Dairy Stock"
		Me._chkFarmType_1.Text = "Dairy:"
		Me._chkFarmType_1.UseVisualStyleBackColor = True
		'
		'_txtField_9
		'
		Me._txtField_9.AcceptsReturn = True
		Me._txtField_9.BackColor = System.Drawing.SystemColors.Window
		Me._txtField_9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtField_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtField_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtField_9.Location = New System.Drawing.Point(215, 330)
		Me._txtField_9.MaxLength = 6
		Me._txtField_9.Name = "_txtField_9"
		Me._txtField_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtField_9.Size = New System.Drawing.Size(59, 20)
		Me._txtField_9.TabIndex = 41
		Me._txtField_9.Tag = "Areas"
		Me._txtField_9.Text = "0.0"
		Me._txtField_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtField_8
		'
		Me._txtField_8.AcceptsReturn = True
		Me._txtField_8.BackColor = System.Drawing.SystemColors.Window
		Me._txtField_8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtField_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtField_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtField_8.Location = New System.Drawing.Point(215, 308)
		Me._txtField_8.MaxLength = 6
		Me._txtField_8.Name = "_txtField_8"
		Me._txtField_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtField_8.Size = New System.Drawing.Size(59, 20)
		Me._txtField_8.TabIndex = 40
		Me._txtField_8.Tag = "Areas"
		Me._txtField_8.Text = "0.0"
		Me._txtField_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtField_7
		'
		Me._txtField_7.AcceptsReturn = True
		Me._txtField_7.BackColor = System.Drawing.SystemColors.Window
		Me._txtField_7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtField_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtField_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtField_7.Location = New System.Drawing.Point(501, 219)
		Me._txtField_7.MaxLength = 6
		Me._txtField_7.Name = "_txtField_7"
		Me._txtField_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtField_7.Size = New System.Drawing.Size(59, 20)
		Me._txtField_7.TabIndex = 39
		Me._txtField_7.Tag = "Areas"
		Me._txtField_7.Text = "0.0"
		Me._txtField_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtField_6
		'
		Me._txtField_6.AcceptsReturn = True
		Me._txtField_6.BackColor = System.Drawing.SystemColors.Window
		Me._txtField_6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtField_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtField_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtField_6.Location = New System.Drawing.Point(501, 197)
		Me._txtField_6.MaxLength = 6
		Me._txtField_6.Name = "_txtField_6"
		Me._txtField_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtField_6.Size = New System.Drawing.Size(59, 20)
		Me._txtField_6.TabIndex = 38
		Me._txtField_6.Tag = "Areas"
		Me._txtField_6.Text = "0.0"
		Me._txtField_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtField_5
		'
		Me._txtField_5.AcceptsReturn = True
		Me._txtField_5.BackColor = System.Drawing.SystemColors.Window
		Me._txtField_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtField_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtField_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtField_5.Location = New System.Drawing.Point(500, 144)
		Me._txtField_5.MaxLength = 6
		Me._txtField_5.Name = "_txtField_5"
		Me._txtField_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtField_5.Size = New System.Drawing.Size(59, 20)
		Me._txtField_5.TabIndex = 37
		Me._txtField_5.Tag = "Areas"
		Me._txtField_5.Text = "0.0"
		Me._txtField_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtField_4
		'
		Me._txtField_4.AcceptsReturn = True
		Me._txtField_4.BackColor = System.Drawing.SystemColors.Window
		Me._txtField_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtField_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtField_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtField_4.Location = New System.Drawing.Point(500, 122)
		Me._txtField_4.MaxLength = 6
		Me._txtField_4.Name = "_txtField_4"
		Me._txtField_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtField_4.Size = New System.Drawing.Size(59, 20)
		Me._txtField_4.TabIndex = 36
		Me._txtField_4.Tag = "Areas"
		Me._txtField_4.Text = "0.0"
		Me._txtField_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtField_3
		'
		Me._txtField_3.AcceptsReturn = True
		Me._txtField_3.BackColor = System.Drawing.SystemColors.Window
		Me._txtField_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtField_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtField_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtField_3.Location = New System.Drawing.Point(218, 136)
		Me._txtField_3.MaxLength = 6
		Me._txtField_3.Name = "_txtField_3"
		Me._txtField_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtField_3.Size = New System.Drawing.Size(59, 20)
		Me._txtField_3.TabIndex = 35
		Me._txtField_3.Tag = "Areas"
		Me._txtField_3.Text = "0.0"
		Me._txtField_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtField_0
		'
		Me._txtField_0.AcceptsReturn = True
		Me._txtField_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtField_0.CausesValidation = False
		Me._txtField_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtField_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtField_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtField_0.Location = New System.Drawing.Point(218, 8)
		Me._txtField_0.MaxLength = 6
		Me._txtField_0.Name = "_txtField_0"
		Me._txtField_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtField_0.Size = New System.Drawing.Size(59, 20)
		Me._txtField_0.TabIndex = 1
		Me._txtField_0.Tag = "Areas"
		Me._txtField_0.Text = "0.0"
		Me._txtField_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtField_10
		'
		Me._txtField_10.AcceptsReturn = True
		Me._txtField_10.BackColor = System.Drawing.SystemColors.Window
		Me._txtField_10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtField_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtField_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtField_10.Location = New System.Drawing.Point(501, 307)
		Me._txtField_10.MaxLength = 6
		Me._txtField_10.Name = "_txtField_10"
		Me._txtField_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtField_10.Size = New System.Drawing.Size(59, 20)
		Me._txtField_10.TabIndex = 31
		Me._txtField_10.Tag = "Areas"
		Me._txtField_10.Text = "0.0"
		Me._txtField_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtField_11
		'
		Me._txtField_11.AcceptsReturn = True
		Me._txtField_11.BackColor = System.Drawing.SystemColors.Window
		Me._txtField_11.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtField_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtField_11.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtField_11.Location = New System.Drawing.Point(501, 329)
		Me._txtField_11.MaxLength = 6
		Me._txtField_11.Name = "_txtField_11"
		Me._txtField_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtField_11.Size = New System.Drawing.Size(59, 20)
		Me._txtField_11.TabIndex = 30
		Me._txtField_11.Tag = "Areas"
		Me._txtField_11.Text = "0.0"
		Me._txtField_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'CboOther2Type
		'
		Me.CboOther2Type.BackColor = System.Drawing.SystemColors.Window
		Me.CboOther2Type.Cursor = System.Windows.Forms.Cursors.Default
		Me.CboOther2Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CboOther2Type.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CboOther2Type.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CboOther2Type.Location = New System.Drawing.Point(401, 272)
		Me.CboOther2Type.Name = "CboOther2Type"
		Me.CboOther2Type.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CboOther2Type.Size = New System.Drawing.Size(161, 21)
		Me.CboOther2Type.TabIndex = 29
		Me.CboOther2Type.Tag = "Other type"
		'
		'_chkFarmType_7
		'
		Me._chkFarmType_7.BackColor = System.Drawing.SystemColors.Control
		Me._chkFarmType_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkFarmType_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkFarmType_7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._chkFarmType_7.Location = New System.Drawing.Point(8, 188)
		Me._chkFarmType_7.Name = "_chkFarmType_7"
		Me._chkFarmType_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkFarmType_7.Size = New System.Drawing.Size(59, 23)
		Me._chkFarmType_7.TabIndex = 28
		Me._chkFarmType_7.Tag = "Other Stock"
		Me._chkFarmType_7.Text = "Crops:"
		Me._chkFarmType_7.UseVisualStyleBackColor = True
		'
		'_txtField_13
		'
		Me._txtField_13.AcceptsReturn = True
		Me._txtField_13.BackColor = System.Drawing.SystemColors.Window
		Me._txtField_13.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtField_13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtField_13.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtField_13.Location = New System.Drawing.Point(217, 212)
		Me._txtField_13.MaxLength = 6
		Me._txtField_13.Name = "_txtField_13"
		Me._txtField_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtField_13.Size = New System.Drawing.Size(59, 20)
		Me._txtField_13.TabIndex = 27
		Me._txtField_13.Tag = "Areas"
		Me._txtField_13.Text = "0.0"
		Me._txtField_13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtField_12
		'
		Me._txtField_12.AcceptsReturn = True
		Me._txtField_12.BackColor = System.Drawing.SystemColors.Window
		Me._txtField_12.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtField_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtField_12.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtField_12.Location = New System.Drawing.Point(217, 190)
		Me._txtField_12.MaxLength = 6
		Me._txtField_12.Name = "_txtField_12"
		Me._txtField_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtField_12.Size = New System.Drawing.Size(59, 20)
		Me._txtField_12.TabIndex = 26
		Me._txtField_12.Tag = "Areas"
		Me._txtField_12.Text = "0.0"
		Me._txtField_12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_chkOtherProductType1_1
		'
		Me._chkOtherProductType1_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkOtherProductType1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkOtherProductType1_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkOtherProductType1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkOtherProductType1_1.Location = New System.Drawing.Point(C_SHEEPBeef, 308)
		Me._chkOtherProductType1_1.Name = "_chkOtherProductType1_1"
		Me._chkOtherProductType1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkOtherProductType1_1.Size = New System.Drawing.Size(58, 19)
		Me._chkOtherProductType1_1.TabIndex = 25
		Me._chkOtherProductType1_1.Text = "Meat"
		Me._chkOtherProductType1_1.UseVisualStyleBackColor = True
		'
		'_chkOtherProductType1_2
		'
		Me._chkOtherProductType1_2.BackColor = System.Drawing.SystemColors.Control
		Me._chkOtherProductType1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkOtherProductType1_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkOtherProductType1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkOtherProductType1_2.Location = New System.Drawing.Point(C_SHEEPBeef, 323)
		Me._chkOtherProductType1_2.Name = "_chkOtherProductType1_2"
		Me._chkOtherProductType1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkOtherProductType1_2.Size = New System.Drawing.Size(58, 19)
		Me._chkOtherProductType1_2.TabIndex = 24
		Me._chkOtherProductType1_2.Text = "Fibre"
		Me._chkOtherProductType1_2.UseVisualStyleBackColor = True
		'
		'_chkOtherProductType1_3
		'
		Me._chkOtherProductType1_3.BackColor = System.Drawing.SystemColors.Control
		Me._chkOtherProductType1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkOtherProductType1_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkOtherProductType1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkOtherProductType1_3.Location = New System.Drawing.Point(C_SHEEPBeef, 338)
		Me._chkOtherProductType1_3.Name = "_chkOtherProductType1_3"
		Me._chkOtherProductType1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkOtherProductType1_3.Size = New System.Drawing.Size(58, 19)
		Me._chkOtherProductType1_3.TabIndex = 23
		Me._chkOtherProductType1_3.Text = "Milk"
		Me._chkOtherProductType1_3.UseVisualStyleBackColor = True
		'
		'_chkOtherProductType2_1
		'
		Me._chkOtherProductType2_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkOtherProductType2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkOtherProductType2_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkOtherProductType2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkOtherProductType2_1.Location = New System.Drawing.Point(299, 308)
		Me._chkOtherProductType2_1.Name = "_chkOtherProductType2_1"
		Me._chkOtherProductType2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkOtherProductType2_1.Size = New System.Drawing.Size(52, 19)
		Me._chkOtherProductType2_1.TabIndex = 22
		Me._chkOtherProductType2_1.Text = "Meat"
		Me._chkOtherProductType2_1.UseVisualStyleBackColor = True
		'
		'_chkOtherProductType2_2
		'
		Me._chkOtherProductType2_2.BackColor = System.Drawing.SystemColors.Control
		Me._chkOtherProductType2_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkOtherProductType2_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkOtherProductType2_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkOtherProductType2_2.Location = New System.Drawing.Point(299, 323)
		Me._chkOtherProductType2_2.Name = "_chkOtherProductType2_2"
		Me._chkOtherProductType2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkOtherProductType2_2.Size = New System.Drawing.Size(58, 19)
		Me._chkOtherProductType2_2.TabIndex = 21
		Me._chkOtherProductType2_2.Text = "Fibre"
		Me._chkOtherProductType2_2.UseVisualStyleBackColor = True
		'
		'_chkOtherProductType2_3
		'
		Me._chkOtherProductType2_3.BackColor = System.Drawing.SystemColors.Control
		Me._chkOtherProductType2_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkOtherProductType2_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkOtherProductType2_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkOtherProductType2_3.Location = New System.Drawing.Point(299, 338)
		Me._chkOtherProductType2_3.Name = "_chkOtherProductType2_3"
		Me._chkOtherProductType2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkOtherProductType2_3.Size = New System.Drawing.Size(58, 19)
		Me._chkOtherProductType2_3.TabIndex = 20
		Me._chkOtherProductType2_3.Text = "Milk"
		Me._chkOtherProductType2_3.UseVisualStyleBackColor = True
		'
		'_txtTotals_3
		'
		Me._txtTotals_3.AcceptsReturn = True
		Me._txtTotals_3.BackColor = System.Drawing.SystemColors.Control
		Me._txtTotals_3.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._txtTotals_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTotals_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTotals_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._txtTotals_3.Location = New System.Drawing.Point(500, 242)
		Me._txtTotals_3.MaxLength = 0
		Me._txtTotals_3.Name = "_txtTotals_3"
		Me._txtTotals_3.ReadOnly = True
		Me._txtTotals_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTotals_3.Size = New System.Drawing.Size(60, 13)
		Me._txtTotals_3.TabIndex = 19
		Me._txtTotals_3.Text = "0.0"
		Me._txtTotals_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtTotals_13
		'
		Me._txtTotals_13.AcceptsReturn = True
		Me._txtTotals_13.BackColor = System.Drawing.SystemColors.Control
		Me._txtTotals_13.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._txtTotals_13.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTotals_13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTotals_13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._txtTotals_13.Location = New System.Drawing.Point(218, 236)
		Me._txtTotals_13.MaxLength = 0
		Me._txtTotals_13.Name = "_txtTotals_13"
		Me._txtTotals_13.ReadOnly = True
		Me._txtTotals_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTotals_13.Size = New System.Drawing.Size(59, 13)
		Me._txtTotals_13.TabIndex = 18
		Me._txtTotals_13.Text = "0.0"
		Me._txtTotals_13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtTotals_4
		'
		Me._txtTotals_4.AcceptsReturn = True
		Me._txtTotals_4.BackColor = System.Drawing.SystemColors.Control
		Me._txtTotals_4.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._txtTotals_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTotals_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTotals_4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._txtTotals_4.Location = New System.Drawing.Point(215, 359)
		Me._txtTotals_4.MaxLength = 0
		Me._txtTotals_4.Name = "_txtTotals_4"
		Me._txtTotals_4.ReadOnly = True
		Me._txtTotals_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTotals_4.Size = New System.Drawing.Size(59, 13)
		Me._txtTotals_4.TabIndex = 17
		Me._txtTotals_4.Text = "0.0"
		Me._txtTotals_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtTotals_12
		'
		Me._txtTotals_12.AcceptsReturn = True
		Me._txtTotals_12.BackColor = System.Drawing.SystemColors.Control
		Me._txtTotals_12.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._txtTotals_12.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTotals_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTotals_12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._txtTotals_12.Location = New System.Drawing.Point(509, 359)
		Me._txtTotals_12.MaxLength = 0
		Me._txtTotals_12.Name = "_txtTotals_12"
		Me._txtTotals_12.ReadOnly = True
		Me._txtTotals_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTotals_12.Size = New System.Drawing.Size(50, 13)
		Me._txtTotals_12.TabIndex = 16
		Me._txtTotals_12.Text = "0.0"
		Me._txtTotals_12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtTotals_2
		'
		Me._txtTotals_2.AcceptsReturn = True
		Me._txtTotals_2.BackColor = System.Drawing.SystemColors.Control
		Me._txtTotals_2.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._txtTotals_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTotals_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTotals_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._txtTotals_2.Location = New System.Drawing.Point(500, 170)
		Me._txtTotals_2.MaxLength = 0
		Me._txtTotals_2.Name = "_txtTotals_2"
		Me._txtTotals_2.ReadOnly = True
		Me._txtTotals_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTotals_2.Size = New System.Drawing.Size(59, 13)
		Me._txtTotals_2.TabIndex = 15
		Me._txtTotals_2.TabStop = False
		Me._txtTotals_2.Text = "0.0"
		Me._txtTotals_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtField_14
		'
		Me._txtField_14.AcceptsReturn = True
		Me._txtField_14.BackColor = System.Drawing.SystemColors.Window
		Me._txtField_14.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtField_14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtField_14.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtField_14.Location = New System.Drawing.Point(398, 70)
		Me._txtField_14.MaxLength = 6
		Me._txtField_14.Name = "_txtField_14"
		Me._txtField_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtField_14.Size = New System.Drawing.Size(53, 20)
		Me._txtField_14.TabIndex = 13
		Me._txtField_14.Tag = "Areas"
		Me._txtField_14.Text = "0.0"
		Me._txtField_14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtField_15
		'
		Me._txtField_15.AcceptsReturn = True
		Me._txtField_15.BackColor = System.Drawing.SystemColors.Window
		Me._txtField_15.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtField_15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtField_15.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtField_15.Location = New System.Drawing.Point(398, 92)
		Me._txtField_15.MaxLength = 6
		Me._txtField_15.Name = "_txtField_15"
		Me._txtField_15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtField_15.Size = New System.Drawing.Size(53, 20)
		Me._txtField_15.TabIndex = 12
		Me._txtField_15.Tag = "Areas"
		Me._txtField_15.Text = "0.0"
		Me._txtField_15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_chkFarmType_14
		'
		Me._chkFarmType_14.BackColor = System.Drawing.SystemColors.Control
		Me._chkFarmType_14.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkFarmType_14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkFarmType_14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._chkFarmType_14.Location = New System.Drawing.Point(293, 40)
		Me._chkFarmType_14.Name = "_chkFarmType_14"
		Me._chkFarmType_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkFarmType_14.Size = New System.Drawing.Size(116, 23)
		Me._chkFarmType_14.TabIndex = 11
		Me._chkFarmType_14.Tag = "Sheep & Beef"
		Me._chkFarmType_14.Text = "Sheep && Beef:"
		Me._chkFarmType_14.UseVisualStyleBackColor = True
		'
		'_txtTotals_10
		'
		Me._txtTotals_10.AcceptsReturn = True
		Me._txtTotals_10.BackColor = System.Drawing.SystemColors.Control
		Me._txtTotals_10.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._txtTotals_10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTotals_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTotals_10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._txtTotals_10.Location = New System.Drawing.Point(501, 458)
		Me._txtTotals_10.MaxLength = 0
		Me._txtTotals_10.Name = "_txtTotals_10"
		Me._txtTotals_10.ReadOnly = True
		Me._txtTotals_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTotals_10.Size = New System.Drawing.Size(59, 13)
		Me._txtTotals_10.TabIndex = 10
		Me._txtTotals_10.Tag = "Areas"
		Me._txtTotals_10.Text = "0.0"
		Me._txtTotals_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtTotals_9
		'
		Me._txtTotals_9.AcceptsReturn = True
		Me._txtTotals_9.BackColor = System.Drawing.SystemColors.Control
		Me._txtTotals_9.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._txtTotals_9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTotals_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTotals_9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._txtTotals_9.Location = New System.Drawing.Point(501, 428)
		Me._txtTotals_9.MaxLength = 0
		Me._txtTotals_9.Name = "_txtTotals_9"
		Me._txtTotals_9.ReadOnly = True
		Me._txtTotals_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTotals_9.Size = New System.Drawing.Size(59, 13)
		Me._txtTotals_9.TabIndex = 9
		Me._txtTotals_9.Text = "0.0"
		Me._txtTotals_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtTotals_8
		'
		Me._txtTotals_8.AcceptsReturn = True
		Me._txtTotals_8.BackColor = System.Drawing.SystemColors.Control
		Me._txtTotals_8.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._txtTotals_8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTotals_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTotals_8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._txtTotals_8.Location = New System.Drawing.Point(501, 410)
		Me._txtTotals_8.MaxLength = 0
		Me._txtTotals_8.Name = "_txtTotals_8"
		Me._txtTotals_8.ReadOnly = True
		Me._txtTotals_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTotals_8.Size = New System.Drawing.Size(59, 13)
		Me._txtTotals_8.TabIndex = 8
		Me._txtTotals_8.Text = "0.0"
		Me._txtTotals_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtTotals_11
		'
		Me._txtTotals_11.AcceptsReturn = True
		Me._txtTotals_11.BackColor = System.Drawing.SystemColors.Control
		Me._txtTotals_11.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._txtTotals_11.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTotals_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTotals_11.ForeColor = System.Drawing.Color.Red
		Me._txtTotals_11.Location = New System.Drawing.Point(498, 12)
		Me._txtTotals_11.MaxLength = 0
		Me._txtTotals_11.Name = "_txtTotals_11"
		Me._txtTotals_11.ReadOnly = True
		Me._txtTotals_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTotals_11.Size = New System.Drawing.Size(59, 13)
		Me._txtTotals_11.TabIndex = 7
		Me._txtTotals_11.Tag = "Areas"
		Me._txtTotals_11.Text = "0.0"
		Me._txtTotals_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtTotals_7
		'
		Me._txtTotals_7.AcceptsReturn = True
		Me._txtTotals_7.BackColor = System.Drawing.SystemColors.Control
		Me._txtTotals_7.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._txtTotals_7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTotals_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTotals_7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._txtTotals_7.Location = New System.Drawing.Point(213, 458)
		Me._txtTotals_7.MaxLength = 0
		Me._txtTotals_7.Name = "_txtTotals_7"
		Me._txtTotals_7.ReadOnly = True
		Me._txtTotals_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTotals_7.Size = New System.Drawing.Size(59, 13)
		Me._txtTotals_7.TabIndex = 6
		Me._txtTotals_7.Text = "0.0"
		Me._txtTotals_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtTotals_6
		'
		Me._txtTotals_6.AcceptsReturn = True
		Me._txtTotals_6.BackColor = System.Drawing.SystemColors.Control
		Me._txtTotals_6.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._txtTotals_6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTotals_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTotals_6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._txtTotals_6.Location = New System.Drawing.Point(213, 428)
		Me._txtTotals_6.MaxLength = 0
		Me._txtTotals_6.Name = "_txtTotals_6"
		Me._txtTotals_6.ReadOnly = True
		Me._txtTotals_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTotals_6.Size = New System.Drawing.Size(59, 13)
		Me._txtTotals_6.TabIndex = 5
		Me._txtTotals_6.Text = "0.0"
		Me._txtTotals_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtTotals_5
		'
		Me._txtTotals_5.AcceptsReturn = True
		Me._txtTotals_5.BackColor = System.Drawing.SystemColors.Control
		Me._txtTotals_5.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._txtTotals_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTotals_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTotals_5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._txtTotals_5.Location = New System.Drawing.Point(213, 410)
		Me._txtTotals_5.MaxLength = 0
		Me._txtTotals_5.Name = "_txtTotals_5"
		Me._txtTotals_5.ReadOnly = True
		Me._txtTotals_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTotals_5.Size = New System.Drawing.Size(59, 13)
		Me._txtTotals_5.TabIndex = 4
		Me._txtTotals_5.Text = "0.0"
		Me._txtTotals_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtTotals_1
		'
		Me._txtTotals_1.AcceptsReturn = True
		Me._txtTotals_1.BackColor = System.Drawing.SystemColors.Control
		Me._txtTotals_1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._txtTotals_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTotals_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTotals_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._txtTotals_1.Location = New System.Drawing.Point(218, 160)
		Me._txtTotals_1.MaxLength = 0
		Me._txtTotals_1.Name = "_txtTotals_1"
		Me._txtTotals_1.ReadOnly = True
		Me._txtTotals_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTotals_1.Size = New System.Drawing.Size(59, 13)
		Me._txtTotals_1.TabIndex = 3
		Me._txtTotals_1.TabStop = False
		Me._txtTotals_1.Text = "0.0"
		Me._txtTotals_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtField_16
		'
		Me._txtField_16.AcceptsReturn = True
		Me._txtField_16.BackColor = System.Drawing.SystemColors.Window
		Me._txtField_16.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtField_16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtField_16.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtField_16.Location = New System.Drawing.Point(524, 71)
		Me._txtField_16.MaxLength = 6
		Me._txtField_16.Name = "_txtField_16"
		Me._txtField_16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtField_16.Size = New System.Drawing.Size(35, 20)
		Me._txtField_16.TabIndex = 2
		Me._txtField_16.Tag = "Areas"
		Me._txtField_16.Text = "0.0"
		Me._txtField_16.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtField_17
		'
		Me._txtField_17.AcceptsReturn = True
		Me._txtField_17.BackColor = System.Drawing.SystemColors.Window
		Me._txtField_17.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtField_17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtField_17.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtField_17.Location = New System.Drawing.Point(524, 93)
		Me._txtField_17.MaxLength = 6
		Me._txtField_17.Name = "_txtField_17"
		Me._txtField_17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtField_17.Size = New System.Drawing.Size(35, 20)
		Me._txtField_17.TabIndex = 1
		Me._txtField_17.Tag = "Areas"
		Me._txtField_17.Text = "0.0"
		Me._txtField_17.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_Line2_2
		'
		Me._Line2_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer))
		Me._Line2_2.Location = New System.Drawing.Point(77, 135)
		Me._Line2_2.Name = "_Line2_2"
		Me._Line2_2.Size = New System.Drawing.Size(201, 1)
		Me._Line2_2.TabIndex = 48
		'
		'_Line2_0
		'
		Me._Line2_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer))
		Me._Line2_0.Location = New System.Drawing.Point(376, 167)
		Me._Line2_0.Name = "_Line2_0"
		Me._Line2_0.Size = New System.Drawing.Size(187, 1)
		Me._Line2_0.TabIndex = 49
		'
		'_Line1_2
		'
		Me._Line1_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._Line1_2.Location = New System.Drawing.Point(8, 264)
		Me._Line1_2.Name = "_Line1_2"
		Me._Line1_2.Size = New System.Drawing.Size(555, 1)
		Me._Line1_2.TabIndex = 50
		'
		'_Line1_1
		'
		Me._Line1_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._Line1_1.Location = New System.Drawing.Point(8, 179)
		Me._Line1_1.Name = "_Line1_1"
		Me._Line1_1.Size = New System.Drawing.Size(269, 1)
		Me._Line1_1.TabIndex = 51
		'
		'_Line1_0
		'
		Me._Line1_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._Line1_0.Location = New System.Drawing.Point(8, 35)
		Me._Line1_0.Name = "_Line1_0"
		Me._Line1_0.Size = New System.Drawing.Size(555, 1)
		Me._Line1_0.TabIndex = 52
		'
		'_xlabels_13
		'
		Me._xlabels_13.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_13.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_13.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_13.Location = New System.Drawing.Point(377, 221)
		Me._xlabels_13.Name = "_xlabels_13"
		Me._xlabels_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_13.Size = New System.Drawing.Size(164, 17)
		Me._xlabels_13.TabIndex = 80
		Me._xlabels_13.Tag = "Non-Effective Area"
		Me._xlabels_13.Text = "Non-Effective <hecac>s"
		'
		'_xlabels_12
		'
		Me._xlabels_12.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_12.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_12.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_12.Location = New System.Drawing.Point(83, 310)
		Me._xlabels_12.Name = "_xlabels_12"
		Me._xlabels_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_12.Size = New System.Drawing.Size(140, 17)
		Me._xlabels_12.TabIndex = 79
		Me._xlabels_12.Tag = "Effective Area"
		Me._xlabels_12.Text = "Effective <hecac>s"
		'
		'_xlabels_11
		'
		Me._xlabels_11.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_11.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_11.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_11.Location = New System.Drawing.Point(83, 332)
		Me._xlabels_11.Name = "_xlabels_11"
		Me._xlabels_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_11.Size = New System.Drawing.Size(140, 17)
		Me._xlabels_11.TabIndex = 78
		Me._xlabels_11.Tag = "Non-Effective Area"
		Me._xlabels_11.Text = "Non-Effective <hecac>s"
		'
		'_xlabels_9
		'
		Me._xlabels_9.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_9.Location = New System.Drawing.Point(377, 199)
		Me._xlabels_9.Name = "_xlabels_9"
		Me._xlabels_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_9.Size = New System.Drawing.Size(164, 17)
		Me._xlabels_9.TabIndex = 77
		Me._xlabels_9.Tag = "Effective Area"
		Me._xlabels_9.Text = "Effective <hecac>s"
		'
		'_xlabels_7
		'
		Me._xlabels_7.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_7.Location = New System.Drawing.Point(377, 146)
		Me._xlabels_7.Name = "_xlabels_7"
		Me._xlabels_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_7.Size = New System.Drawing.Size(121, 17)
		Me._xlabels_7.TabIndex = 76
		Me._xlabels_7.Tag = "Non-Effective Area"
		Me._xlabels_7.Text = "Non-Effective <hecac>s"
		'
		'_xlabels_4
		'
		Me._xlabels_4.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_4.Location = New System.Drawing.Point(80, 136)
		Me._xlabels_4.Name = "_xlabels_4"
		Me._xlabels_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_4.Size = New System.Drawing.Size(140, 17)
		Me._xlabels_4.TabIndex = 75
		Me._xlabels_4.Tag = "Non-Effective Area"
		Me._xlabels_4.Text = "Non-Effective <hecac>s"
		'
		'_xlabels_2
		'
		Me._xlabels_2.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_2.Location = New System.Drawing.Point(80, 59)
		Me._xlabels_2.Name = "_xlabels_2"
		Me._xlabels_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_2.Size = New System.Drawing.Size(148, 33)
		Me._xlabels_2.TabIndex = 74
		Me._xlabels_2.Tag = "Effective Area Dairy Young"
		Me._xlabels_2.Text = "Effective <hecac>s - Dairy Young"
		'
		'_xlabels_1
		'
		Me._xlabels_1.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_1.Location = New System.Drawing.Point(80, 43)
		Me._xlabels_1.Name = "_xlabels_1"
		Me._xlabels_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_1.Size = New System.Drawing.Size(140, 17)
		Me._xlabels_1.TabIndex = 73
		Me._xlabels_1.Tag = "Effective Area (Dairy)"
		Me._xlabels_1.Text = "Effective Milking <hecac>s"
		'
		'_xlabels_0
		'
		Me._xlabels_0.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_0.Location = New System.Drawing.Point(8, 12)
		Me._xlabels_0.Name = "_xlabels_0"
		Me._xlabels_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_0.Size = New System.Drawing.Size(163, 17)
		Me._xlabels_0.TabIndex = 72
		Me._xlabels_0.Tag = "Total Farm Area"
		Me._xlabels_0.Text = "Total Farm <hecac>s"
		'
		'_xlabels_26
		'
		Me._xlabels_26.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_26.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_26.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_26.Location = New System.Drawing.Point(385, 332)
		Me._xlabels_26.Name = "_xlabels_26"
		Me._xlabels_26.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_26.Size = New System.Drawing.Size(133, 17)
		Me._xlabels_26.TabIndex = 71
		Me._xlabels_26.Tag = "Non-Effective Area"
		Me._xlabels_26.Text = "Non-Effective <hecac>s"
		'
		'_Line1_3
		'
		Me._Line1_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._Line1_3.Location = New System.Drawing.Point(8, 398)
		Me._Line1_3.Name = "_Line1_3"
		Me._Line1_3.Size = New System.Drawing.Size(555, 1)
		Me._Line1_3.TabIndex = 81
		'
		'_xlabels_23
		'
		Me._xlabels_23.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_23.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_23.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_23.Location = New System.Drawing.Point(385, 311)
		Me._xlabels_23.Name = "_xlabels_23"
		Me._xlabels_23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_23.Size = New System.Drawing.Size(113, 17)
		Me._xlabels_23.TabIndex = 70
		Me._xlabels_23.Tag = "Effective Area"
		Me._xlabels_23.Text = "Effective <hecac>s"
		'
		'_Line2_1
		'
		Me._Line2_1.BackColor = System.Drawing.Color.Red
		Me._Line2_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Line2_1.ForeColor = System.Drawing.Color.Black
		Me._Line2_1.Location = New System.Drawing.Point(376, 239)
		Me._Line2_1.Name = "_Line2_1"
		Me._Line2_1.Size = New System.Drawing.Size(187, 1)
		Me._Line2_1.TabIndex = 82
		Me._Line2_1.Text = "_Line2_1"
		'
		'_Line2_3
		'
		Me._Line2_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer))
		Me._Line2_3.Location = New System.Drawing.Point(77, 233)
		Me._Line2_3.Name = "_Line2_3"
		Me._Line2_3.Size = New System.Drawing.Size(196, 1)
		Me._Line2_3.TabIndex = 83
		'
		'_Line2_9
		'
		Me._Line2_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer))
		Me._Line2_9.Location = New System.Drawing.Point(71, 353)
		Me._Line2_9.Name = "_Line2_9"
		Me._Line2_9.Size = New System.Drawing.Size(205, 1)
		Me._Line2_9.TabIndex = 84
		'
		'_Line2_10
		'
		Me._Line2_10.BackColor = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer))
		Me._Line2_10.Location = New System.Drawing.Point(384, 353)
		Me._Line2_10.Name = "_Line2_10"
		Me._Line2_10.Size = New System.Drawing.Size(174, 1)
		Me._Line2_10.TabIndex = 85
		'
		'_xlabels_25
		'
		Me._xlabels_25.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_25.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_25.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_25.Location = New System.Drawing.Point(80, 192)
		Me._xlabels_25.Name = "_xlabels_25"
		Me._xlabels_25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_25.Size = New System.Drawing.Size(130, 17)
		Me._xlabels_25.TabIndex = 69
		Me._xlabels_25.Tag = "Effective Area"
		Me._xlabels_25.Text = "Effective <hecac>s"
		'
		'_xlabels_24
		'
		Me._xlabels_24.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_24.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_24.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_24.Location = New System.Drawing.Point(80, 214)
		Me._xlabels_24.Name = "_xlabels_24"
		Me._xlabels_24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_24.Size = New System.Drawing.Size(130, 17)
		Me._xlabels_24.TabIndex = 68
		Me._xlabels_24.Tag = "Non-Effective Area"
		Me._xlabels_24.Text = "Non-Effective <hecac>s"
		'
		'_xlabels_6
		'
		Me._xlabels_6.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_6.Location = New System.Drawing.Point(377, 125)
		Me._xlabels_6.Name = "_xlabels_6"
		Me._xlabels_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_6.Size = New System.Drawing.Size(121, 17)
		Me._xlabels_6.TabIndex = 67
		Me._xlabels_6.Tag = "Effective Area"
		Me._xlabels_6.Text = "Effective <hecac>s"
		'
		'_xlabels_29
		'
		Me._xlabels_29.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_29.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._xlabels_29.Location = New System.Drawing.Point(80, 239)
		Me._xlabels_29.Name = "_xlabels_29"
		Me._xlabels_29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_29.Size = New System.Drawing.Size(139, 25)
		Me._xlabels_29.TabIndex = 66
		Me._xlabels_29.Text = "Total Crop <hecac>s"
		'
		'_xlabels_21
		'
		Me._xlabels_21.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_21.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._xlabels_21.Location = New System.Drawing.Point(377, 242)
		Me._xlabels_21.Name = "_xlabels_21"
		Me._xlabels_21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_21.Size = New System.Drawing.Size(141, 11)
		Me._xlabels_21.TabIndex = 65
		Me._xlabels_21.Text = "Total Beef <hecac>s"
		'
		'_lblOther_10
		'
		Me._lblOther_10.BackColor = System.Drawing.SystemColors.Control
		Me._lblOther_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblOther_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblOther_10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._lblOther_10.Location = New System.Drawing.Point(80, 360)
		Me._lblOther_10.Name = "_lblOther_10"
		Me._lblOther_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblOther_10.Size = New System.Drawing.Size(139, 25)
		Me._lblOther_10.TabIndex = 64
		Me._lblOther_10.Text = "Total Other <hecac>s"
		'
		'_lblOther2_30
		'
		Me._lblOther2_30.BackColor = System.Drawing.SystemColors.Control
		Me._lblOther2_30.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblOther2_30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblOther2_30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._lblOther2_30.Location = New System.Drawing.Point(385, 359)
		Me._lblOther2_30.Name = "_lblOther2_30"
		Me._lblOther2_30.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblOther2_30.Size = New System.Drawing.Size(139, 33)
		Me._lblOther2_30.TabIndex = 63
		Me._lblOther2_30.Text = "Total Other2 <hecac>s"
		'
		'_xlabels_10
		'
		Me._xlabels_10.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_10.Location = New System.Drawing.Point(299, 71)
		Me._xlabels_10.Name = "_xlabels_10"
		Me._xlabels_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_10.Size = New System.Drawing.Size(97, 17)
		Me._xlabels_10.TabIndex = 60
		Me._xlabels_10.Tag = "Effective Area"
		Me._xlabels_10.Text = "Effective <hecac>s"
		'
		'_xlabels_22
		'
		Me._xlabels_22.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_22.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_22.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_22.Location = New System.Drawing.Point(296, 92)
		Me._xlabels_22.Name = "_xlabels_22"
		Me._xlabels_22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_22.Size = New System.Drawing.Size(97, 25)
		Me._xlabels_22.TabIndex = 59
		Me._xlabels_22.Tag = "Non-Effective Area"
		Me._xlabels_22.Text = "Non-Effective <hecac>s"
		'
		'_Line1_4
		'
		Me._Line1_4.BackColor = System.Drawing.Color.Gray
		Me._Line1_4.Location = New System.Drawing.Point(290, 119)
		Me._Line1_4.Name = "_Line1_4"
		Me._Line1_4.Size = New System.Drawing.Size(273, 1)
		Me._Line1_4.TabIndex = 86
		'
		'_Line2_5
		'
		Me._Line2_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer))
		Me._Line2_5.Location = New System.Drawing.Point(299, 454)
		Me._Line2_5.Name = "_Line2_5"
		Me._Line2_5.Size = New System.Drawing.Size(264, 1)
		Me._Line2_5.TabIndex = 87
		'
		'_xlabels_19
		'
		Me._xlabels_19.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_19.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_19.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_19.Location = New System.Drawing.Point(299, 464)
		Me._xlabels_19.Name = "_xlabels_19"
		Me._xlabels_19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_19.Size = New System.Drawing.Size(200, 17)
		Me._xlabels_19.TabIndex = 58
		Me._xlabels_19.Text = "Total Non-Effective <hecac>s"
		'
		'_xlabels_18
		'
		Me._xlabels_18.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_18.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_18.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_18.Location = New System.Drawing.Point(299, 410)
		Me._xlabels_18.Name = "_xlabels_18"
		Me._xlabels_18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_18.Size = New System.Drawing.Size(200, 17)
		Me._xlabels_18.TabIndex = 57
		Me._xlabels_18.Text = "Non-Effective <hecac>s - Dairy"
		'
		'_xlabels_17
		'
		Me._xlabels_17.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_17.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_17.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_17.Location = New System.Drawing.Point(299, 428)
		Me._xlabels_17.Name = "_xlabels_17"
		Me._xlabels_17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_17.Size = New System.Drawing.Size(200, 25)
		Me._xlabels_17.TabIndex = 56
		Me._xlabels_17.Text = "Non-Effective <hecac>s - Sheep, Beef, Other"
		'
		'_Line2_7
		'
		Me._Line2_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer))
		Me._Line2_7.Location = New System.Drawing.Point(299, 484)
		Me._Line2_7.Name = "_Line2_7"
		Me._Line2_7.Size = New System.Drawing.Size(261, 1)
		Me._Line2_7.TabIndex = 88
		'
		'_Line2_4
		'
		Me._Line2_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer))
		Me._Line2_4.Location = New System.Drawing.Point(11, 454)
		Me._Line2_4.Name = "_Line2_4"
		Me._Line2_4.Size = New System.Drawing.Size(270, 1)
		Me._Line2_4.TabIndex = 89
		'
		'_xlabels_20
		'
		Me._xlabels_20.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_20.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_20.ForeColor = System.Drawing.Color.Red
		Me._xlabels_20.Location = New System.Drawing.Point(296, 12)
		Me._xlabels_20.Name = "_xlabels_20"
		Me._xlabels_20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_20.Size = New System.Drawing.Size(200, 17)
		Me._xlabels_20.TabIndex = 55
		Me._xlabels_20.Text = "Total Calculated Farm <hecac>s"
		'
		'_xlabels_16
		'
		Me._xlabels_16.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_16.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_16.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_16.Location = New System.Drawing.Point(8, 464)
		Me._xlabels_16.Name = "_xlabels_16"
		Me._xlabels_16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_16.Size = New System.Drawing.Size(200, 17)
		Me._xlabels_16.TabIndex = 54
		Me._xlabels_16.Text = "Total Effective <hecac>s"
		'
		'_xlabels_15
		'
		Me._xlabels_15.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_15.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_15.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_15.Location = New System.Drawing.Point(11, 410)
		Me._xlabels_15.Name = "_xlabels_15"
		Me._xlabels_15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_15.Size = New System.Drawing.Size(200, 17)
		Me._xlabels_15.TabIndex = 53
		Me._xlabels_15.Text = "Effective <hecac>s - Dairy"
		'
		'_xlabels_14
		'
		Me._xlabels_14.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_14.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_14.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_14.Location = New System.Drawing.Point(11, 428)
		Me._xlabels_14.Name = "_xlabels_14"
		Me._xlabels_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_14.Size = New System.Drawing.Size(200, 17)
		Me._xlabels_14.TabIndex = 52
		Me._xlabels_14.Text = "Effective <hecac>s - Sheep, Beef, Other"
		'
		'_Line2_6
		'
		Me._Line2_6.BackColor = System.Drawing.Color.Red
		Me._Line2_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Line2_6.ForeColor = System.Drawing.Color.Black
		Me._Line2_6.Location = New System.Drawing.Point(8, 483)
		Me._Line2_6.Name = "_Line2_6"
		Me._Line2_6.Size = New System.Drawing.Size(267, 1)
		Me._Line2_6.TabIndex = 90
		Me._Line2_6.Text = "_Line2_6"
		'
		'_xlabels_5
		'
		Me._xlabels_5.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me._xlabels_5.Location = New System.Drawing.Point(80, 158)
		Me._xlabels_5.Name = "_xlabels_5"
		Me._xlabels_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_5.Size = New System.Drawing.Size(147, 17)
		Me._xlabels_5.TabIndex = 51
		Me._xlabels_5.Text = "Total Dairy <hecac>s"
		'
		'_xlabels_27
		'
		Me._xlabels_27.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_27.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_27.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_27.Location = New System.Drawing.Point(455, 72)
		Me._xlabels_27.Name = "_xlabels_27"
		Me._xlabels_27.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_27.Size = New System.Drawing.Size(64, 17)
		Me._xlabels_27.TabIndex = 50
		Me._xlabels_27.Tag = "Effective Area"
		Me._xlabels_27.Text = "effec area%"
		Me._xlabels_27.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_xlabels_28
		'
		Me._xlabels_28.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_28.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_28.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_28.Location = New System.Drawing.Point(447, 95)
		Me._xlabels_28.Name = "_xlabels_28"
		Me._xlabels_28.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_28.Size = New System.Drawing.Size(77, 17)
		Me._xlabels_28.TabIndex = 49
		Me._xlabels_28.Tag = "Non-Effective Area"
		Me._xlabels_28.Text = "non-eff area%"
		Me._xlabels_28.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_xlabels_30
		'
		Me._xlabels_30.BackColor = System.Drawing.SystemColors.Control
		Me._xlabels_30.Cursor = System.Windows.Forms.Cursors.Default
		Me._xlabels_30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._xlabels_30.ForeColor = System.Drawing.SystemColors.ControlText
		Me._xlabels_30.Location = New System.Drawing.Point(472, 53)
		Me._xlabels_30.Name = "_xlabels_30"
		Me._xlabels_30.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xlabels_30.Size = New System.Drawing.Size(99, 17)
		Me._xlabels_30.TabIndex = 48
		Me._xlabels_30.Tag = "Effective Area"
		Me._xlabels_30.Text = "For sheep enter the"
		'
		'FrmYearAreaDetail
		'
		Me.AcceptButton = Me.CmdOK
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.CmdCancel
		Me.ClientSize = New System.Drawing.Size(595, 537)
		Me.Controls.Add(Me.CmdCancel)
		Me.Controls.Add(Me.CmdOK)
		Me.Controls.Add(Me.Frame1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 23)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FrmYearAreaDetail"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Farm <hecac>s"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
