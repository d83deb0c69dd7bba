' Recalculates cells in the grid control after values change. reCalcCells collects the formula
' strings of a block of visible dynamic-field cells, runs them through one ClsCalculation pass for
' the current year and locale, then applies the local grid calculations. The three gridCalcs_
' routines handle specific sheet layouts: stock reconciliation, wool/fibre and fertiliser applied.
' Each finds its total rows with findTotalRow and rebuilds totals, differences and ratios at fixed
' column numbers. Every written cell is then passed to dealWithDynamicFields. Any runtime error is
' reported through RecordError and ends the routine.
Imports system.Math
Imports C1.Win.C1FlexGrid.Classic
Imports ElriDor.ClsGlobal

Partial Public Class PasswordGrid
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Only cells that are visible, have a positive dynamic field ID, have a data type without
    ''' "Comb" and have a non-empty calculation string are queued. Rows and columns are inclusive,
    ''' so row1 = row2 and col1 = col2 handles a single cell.
    ''' </summary>
    Private Sub reCalcCells(ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
        'Given a block of cells, gets dynamic field IDs, and calculation strings.  The calcs are done and
        'the results updated to both the modData arrays and to the grid.

        Dim row As Integer
        Dim col As Integer
        Dim calc As ClsCalculation
        Dim colCellsToCalc As ClsCalculationIDS
        Dim sCalc As String
        Dim lDynFieldID As Integer

        ' On an error, the cursor is reset, the error is recorded and Resume L0 exits. That path
        ' skips clearing mcolDynFieldIDsToCalc.
        On Error GoTo ErrHand

        sCalc = ""
        colCellsToCalc = New ClsCalculationIDS()

        With VSFlexGrid1

            ' VB's And does not short-circuit, so dataType is read even when the field ID is 0.
            For row = row1 To row2 Step 1
                For col = col1 To col2 Step 1
                    If Not (.RowHidden(row) Or .ColHidden(col)) Then
                        lDynFieldID = dynamicFieldID(row, col)
                        If lDynFieldID > 0 And Not dataType(row, col).Contains("Comb") Then
                            sCalc = calculationString(row, col)
                            If sCalc.Length > 0 Then
                                colCellsToCalc.Add(lDynFieldID, BasDynamicField.EmCalculationType.emStandard, sCalc)
                            End If
                        End If
                    End If
                Next col
            Next row
        End With ' vsFlexgrid1

        ' The external calculation runs only when at least one cell qualified. The local grid
        ' calcs below run either way.
        If colCellsToCalc.Count > 0 Then
            calc = New ClsCalculation
            With calc
                .YearID = mlYearID
                .LocaleID = msLocaleID
                .CalculationIDs = colCellsToCalc
                Call .DoCalculation(True, Me, True, 0)
            End With ' calc
        End If

        colCellsToCalc = Nothing
        calc = Nothing

        ' The last argument is True only in the auto-import operating mode.
        Call doLocalGridCalcs(row1, col1, row2, col2, OperatingMode = EnumOperatingMode.emAutoForImports)

        mcolDynFieldIDsToCalc = Nothing
L0:

        Exit Sub


ErrHand:
        Cursor = Cursors.Default
        RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next

    End Sub

    ''' <summary>
    ''' Columns are offsets from lMarketValueCol (19): 20 and 25 are amounts, 21 and 26 are weighted
    ''' companions, and 22 is the per-row balance. sdatatype is ByRef and hands the edited row's
    ''' column-22 data type back to the caller. Edits to rows below the total row are ignored.
    ''' </summary>
    Private Sub gridCalcs_StockReconcil(ByVal row As Integer, ByVal col As Integer, ByRef sdatatype As String)
        Dim lTotalRowNo As Integer
        Dim lChangeRowNo As Integer
        Dim i As Integer
        Dim lMarketValueCol As Integer

        lMarketValueCol = 19
        On Error GoTo ErrHand

        With VSFlexGrid1
            'Section 2 is an array so only the first column (the account description is required
            lTotalRowNo = Me.findTotalRow(0, _section2Start - 1, 1)
            lChangeRowNo = Me.findChangeRow

            If row > lTotalRowNo Then Exit Sub

            Select Case col
                ' For column 20 or 25, the total row gets the plain sum in col and the multiplier
                ' sum in col + 1. The change row always gets column 25 total minus column 20
                ' total. For example, 1200 - 1000 gives 200.
                Case (lMarketValueCol + 1), (lMarketValueCol + 6)
                    .set_TextMatrixFixed(lTotalRowNo, col, Me.mySum(col, lTotalRowNo - 1, 3))
                    .set_TextMatrixFixed(lTotalRowNo, col + 1, Me.myMultiplierSum(col, lTotalRowNo - 1, 3, 0))
                    If col = (lMarketValueCol + 1) Then
                        Dim lTempSum As Double = 0
                        ' Visible rows whose column-21 cell is not the default window colour have
                        ' their column-20 value taken out of the column-20 total. For example, a
                        ' total of 1000 with one coloured row of 150 leaves 850.
                        For i = 0 To lTotalRowNo - 1 Step 1
                            If .RowHidden(i) = False And CType(.Cell(CellPropertySettings.flexcpBackColor, i, lMarketValueCol + 2), Color) <> SystemColors.Window Then lTempSum = lTempSum + .get_ValueMatrixFixed(i, lMarketValueCol + 1)
                        Next i
                        .set_TextMatrixFixed(lTotalRowNo, col, .get_ValueMatrixFixed(lTotalRowNo, col) - lTempSum)
                    End If
                    .set_TextMatrixFixed(lChangeRowNo, lMarketValueCol + 6, .get_ValueMatrixFixed(lTotalRowNo, lMarketValueCol + 6) - .get_ValueMatrixFixed(lTotalRowNo, lMarketValueCol + 1))
                    dealWithDynamicFields(lTotalRowNo, col + 1)
                    dealWithDynamicFields(lChangeRowNo, lMarketValueCol + 6)
                ' Columns 22 to 24 only need a plain column total.
                Case (lMarketValueCol + 3), (lMarketValueCol + 4), (lMarketValueCol + 5)
                    .set_TextMatrixFixed(lTotalRowNo, col, Me.mySum(col, lTotalRowNo - 1, 3))
                ' Columns 21 and 26 are rebuilt from the multiplier sum of the amount column to
                ' their left. The change row's column 26 then becomes total 26 minus total 21.
                Case (lMarketValueCol + 2), (lMarketValueCol + 7)
                    .set_TextMatrixFixed(lTotalRowNo, col, Me.myMultiplierSum(col - 1, lTotalRowNo - 1, 3, 0))
                    .set_TextMatrixFixed(lChangeRowNo, lMarketValueCol + 7, .get_ValueMatrixFixed(lTotalRowNo, lMarketValueCol + 7) - .get_ValueMatrixFixed(lTotalRowNo, lMarketValueCol + 2))
                    dealWithDynamicFields(lChangeRowNo, lMarketValueCol + 7)
            End Select
            Call dealWithDynamicFields(lTotalRowNo, col)


            sdatatype = dataType(row, lMarketValueCol + 3)

            ' The row balance is col20 + col23 - col24 - col25. For example, 100 + 30 - 20 - 90
            ' gives 20.
            .set_TextMatrixFixed(row, lMarketValueCol + 3, .get_ValueMatrixFixed(row, lMarketValueCol + 1) + .get_ValueMatrixFixed(row, lMarketValueCol + 4) - .get_ValueMatrixFixed(row, lMarketValueCol + 5) - .get_ValueMatrixFixed(row, lMarketValueCol + 6))
            ' "MergeDownMergeUp" must be tested first, because it also contains "MergeUp" and
            ' "MergeDown". In a merged group, the edited row adds its neighbours' column-20
            ' amounts to its balance. That combined figure is copied into each merged neighbour,
            ' so all rows of the group show the same value.
            If sdatatype.Contains("MergeDownMergeUp") Then
                .set_TextMatrixFixed(row, lMarketValueCol + 3, .get_ValueMatrixFixed(row, lMarketValueCol + 3) + .get_ValueMatrixFixed(row - 1, lMarketValueCol + 1) + .get_ValueMatrixFixed(row + 1, lMarketValueCol + 1))
                .set_TextMatrixFixed(row - 1, lMarketValueCol + 3, .get_ValueMatrixFixed(row, lMarketValueCol + 3))
                .set_TextMatrixFixed(row + 1, lMarketValueCol + 3, .get_ValueMatrixFixed(row, lMarketValueCol + 3))
                Call dealWithDynamicFields(row + 1, lMarketValueCol + 3)
                Call dealWithDynamicFields(row - 1, lMarketValueCol + 3)
            ElseIf sdatatype.Contains("MergeUp") Then
                .set_TextMatrixFixed(row, lMarketValueCol + 3, .get_ValueMatrixFixed(row, lMarketValueCol + 3) + .get_ValueMatrixFixed(row - 1, lMarketValueCol + 1))
                .set_TextMatrixFixed(row - 1, lMarketValueCol + 3, .get_ValueMatrixFixed(row, lMarketValueCol + 3))
                Call dealWithDynamicFields(row - 1, lMarketValueCol + 3)
            ElseIf sdatatype.Contains("MergeDown") Then
                .set_TextMatrixFixed(row, lMarketValueCol + 3, .get_ValueMatrixFixed(row, lMarketValueCol + 3) + .get_ValueMatrixFixed(row + 1, lMarketValueCol + 1))
                .set_TextMatrixFixed(row + 1, lMarketValueCol + 3, .get_ValueMatrixFixed(row, lMarketValueCol + 3))
                Call dealWithDynamicFields(row + 1, lMarketValueCol + 3)
            End If
            ' The column-22 total is re-summed after the merge copies, so it reflects any
            ' neighbour rows just overwritten.
            .set_TextMatrixFixed(lTotalRowNo, lMarketValueCol + 3, Me.mySum(lMarketValueCol + 3, lTotalRowNo - 1, 3))


            Call dealWithDynamicFields(row, lMarketValueCol + 3)
            Call dealWithDynamicFields(lTotalRowNo, lMarketValueCol + 3)

        End With

        Exit Sub


