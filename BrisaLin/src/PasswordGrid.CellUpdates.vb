' Fills and edits the month columns of the control's flex grid, prints the grid and translates the
' control's captions. Each grid row carries a dynamic field id in its row data, and column 13
' flags fields shown as a pair of rows: the row below the found one holds the editable values, and
' its column 19 holds the total the monthly percentages are taken against. CashflowGridEdit reads
' a row's month cells, swaps in the edited value and saves through the calculation object. It then
' refreshes the screen through UpdateOneCell or UpdateMonthCells, and UpdateMonthCells builds its
' cell text with CreateMonthsCellValues. The module-level mbDirty flag collects whether any save
' reported a change.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports ElriDor.TranslationHelper
Partial Public Class PasswordGrid
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs the control's resize handler directly with empty event args, so callers can force the
    ''' layout to be recalculated without the control changing size.
    ''' </summary>
    Public Sub ResizeControl()
        PasswordGrid_Resize(Me, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Builds two tab-separated strings for a grid row. sValueDataString starts with a year-total
    ''' field and adds one formatted value per month. sPercentDataString starts with an empty field
    ''' and adds each month as a fraction of dYearTotal. Each string has iNumberOfColumns + 1
    ''' fields, each followed by a tab, and dMonthTotals must hold at least iNumberOfColumns
    ''' entries.
    ''' </summary>
    Public Sub CreateMonthsCellValues(ByRef dYearTotal As Double, ByRef dMonthTotals() As Double, ByRef sDataType As String, ByRef iHideLeftCols As Integer, ByRef iHideRightCols As Integer, ByRef sValueDataString As String, ByRef sPercentDataString As String, Optional ByRef iNumberOfColumns As Integer = 13, Optional ByRef bMonthlyPercentages As Boolean = True)

        Dim dMonthPercent As Double

        On Error GoTo ErrorHandler

        'Clear the previous string
        If iHideLeftCols = 0 Then
            ' Any nonzero left-hide count leaves the year-total field empty.
            sValueDataString = UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedData(dYearTotal, sDataType) & vbTab
        Else
            sValueDataString = vbTab
        End If

        If bMonthlyPercentages Then
            ' The empty leading field keeps the percent row aligned with the value row, whose
            ' first field is the year total.
            sPercentDataString = vbTab

            If iHideLeftCols = 0 And iHideRightCols = 0 Then

                ' A zero year total would divide by zero, so every percentage is shown as zero
                ' instead.
                If dYearTotal = 0 Then
                    For i As Integer = 0 To iNumberOfColumns - 1
                        dMonthPercent = 0
                        sValueDataString = sValueDataString & UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedData(dMonthTotals(i), sDataType) & vbTab
                        sPercentDataString = sPercentDataString & UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedData(dMonthPercent, "Percent") & vbTab
                    Next i
                Else
                    For i As Integer = 0 To iNumberOfColumns - 1
                        dMonthPercent = dMonthTotals(i) / dYearTotal
                        sValueDataString = sValueDataString & UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedData(dMonthTotals(i), sDataType) & vbTab
                        sPercentDataString = sPercentDataString & UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedData(dMonthPercent, "Percent") & vbTab
                    Next i
                End If
            Else
                For i As Integer = 0 To iNumberOfColumns - 1
                    ' Blanks a month that falls in a hidden range. With iHideLeftCols = 3, months
                    ' 0 and 1 are blank (i <= 1); with iHideRightCols = 2, months 11 and 12 are
                    ' blank (12 - i < 2). The right-hand test counts back from index 12 whatever
                    ' iNumberOfColumns is.
                    If i <= iHideLeftCols - 2 Or 12 - i < iHideRightCols Then
                        sValueDataString = sValueDataString & vbTab
                        sPercentDataString = sPercentDataString & vbTab
                    Else
                        ' Same zero-total guard as the unhidden branch, applied to each visible
                        ' month.
                        If dYearTotal = 0 Then
                            dMonthPercent = 0
                        Else
                            dMonthPercent = dMonthTotals(i) / dYearTotal
                        End If

                        sValueDataString = sValueDataString & UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedData(dMonthTotals(i), sDataType) & vbTab
                        sPercentDataString = sPercentDataString & UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedData(dMonthPercent, "Percent") & vbTab
                    End If
                Next
            End If
        Else
            ' Without percentages only the value string is built; sPercentDataString keeps
            ' whatever the caller passed in.
            If iHideLeftCols = 0 And iHideRightCols = 0 Then
                For i As Integer = 0 To iNumberOfColumns - 1
                    sValueDataString = sValueDataString & UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedData(dMonthTotals(i), sDataType) & vbTab
                Next i
            Else
                For i As Integer = 0 To iNumberOfColumns - 1
                    ' Same hidden-range rule as the percentage branch.
                    If i <= iHideLeftCols - 2 Or 12 - i < iHideRightCols Then
                        sValueDataString = sValueDataString & vbTab
                    Else
                        sValueDataString = sValueDataString & UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedData(dMonthTotals(i), sDataType) & vbTab
                    End If
                Next
            End If
        End If

ErrorHandler_Exit:
        Exit Sub

' Restores the default cursor, logs the error and leaves; the ByRef strings keep whatever was
' appended before the failure.
ErrorHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume ErrorHandler_Exit
        Resume Next

    End Sub

    ''' <summary>
    ''' Shows the grid in a modal print preview through ReportGrid and FrmPrint;
    ''' immediatePdfSaveLocation is passed to the preview form unchanged and is Nothing by default.
    ''' </summary>
    Public Sub PrintGrid(Optional ByVal immediatePdfSaveLocation As String = Nothing)
        Dim ocurCursor As System.Windows.Forms.Cursor
        Dim oPrintReportGrid As CalroMex.ReportGrid
        Dim ofrmPrint As CalroMex.FrmPrint

        On Error GoTo LocalError
        ' The caller's cursor is saved so the exit path can restore it after the wait cursor.
        ocurCursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        oPrintReportGrid = New CalroMex.ReportGrid(UpgradeSupport.ElriDorclsGlobal_definst)

        ' When the report object fails to load, nothing is shown, but the exit path still runs.
        If oPrintReportGrid.SuccessfullyLoaded = True Then

            ' Calls SubCategoryID with the inverse of mbMonthly before the grid is handed to the
            ' report. The exit path calls it again with True on both the normal and the error
            ' route.
            SubCategoryID(mlSubCategoryID, mlCategoryID, Not mbMonthly)
            oPrintReportGrid.Grid = VSFlexGrid1
            oPrintReportGrid.Monthly = mbMonthly
            oPrintReportGrid.HiddenColumns = 17
            ' A doubled "&&" in the report name is collapsed to a single "&" for the printed
            ' header.
            oPrintReportGrid.ReportHeader = msReportName.Replace("&&", "&")
            oPrintReportGrid.OwnerName = msOwnerName
            oPrintReportGrid.FarmName = msFarmName
            'Show the printpreviewer.
            ofrmPrint = New CalroMex.FrmPrint()
            ofrmPrint.ReportToPreview = oPrintReportGrid
            ofrmPrint.ImmediatePdfSaveLocation = immediatePdfSaveLocation
            ' ShowDialog blocks until the preview closes, so the form is disposed only after the
            ' user has finished with it.
            ofrmPrint.ShowDialog()
            ofrmPrint.Dispose()
        End If
        oPrintReportGrid = Nothing

LocalError_Exit:

        SubCategoryID(mlSubCategoryID, mlCategoryID, True)
        System.Windows.Forms.Cursor.Current = ocurCursor
        Exit Sub

' Errors are logged and then routed through LocalError_Exit, so the SubCategoryID call and the
' cursor restore also happen on failure.
LocalError:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume LocalError_Exit
    End Sub

    ''' <summary>
    ''' Applies an edit made in month column col to the field on the given row. It reloads the
    ''' thirteen values shown in columns 20 to 32, replaces the edited one, saves through ocalc and
    ''' redraws the affected cells. sCalculation and calctype are returned to the caller. Months 12
    ''' and 13 are handled singly, and every other column as the whole month set.
    ''' </summary>
    Public Sub CashflowGridEdit(ByVal row As Integer, ByVal col As PasswordGrid.EnumPasswordGridInfoColumns, ByRef ocalc As ClsCalculation, ByVal bIsPercentage As Boolean, ByVal dblValue As Double, ByRef simmedcalcln As String, ByRef sCalculation As String, ByRef calctype As BasDynamicField.EmCalculationType)
        ' Declared with upper bound 12, so it holds 13 entries, one for each of columns 20 to 32.
        Dim dMonthValues(12) As Double 'To cache any monthly values on the same screen row
        Dim bMonthlyPercentage As Boolean
        Dim sVal As String = ""

        On Error GoTo errlabel
        With VSFlexGrid1
            bMonthlyPercentage = CBool(.TextMatrix(row, 13))
            ' For a paired percentage field, moves down one row when the next row carries the same
            ' row data. The check uses the grid's current Row, not the row argument.
            If bMonthlyPercentage And bIsPercentage And .Row < .Rows Then
                If .RowData(.Row).Equals(.RowData(.Row + 1)) Then
                    row = row + 1
                End If
            End If
            ' A percentage edit on an unpaired row reads the screen as whole-number percentages
            ' and divides by 100, so a cell showing 15 becomes 0.15. Text that does not parse
            ' counts as zero.
            If bIsPercentage And Not bMonthlyPercentage Then
                'For the row we are editing, get the values from all the 12 months off the screen and place into an array
                Dim formatProvider As IFormatProvider = ElriDor.ClsGlobal.ConstFormatProviderForDisplay
                Dim result As Double, index As Integer
                For index = 1 To 13
                    ' The "R " prefix is replaced with a space before parsing.
                    sVal = .TextMatrix(row, 19 + index).Replace("R ", " ")

                    If Double.TryParse(sVal, System.Globalization.NumberStyles.Number, formatProvider, result) Then
                        dMonthValues(index - 1) = result
                    Else
                        dMonthValues(index - 1) = 0
                    End If
                    dMonthValues(index - 1) /= 100
                Next index
            Else
                'For the row we are editing, get the values from all the 12 months off the screen and place into an array
                Dim formatProvider As IFormatProvider = ElriDor.ClsGlobal.ConstFormatProviderForDisplay
                Dim result As Double, index As Integer
                For index = 1 To 13
                    sVal = .TextMatrix(row, 19 + index).Replace("R ", " ")
                    ' Amounts are parsed with currency styles and kept unscaled; text that does
                    ' not parse becomes zero.
                    If Double.TryParse(sVal, System.Globalization.NumberStyles.Currency, formatProvider, result) Then
                        dMonthValues(index - 1) = result
                    Else
                        dMonthValues(index - 1) = 0
                    End If
                Next index
            End If

            ' Column 20 maps to index 0, so col - 20 picks the month. For a paired percentage
            ' edit, the stored value is the row total in column 19 times the entered fraction:
            ' 1200 with dblValue 0.25 gives 300. Otherwise dblValue is stored as entered.
            If bMonthlyPercentage And bIsPercentage Then
                dMonthValues(col - 19 - 1) = CDbl(.TextMatrix(row, 19).Replace("R ", "")) * dblValue
            Else
                dMonthValues(col - 19 - 1) = dblValue
            End If

            ' col - 19 is the month number; 12 and 13 are saved as single months, and any other
            ' value saves the full set.
            Select Case col - 19
                Case 12
                    ' Month 12 takes its calculation string from column 11 and falls back to
                    ' column 10 when that is empty.
                    sCalculation = BasDynamicField.GetCalculationStrs(.TextMatrix(row, 11), simmedcalcln)
                    If sCalculation = "" Then
                        sCalculation = BasDynamicField.GetCalculationStrs(.TextMatrix(row, 10), simmedcalcln)
                    End If
                    calctype = BasDynamicField.EmCalculationType.emMonth12
                    ' Or does not short-circuit, so the save always runs, and mbDirty stays True
                    ' once any save reports a change.
                    mbDirty = mbDirty Or ocalc.SaveDynamicFieldSingleMonth(CInt(.RowData(row)), 12, dMonthValues(11), False)
                    ' The value is passed in the saving format; UpdateOneCell then formats it for
                    ' display using the data type in column 2.
                    UpdateOneCell(CInt(.RowData(row)), 31, dMonthValues(11).ToString(ElriDor.ClsGlobal.ConstFormatProviderForSaving))
                Case 13
                    ' Month 13 takes its calculation string from column 12, with no fallback.
                    sCalculation = BasDynamicField.GetCalculationStrs(.TextMatrix(row, 12), simmedcalcln)
                    calctype = BasDynamicField.EmCalculationType.emMonth13
                    mbDirty = mbDirty Or ocalc.SaveDynamicFieldSingleMonth(CInt(.RowData(row)), 13, dMonthValues(12), False)
                    UpdateOneCell(CInt(.RowData(row)), 32, dMonthValues(12).ToString(ElriDor.ClsGlobal.ConstFormatProviderForSaving))
                Case Else
                    'Show if we have a calculation for the whole row
                    sCalculation = BasDynamicField.GetCalculationStrs(.TextMatrix(row, 10), simmedcalcln)
                    calctype = BasDynamicField.EmCalculationType.emMonths
                    'Save all the dirty monthly values back to the database
                    mbDirty = mbDirty Or ocalc.SaveDynamicFieldMonthData(CInt(.RowData(row)), dMonthValues, True)
                    ' Only 11 month columns are refreshed here, so the month 12 and 13 cells
                    ' (columns 31 and 32) are not rewritten by this call.
                    UpdateMonthCells(CInt(.RowData(row)), dMonthValues, 11)
            End Select
        End With
        Exit Sub
errlabel:
        ' Resume Next logs the error and continues with the next statement, so later saves and
        ' redraws still run after a failed step.
        ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes a saved value into column 19 of the field's row, or into the row below for a paired
    ''' field. Nothing happens when the id is not found.
    ''' </summary>
    Public Sub UpdateOneEditableCell(ByVal iDynamicFieldId As Integer, ByRef sFieldValue As String)
        Dim lrow As Integer
        With VSFlexGrid1
            'First find which row the changes occurred - unscheduled change would be if InvCalc occurred
            lrow = .FindRow(iDynamicFieldId)
            If lrow >= 0 Then
                'If the amount is bearing the monthly percent then get to the next row to give the percent value because it is the one editable
                If .TextMatrix(lrow, 13) Then
                    lrow = lrow + 1
                End If
                ' The data type in column 2 of the target row decides the display format.
                .set_TextMatrixFixed(lrow, 19, UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedDataFromSavedNumber(sFieldValue, .TextMatrix(lrow, 2)))
                .Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDDirect
            End If
        End With
    End Sub
    ''' <summary>
    ''' Writes one saved value into column gridCol of the field's row. For a paired field, the upper
    ''' row also gets the value as a fraction of the lower row's column 19 value, and the formatted
    ''' amount goes to the lower row.
    ''' </summary>
    Public Sub UpdateOneCell(ByVal iDynamicFieldId As Integer, ByVal gridCol As PasswordGrid.EnumPasswordGridInfoColumns, ByRef sFieldValue As String)
        Dim lrow As Integer
        Dim mpr, mv As Double
        With VSFlexGrid1
            'First find which row the changes occurred - unscheduled change would be if InvCalc occurred
            lrow = .FindRow(iDynamicFieldId)
            If lrow >= 0 Then
                'If the amount is bearing the monthly percent then get to the next row to give the percent value because it is the one editable
                If .TextMatrix(lrow, 13) Then
                    ' For example, sFieldValue "300" against 1200 in the row below gives 0.25,
                    ' shown as a percentage; a zero there gives 0 instead of a division error. Val
                    ' reads the number with a period as the decimal separator whatever the
                    ' culture.
                    mv = CDbl(.Cell(CellPropertySettings.flexcpValue, CInt(lrow) + 1, 19))
                    If mv = 0 Then
                        mpr = 0
                    Else
                        mpr = Val(sFieldValue) / mv
                    End If
                    .set_TextMatrixFixed(lrow, CInt(gridCol), UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedData(mpr, "Percent"))
                    lrow = lrow + 1
                End If
                ' For paired fields lrow now points at the lower row, so the amount lands there.
                .set_TextMatrixFixed(lrow, CInt(gridCol), UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedDataFromSavedNumber(sFieldValue, .TextMatrix(lrow, 2)))
                .Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDDirect
            End If
        End With
    End Sub
    ''' <summary>
    ''' Rewrites the year-total and month cells of a field's row from dmonthtotals, using column 19
    ''' of the editable row as the total. For paired fields the upper row receives the percentages
    ''' and the lower row the amounts. lnumberofcolumns sets how many month cells follow column 19.
    ''' </summary>
    Public Sub UpdateMonthCells(ByVal ldynamicfieldid As Integer, ByRef dmonthtotals() As Double, Optional ByRef lnumberofcolumns As Integer = 13)

        Dim lrow As Integer
        Dim dmonthpercent As Double
        Dim svalue1 As String ' to cache monthly clalculated values
        Dim svalue2 As String 'to cache the monthly percent values
        Dim bmonthlypercentages As Boolean
        Dim svalue As String = ""

        On Error GoTo errlabel
        svalue1 = ""
        svalue2 = ""
        With VSFlexGrid1
            'First find which row the changes occurred - unscheduled change would be if InvCalc occurred
            lrow = .FindRow(ldynamicfieldid)
            If lrow >= 0 Then
                ' Same implicit Boolean conversion of the column 13 flag as in the other lookups.
                bmonthlypercentages = .TextMatrix(lrow, 13)
                If bmonthlypercentages Then
                    lrow = lrow + 1 'The second Row is the percent Row
                End If
                ' Column 19 of the editable row is parsed as the total. If it fails to parse,
                ' dmonthpercent keeps its initial zero, which CreateMonthsCellValues treats as a
                ' zero total. This parse uses the current culture, while CashflowGridEdit uses the
                ' display format provider.
                svalue = .TextMatrix(lrow, 19).Replace("R ", " ").Trim
                Dim result As Double
                Dim formatProvider As IFormatProvider = System.Globalization.CultureInfo.CurrentCulture.NumberFormat
                If Double.TryParse(svalue, System.Globalization.NumberStyles.Currency, formatProvider, result) Then
                    dmonthpercent = result
                End If
                ' The parentheses make the data-type argument a plain expression, so the ByRef
                ' parameter cannot write back into the grid cell. Columns 14 and 15 supply the
                ' left and right hidden-column counts.
                CreateMonthsCellValues(dmonthpercent, dmonthtotals, (.TextMatrix(lrow, 2)), Val(.TextMatrix(lrow, 14)), Val(.TextMatrix(lrow, 15)), svalue1, svalue2, lnumberofcolumns, bmonthlypercentages)
                If bmonthlypercentages Then
                    ' The percent string goes to the upper row's range from column 19 to column 19
                    ' + lnumberofcolumns.
                    .Cell(CellPropertySettings.flexcpText, lrow - 1, 19, lrow - 1, 19 + lnumberofcolumns) = svalue2
                End If
                .Cell(CellPropertySettings.flexcpText, lrow, 19, lrow, 19 + lnumberofcolumns) = svalue1
                .Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDDirect
            End If
        End With

        Exit Sub
errlabel:
        ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        ' Resume Next continues after the failing statement, so a failed lookup or write is logged
        ' and the remaining steps still run.
        Resume Next
    End Sub

    ''' <summary>
    ''' Replaces each listed button, label, frame, option and menu caption with the result of
    ''' TranslateIfNecessary applied to its current text; controls not listed keep their text.
    ''' </summary>
    Private Sub TranslateTextIfNecessary()
        CmdLock.Text = TranslateIfNecessary(CmdLock.Text)
        CmdChangePassword.Text = TranslateIfNecessary(CmdChangePassword.Text)
        LblPassword.Text = TranslateIfNecessary(LblPassword.Text)
        CmdPrintAll.Text = TranslateIfNecessary(CmdPrintAll.Text)
        CmdCompYears.Text = TranslateIfNecessary(CmdCompYears.Text)
        RichTextBox1.Text = TranslateIfNecessary(RichTextBox1.Text)
        MnuCalculation.Text = TranslateIfNecessary(MnuCalculation.Text)
        MnuRecalculate.Text = TranslateIfNecessary(MnuRecalculate.Text)
        MnuRecalculateAll.Text = TranslateIfNecessary(MnuRecalculateAll.Text)
        MnuSetAllFieldsEdited.Text = TranslateIfNecessary(MnuSetAllFieldsEdited.Text)
        MnuEvenSplitThisRow.Text = TranslateIfNecessary(MnuEvenSplitThisRow.Text)
        MnuEvenSplitAll.Text = TranslateIfNecessary(MnuEvenSplitAll.Text)
        MnuCut.Text = TranslateIfNecessary(MnuCut.Text)
        MnuCopy.Text = TranslateIfNecessary(MnuCopy.Text)
        MnuPaste.Text = TranslateIfNecessary(MnuPaste.Text)
        CmdCalculate.Text = TranslateIfNecessary(CmdCalculate.Text)
        CmdClose.Text = TranslateIfNecessary(CmdClose.Text)
        ChkFinished.Text = TranslateIfNecessary(ChkFinished.Text)
        _cmdStockReconcil_0.Text = TranslateIfNecessary(_cmdStockReconcil_0.Text)
        _cmdStockReconcil_1.Text = TranslateIfNecessary(_cmdStockReconcil_1.Text)
        _cmdStockReconcil_2.Text = TranslateIfNecessary(_cmdStockReconcil_2.Text)
        _cmdStockReconcil_3.Text = TranslateIfNecessary(_cmdStockReconcil_3.Text)
        _cmdStockReconcil_4.Text = TranslateIfNecessary(_cmdStockReconcil_4.Text)
        _fraTax_0.Text = TranslateIfNecessary(_fraTax_0.Text)
        _Frame4_0.Text = TranslateIfNecessary(_Frame4_0.Text)
        _optPaymentsMade_0.Text = TranslateIfNecessary(_optPaymentsMade_0.Text)
        _optPaymentsMade_1.Text = TranslateIfNecessary(_optPaymentsMade_1.Text)
        _optPaymentsMade_2.Text = TranslateIfNecessary(_optPaymentsMade_2.Text)
        _optFundsReceived_0.Text = TranslateIfNecessary(_optFundsReceived_0.Text)
        _optFundsReceived_1.Text = TranslateIfNecessary(_optFundsReceived_1.Text)
        _optFundsReceived_2.Text = TranslateIfNecessary(_optFundsReceived_2.Text)
        ' The final-return-month labels run from index 11 down to 0. Each assignment touches only
        ' its own control, so their order does not matter.
        _lblFinalReturnMonth_11.Text = TranslateIfNecessary(_lblFinalReturnMonth_11.Text)
        _lblFinalReturnMonth_10.Text = TranslateIfNecessary(_lblFinalReturnMonth_10.Text)
        _lblFinalReturnMonth_9.Text = TranslateIfNecessary(_lblFinalReturnMonth_9.Text)
        _lblFinalReturnMonth_8.Text = TranslateIfNecessary(_lblFinalReturnMonth_8.Text)
        _lblFinalReturnMonth_7.Text = TranslateIfNecessary(_lblFinalReturnMonth_7.Text)
        _lblFinalReturnMonth_6.Text = TranslateIfNecessary(_lblFinalReturnMonth_6.Text)
        _lblFinalReturnMonth_5.Text = TranslateIfNecessary(_lblFinalReturnMonth_5.Text)
        _lblFinalReturnMonth_4.Text = TranslateIfNecessary(_lblFinalReturnMonth_4.Text)
        _lblFinalReturnMonth_3.Text = TranslateIfNecessary(_lblFinalReturnMonth_3.Text)
        _lblFinalReturnMonth_2.Text = TranslateIfNecessary(_lblFinalReturnMonth_2.Text)
        _lblFinalReturnMonth_1.Text = TranslateIfNecessary(_lblFinalReturnMonth_1.Text)
        _lblFinalReturnMonth_0.Text = TranslateIfNecessary(_lblFinalReturnMonth_0.Text)
        _Label15_0.Text = TranslateIfNecessary(_Label15_0.Text)
        _Label14_0.Text = TranslateIfNecessary(_Label14_0.Text)
        _Label13_0.Text = TranslateIfNecessary(_Label13_0.Text)
        _Label12_0.Text = TranslateIfNecessary(_Label12_0.Text)
        _Label11_0.Text = TranslateIfNecessary(_Label11_0.Text)
        _fraTax_1.Text = TranslateIfNecessary(_fraTax_1.Text)
        _Frame4_1.Text = TranslateIfNecessary(_Frame4_1.Text)
        _lblFinalReturnMonthTAX_0.Text = TranslateIfNecessary(_lblFinalReturnMonthTAX_0.Text)
        _Label13_2.Text = TranslateIfNecessary(_Label13_2.Text)
        _Label13_1.Text = TranslateIfNecessary(_Label13_1.Text)
        _lblFinalReturnMonthTAX_1.Text = TranslateIfNecessary(_lblFinalReturnMonthTAX_1.Text)
        _lblFinalReturnMonthTAX_2.Text = TranslateIfNecessary(_lblFinalReturnMonthTAX_2.Text)
        _lblFinalReturnMonthTAX_3.Text = TranslateIfNecessary(_lblFinalReturnMonthTAX_3.Text)
        _lblFinalReturnMonthTAX_4.Text = TranslateIfNecessary(_lblFinalReturnMonthTAX_4.Text)
        _lblFinalReturnMonthTAX_5.Text = TranslateIfNecessary(_lblFinalReturnMonthTAX_5.Text)
        _lblFinalReturnMonthTAX_6.Text = TranslateIfNecessary(_lblFinalReturnMonthTAX_6.Text)
        _lblFinalReturnMonthTAX_7.Text = TranslateIfNecessary(_lblFinalReturnMonthTAX_7.Text)
        _lblFinalReturnMonthTAX_8.Text = TranslateIfNecessary(_lblFinalReturnMonthTAX_8.Text)
        _lblFinalReturnMonthTAX_9.Text = TranslateIfNecessary(_lblFinalReturnMonthTAX_9.Text)
        _lblFinalReturnMonthTAX_10.Text = TranslateIfNecessary(_lblFinalReturnMonthTAX_10.Text)
        _lblFinalReturnMonthTAX_11.Text = TranslateIfNecessary(_lblFinalReturnMonthTAX_11.Text)
        _lblFinalReturnMonthTAX_12.Text = TranslateIfNecessary(_lblFinalReturnMonthTAX_12.Text)
        _Label11_1.Text = TranslateIfNecessary(_Label11_1.Text)
        _Label12_1.Text = TranslateIfNecessary(_Label12_1.Text)
    End Sub
End Class
