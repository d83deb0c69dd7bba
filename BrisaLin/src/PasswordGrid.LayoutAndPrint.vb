' Lays out, styles and prints the grid user control. CreateCellStyles registers a base style "0"
' and 1023 numbered styles whose names are bit masks of colour, font and alignment flags.
' CreateChartPrintPreview builds the print preview control and three hidden combo boxes on its
' File toolstrip. It must run before a chart or dot-report layout, because the Resize handler then
' sizes C1PrintPreviewControl1. The Resize handler reads meGridMode, mbShowHelpTips, mbResizeFlag
' and mlSectionID to stack the active display, the help text and the button row. The Print button
' recalculates first and then prints according to the same mode.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.InteropServices

Imports C1.C1Preview
Imports C1.C1Preview.Export
Imports C1.Win.C1FlexGrid
Imports CalroMex

Partial Public Class PasswordGrid
    Inherits System.Windows.Forms.UserControl

	'====================================================================================================================
	'Creates the cell properties used by the grids.
	'====================================================================================================================
	Public Sub CreateCellStyles()

		' lCount is both the style name and its flag pattern; lNumber holds the part of that
		' pattern not yet handled and loses one flag per test below.
		Dim lCount As Integer
		Dim lNumber As Integer
		Dim NewStyle As CellStyle

		' Every numbered style is copied from this one: the Normal style with the heading back
		' colour, black text and left alignment.
		NewStyle = VSFlexGrid1.Styles.Add("0", VSFlexGrid1.Styles(CellStyleEnum.Normal))

        With NewStyle
            .BackColor = mlHeadingBackColour
            .ForeColor = System.Drawing.Color.Black
            .TextAlign = TextAlignEnum.LeftCenter
        End With

		' Each number from 1 to 1023 is a 10-bit mask, and its decimal string is the style name.
		' For example, 529 = 512 + 16 + 1 gives the physical colour text, bold and right
		' alignment. A cell can pick a look by adding the flag values together.
		For lCount = 1 To 1023
			lNumber = lCount
			NewStyle = VSFlexGrid1.Styles.Add(lCount.ToString, VSFlexGrid1.Styles.Item("0"))

			' Flags are tested from the highest value down, each subtracted once handled, so a >=
			' test only sees bits not already removed. When two text-colour bits are set, the
			' lower one is assigned later and wins: 640 = 512 + 128 ends up Blue.
			If lNumber >= 512 Then
                NewStyle.ForeColor = System.Drawing.ColorTranslator.FromOle(ElriDorclsGlobal_definst.Settings.PhysicalColour)
				lNumber = lNumber - 512
			End If

			' 256 is the financial-only text colour, read from the global settings like the 512
			' colour.
			If lNumber >= 256 Then
                NewStyle.ForeColor = System.Drawing.ColorTranslator.FromOle(ElriDorclsGlobal_definst.Settings.FinancialOnlyColour)
				lNumber = lNumber - 256
			End If

			If lNumber >= 128 Then
                NewStyle.ForeColor = System.Drawing.Color.Blue
                lNumber = lNumber - 128
			End If

			If lNumber >= 64 Then
                NewStyle.ForeColor = System.Drawing.Color.Red
                lNumber = lNumber - 64
			End If

			If lNumber >= 32 Then
                ' The font is rebuilt with Underline as its only style. Because bold (16) is
                ' tested afterwards and ORs into the current style, 48 gives bold underlined text.
                NewStyle.Font = New System.Drawing.Font(NewStyle.Font.FontFamily, NewStyle.Font.SizeInPoints, FontStyle.Underline, GraphicsUnit.Point)
                lNumber = lNumber - 32
			End If

			If lNumber >= 16 Then
                ' Bold is ORed into whatever style the font already has, so it keeps an underline
                ' set just above.
                NewStyle.Font = New System.Drawing.Font(NewStyle.Font.FontFamily, NewStyle.Font.SizeInPoints, NewStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                lNumber = lNumber - 16
			End If

            If lNumber >= 8 Then
                ' RGB builds an OLE colour value, so it is converted like the settings colours.
                ' When several back-colour bits are set, the lowest one is applied last and wins:
                ' 10 = 8 + 2 gets the second-row tab colour.
                NewStyle.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(240, 240, 240))
                lNumber = lNumber - 8
            End If

            If lNumber >= 4 Then
                NewStyle.BackColor = System.Drawing.SystemColors.Window
                lNumber = lNumber - 4
            End If

            If lNumber >= 2 Then
                NewStyle.BackColor = System.Drawing.ColorTranslator.FromOle(ElriDorclsGlobal_definst.Settings.SecondRowTabActiveColour)
                lNumber = lNumber - 2
            End If

			If lNumber >= 1 Then
                ' Bit 1 changes only the alignment, so odd-numbered styles are the right-aligned
                ' twins of the even ones below them.
                NewStyle.TextAlign = TextAlignEnum.RightCenter
                lNumber = lNumber - 1
			End If

			' Once all ten flag values are removed, the remainder is zero for every number from 1
			' to 1023. This message can show only if the loop bounds or the flag values stop
			' matching.
			If lNumber <> 0 Then
				MessageBox.Show("Error creating the cell property settings.")
			End If
		Next lCount

	End Sub

    '=================================================================================================================
    'Purpose:   Insert the C1PrintPreviewControl, with the desired settings and size, into this control, and add
    '           three hidden combo boxes (region, year and benchmark) to the file toolstrip of the preview control.
    '=================================================================================================================
    Public Sub CreateChartPrintPreview()

        ' Images for the toolbar buttons are read from the resources stored for PasswordGrid under
        ' the names given below.
        Dim resources As ComponentModel.ComponentResourceManager

        Dim cboYear As ToolStripComboBox
        Dim cboRegion As ToolStripComboBox
        Dim cboBenchmark As ToolStripComboBox

        resources = New System.ComponentModel.ComponentResourceManager(GetType(PasswordGrid))
        Me.C1PrintPreviewControl1 = New C1.Win.C1Preview.C1PrintPreviewControl()
        ' BeginInit and SuspendLayout are paired with the EndInit, ResumeLayout and PerformLayout
        ' calls near the end. Property settings made between them are applied as one batch, so
        ' further setup belongs inside that span.
        CType(Me.C1PrintPreviewControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1PrintPreviewControl1.PreviewPane, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1PrintPreviewControl1.SuspendLayout()
        'C1PrintPreviewControl1
        Me.C1PrintPreviewControl1.AvailablePreviewActions = CType(1936850714, C1.Win.C1Preview.C1PreviewActionFlags)
        Me.C1PrintPreviewControl1.Location = New System.Drawing.Point(0, 0)
        Me.C1PrintPreviewControl1.Name = "C1PrintPreviewControl1"
        Me.C1PrintPreviewControl1.NavigationPanelVisible = False
        '.PreviewOutlineView Properties
        Me.C1PrintPreviewControl1.PreviewOutlineView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1PrintPreviewControl1.PreviewOutlineView.Location = New System.Drawing.Point(0, 0)
        Me.C1PrintPreviewControl1.PreviewOutlineView.Name = "OutlineView"
        Me.C1PrintPreviewControl1.PreviewOutlineView.Size = New System.Drawing.Size(165, 427)
        Me.C1PrintPreviewControl1.PreviewOutlineView.TabIndex = 0
        '.PreviewPane Properties
        Me.C1PrintPreviewControl1.PreviewPane.ExportOptions.Content = New C1.Win.C1Preview.ExporterOptions() {New C1.Win.C1Preview.ExporterOptions("C1dExportProvider", "C1.C1Preview.Export.C1dOptionsForm", False, True, False), New C1.Win.C1Preview.ExporterOptions("RtfExportProvider", "C1.C1Preview.Export.RtfOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("EmfExportProvider", "C1.C1Preview.Export.EmfOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("C1dxExportProvider", "C1.C1Preview.Export.C1dOptionsForm", False, True, False), New C1.Win.C1Preview.ExporterOptions("ReportHTMLExportProvider", "C1.C1Preview.Export.ReportHtmlOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("ReportRTFExportProvider", "C1.C1Preview.Export.ReportRtfOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("ReportTextExportProvider", "C1.C1Preview.Export.ReportTextOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("ReportMetafileExportProvider", "C1.C1Preview.Export.DefaultExportOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("ReportExcelExportProvider", "C1.C1Preview.Export.DefaultExportOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("ReportOpenXmlExportProvider", "C1.C1Preview.Export.DefaultExportOptionsForm", False, True, True)}
        Me.C1PrintPreviewControl1.PreviewPane.IntegrateExternalTools = True
        ' A zero flag value selects no rulers.
        Me.C1PrintPreviewControl1.PreviewPane.ShowRulers = CType(0, C1.Win.C1Preview.ShowRulersFlags)
        Me.C1PrintPreviewControl1.PreviewPane.TabIndex = 0
        Me.C1PrintPreviewControl1.PreviewPane.ZoomMode = C1.Win.C1Preview.ZoomModeEnum.Custom
        '.PreviewTextSearchPanel Properties
        Me.C1PrintPreviewControl1.PreviewTextSearchPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.C1PrintPreviewControl1.PreviewTextSearchPanel.Location = New System.Drawing.Point(530, 0)
        Me.C1PrintPreviewControl1.PreviewTextSearchPanel.MinimumSize = New System.Drawing.Size(200, 240)
        Me.C1PrintPreviewControl1.PreviewTextSearchPanel.Name = "PreviewTextSearchPanel"
        Me.C1PrintPreviewControl1.PreviewTextSearchPanel.Size = New System.Drawing.Size(200, 453)
        Me.C1PrintPreviewControl1.PreviewTextSearchPanel.TabIndex = 0
        ' The text search panel is docked to the right but starts hidden.
        Me.C1PrintPreviewControl1.PreviewTextSearchPanel.Visible = False
        '.PreviewThumbnailView Properties
        Me.C1PrintPreviewControl1.PreviewThumbnailView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1PrintPreviewControl1.PreviewThumbnailView.Location = New System.Drawing.Point(0, 0)
        Me.C1PrintPreviewControl1.PreviewThumbnailView.Name = "ThumbnailView"
        Me.C1PrintPreviewControl1.PreviewThumbnailView.Size = New System.Drawing.Size(165, 427)
        Me.C1PrintPreviewControl1.PreviewThumbnailView.TabIndex = 0
        Me.C1PrintPreviewControl1.PreviewThumbnailView.UseImageAsThumbnail = False
        'Me.C1PrintPreviewControl1.C1PrintPreviewControl1
        Me.C1PrintPreviewControl1.Size = New System.Drawing.Size(730, 500)
        Me.C1PrintPreviewControl1.TabIndex = 107
        Me.C1PrintPreviewControl1.Text = "C1PrintPreviewControl1"
        'C1PrintPreviewControl1.ToolBars.File.Open.*
        Me.C1PrintPreviewControl1.ToolBars.File.Open.Image = CType(resources.GetObject("C1PrintPreviewControl1.ToolBars.File.Open.Image"), System.Drawing.Image)
        Me.C1PrintPreviewControl1.ToolBars.File.Open.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.C1PrintPreviewControl1.ToolBars.File.Open.Name = "btnFileOpen"
        Me.C1PrintPreviewControl1.ToolBars.File.Open.Size = New System.Drawing.Size(32, 22)
        Me.C1PrintPreviewControl1.ToolBars.File.Open.Tag = "C1PreviewActionEnum.FileOpen"
        Me.C1PrintPreviewControl1.ToolBars.File.Open.ToolTipText = "Open File"
        ' The Open, Page Setup and history buttons still get their images and tooltips but stay
        ' hidden; they can be shown later through Visible alone.
        Me.C1PrintPreviewControl1.ToolBars.File.Open.Visible = False
        'C1PrintPreviewControl1.ToolBars.File.PageSetup.*
        Me.C1PrintPreviewControl1.ToolBars.File.PageSetup.Image = CType(resources.GetObject("C1PrintPreviewControl1.ToolBars.File.PageSetup.Image"), System.Drawing.Image)
        Me.C1PrintPreviewControl1.ToolBars.File.PageSetup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.C1PrintPreviewControl1.ToolBars.File.PageSetup.Name = "btnPageSetup"
        Me.C1PrintPreviewControl1.ToolBars.File.PageSetup.Size = New System.Drawing.Size(23, 22)
        Me.C1PrintPreviewControl1.ToolBars.File.PageSetup.Tag = "C1PreviewActionEnum.PageSetup"
        Me.C1PrintPreviewControl1.ToolBars.File.PageSetup.ToolTipText = "Page Setup"
        Me.C1PrintPreviewControl1.ToolBars.File.PageSetup.Visible = False
        'C1PrintPreviewControl1.ToolBars.Navigation.HistoryNext.*
        Me.C1PrintPreviewControl1.ToolBars.Navigation.HistoryNext.Image = CType(resources.GetObject("C1PrintPreviewControl1.ToolBars.Navigation.HistoryNext.Image"), System.Drawing.Image)
        Me.C1PrintPreviewControl1.ToolBars.Navigation.HistoryNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.C1PrintPreviewControl1.ToolBars.Navigation.HistoryNext.Name = "btnHistoryNext"
        Me.C1PrintPreviewControl1.ToolBars.Navigation.HistoryNext.Size = New System.Drawing.Size(32, 22)
        Me.C1PrintPreviewControl1.ToolBars.Navigation.HistoryNext.Tag = "C1PreviewActionEnum.HistoryNext"
        Me.C1PrintPreviewControl1.ToolBars.Navigation.HistoryNext.ToolTipText = "Next View"
        Me.C1PrintPreviewControl1.ToolBars.Navigation.HistoryNext.Visible = False
        'C1PrintPreviewControl1.ToolBars.Navigation.HistoryPrev.*
        Me.C1PrintPreviewControl1.ToolBars.Navigation.HistoryPrev.Image = CType(resources.GetObject("C1PrintPreviewControl1.ToolBars.Navigation.HistoryPrev.Image"), System.Drawing.Image)
        Me.C1PrintPreviewControl1.ToolBars.Navigation.HistoryPrev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.C1PrintPreviewControl1.ToolBars.Navigation.HistoryPrev.Name = "btnHistoryPrev"
        Me.C1PrintPreviewControl1.ToolBars.Navigation.HistoryPrev.Size = New System.Drawing.Size(32, 22)
        Me.C1PrintPreviewControl1.ToolBars.Navigation.HistoryPrev.Tag = "C1PreviewActionEnum.HistoryPrev"
        Me.C1PrintPreviewControl1.ToolBars.Navigation.HistoryPrev.ToolTipText = "Previous View"
        Me.C1PrintPreviewControl1.ToolBars.Navigation.HistoryPrev.Visible = False
        'C1PrintPreviewControl1.
        Me.C1PrintPreviewControl1.ToolBars.Navigation.ToolTipPageNo = Nothing
        ' Hiding the grips on the File, Navigation, Page, Text and Zoom toolbars keeps the user
        ' from dragging the strips around.
        CType(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        CType(Me.C1PrintPreviewControl1.ToolBars.Navigation, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        CType(Me.C1PrintPreviewControl1.ToolBars.Page, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        CType(Me.C1PrintPreviewControl1.ToolBars.Text, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        CType(Me.C1PrintPreviewControl1.ToolBars.Zoom, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden

        'Adds a combobox to the file menu on the toolstrip of the print preview control to enable prompters to choose different
        'regions and the region default, different years and the year default etc.....
        cboRegion = New ToolStripComboBox("cboDotReportsRegion")
        ' The combo boxes are inserted at indexes 0, 1 and 2, so region, year and benchmark lead
        ' the File toolstrip ahead of its built-in buttons. Each starts hidden until other code
        ' shows it. Later lines find them by the names given here.
        cboRegion.Size = New System.Drawing.Size(70, 25)
        CType(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items.Insert(0, cboRegion)
        CType(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items.Item("cboDotReportsRegion").Visible = False

        cboYear = New ToolStripComboBox("cboDotReportsYear")
        cboYear.Size = New System.Drawing.Size(30, 25)
        CType(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items.Insert(1, cboYear)
        CType(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items.Item("cboDotReportsYear").Visible = False

        cboBenchmark = New ToolStripComboBox("cboDotReportsBenchmark")
        cboBenchmark.Size = New System.Drawing.Size(300, 25)
        ' The benchmark box shows a prompt as its text until an item is chosen.
        cboBenchmark.Text = "Click here to choose a benchmark..."
        CType(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items.Insert(2, cboBenchmark)
        CType(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items.Item("cboDotReportsBenchmark").Visible = False

        ' The control is placed at (0, 0) at 730 x 500. The Resize handler resizes it in chart and
        ' dot-report modes.
        Me.Controls.Add(Me.C1PrintPreviewControl1)
        CType(Me.C1PrintPreviewControl1.PreviewPane, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1PrintPreviewControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1PrintPreviewControl1.ResumeLayout(False)
        Me.C1PrintPreviewControl1.PerformLayout()
        ' The Tags are cleared once layout is done. The SelectedIndexChanged handlers are then
        ' attached to the same items, found again by name.
        CType(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items.Item("cboDotReportsRegion").Tag = Nothing
        CType(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items.Item("cboDotReportsYear").Tag = Nothing
        CType(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items.Item("cboDotReportsBenchmark").Tag = Nothing
        'cboDotReportsRegion.*
        AddHandler CType(CType(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items.Item("cboDotReportsRegion"), ToolStripComboBox).SelectedIndexChanged, AddressOf Me.cboDotReportsRegion_SelectedIndexChanged
        'cboDotReportsYear.*
        AddHandler CType(CType(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items.Item("cboDotReportsYear"), ToolStripComboBox).SelectedIndexChanged, AddressOf Me.cboDotReportsYear_SelectedIndexChanged
        'cboDotReportsBenchmark.*
        AddHandler CType(CType(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items.Item("cboDotReportsBenchmark"), ToolStripComboBox).SelectedIndexChanged, AddressOf Me.cboDotReportsBenchmark_SelectedIndexChanged

    End Sub
    Private Sub PasswordGrid_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize

        ' Any layout error jumps to the handler, which resets the cursor, records the error and
        ' leaves.
        On Error GoTo Err_pasGrid_Resize

        ' Layout is skipped entirely until mbResizeFlag is set, so early resizes during setup do
        ' nothing.
        If mbResizeFlag = False Then Exit Sub

        ' Only the control that shows the current mode is sized; the others keep their bounds.
        Select Case meGridMode
            Case EnumPasswordGridMode.gmDisplayNotes
                If mbShowHelpTips = True Then
                    ' With help tips on, the main control takes 88% of (Height - 40) and the help
                    ' text fills the rest less 53. For Height 540 and client height 540: the
                    ' control is 440 high, the help text starts at 443 and is 47 high, and the
                    ' button container sits at 498. Math.Abs turns a negative size into a positive
                    ' one, so Height 30 gives a base of 10.
                    RichTextBox1.SetBounds(0, 0, Me.Width, CInt(0.88 * Math.Abs(Me.Height - 40)))
                    TxtHelpText.SetBounds(0, RichTextBox1.Height + 3, Me.Width - 1, Math.Abs(Me.ClientRectangle.Height - RichTextBox1.Height - 53))
                    PicPasswordContainer.Top = TxtHelpText.Top + TxtHelpText.Height + 8
                Else
                    ' Without help tips the main control gets Height - 40 and the button container
                    ' sits 8 below it: Height 540 gives 500 and top 508.
                    RichTextBox1.SetBounds(0, 0, Me.Width, Math.Abs(Me.Height - 40))
                    PicPasswordContainer.Top = RichTextBox1.Top + RichTextBox1.Height + 8
                End If
            ' Chart and dot-report modes share the one preview control created by
            ' CreateChartPrintPreview.
            Case EnumPasswordGridMode.gmDisplayChart, EnumPasswordGridMode.gmDisplayDotReport
                If mbShowHelpTips = True Then
                    C1PrintPreviewControl1.SetBounds(0, 0, Me.Width, CInt(0.88 * Math.Abs(Me.Height - 40)))
                    TxtHelpText.SetBounds(0, C1PrintPreviewControl1.Height + 3, Me.Width - 1, Math.Abs(Me.ClientRectangle.Height - C1PrintPreviewControl1.Height - 53))
                    PicPasswordContainer.Top = TxtHelpText.Top + TxtHelpText.Height + 8
                Else
                    C1PrintPreviewControl1.SetBounds(0, 0, Me.Width, Math.Abs(Me.Height - 40))
                    PicPasswordContainer.Top = C1PrintPreviewControl1.Top + C1PrintPreviewControl1.Height + 8
                End If
            Case EnumPasswordGridMode.gmDisplayGST
                If mbShowHelpTips = True Then
                    ' GST uses FraTax(0) and income tax uses FraTax(1). Both are kept 3 pixels
                    ' narrower than the control.
                    FraTax(0).SetBounds(0, 0, Me.Width - 3, CInt(0.88 * Math.Abs(Me.Height - 40)))
                    TxtHelpText.SetBounds(0, FraTax(0).Height + 3, Me.Width - 1, Math.Abs(Me.ClientRectangle.Height - FraTax(0).Height - 53))
                    PicPasswordContainer.Top = TxtHelpText.Top + TxtHelpText.Height + 8
                Else
                    FraTax(0).SetBounds(0, 0, Me.Width - 3, Math.Abs(Me.Height - 40))
                    PicPasswordContainer.Top = FraTax(0).Top + FraTax(0).Height + 8
                End If

            Case EnumPasswordGridMode.gmDisplayIncomeTax
                If mbShowHelpTips = True Then
                    FraTax(1).SetBounds(0, 0, Me.Width - 3, CInt(0.88 * Math.Abs(Me.Height - 40)))
                    TxtHelpText.SetBounds(0, FraTax(1).Height + 3, Me.Width - 1, Math.Abs(Me.ClientRectangle.Height - FraTax(1).Height - 53))
                    PicPasswordContainer.Top = TxtHelpText.Top + TxtHelpText.Height + 8
                Else
                    FraTax(1).SetBounds(0, 0, Me.Width - 3, Math.Abs(Me.Height - 40))
                    PicPasswordContainer.Top = FraTax(1).Top + FraTax(1).Height + 8
                End If

            ' Every mode not named above lays out the flex grid.
            Case Else
                If mbShowHelpTips = True Then
                    VSFlexGrid1.SetBounds(0, 0, Me.Width, CInt(0.88 * Math.Abs(Me.Height - 40)))
                    TxtHelpText.SetBounds(0, VSFlexGrid1.Height + 3, Me.Width - 1, Math.Abs(Me.ClientRectangle.Height - VSFlexGrid1.Height - 53))
                    PicPasswordContainer.Top = TxtHelpText.Top + TxtHelpText.Height + 8
                Else
                    VSFlexGrid1.SetBounds(0, 0, Me.Width, Math.Abs(Me.Height - 40))
                    PicPasswordContainer.Top = VSFlexGrid1.Top + VSFlexGrid1.Height + 8
                End If

        End Select

        ' Buttons sit 3 pixels below the container top. The lock images sit 3 pixels above it, so
        ' they line up with the row.
        ChkFinished.Top = PicPasswordContainer.Top + 3

        ' Close is right-aligned with a 3-pixel margin. The other buttons chain left to right,
        ' each 3 pixels past the right edge of the one before.
        CmdClose.Left = Me.Width - 3 - CmdClose.Width
        CmdClose.Top = PicPasswordContainer.Top + 3

        CmdCalculate.Top = PicPasswordContainer.Top + 3
        CmdCalculate.Left = PicPasswordContainer.Left + 3 + PicPasswordContainer.Width

        ImgLocked.Top = PicPasswordContainer.Top - 3
        ImgUnlocked.Top = PicPasswordContainer.Top - 3

        CmdPrint.Top = PicPasswordContainer.Top + 3
        CmdPrint.Left = CmdCalculate.Left + 3 + CmdCalculate.Width

        ' Print All appears only in section 6. When it is hidden, Comp Years moves into its slot
        ' right after Print.
        Dim bShowPrintAll As Boolean = (mlSectionID = 6)
        CmdPrintAll.Visible = bShowPrintAll
        CmdPrintAll.Top = PicPasswordContainer.Top + 3
        CmdPrintAll.Left = CmdPrint.Left + 3 + CmdPrint.Width

        CmdCompYears.Top = PicPasswordContainer.Top + 3
        If bShowPrintAll Then
            CmdCompYears.Left = CmdPrintAll.Left + 3 + CmdPrintAll.Width
        Else
            CmdCompYears.Left = CmdPrint.Left + 3 + CmdPrint.Width
        End If

Exit_pasGrid_Resize:
        Exit Sub

Err_pasGrid_Resize:
        ' The cursor is reset here so a wait cursor set before the error does not stay.
        Cursor.Current = Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, vbCritical)
        Resume Exit_pasGrid_Resize
        Resume Next

    End Sub
    Private Sub userControl_Terminate()


        On Error GoTo Err_pasGrid_Terminate

        ' Drops the reference to the collection of dynamic field IDs; an error while doing so is
        ' recorded like a resize error.
        mcolDynFieldIDsToCalc = Nothing

Exit_pasGrid_Terminate:
        Exit Sub

Err_pasGrid_Terminate:
        Cursor.Current = Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, vbCritical)
        Resume Exit_pasGrid_Terminate
        Resume Next

    End Sub

    Private Sub CmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdPrint.Click

        'recalculates the grid to make sure all ok

        ' If option for -ve is changed - but grid has not been calculated -
        ' then this may be printed incorrectly
        CmdCalculate_Click(Me.CmdCalculate, New System.EventArgs())

        ' Printing depends on the grid mode. Modes not listed here do nothing after the
        ' recalculation.
        Select Case Me.meGridMode
            Case EnumPasswordGridMode.gmDisplayChart
                Dim objRptCharts As ReportCharts = New ReportCharts(ElriDorclsGlobal_definst)
                ' The chart report is configured and previewed only if it loaded. Otherwise the
                ' click ends silently after the recalculation.
                If objRptCharts.SuccessfullyLoaded = True Then
                    With objRptCharts
                        .HiddenColumns = 17
                        .OwnerName = Me.msOwnerName     'This owner name and farm name are set using the OwnerName and FarmName properties of the passwordgrid user control.
                        .FarmName = Me.msFarmName       'They are set currently in the main form frmFinancial when "Setup_Grid" is called.
                        .SubCategoryID = Me.mlSubCategoryID
                        ' Physical charts are included only when the control is not in
                        ' financial-only mode. The flex grid itself is handed over as the report's
                        ' data.
                        .ShowPhysicalCharts = Not Me.FinancialOnly
                        .Grid = Me.VSFlexGrid1
                        .AllowMargins = False
                    End With

                    ' The preview form is modal and is disposed as soon as it closes.
                    Dim frmPrintMe As New FrmPrint

                    frmPrintMe.ReportToPreview = objRptCharts
                    frmPrintMe.ShowDialog()
                    frmPrintMe.Dispose()
                    frmPrintMe = Nothing

                End If
                objRptCharts = Nothing
            Case EnumPasswordGridMode.gmDisplayNotes
                ' A failure building or printing the notes is reported to the user in a message.
                Try
                    Dim doc As New C1PrintDocument
                    Dim para As New RenderParagraph
                    ' The notes print as one paragraph: farm name, report name, a blank line, then
                    ' the rich text box's plain text, so its formatting is dropped.
                    para.Text = FarmName & Environment.NewLine & ReportName & Environment.NewLine & Environment.NewLine & RichTextBox1.Text
                    doc.Body.Children.Add(para)
                    ' The print dialog lets the user choose a printer before the document is
                    ' printed.
                    doc.PrintDialog()
                    para = Nothing
                    doc = Nothing
                Catch ex As Exception
                    MessageBox.Show("Error printing the notes." & vbCrLf & ex.Message)
                End Try
            Case EnumPasswordGridMode.gmGrid
                ' Grid mode prints through PrintGrid with no argument.
                PrintGrid(Nothing)
            Case EnumPasswordGridMode.gmDisplayStockRecBtns
                ' Stock reconciliation mode recalculates a cell range that ends at the last row
                ' and column before printing, on top of the general calculation done at the start.
                reCalcCells(1, 20, VSFlexGrid1.Rows - 1, VSFlexGrid1.Cols - 1)
                PrintGridStockRec(Nothing)
        End Select

    End Sub


End Class