ErrHand:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & _
        "GridCalcs_SalesAndPurchases" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Exit Sub
        Resume Next

    End Sub

    ''' <summary>
    ''' Row positions are plain locals that start at 0 on every call, so all three total rows are
    ''' looked up each time within section 5. The sheep subcategory uses total occurrences 2 and 4
    ''' for buyer and other; any other subcategory uses 3 and 5. A stockBegin of 0 means the edit
    ''' was in an "other" row, which skips the section recalculation.
    ''' </summary>
    Private Sub gridCalcs_WoolFibre(ByVal row As Integer, ByVal col As Integer)
        Dim lTotalPurchaseRowNo As Integer
        Dim lTotalBuyerRowNo As Integer
        Dim lTotalOtherRowNo As Integer
        Dim stockBegin As Integer
        Dim stockEnd As Integer

        On Error GoTo ErrHand
        With VSFlexGrid1
            If row < 2 Then Exit Sub

            If lTotalPurchaseRowNo = Nothing Then lTotalPurchaseRowNo = findTotalRow(_section5Start, .Rows - 1, 1)
            If lTotalBuyerRowNo = Nothing Then lTotalBuyerRowNo = If(mlSubCategoryID = SHEEP_STOCK_REC_SUBCATID, findTotalRow(_section5Start, .Rows - 1, 2), findTotalRow(_section5Start, .Rows - 1, 3))
            If lTotalOtherRowNo = Nothing Then lTotalOtherRowNo = If(mlSubCategoryID = SHEEP_STOCK_REC_SUBCATID, findTotalRow(_section5Start, .Rows - 1, 4), findTotalRow(_section5Start, .Rows - 1, 5))

            '******** an 'Other row' change
            If row > lTotalBuyerRowNo Then

                ' Column 24 is col22 / col23, left blank when col23 is not positive, so a zero
                ' divisor is never used.
                If Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(row, 23))) > 0 Then
                    .set_TextMatrixFixed(row, 24, Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(row, 22))) / Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(row, 23))))
                Else
                    .set_TextMatrixFixed(row, 24, "")
                End If
                ' Four consecutive rows starting at the other-total row feed the row four below: a
                ' - b + c - d. For example, 500 - 100 + 50 - 30 gives 420.
                .set_TextMatrixFixed(lTotalOtherRowNo + 4, 22, Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(lTotalOtherRowNo, 22))) - Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(lTotalOtherRowNo + 1, 22))) + Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(lTotalOtherRowNo + 2, 22))) - Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(lTotalOtherRowNo + 3, 22))))
                Call dealWithDynamicFields(row, 24)
                Call dealWithDynamicFields(lTotalOtherRowNo + 4, 22)
            ElseIf row > lTotalPurchaseRowNo Then
                stockBegin = lTotalBuyerRowNo
                stockEnd = lTotalPurchaseRowNo + 3
            Else
                stockBegin = lTotalPurchaseRowNo
                stockEnd = 1 + _section5Start
            End If

            If stockBegin > 0 Then
                Select Case col
                    '********* a total purchase row change
                    Case 20
                        ' The row under the block total receives the multiplier sum of column 20.
                        ' The block's column-22 and column-24 totals are then divided by it to
                        ' give columns 23 and 25.
                        .set_TextMatrixFixed(stockBegin + 1, col, Me.myMultiplierSum(col, stockBegin - 1, stockEnd + 1, 0))
                        If Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(stockBegin + 1, 20))) > 0 Then
                            .set_TextMatrixFixed(stockBegin + 1, 23, Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(stockBegin, 22))) / Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(stockBegin + 1, 20))))
                            .set_TextMatrixFixed(stockBegin + 1, 25, Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(stockBegin, 24))) / Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(stockBegin + 1, 20))))
                        Else
                            .set_TextMatrixFixed(stockBegin + 1, 23, "")
                            .set_TextMatrixFixed(stockBegin + 1, 25, "")
                        End If
                        Call dealWithDynamicFields(stockBegin + 1, col)
                        Call dealWithDynamicFields(stockBegin + 1, col)
                    ' The recursive call with col - 1 first refreshes the column to the left, so
                    ' editing column 22 also reruns column 21 and then column 20. Column 24
                    ' recurses to 23, which falls through to Case Else.
                    Case 21, 22, 24
                        Call gridCalcs_WoolFibre(row, col - 1)
                        .set_TextMatrixFixed(stockBegin, col, Me.mySum(col, stockBegin - 1, stockEnd))
                        ' Per-row ratios are col23 = col22 / col21, col25 = col24 / col21 and
                        ' C_ACCOUNTS_CATEGORY = col22 / col24. Each is blanked when its divisor is
                        ' not positive. For example, 300 / 50 gives 6 in column 23.
                        If Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(row, 21))) > 0 Then
                            .set_TextMatrixFixed(row, 23, Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(row, 22))) / Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(row, 21))))
                            .set_TextMatrixFixed(row, 25, Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(row, 24))) / Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(row, 21))))
                        Else
                            .set_TextMatrixFixed(row, 23, "")
                            .set_TextMatrixFixed(row, 25, "")
                        End If
                        If Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(row, 24))) > 0 Then
                            .set_TextMatrixFixed(row, C_ACCOUNTS_CATEGORY, Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(row, 22))) / Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(row, 24))))
                        Else
                            .set_TextMatrixFixed(row, C_ACCOUNTS_CATEGORY, "")
                        End If
                        ' The same three ratios are applied to the block's total row so it stays
                        ' consistent with the re-summed totals.
                        If Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(stockBegin, 21))) > 0 Then
                            .set_TextMatrixFixed(stockBegin, 23, Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(stockBegin, 22))) / Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(stockBegin, 21))))
                            .set_TextMatrixFixed(stockBegin, 25, Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(stockBegin, 24))) / Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(stockBegin, 21))))
                        Else
                            .set_TextMatrixFixed(stockBegin, 23, "")
                            .set_TextMatrixFixed(stockBegin, 25, "")
                        End If
                        If Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(stockBegin, 24))) > 0 Then
                            .set_TextMatrixFixed(stockBegin, C_ACCOUNTS_CATEGORY, Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(stockBegin, 22))) / Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(stockBegin, 24))))
                        Else
                            .set_TextMatrixFixed(stockBegin, C_ACCOUNTS_CATEGORY, "")
                        End If
                        ' The other-total row holds purchase total + buyer total. Column 24's
                        ' combined value is stored one column left, in column 23.
                        If col = 24 Then
                            .set_TextMatrixFixed(lTotalOtherRowNo, col - 1, Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(lTotalPurchaseRowNo, col))) + Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(lTotalBuyerRowNo, col))))
                            Call dealWithDynamicFields(lTotalOtherRowNo, col - 1)
                        Else
                            .set_TextMatrixFixed(lTotalOtherRowNo, col, Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(lTotalPurchaseRowNo, col))) + Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(lTotalBuyerRowNo, col))))
                            Call dealWithDynamicFields(lTotalOtherRowNo, col)
                        End If

                        ' The other-total column 24 is col22 / col23 and is written only when
                        ' col23 is positive. Otherwise the old value stays.
                        If Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(lTotalOtherRowNo, 23))) > 0 Then
                            .set_TextMatrixFixed(lTotalOtherRowNo, 24, Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(lTotalOtherRowNo, 22))) / Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(lTotalOtherRowNo, 23))))
                            Call dealWithDynamicFields(lTotalOtherRowNo, 24)
                        End If
                        Call dealWithDynamicFields(stockBegin, col)
                    Case Else
                        'do nothing
                End Select
                'Below line was invoked to ensure that when more than one Wool/fibre area is open then
                'the rec/tot can be re-calc when a total line is changed (nb when done with sequece as this grid can handle it then it is
                'done automatically)
                'but when done out of sequence then mabe this will ?? be needed - so left in
                Call gridCalcs_WoolFibre(lTotalOtherRowNo, col)
            End If

            ' Column 23 is refreshed for every edited row. The ratio and total cells are refreshed
            ' only when a purchase or buyer block was recalculated.
            Call dealWithDynamicFields(row, 23)
            If stockBegin > 0 Then
                Call dealWithDynamicFields(row, 25)
                Call dealWithDynamicFields(row, 26)
                Call dealWithDynamicFields(stockBegin + 1, 23)
                Call dealWithDynamicFields(stockBegin + 1, 25)
                Call dealWithDynamicFields(stockBegin, 23)
                Call dealWithDynamicFields(stockBegin, 25)
                Call dealWithDynamicFields(stockBegin, 26)
            End If
        End With
        Exit Sub


