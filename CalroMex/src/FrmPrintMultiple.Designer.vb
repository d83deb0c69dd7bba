<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmPrintMultiple
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		isInitializingComponent = True
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		isInitializingComponent = False
		InitializeLblGridLabel()
		InitializeVsReports()
	End Sub
    Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        'Form overrides dispose to clean up the component list.
        Dispose(True)
    End Sub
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
    Public WithEvents CmdOK As System.Windows.Forms.Button
    Public WithEvents CmdCancel As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdAddAll As System.Windows.Forms.Button
    Public WithEvents CmdRemove As System.Windows.Forms.Button
    Public WithEvents CmdRemoveAll As System.Windows.Forms.Button
    Private WithEvents _vsReports_0 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Private WithEvents _vsReports_1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Private WithEvents _lblGridLabel_0 As System.Windows.Forms.Label
    Private WithEvents _lblGridLabel_1 As System.Windows.Forms.Label
    Public WithEvents FraGroup As System.Windows.Forms.GroupBox
    Public LblGridLabel(1) As System.Windows.Forms.Label
    Public VsReports(1) As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPrintMultiple))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmdOK = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.FraGroup = New System.Windows.Forms.GroupBox
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdAddAll = New System.Windows.Forms.Button
        Me.CmdRemove = New System.Windows.Forms.Button
        Me.CmdRemoveAll = New System.Windows.Forms.Button
        Me._vsReports_0 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me._vsReports_1 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me._lblGridLabel_0 = New System.Windows.Forms.Label
        Me._lblGridLabel_1 = New System.Windows.Forms.Label
        Me.LblSaveLocation = New System.Windows.Forms.Label
        Me.CmdBrowse = New System.Windows.Forms.Button
        Me.TxtSaveLocation = New System.Windows.Forms.TextBox
        Me.ChkShowPrintPreview = New System.Windows.Forms.CheckBox
        Me.LblFilenameSuffix = New System.Windows.Forms.Label
        Me.TxtFilenameSuffix = New System.Windows.Forms.TextBox
        Me.CmbOnFilenameClash = New System.Windows.Forms.ComboBox
        Me.LblOnFilenameClash = New System.Windows.Forms.Label
        Me.FraGroup.SuspendLayout()
        CType(Me._vsReports_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._vsReports_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmdOK
        '
        Me.CmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.CmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdOK.Location = New System.Drawing.Point(307, 347)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOK.Size = New System.Drawing.Size(76, 24)
        Me.CmdOK.TabIndex = 15
        Me.CmdOK.Tag = "Farm Group OK"
        Me.CmdOK.Text = "OK"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdCancel.Location = New System.Drawing.Point(389, 347)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdCancel.Size = New System.Drawing.Size(76, 24)
        Me.CmdCancel.TabIndex = 14
        Me.CmdCancel.Tag = "Cancel"
        Me.CmdCancel.Text = "Cancel"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'FraGroup
        '
        Me.FraGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FraGroup.BackColor = System.Drawing.SystemColors.Control
        Me.FraGroup.Controls.Add(Me.CmdAdd)
        Me.FraGroup.Controls.Add(Me.CmdAddAll)
        Me.FraGroup.Controls.Add(Me.CmdRemove)
        Me.FraGroup.Controls.Add(Me.CmdRemoveAll)
        Me.FraGroup.Controls.Add(Me._vsReports_0)
        Me.FraGroup.Controls.Add(Me._vsReports_1)
        Me.FraGroup.Controls.Add(Me._lblGridLabel_0)
        Me.FraGroup.Controls.Add(Me._lblGridLabel_1)
        Me.FraGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraGroup.Location = New System.Drawing.Point(0, 0)
        Me.FraGroup.Name = "FraGroup"
        Me.FraGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraGroup.Size = New System.Drawing.Size(466, 223)
        Me.FraGroup.TabIndex = 0
        Me.FraGroup.TabStop = False
        Me.FraGroup.Tag = "Null Tag"
        '
        'CmdAdd
        '
        Me.CmdAdd.BackColor = System.Drawing.SystemColors.Control
        Me.CmdAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdAdd.Location = New System.Drawing.Point(194, 54)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(84, 24)
        Me.CmdAdd.TabIndex = 6
        Me.CmdAdd.Tag = "Add Label"
        Me.CmdAdd.Text = "Add >"
        Me.CmdAdd.UseVisualStyleBackColor = True
        '
        'CmdAddAll
        '
        Me.CmdAddAll.BackColor = System.Drawing.SystemColors.Control
        Me.CmdAddAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdAddAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAddAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdAddAll.Location = New System.Drawing.Point(194, 86)
        Me.CmdAddAll.Name = "CmdAddAll"
        Me.CmdAddAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAddAll.Size = New System.Drawing.Size(84, 24)
        Me.CmdAddAll.TabIndex = 5
        Me.CmdAddAll.Tag = "Add All Label"
        Me.CmdAddAll.Text = "Add All >>"
        Me.CmdAddAll.UseVisualStyleBackColor = True
        '
        'CmdRemove
        '
        Me.CmdRemove.BackColor = System.Drawing.SystemColors.Control
        Me.CmdRemove.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdRemove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdRemove.Location = New System.Drawing.Point(194, 114)
        Me.CmdRemove.Name = "CmdRemove"
        Me.CmdRemove.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdRemove.Size = New System.Drawing.Size(84, 24)
        Me.CmdRemove.TabIndex = 4
        Me.CmdRemove.Tag = "Remove Label"
        Me.CmdRemove.Text = "< Remove"
        Me.CmdRemove.UseVisualStyleBackColor = True
        '
        'CmdRemoveAll
        '
        Me.CmdRemoveAll.BackColor = System.Drawing.SystemColors.Control
        Me.CmdRemoveAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdRemoveAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdRemoveAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdRemoveAll.Location = New System.Drawing.Point(194, 146)
        Me.CmdRemoveAll.Name = "CmdRemoveAll"
        Me.CmdRemoveAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdRemoveAll.Size = New System.Drawing.Size(84, 24)
        Me.CmdRemoveAll.TabIndex = 3
        Me.CmdRemoveAll.Tag = "Remove All Label"
        Me.CmdRemoveAll.Text = "<< Remove All"
        Me.CmdRemoveAll.UseVisualStyleBackColor = True
        '
        '_vsReports_0
        '
        Me._vsReports_0.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me._vsReports_0.ExtendLastCol = True
        Me._vsReports_0.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me._vsReports_0.Location = New System.Drawing.Point(10, 30)
        Me._vsReports_0.Name = "_vsReports_0"
        Me._vsReports_0.NodeClosedPicture = Nothing
        Me._vsReports_0.NodeOpenPicture = Nothing
        Me._vsReports_0.OutlineCol = -1
        Me._vsReports_0.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me._vsReports_0.Size = New System.Drawing.Size(173, 182)
        Me._vsReports_0.StyleInfo = resources.GetString("_vsReports_0.StyleInfo")
        Me._vsReports_0.TabIndex = 8
        Me._vsReports_0.TreeColor = System.Drawing.Color.DarkGray
        '
        '_vsReports_1
        '
        Me._vsReports_1.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me._vsReports_1.ExtendLastCol = True
        Me._vsReports_1.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me._vsReports_1.Location = New System.Drawing.Point(282, 30)
        Me._vsReports_1.Name = "_vsReports_1"
        Me._vsReports_1.NodeClosedPicture = Nothing
        Me._vsReports_1.NodeOpenPicture = Nothing
        Me._vsReports_1.OutlineCol = -1
        Me._vsReports_1.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me._vsReports_1.Size = New System.Drawing.Size(173, 187)
        Me._vsReports_1.StyleInfo = resources.GetString("_vsReports_1.StyleInfo")
        Me._vsReports_1.TabIndex = 9
        Me._vsReports_1.TreeColor = System.Drawing.Color.DarkGray
        '
        '_lblGridLabel_0
        '
        Me._lblGridLabel_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblGridLabel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblGridLabel_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblGridLabel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblGridLabel_0.Location = New System.Drawing.Point(10, 14)
        Me._lblGridLabel_0.Name = "_lblGridLabel_0"
        Me._lblGridLabel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblGridLabel_0.Size = New System.Drawing.Size(168, 17)
        Me._lblGridLabel_0.TabIndex = 12
        Me._lblGridLabel_0.Tag = "Available Reports To Print"
        Me._lblGridLabel_0.Text = "Available Reports To Print"
        '
        '_lblGridLabel_1
        '
        Me._lblGridLabel_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblGridLabel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblGridLabel_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblGridLabel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblGridLabel_1.Location = New System.Drawing.Point(282, 14)
        Me._lblGridLabel_1.Name = "_lblGridLabel_1"
        Me._lblGridLabel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblGridLabel_1.Size = New System.Drawing.Size(160, 17)
        Me._lblGridLabel_1.TabIndex = 11
        Me._lblGridLabel_1.Tag = "Reports To Print"
        Me._lblGridLabel_1.Text = "Reports To Print"
        '
        'LblSaveLocation
        '
        Me.LblSaveLocation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblSaveLocation.AutoSize = True
        Me.LblSaveLocation.Location = New System.Drawing.Point(15, 226)
        Me.LblSaveLocation.Name = "LblSaveLocation"
        Me.LblSaveLocation.Size = New System.Drawing.Size(76, 13)
        Me.LblSaveLocation.TabIndex = 13
        Me.LblSaveLocation.Text = "Save Location"
        '
        'CmdBrowse
        '
        Me.CmdBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdBrowse.Location = New System.Drawing.Point(442, 241)
        Me.CmdBrowse.Name = "CmdBrowse"
        Me.CmdBrowse.Size = New System.Drawing.Size(26, 22)
        Me.CmdBrowse.TabIndex = 14
        Me.CmdBrowse.Text = "..."
        Me.CmdBrowse.UseVisualStyleBackColor = True
        '
        'TxtSaveLocation
        '
        Me.TxtSaveLocation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtSaveLocation.Location = New System.Drawing.Point(13, 242)
        Me.TxtSaveLocation.Name = "TxtSaveLocation"
        Me.TxtSaveLocation.Size = New System.Drawing.Size(423, 20)
        Me.TxtSaveLocation.TabIndex = 15
        '
        'ChkShowPrintPreview
        '
        Me.ChkShowPrintPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ChkShowPrintPreview.AutoSize = True
        Me.ChkShowPrintPreview.Location = New System.Drawing.Point(7, 352)
        Me.ChkShowPrintPreview.Name = "ChkShowPrintPreview"
        Me.ChkShowPrintPreview.Size = New System.Drawing.Size(118, 17)
        Me.ChkShowPrintPreview.TabIndex = 16
        Me.ChkShowPrintPreview.Text = "Show Print Preview"
        Me.ChkShowPrintPreview.UseVisualStyleBackColor = True
        '
        'LblFilenameSuffix
        '
        Me.LblFilenameSuffix.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblFilenameSuffix.AutoSize = True
        Me.LblFilenameSuffix.Location = New System.Drawing.Point(15, 265)
        Me.LblFilenameSuffix.Name = "LblFilenameSuffix"
        Me.LblFilenameSuffix.Size = New System.Drawing.Size(78, 13)
        Me.LblFilenameSuffix.TabIndex = 17
        Me.LblFilenameSuffix.Text = "Filename Suffix"
        '
        'TxtFilenameSuffix
        '
        Me.TxtFilenameSuffix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtFilenameSuffix.Location = New System.Drawing.Point(13, 281)
        Me.TxtFilenameSuffix.Name = "TxtFilenameSuffix"
        Me.TxtFilenameSuffix.Size = New System.Drawing.Size(446, 20)
        Me.TxtFilenameSuffix.TabIndex = 18
        '
        'CmbOnFilenameClash
        '
        Me.CmbOnFilenameClash.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmbOnFilenameClash.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOnFilenameClash.FormattingEnabled = True
        Me.CmbOnFilenameClash.Location = New System.Drawing.Point(13, 320)
        Me.CmbOnFilenameClash.Name = "CmbOnFilenameClash"
        Me.CmbOnFilenameClash.Size = New System.Drawing.Size(446, 21)
        Me.CmbOnFilenameClash.TabIndex = 19
        '
        'LblOnFilenameClash
        '
        Me.LblOnFilenameClash.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblOnFilenameClash.AutoSize = True
        Me.LblOnFilenameClash.Location = New System.Drawing.Point(15, 304)
        Me.LblOnFilenameClash.Name = "LblOnFilenameClash"
        Me.LblOnFilenameClash.Size = New System.Drawing.Size(95, 13)
        Me.LblOnFilenameClash.TabIndex = 20
        Me.LblOnFilenameClash.Text = "On Filename Clash"
        '
        'FrmPrintMultiple
        '
        Me.AcceptButton = Me.CmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(468, 375)
        Me.Controls.Add(Me.LblOnFilenameClash)
        Me.Controls.Add(Me.CmbOnFilenameClash)
        Me.Controls.Add(Me.LblFilenameSuffix)
        Me.Controls.Add(Me.TxtFilenameSuffix)
        Me.Controls.Add(Me.ChkShowPrintPreview)
        Me.Controls.Add(Me.LblSaveLocation)
        Me.Controls.Add(Me.CmdBrowse)
        Me.Controls.Add(Me.TxtSaveLocation)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.FraGroup)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(MIN_WINDOW_WIDTH, MIN_WINDOW_HEIGHT)
        Me.Name = "FrmPrintMultiple"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print Multiple Reports"
        Me.FraGroup.ResumeLayout(False)
        CType(Me._vsReports_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._vsReports_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Public Sub InitializeLblGridLabel()
		LblGridLabel(0) = _lblGridLabel_0
		LblGridLabel(1) = _lblGridLabel_1
	End Sub
	Public Sub InitializeVsReports()
		VsReports(0) = _vsReports_0
		VsReports(1) = _vsReports_1
    End Sub
    Friend WithEvents TxtSaveLocation As System.Windows.Forms.TextBox
    Friend WithEvents CmdBrowse As System.Windows.Forms.Button
    Friend WithEvents LblSaveLocation As System.Windows.Forms.Label
    Friend WithEvents ChkShowPrintPreview As System.Windows.Forms.CheckBox
    Friend WithEvents LblFilenameSuffix As System.Windows.Forms.Label
    Friend WithEvents TxtFilenameSuffix As System.Windows.Forms.TextBox
    Friend WithEvents CmbOnFilenameClash As System.Windows.Forms.ComboBox
    Friend WithEvents LblOnFilenameClash As System.Windows.Forms.Label
#End Region
End Class
