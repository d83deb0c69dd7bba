' Handles report output for the grid control. It saves the report of each selected tab to PDF in
' one run and builds the chart preview. It also feeds and renders the dot report and fills its
' region, year and benchmark pickers from .rdr files, and it lays out and recalculates stock rec
' cells. CmdPrintAll_Click walks the tabs through FrmYear and picks a report by meGridMode on each
' tab; the mbPrintAllIsHappening flag it sets keeps showCharts quiet meanwhile. On the dot-report
' toolbar the region picker fills the year picker, the year picker fills the benchmark picker, and
' the benchmark picker builds the file name and calls redDot.LoadData, whose DataNeeded and
' DataFinishedLoading handlers read mrsGridData and put the picture into C1PrintPreviewControl1.
' SetupStockRecCell keeps merge state in _mergingRight between calls and picks each cell's style
' from a summed flag index.
Imports C1.C1Zip
Imports System.IO
Imports ADODB
Imports Microsoft.Office.Interop
Imports ElriDor

Partial Public Class PasswordGrid
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Saves the report of every chosen tab in the section to PDF. It recalculates, asks
    ''' FrmPrintMultiple which sub-categories to save and where, then walks the tabs from the first
    ''' one, and for each tab whose mlSubCategoryID is among the chosen IDs saves the report that
    ''' the current grid mode produces.
    ''' </summary>
    Private Sub CmdPrintAll_Click(sender As Object, e As EventArgs) Handles CmdPrintAll.Click

        'Make sure the grid is up to date..
        CmdCalculate_Click(CmdCalculate, New EventArgs)

        Dim FrmPrintMul As New CalroMex.FrmPrintMultiple
        With FrmPrintMul
            .ElriDorClsGlobal = ElriDorclsGlobal_definst
            .DairyPresent = mbDairyPresent
            .SheepPresent = mbSheepPresent
            .BeefPresent = mbBeefPresent
            .OtherPresent = mbOtherPresent
            .Other2Present = mbOther2Present
            .CropPresent = mbCropPresent
            .OtherName = msOtherName
            .Other2Name = msOther2Name
        End With
        If FrmPrintMul.ShowDialog = DialogResult.OK Then
            ' While this is True, showCharts shows no messages and does not step back a tab when
            ' charts fail to load.
            mbPrintAllIsHappening = True
            ' The chosen IDs, folder, suffix, clash rule and preview flag are read through shared
            ' members of FrmPrintMultiple after the dialog has closed, not from the FrmPrintMul
            ' instance.
            Dim subCategoryIdsToSave As List(Of String) = CalroMex.FrmPrintMultiple.GetReportIdsToSave
            Dim reportSaveLocation As String = CalroMex.FrmPrintMultiple.GetReportSaveLocation()
            Dim filenameSuffix As String = CalroMex.FrmPrintMultiple.GetFilenameSuffix
            Dim filenameClashHandlingMethod As CalroMex.FrmPrintMultiple.eFilenameClashHandlingMethod = CalroMex.FrmPrintMultiple.GetFilenameClashHandlingMethod
            Dim showPrintPreview As String = CalroMex.FrmPrintMultiple.GetShowPrintPreview

            'Make sure sheep tab is first tab displayed
            Dim frmYearParent As FrmYear = CType(ParentForm, FrmYear)
            ' Each pass of the loop below works on whatever tab is selected, so the walk has to
            ' begin at the first tab of the section.
            frmYearParent.SelectFirstTabInSection()

            Dim bContinueToNextTab As Boolean = True
            If showPrintPreview Then
                MessageBox.Show(TranslationHelper.TranslateIfNecessary("A print preview of an example report will be shown so that you can configure any settings that you need. When you are ready to save all the reports you selected, please close the print preview."),
                                TranslationHelper.TranslateIfNecessary("BrisaLin Reports"),
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information,
                                MessageBoxDefaultButton.Button1)

                ' Called without a save path, unlike the per-tab PrintGrid(filepath) call below,
                ' so the user sees the preview the message above describes.
                PrintGrid(Nothing)
            End If

            MessageBox.Show(TranslationHelper.TranslateIfNecessary("Saving all the reports selected will take a little while and pop up a number of windows in the process. Please don't interact with BrisaLin unless prompted until this process is complete."),
                TranslationHelper.TranslateIfNecessary("BrisaLin Reports"),
                MessageBoxButtons.OK,
                MessageBoxIcon.Information,
                MessageBoxDefaultButton.Button1)

            ' The loop ends when SelectNextTabInSection returns False. Each pass reads
            ' mlSubCategoryID, msReportName and meGridMode as they stand after the latest tab
            ' change.
            Do While bContinueToNextTab
                If subCategoryIdsToSave.Contains(mlSubCategoryID.ToString) Then
                    'if printing all reports into a folder
                    Dim filename As String = msFarmName & "-" & msReportName.Replace("&&", "&")
                    filename = filename.Replace(" ", "_")
                    filename = filename.Replace("/", "_")
                    filename = filename.Replace("\", "_")
                    If Not String.IsNullOrEmpty(filenameSuffix) Then filename &= "-" & filenameSuffix
                    If Not filename.EndsWith(".pdf") Then filename &= ".pdf"
                    Dim filepath As String = IO.Path.Combine(reportSaveLocation, filename)
                    ' With a clash rule other than the two handled here, the path of the existing
                    ' file is left unchanged.
                    If System.IO.File.Exists(filepath) Then
                        If filenameClashHandlingMethod = CalroMex.FrmPrintMultiple.eFilenameClashHandlingMethod.efldAddNumber Then
                            'auto increment
                            Dim filenameIncrement As Integer = 2
                            ' Numbering starts at _2 and counts up until a free name is found: if
                            ' "X.pdf" and "X_2.pdf" both exist, the report goes to "X_3.pdf".
                            Dim uniqueFileName As String = filepath.Replace(".pdf", "_" & filenameIncrement.ToString & ".pdf")
                            While IO.File.Exists(uniqueFileName)
                                filenameIncrement += 1
                                uniqueFileName = filepath.Replace(".pdf", "_" & filenameIncrement.ToString & ".pdf")
                            End While
                            filepath = uniqueFileName
                        ElseIf filenameClashHandlingMethod = CalroMex.FrmPrintMultiple.eFilenameClashHandlingMethod.efldPrompt Then
                            'asks the user to either overwrite the existing file with the same filename or to proceed with a different filename.
                            MessageBox.Show(String.Format(TranslationHelper.TranslateIfNecessary("The following file already exists: {0}"), filename) & Environment.NewLine & Environment.NewLine & TranslationHelper.TranslateIfNecessary("Please select a new filename or confirm the file overwriting within the next dialog."),
                                            TranslationHelper.TranslateIfNecessary("BrisaLin Reports"),
                                            MessageBoxButtons.OK,
                                            MessageBoxIcon.Information,
                                            MessageBoxDefaultButton.Button1)
                            Dim dialog As New System.Windows.Forms.SaveFileDialog
                            dialog.Filter = "PDF|*.pdf"
                            dialog.Title = TranslationHelper.TranslateIfNecessary("Select New Filename")
                            dialog.InitialDirectory = reportSaveLocation
                            dialog.FileName = filename
                            ' SaveFileDialog.FileName is a full path, and Path.Combine returns its
                            ' second argument when that argument is rooted, so filepath becomes
                            ' exactly the file the user picked, even in another folder.
                            If dialog.ShowDialog = DialogResult.OK Then
                                filename = dialog.FileName
                                filepath = IO.Path.Combine(reportSaveLocation, filename)
                            Else
                                ' Cancelling skips this report. The tab is advanced here and
                                ' Continue Do bypasses the advance at the end of the loop, so the
                                ' next tab is not skipped as well.
                                bContinueToNextTab = frmYearParent.SelectNextTabInSection
                                Continue Do
                            End If
                        End If
                    End If
                    ' A grid mode not listed here saves nothing for the tab.
                    Select Case meGridMode
                        Case EnumPasswordGridMode.gmDisplayChart
                            ' Builds the same chart report as showCharts, but hands it to FrmPrint
                            ' with ImmediatePdfSaveLocation set to the target file. If the charts
                            ' fail to load, the tab is passed over with no file and no message.
                            Dim oReportCharts As New CalroMex.ReportCharts(ElriDorclsGlobal_definst)

                            Dim frm As CalroMex.FrmPrint
                            If oReportCharts.SuccessfullyLoaded Then
                                oReportCharts.HiddenColumns = 17
                                oReportCharts.OwnerName = msOwnerName
                                oReportCharts.FarmName = msFarmName
                                oReportCharts.SubCategoryID = mlSubCategoryID
                                oReportCharts.ShowPhysicalCharts = Not FinancialOnly
                                oReportCharts.Grid = VSFlexGrid1

                                oReportCharts.AllowMargins = False

                                frm = New CalroMex.FrmPrint
                                frm.ReportToPreview = oReportCharts
                                frm.ImmediatePdfSaveLocation = filepath
                                frm.ShowDialog()
                                frm.Dispose()
                            End If
                            oReportCharts = Nothing
                        Case EnumPasswordGridMode.gmGrid
                            PrintGrid(filepath)

                        Case EnumPasswordGridMode.gmDisplayStockRecBtns ' otherwise it is a stock rec sheet
                            ' Stock rec cells are recalculated first, so the saved sheet carries
                            ' current values.
                            reCalcCells(1, 20, VSFlexGrid1.Rows - 1, VSFlexGrid1.Cols - 1)
                            PrintGridStockRec(filepath)
                    End Select
                End If
                bContinueToNextTab = frmYearParent.SelectNextTabInSection
            Loop

            MessageBox.Show(TranslationHelper.TranslateIfNecessary("Report exporting is complete."),
                            TranslationHelper.TranslateIfNecessary("BrisaLin Reports"),
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information,
                            MessageBoxDefaultButton.Button1)
            mbPrintAllIsHappening = False
        End If
        ' Disposed whether the user confirmed or cancelled the dialog.
        FrmPrintMul.Dispose()

    End Sub

    ''' <summary>
    ''' Builds the chart report for the current sub-category into C1PrintPreviewControl1. MakeDoc
    ''' returns an empty string on success and a message otherwise, and it is retried on the same
    ''' document until it succeeds or has been retried 100 times.
    ''' </summary>
    Private Sub showCharts()
        Dim oReportCharts As New CalroMex.ReportCharts(ElriDorclsGlobal_definst)

        If oReportCharts.SuccessfullyLoaded Then
            Dim oDoc As New C1.C1Preview.C1PrintDocument
            With oReportCharts

                .HiddenColumns = 17
                .OwnerName = msOwnerName
                .FarmName = msFarmName
                .SubCategoryID = mlSubCategoryID
                .ShowPhysicalCharts = Not FinancialOnly
                .Grid = VSFlexGrid1

                .AllowMargins = False

                Dim sLastErrorMessage As String = ""
                Dim sMessage As String = ""
                Dim lErrorCount As Integer

                sMessage = .MakeDoc(oDoc)


                ' Trace: if the first call fails, lErrorCount goes 1, 2, up to 100 with a new call
                ' each time. If the 101st call still fails, the support message is shown and the
                ' method leaves the preview untouched. If a retry succeeds, the message of the
                ' last failure is still shown below unless Print All is running.
                Do While sMessage <> ""
                    sLastErrorMessage = sMessage
                    If lErrorCount = 100 Then
                        MessageBox.Show("An error occured while trying to format your Report." & Environment.NewLine & "Please contact support@vendor.example about this problem.",
                                            "BrisaLin Reports",
                                            MessageBoxButtons.OK,
                                            MessageBoxIcon.Error,
                                            MessageBoxDefaultButton.Button1)

                        Exit Sub
                    Else

                        lErrorCount = lErrorCount + 1
                        sMessage = .MakeDoc(oDoc)

                    End If
                Loop

                ' sLastErrorMessage stays empty when the first MakeDoc succeeds, so a clean run
                ' shows no message.
                If sLastErrorMessage <> "" Then
                    If Not mbPrintAllIsHappening Then
                        MessageBox.Show(sLastErrorMessage,
                                        "BrisaLin Reports",
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Information,
                                        MessageBoxDefaultButton.Button1)
                    End If
                End If
            End With
            ' The document is only replaced after MakeDoc has succeeded; the early exit above
            ' keeps the previous document in the preview.
            C1PrintPreviewControl1.Document = oDoc
        Else
            'If no charts then take Preview off
            ' Not while Print All steps through the tabs: its next step would come back here, without end.
            ' Once the tab change under way is done: Mono's TabControl ends a change with the index it began with.
            If Not mbPrintAllIsHappening Then BeginInvoke(New MethodInvoker(Sub() CType(ParentForm, FrmYear).TabStripTop(5).SelectTab(CType(ParentForm, FrmYear).TabStripTop(5).SelectedIndex - 1)))
        End If

    End Sub


    ''' <summary>
    ''' Supplies the value for one LineLimit of the dot report. A numeric DynamicFieldID is looked
    ''' up in mrsGridData, and anything else is evaluated as a calculation. Any exception is shown
    ''' in a message, and DataValue keeps whatever it held.
    ''' </summary>
    Private Sub redDot_DataNeeded(ByVal Sender As RedDotReportCreator.LineLimit) Handles redDot.DataNeeded

        Try
            Dim nFieldID As Integer
            If Integer.TryParse(Sender.DynamicFieldID, nFieldID) Then
                With mrsGridData
                    ' Setting Filter on the shared ADO recordset moves to the first matching row,
                    ' so EOF False means the field has a row. The filter stays applied to
                    ' mrsGridData after the handler returns.
                    .Filter = "DynamicFieldID = " & Sender.DynamicFieldID
                    If .EOF = False Then
                        ' Appending "" turns a DBNull value into an empty string before it is
                        ' parsed.
                        Sender.DataValue = ClsGlobal.DoubleParse(.Fields("Value").Value & "", 0)

                        ' Add the Weghting value
                        ' 14005 and 13482 needs the weighting for the 100%,
                        If (nFieldID = 14005 Or nFieldID = 13482) And Sender.Weighting <> 100 Then
                            ' we should test that 13826 = 4, but as these all seem to be done by combo
                            ' boxes atm, I don't want to screw around with the multiples.

                            'check the weighting setting
                            .Filter = "DynamicFieldID = 13826"
                            If .EOF = False Then
                                If nFieldID = 14005 Then
                                    Sender.Weighting = ClsGlobal.DoubleParse(.Fields("Value").Value & "", 0) * 100 ' Increasing losing
                                Else
                                    Sender.Weighting = 100 - (ClsGlobal.DoubleParse(.Fields("Value").Value & "", 0) * 100) 'Decreasing gaining
                                End If
                            Else
                                ' If field 13826 has no row, the weighting stays as it was, while
                                ' DataValue already holds the value looked up above.
                                MessageBox.Show("redDot_DataNeeded: Couldn't find a value for Dynamic Field: 13826",
                                                Application.ProductName,
                                                MessageBoxButtons.OK,
                                                MessageBoxIcon.Error,
                                                MessageBoxDefaultButton.Button1)

                            End If
                        End If

                    Else
                        MessageBox.Show("redDot_DataNeeded: Couldn't find a value for Dynamic Field: " & Sender.DynamicFieldID & Environment.NewLine & Environment.NewLine &
                                        "You may need to do a Refresh Static Data to get the latest Dynamic Fields.",
                                        Application.ProductName,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Error,
                                        MessageBoxDefaultButton.Button1)

                        ' A missing field draws the line at its lower value, so the report can
                        ' still be built.
                        Sender.DataValue = Sender.LowerValue
                    End If
                End With
            Else
                'This is not a standard Dynamic Field, it must be a custom calculation (probably based on dynamic fields).
                Dim calculation As New ClsCalculation
                ' Square brackets become angle brackets before evaluation, so "[120]/[130]" is
                ' passed as "<120>/<130>".
                Sender.DataValue = calculation.EvaluateToDouble(Sender.DynamicFieldID.Replace("[", "<").Replace("]", ">"), 0)
            End If
        Catch ex As Exception
            MessageBox.Show("redDot_DataNeeded: Error with Dynamic Field: " & Sender.DynamicFieldID & Environment.NewLine & Environment.NewLine &
                                        ex.ToString(),
                                        Application.ProductName,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Error,
                                        MessageBoxDefaultButton.Button1)

        End Try
    End Sub

    ''' <summary>
    ''' Turns the finished dot image into a ReportDot document. MakeDoc runs once with no retries,
    ''' and unlike in showCharts its message is shown even while Print All is running.
    ''' </summary>
    Private Sub redDot_DataFinishedLoading(ByVal Sender As RedDotReportCreator.CreateReport) Handles redDot.DataFinishedLoading
        Dim ReportDot As New CalroMex.ReportDot(ElriDorclsGlobal_definst)
        Dim oDoc As New C1.C1Preview.C1PrintDocument
        Dim sLastErrorMessage As String = ""

        ReportDot.DotReportPicture = Sender.Image

        'Don't print the preview as this is only where we want print preview
        sLastErrorMessage = ReportDot.MakeDoc(oDoc)
        If sLastErrorMessage <> "" Then
            MessageBox.Show(sLastErrorMessage,
                            "BrisaLin Reports",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information,
                            MessageBoxDefaultButton.Button1)

        End If
        ' A report that failed its logo check leaves the preview empty, as showCharts does.
        If ReportDot.SuccessfullyLoaded Then C1PrintPreviewControl1.Document = oDoc
    End Sub

    ''' <summary>
    ''' Refills the year picker from the .rdr files in the DotReports folder under the application
    ''' path. Files are named "&lt;subcategory&gt;-&lt;region&gt; - &lt;year&gt;
    ''' &lt;benchmark&gt;.rdr", the same pattern cboDotReportsBenchmark_SelectedIndexChanged builds.
    ''' Only files for this sub-category and the selected region are used.
    ''' </summary>
    Private Sub cboDotReportsRegion_SelectedIndexChanged(sender As Object, e As EventArgs)
        CType(CType(C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsYear"), ToolStripComboBox).Items.Clear()

        For Each sFilename As String In Directory.GetFiles(Application.StartupPath & "\DotReports\", "*.rdr")
            ' Keeps only the file name, whichever slash separates it from the folder, then drops
            ' the four characters of ".rdr".
            sFilename = sFilename.Substring(sFilename.LastIndexOfAny("\/".ToCharArray) + 1)
            sFilename = sFilename.Remove(sFilename.Length - 4)
            If sFilename.StartsWith(mlSubCategoryID.ToString & "-" & CStr(CType(CType(C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsRegion"), ToolStripComboBox).SelectedItem)) Then
                ' The year is the four characters after the first "- ". In the naming pattern that
                ' is the one after the region, because the sub-category's own hyphen is followed
                ' by the region, not by a space.
                Dim year As String = sFilename.Substring(sFilename.IndexOf("- ") + 2, 4)
                ' Each year is added only once, even though several benchmark files share it.
                If Not CType(CType(C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsYear"), ToolStripComboBox).Items.Contains(year) Then
                    Dim textbox = CType(CType(C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsYear"), ToolStripComboBox)
                    textbox.Items.Add(year)
                End If

            End If
        Next

        ' The year of the open year record is selected if a file exists for it; otherwise the last
        ' year added, in Directory.GetFiles order, is selected. With no matching files, Count - 1
        ' is -1 and the selection is cleared.
        Dim currentYear As String = CType(ParentForm, FrmYear).ucYearControl.YearYear
        If CType(CType(C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsYear"), ToolStripComboBox).Items.Contains(currentYear) Then
            CType(CType(C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsYear"), ToolStripComboBox).SelectedItem = currentYear
        Else
            CType(CType(C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsYear"), ToolStripComboBox).SelectedIndex = CType(CType(C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsYear"), ToolStripComboBox).Items.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Refills the benchmark picker with the benchmarks that have a file for the chosen
    ''' sub-category, region and year.
    ''' </summary>
    Private Sub cboDotReportsYear_SelectedIndexChanged(sender As Object, e As EventArgs)
        CType(CType(C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsBenchmark"), ToolStripComboBox).Items.Clear()

        For Each sFilename As String In IO.Directory.GetFiles(Application.StartupPath & "\DotReports\", "*.rdr")
            sFilename = sFilename.Substring(sFilename.LastIndexOfAny("\/".ToCharArray) + 1)
            sFilename = sFilename.Remove(sFilename.Length - 4)
            If sFilename.StartsWith(mlSubCategoryID.ToString & "-" & CStr(CType(CType(C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsRegion"), ToolStripComboBox).SelectedItem) & " - " & CStr(CType(CType(C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsYear"), ToolStripComboBox).SelectedItem)) Then
                ' The benchmark is the text after the year: IndexOf finds the year, and +5 skips
                ' its four digits and the following space, so "12-North - <year> Top 10" yields
                ' "Top 10".
                CType(CType(C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsBenchmark"), ToolStripComboBox).Items.Add(sFilename.Substring(sFilename.IndexOf(CStr(CType(CType(C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsYear"), ToolStripComboBox).SelectedItem)) + 5))
            End If
        Next

        ' Setting the text after the list is filled makes the box show a prompt rather than an
        ' entry until the user picks a benchmark.
        CType(CType(C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsBenchmark"), ToolStripComboBox).Text = "Click here to choose a benchmark..."
    End Sub

    ''' <summary>
    ''' Builds the .rdr path from the three picker selections in the same pattern the other two
    ''' handlers parse. It then fills the heading fields of redDot and starts loading. The year
    ''' heading reads "&lt;year name&gt;   Vs   &lt;benchmark&gt;".
    ''' </summary>
    Private Sub cboDotReportsBenchmark_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim region As String = CType(CType(C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsRegion"), ToolStripComboBox).SelectedItem
        Dim year As String = CType(CType(C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsYear"), ToolStripComboBox).SelectedItem
        Dim benchmark As String = CType(CType(C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsBenchmark"), ToolStripComboBox).SelectedItem

        redDot.FileName = Application.StartupPath & "\DotReports\" & mlSubCategoryID.ToString & "-" & region & " - " & year & " " & benchmark & ".rdr"
        redDot.CompanyName = msOwnerName
        redDot.FarmName = msFarmName
        redDot.YearName = msYearName & "   Vs   " & benchmark
        redDot.CompanyLogoLocation = ElriDorclsGlobal_definst.Settings.LogoPath

        redDot.LoadData()
    End Sub

    ''' <summary>
    ''' Re-runs the edit logic for each cell in the block from row1,col1 to row2,col2 that lies
    ''' inside the grid, is visible, has the Window back colour and has a dynamic field ID above 0.
    ''' With aftereditmode set, each cell goes through VsFlexStockRec_AfterEdit; otherwise it goes
    ''' through doEdit. mcolDynFieldIDsToCalc is reset to Nothing before the scan.
    ''' </summary>
    Private Sub doLocalGridCalcs(ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer, Optional ByVal aftereditmode As Boolean = False)

        ' Process all the 'calc' cells relevent to this grid
        ' This is called as the grid is modified so the user immediately sees any changes

        On Error GoTo myError
        Dim lRow As Integer
        Dim lCol As Integer
        Dim g As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        g = VSFlexGrid1

        'clear out any existing states
        mcolDynFieldIDsToCalc = Nothing

        For lRow = row1 To row2
            For lCol = col1 To col2
                ' The bounds may run past the grid; cells outside it are skipped rather than
                ' raising an error.
                If lRow < g.Rows And lCol < g.Cols Then
                    If Not (g.RowHidden(lRow) Or g.ColHidden(lCol)) Then
                        If CType(g.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, lRow, lCol), Color) = Drawing.SystemColors.Window Then
                            ' msBeforeEdit is shared with the edit routines and gets the cell's
                            ' present text before each call.
                            msBeforeEdit = g.TextMatrix(lRow, lCol)
                            If dynamicFieldID(lRow, lCol) > 0 Then
                                If aftereditmode Then
                                    msBeforeEdit = "zzz" ' make sure we do the pseudo edit.
                                    VsFlexStockRec_AfterEdit(VSFlexGrid1, New C1.Win.C1FlexGrid.RowColEventArgs(lRow, lCol))
                                Else
                                    doEdit(lRow, lCol)
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Next
        g = Nothing
        Exit Sub
' The error is logged with the row and column reached. Resume Next carries on with the statement
' after the failing one, so one bad cell does not stop the scan.
myError:
        ClsGlobal.RecordError(Err.Description & vbCr & "lRow = " & lRow & ", lCol=" & lCol & vbCr & "Source: " & Err.Source & "DoLocalGridCalcs" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical, False)
        Resume Next
    End Sub

    ''' <summary>
    ''' Sets up or removes the grid's drop-down list for one cell and sets mbInCombo to match. Only
    ''' cells with the Window back colour whose data type starts with "Comb" get a list. The cell's
    ''' calculation string supplies either the list itself or the name of a constant to fetch.
    ''' </summary>
    Private Sub checkForComboStockRec(ByVal row As Integer, ByVal col As Integer)

        On Error GoTo myError

        Dim sDataBits, sCalculation As String
        Dim g As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        g = VSFlexGrid1
        sDataBits = dataType(row, col)

        ' Math.Min lets data types shorter than four characters be compared without Substring
        ' failing.
        If CType(g.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, row, col), Color) = Drawing.SystemColors.Window And sDataBits.Substring(0, Math.Min(sDataBits.Length, 4)) = "Comb" Then
            sCalculation = calculationString(row, col)
            If sDataBits.Contains("Locale") Then
                ' Any non-empty calculation passes this string comparison; with an empty one,
                ' neither ComboList nor mbInCombo is changed.
                If sCalculation > "" Then
                    g.ComboList = ElriDorclsGlobal_definst.FetchConstant(sCalculation, msLocaleID)
                    mbInCombo = True
                End If
            ElseIf sDataBits.Contains("Fert") Then
                ' The fertiliser list is read from the database only while msCombolist is empty
                ' and is then reused. Each description follows a "|" separator and is linked to
                ' its Id in comboMap, so "Urea" (1) then "Lime" (2) give "|Urea|Lime".
                If msCombolist = "" Then
                    Dim oRecFert As New Recordset
                    oRecFert.Open("Select Id, Description from FertiliserProducts Order by [Order]", ElriDorclsGlobal_definst.ADOGlobalConn, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockBatchOptimistic)
                    With oRecFert
                        Do While Not .EOF
                            msCombolist = msCombolist & "|" & .Fields("Description").Value
                            comboMap.Add(.Fields("Description").Value, CInt(.Fields("Id").Value))
                            .MoveNext()
                        Loop
                    End With
                    oRecFert.Close()
                End If
                g.ComboList = msCombolist
                mbInCombo = True
            Else
                ' For other combo types, the calculation string is the pick list itself.
                g.ComboList = sCalculation ' put the pick list in
                mbInCombo = True
            End If
        Else
            g.ComboList = "" ' take out a combobox
            mbInCombo = False
        End If
        g = Nothing
myExit:
        Exit Sub

myError:
        ' On error, the cursor is reset and the error recorded, then the method leaves through
        ' myExit.
        Me.Cursor = Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume myExit
    End Sub

    ''' <summary>
    ''' Lays out one stock rec cell. It translates the text, merges the cell with its neighbours as
    ''' the data type asks and stores the field ID, type and calculation in the cell's data. It then
    ''' sets up any fertiliser drop-down and styles the cell from its type, locking and heading
    ''' state. bLocked and sDataString are ByRef, so the caller sees the translated text, the " "
    ''' placeholder for merged cells and the lock added in financial-only mode.
    ''' </summary>
    Sub SetupStockRecCell(ByVal iRow As Integer, ByVal iCol As Integer, ByVal bHeading As Boolean, ByRef bLocked As Boolean, ByRef sDataString As String, ByVal iDynamicFieldId As Integer, ByVal sDataType As String, ByVal sCalculation As String)
        ' set up the stock rec cell with locking and stuff like that
        On Error GoTo myError


        Dim g2 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Dim g As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Dim bTotals As Boolean

        Dim iFontAndBackgroundIndex As Integer = 0
        sDataString = TranslationHelper.TranslateIfNecessary(sDataString)

        'Check if grid belongs to this (password) object or to Accum
        If Me.Name = "_UcPasswordGrid_0" Then
            g = VSFlexGrid1
        Else
            g = CType(Me.ParentForm, FrmYear)._UcPasswordGrid_0.VSFlexGrid1
        End If

        g2 = VSFlexGrid1
        ' The grid is widened as needed so that column iCol exists.
        If g2.Cols < iCol + 1 Then g2.Cols = iCol + 1

        If sDataType.Contains("MergeUp") Then
            'Get cell above and merge with current cell, then put a space in current cell
            VSFlexGrid1.MergedRanges.Add(VSFlexGrid1.GetCellRange(iRow - 1, iCol, iRow, iCol))
            If sDataString = "" Then sDataString = " "
            If g2.TextMatrix(iRow - 1, iCol) = "" Then g2.set_TextMatrixFixed(iRow - 1, iCol, " ")
        ElseIf sDataType.Contains("MergeRight") Then
            'Start of merge right block
            If Not _mergingRight Then
                ' Merge state is kept in _mergingRight and _mergingRightStart between calls, so
                ' the cells of a row must be set up left to right. A block begins at the first
                ' MergeRight cell and ends either at a MergeLeft cell, which is included, or at
                ' the first plain cell, which is not. MergeRight at columns 5 and 6 then MergeLeft
                ' at 7 merges 5 to 7; a plain cell at 7 merges 5 to 6.
                _mergingRightStart = iCol
            End If
            _mergingRight = True
        ElseIf sDataType.Contains("MergeLeft") And _mergingRight = True Then
            'End of merge right block
            VSFlexGrid1.MergedRanges.Add(VSFlexGrid1.GetCellRange(iRow, _mergingRightStart, iRow, iCol))
            _mergingRight = False
        ElseIf _mergingRight Then
            VSFlexGrid1.MergedRanges.Add(VSFlexGrid1.GetCellRange(iRow, _mergingRightStart, iRow, iCol - 1))
            _mergingRight = False
        End If

        ' The cell's data holds the triple {dynamic field ID, data type, calculation} and is set
        ' before the fertiliser combo check.
        g2.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, iRow, iCol) = New Object() {iDynamicFieldId, sDataType, sCalculation}
        If sDataType.Contains("ComboFert") Then checkForComboStockRec(iRow, iCol)
        g2.set_TextMatrixFixed(iRow, iCol, sDataString)

        ' The style index is a sum of flags: 1 right-aligned, 2 highlighted while locked, 4
        ' unlocked, 16 heading, 32 underline, 64 red, 128 blue, 256 financial, 512 physical. An
        ' unlocked, right-aligned, financial cell gets 1 + 4 + 256 = 261 and so uses style "261".
        If ElriDorclsGlobal_definst.DataTypeShouldBeRightAligned(sDataType) Then iFontAndBackgroundIndex += 1

        If sDataType.Contains("Physical") Then
            ' Column 3 becomes "True" when financial-only is on or when it holds anything but
            ' "False". It stays "False" only if it already was "False" and financial-only is off.
            g2.set_TextMatrixFixed(iRow, 3, mbFinancialOnly Or g2.TextMatrix(iRow, 3) <> "False") ' Hide or show row

            bLocked = bLocked Or mbFinancialOnly ' Lock if Financial only button is checked
            bTotals = True
        End If

        'if gridlines aren't visible turn off locking
        If bLocked Or mbLocked Or mbLicenseExpired Then
            If sDataType.Contains("Highlight") Then iFontAndBackgroundIndex += 2
        Else
            iFontAndBackgroundIndex += 4
        End If
        If bHeading Then ' heading
            iFontAndBackgroundIndex += 16
        End If

        If sDataType.Contains("Red") Then
            iFontAndBackgroundIndex += 64
        End If
        If sDataType.Contains("Financial") Then
            iFontAndBackgroundIndex += 256
        End If

        If sDataType.Contains("Blue") Then
            ' Blue adds 128, except in a row whose column 4 is 10 and whose column 0 is non-zero,
            ' where it adds 64 as red does.
            If Val(g2.TextMatrix(iRow, 4) & "") = 10 Then
                If Val(g2.TextMatrix(iRow, 0) & "") = 0 Then
                    iFontAndBackgroundIndex += 128
                Else
                    iFontAndBackgroundIndex += 64
                End If
            Else
                iFontAndBackgroundIndex += 128
            End If
        End If

        If sDataType.Contains("Underline") Then
            iFontAndBackgroundIndex += 32
        End If

        If bTotals Then
            iFontAndBackgroundIndex += 512

        End If

        ' The style is looked up by the decimal text of the index in the style grid's Styles
        ' collection.
        g2.SetCellStyle(iRow, iCol, g.Styles(iFontAndBackgroundIndex.ToString))

        g2 = Nothing
myExit:
        Exit Sub
myError:
        ' On error, the cursor is reset, the error recorded and the method left through myExit.
        Me.Cursor = Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume myExit
        Resume Next
    End Sub

End Class