ErrHand:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & _
        "gridCalcs_WoolFibre" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Exit Sub
        Resume Next

    End Sub

    ''' <summary>
    ''' The Static row numbers are kept per control instance between calls. Each is looked up only
    ''' while it is still 0, searching between the starts of sections 2 and 3 for total occurrences
    ''' 1 to 5.
    ''' </summary>
    Private Sub gridCalcs_FertApplied()
        Static lAAPLTotalRowNo As Integer
        Static lAANTotalRowNo As Integer
        Static lOtherAANTotalRowNo As Integer
        Static lRockPhosTotalRowNo As Integer
        Static lLimeTotalRowNo As Integer
        Dim row As Integer
        Dim col As Integer

        With VSFlexGrid1
            On Error GoTo ErrHand
            If lAAPLTotalRowNo = Nothing Then lAAPLTotalRowNo = findTotalRow(_section2Start, _section3Start - 1, 1)
            If lAANTotalRowNo = Nothing Then lAANTotalRowNo = findTotalRow(_section2Start, _section3Start - 1, 2)
            If lOtherAANTotalRowNo = Nothing Then lOtherAANTotalRowNo = findTotalRow(_section2Start, _section3Start - 1, 3)
            If lRockPhosTotalRowNo = Nothing Then lRockPhosTotalRowNo = findTotalRow(_section2Start, _section3Start - 1, 4)
            If lLimeTotalRowNo = Nothing Then lLimeTotalRowNo = findTotalRow(_section2Start, _section3Start - 1, 5)

            'treat summary value like Transactional (divide by 1000)
            For row = (lAAPLTotalRowNo + 1) To (lRockPhosTotalRowNo + 1) Step 2
                For col = 20 To 25 Step 1
                    Call divideByAndSave(row, col, row - 1, col, row - 1, C_ACCOUNTS_CATEGORY, 1000)
                Next col
            Next row
            ' Each lime total cell is the value just above it multiplied by the lime total's own
            ' C_ACCOUNTS_CATEGORY. For example, 4 × 250 gives 1000.
            For col = 20 To 25 Step 1
                .set_TextMatrixFixed(lLimeTotalRowNo, col, .get_ValueMatrixFixed(lLimeTotalRowNo - 1, col) * .get_ValueMatrixFixed(lLimeTotalRowNo, C_ACCOUNTS_CATEGORY))
                Call dealWithDynamicFields(lLimeTotalRowNo, col)
            Next col
            ' The row under the lime total is built from the lime total. Unlike the loop above, it
            ' takes its C_ACCOUNTS_CATEGORY from the first total row instead of its own source
            ' row.
            For col = 20 To 25 Step 1
                divideByAndSave(lLimeTotalRowNo + 1, col, lLimeTotalRowNo, col, lAAPLTotalRowNo, C_ACCOUNTS_CATEGORY, 1000)
            Next col

        End With
        Exit Sub


ErrHand:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & _
        "GridCalcs_FertNutrientBal" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

End Class
