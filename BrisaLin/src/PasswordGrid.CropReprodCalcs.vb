' Recalculates derived cells in a sectioned flex grid after a cell changes, saves each written
' cell to its dynamic field through ClsCalculation, and queues those fields for a later
' recalculation. gridCalcs_Crops and gridCalcs_ReprodAndDeaths compute totals and ratios from grid
' values and pass every cell they write to dealWithDynamicFields. That routine normalises the
' text, compares it with msBeforeEdit, converts percentages, saves the value and adds the field to
' mcolDynFieldIDsToCalc. Each cell's Data property carries an array whose slots 0, 1 and 2 hold
' the field ID, data type and calculation string, read by the small accessor functions.
' Validate_Renamed later runs the queued calculations in one pass, so the queue and mbDirty link
' edits to validation.
Imports ADODB
Imports ElriDor.ClsGlobal
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports ElriDor
Imports System.Globalization

Partial Public Class PasswordGrid
    Inherits System.Windows.Forms.UserControl

    ' These are the dynamic fields for which we want to do a de-referencing calculation

    ' -----------------------------------------------
    'See NOTES in GridCalcs_Accounts for an explaination
    ' of the layout of the grid and what calulations
    ' are in this sub
    ' We are dealing with the SECOND table
    ' -----------------------------------------------
    Private Sub gridCalcs_Crops(ByVal row As Integer, ByVal col As Integer)

        ' Each section is bounded by the _sectionNStart markers. Its total row sits four rows
        ' above its last row, and the last row combines the total row with the three rows below
        ' it. An edit above the total row refreshes the column total, the edited row's ratios and
        ' the total row's ratios. Every edit then refreshes the last row's combination.
        On Error GoTo ErrHand 'Runtime error handler
        Dim lEndOfSection As Integer ' The row above which all other rows are added
        Dim lTotalRow As Integer
        Dim lStartOfSection As Integer
        ' Example: with _section2Start = 10 and _section3Start = 25, row 15 gives lStartOfSection
        ' 11, lEndOfSection 24 and lTotalRow 20.
        If row >= _section4Start Then
            lStartOfSection = _section4Start + 1
            lEndOfSection = VSFlexGrid1.Rows - 1 'the last section has one extra row compared to others
        ElseIf row >= _section3Start Then
            lStartOfSection = _section3Start + 1
            lEndOfSection = _section4Start - 1
        ElseIf row >= _section2Start Then
            lStartOfSection = _section2Start + 1
            lEndOfSection = _section3Start - 1
        Else
            lStartOfSection = 2 'We need to miss out the label in the 1st row
            lEndOfSection = _section2Start - 1
        End If
        ' Continuing the example, the total row is 20, and mySum adds rows 13 to 19 into it.
        lTotalRow = lEndOfSection - 4
        With VSFlexGrid1 'Set up a short cut
            ' Rows at or below the total row skip this block, so editing them never rewrites the
            ' column total. mySum gets iMaxRow = lTotalRow - 1 and iZeroRow = lStartOfSection + 2,
            ' which leaves the first two rows after the section start out of the total; hidden
            ' rows and MergeUp cells are skipped too.
            If row < lTotalRow Then
                ' We need to deal with the totals section first
                .set_TextMatrixFixed(lTotalRow, col, mySum(col, lTotalRow - 1, lStartOfSection + 2))
                ' Column 27 is column 21 less the C_ACCOUNTS_CATEGORY column, and column 28 is
                ' column 27 divided by column 20. A zero or negative column 20 blanks column 28
                ' instead of dividing. Example: 500 in column 21, 300 in the category column and 4
                ' in column 20 give 200 and 50.
                .set_TextMatrixFixed(row, 27, -.get_ValueMatrixFixed(row, C_ACCOUNTS_CATEGORY) + .get_ValueMatrixFixed(row, 21))
                If .get_ValueMatrixFixed(row, 20) > 0 Then
                    .set_TextMatrixFixed(row, 28, .get_ValueMatrixFixed(row, 27) / .get_ValueMatrixFixed(row, 20))
                Else
                    .set_TextMatrixFixed(row, 28, "")
                End If

                ' The same difference and ratio are repeated on the total row, whose edited column
                ' was just refreshed by the sum.
                .set_TextMatrixFixed(lTotalRow, 27, -.get_ValueMatrixFixed(lTotalRow, C_ACCOUNTS_CATEGORY) + .get_ValueMatrixFixed(lTotalRow, 21))
                If .get_ValueMatrixFixed(lTotalRow, 20) > 0 Then
                    .set_TextMatrixFixed(lTotalRow, 28, .get_ValueMatrixFixed(lTotalRow, 27) / .get_ValueMatrixFixed(lTotalRow, 20))
                Else
                    .set_TextMatrixFixed(lTotalRow, 28, "")
                End If
                ' These are what we call in the Dairy, Sheep, Goat, Pigs and Poultry worksheets
                ' the Co-efficients
                If .get_ValueMatrixFixed(row, 20) > 0 Then
                    ' Columns 22 and 24 are columns 21 and 23 per unit of column 20, and column 25
                    ' is column 21 per unit of column 23. Example: 600, 200 and 3 in columns 21,
                    ' 23 and 20 give 200, about 66.67 and 3.
                    .set_TextMatrixFixed(row, 22, .get_ValueMatrixFixed(row, 21) / .get_ValueMatrixFixed(row, 20))
                    .set_TextMatrixFixed(row, 24, .get_ValueMatrixFixed(row, 23) / .get_ValueMatrixFixed(row, 20))
                    If .get_ValueMatrixFixed(row, 23) > 0 Then
                        .set_TextMatrixFixed(row, 25, .get_ValueMatrixFixed(row, 21) / .get_ValueMatrixFixed(row, 23))
                    Else
                        .set_TextMatrixFixed(row, 25, "")
                    End If

                    ' The total row's ratios are refreshed only inside this branch, so when the
                    ' edited row has no positive column 20 they keep their previous values.
                    If .get_ValueMatrixFixed(lTotalRow, 20) > 0 Then
                        .set_TextMatrixFixed(lTotalRow, 22, .get_ValueMatrixFixed(lTotalRow, 21) / .get_ValueMatrixFixed(lTotalRow, 20))
                        .set_TextMatrixFixed(lTotalRow, 24, .get_ValueMatrixFixed(lTotalRow, 23) / .get_ValueMatrixFixed(lTotalRow, 20))
                    Else
                        .set_TextMatrixFixed(lTotalRow, 22, "")
                        .set_TextMatrixFixed(lTotalRow, 24, "")
                    End If

                    If .get_ValueMatrixFixed(lTotalRow, 23) > 0 Then
                        .set_TextMatrixFixed(lTotalRow, 25, .get_ValueMatrixFixed(lTotalRow, 21) / .get_ValueMatrixFixed(lTotalRow, 23))
                    Else
                        .set_TextMatrixFixed(lTotalRow, 25, "")
                    End If
                Else
                    ' A non-positive column 20 on the edited row blanks all three of its ratios.
                    .set_TextMatrixFixed(row, 22, "")
                    .set_TextMatrixFixed(row, 24, "")
                    .set_TextMatrixFixed(row, 25, "")
                End If
                ' Every cell written above is passed to dealWithDynamicFields so its value is
                ' saved and its field queued, starting with the total cell of the edited column.
                dealWithDynamicFields(lTotalRow, col)
                dealWithDynamicFields(row, 22)
                dealWithDynamicFields(row, 24)
                dealWithDynamicFields(row, 25)

                dealWithDynamicFields(lTotalRow, 22)
                dealWithDynamicFields(lTotalRow, 24)
                dealWithDynamicFields(lTotalRow, 25)

                dealWithDynamicFields(row, 27)
                dealWithDynamicFields(row, 28)
                dealWithDynamicFields(lTotalRow, 27)
                dealWithDynamicFields(lTotalRow, 28)

            End If
            ' From here on lTotalRow names the section's last row, and this part runs for every
            ' edit in the section.
            lTotalRow = lEndOfSection
            ' The last row's column 21 alternates signs over the four rows above it: rows end-4
            ' and end-2 are added, and end-3 and end-1 are subtracted. Example: 100, 30, 20 and 10
            ' give 80.
            .set_TextMatrixFixed(lTotalRow, 21, .get_ValueMatrixFixed(lTotalRow - 4, 21) - .get_ValueMatrixFixed(lTotalRow - 3, 21) + .get_ValueMatrixFixed(lTotalRow - 2, 21) - .get_ValueMatrixFixed(lTotalRow - 1, 21))
            ' Column 23 of the two rows just above the last row is column 21 over column 22. With
            ' a non-positive column 22 the old value stays in place rather than being blanked.
            If .get_ValueMatrixFixed(lTotalRow - 1, 22) > 0 Then
                .set_TextMatrixFixed(lTotalRow - 1, 23, .get_ValueMatrixFixed(lTotalRow - 1, 21) / .get_ValueMatrixFixed(lTotalRow - 1, 22))
            End If
            If .get_ValueMatrixFixed(lTotalRow - 2, 22) > 0 Then
                .set_TextMatrixFixed(lTotalRow - 2, 23, .get_ValueMatrixFixed(lTotalRow - 2, 21) / .get_ValueMatrixFixed(lTotalRow - 2, 22))
            End If

            ' Both column 23 cells are saved even when they were not recalculated.
            dealWithDynamicFields(lTotalRow, 21)
            dealWithDynamicFields(lTotalRow - 2, 23)
            dealWithDynamicFields(lTotalRow - 1, 23)

        End With
        Exit Sub
ErrHand:
        ' The error is recorded and the routine returns; cells written before the error keep their
        ' new values.
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "GridCalcs_Crops" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Exit Sub
        Resume Next

    End Sub


    ''' <summary>
    ''' Recalculates the reproduction and death figures in column 20 of the last section, whose rows
    ''' sit at fixed offsets from _section4Start. An edit on one of the four input rows in the first
    ''' Case refreshes the reproduction chain, and an edit on any other row refreshes the death
    ''' chain. Each computed cell is saved right after it is written.
    ''' </summary>
    Private Sub gridCalcs_ReprodAndDeaths(ByVal row As Integer)
        Dim lBeforeAndAfterLambingsIn As Integer
        Dim lLambingsOut As Integer
        Dim lAfterAndBeforeLambingsIn As Integer
        Dim lLessDeadsPlusReponders As Integer
        Dim lQtyAfterLambing As Integer
        Dim lReproductionRate As Integer
        Dim lTotal As Integer
        Dim lLessDeadsBirths As Integer
        Dim lLessDeadsDeads As Integer
        Dim lLessDeadsTotal As Integer
        Dim lTotalBirths As Integer
        Dim lBirthRate As Integer
        Dim lAlive As Integer
        Dim lTotalDeads As Integer
        Dim lBreakdown As Integer
        Dim lTotalDeads2 As Integer
        Dim lBreakdown2 As Integer
        Dim lBreakdown3 As Integer
        Dim lBreakdownRate As Integer

        ' Offsets 12, 13, 20 and 21 have no name here, so those rows are never read or written by
        ' this routine.
        lBeforeAndAfterLambingsIn = _section4Start + 2
        lLambingsOut = _section4Start + 3
        lAfterAndBeforeLambingsIn = _section4Start + 4
        lLessDeadsPlusReponders = _section4Start + 5
        lQtyAfterLambing = _section4Start + 6
        lReproductionRate = _section4Start + 7
        lTotal = _section4Start + 8
        lLessDeadsBirths = _section4Start + 9
        lLessDeadsDeads = _section4Start + 10
        lLessDeadsTotal = _section4Start + 11
        lTotalBirths = _section4Start + 14
        lBirthRate = _section4Start + 15
        lAlive = _section4Start + 16
        lTotalDeads = _section4Start + 17
        lBreakdown = _section4Start + 18
        lTotalDeads2 = _section4Start + 19
        lBreakdown2 = _section4Start + 22
        lBreakdown3 = _section4Start + 23
        lBreakdownRate = _section4Start + 24
        ' We are climbing up a level here, so not just this one, but the dependents as well

        On Error GoTo ErrHand 'Runtime error handler
        With VSFlexGrid1 'Set up a short cut
            Select Case row
                Case lBeforeAndAfterLambingsIn, lLambingsOut, lAfterAndBeforeLambingsIn, lLessDeadsBirths
                    ' When the lQtyAfterLambing row is hidden, lReproductionRate starts from 0.
                    ' Otherwise it starts from the lAfterAndBeforeLambingsIn value, and
                    ' lQtyAfterLambing is refreshed as a percentage of lLessDeadsPlusReponders.
                    ' Example: 40 over 50 gives 80.
                    If .RowHidden(lQtyAfterLambing) Then
                        .set_TextMatrixFixed(lReproductionRate, 20, "0")
                    Else
                        .set_TextMatrixFixed(lReproductionRate, 20, .get_ValueMatrixFixed(lAfterAndBeforeLambingsIn, 20))

                        If .get_ValueMatrixFixed(lLessDeadsPlusReponders, 20) > 0 Then
                            .set_TextMatrixFixed(lQtyAfterLambing, 20, 100 * .get_ValueMatrixFixed(lAfterAndBeforeLambingsIn, 20) / .get_ValueMatrixFixed(lLessDeadsPlusReponders, 20))
                        Else
                            .set_TextMatrixFixed(lQtyAfterLambing, 20, "0") 'No break down was entered
                        End If
                        dealWithDynamicFields(lQtyAfterLambing, 20)

                    End If
                    ' This step reads back the value written a moment earlier, then adds
                    ' lBeforeAndAfterLambingsIn and subtracts lLambingsOut. Example: a start of 40
                    ' with 10 added and 5 subtracted gives 45. The two writes must stay in this
                    ' order.
                    .set_TextMatrixFixed(lReproductionRate, 20, .get_ValueMatrixFixed(lReproductionRate, 20) + .get_ValueMatrixFixed(lBeforeAndAfterLambingsIn, 20) - .get_ValueMatrixFixed(lLambingsOut, 20))

                    dealWithDynamicFields(lReproductionRate, 20)
                    ' lLessDeadsDeads is the sum of the lTotal and lLessDeadsBirths rows.
                    .set_TextMatrixFixed(lLessDeadsDeads, 20, .get_ValueMatrixFixed(lTotal, 20) + .get_ValueMatrixFixed(lLessDeadsBirths, 20))

                    dealWithDynamicFields(lLessDeadsDeads, 20)
                    ' The ratio of lLessDeadsDeads to lReproductionRate is formatted as Percent
                    ' before it is written. A non-positive lReproductionRate blanks the cell.
                    If .get_ValueMatrixFixed(lReproductionRate, 20) > 0 Then
                        .set_TextMatrixFixed(lLessDeadsTotal, 20, ElriDorclsGlobal_definst.GetFormattedData(.get_ValueMatrixFixed(lLessDeadsDeads, 20) / .get_ValueMatrixFixed(lReproductionRate, 20), "Percent"))
                    Else
                        .set_TextMatrixFixed(lLessDeadsTotal, 20, "")
                    End If
                    dealWithDynamicFields(lLessDeadsTotal, 20)
                ' Any row not listed in the first Case lands here, including the computed rows
                ' themselves.
                Case Else

                    ' lTotalDeads is lTotalBirths plus lBirthRate less lAlive, e.g. 100 + 20 - 110
                    ' = 10. lTotalDeads2 then divides lBreakdown by it and formats the result with
                    ' that cell's own data type.
                    .set_TextMatrixFixed(lTotalDeads, 20, .get_ValueMatrixFixed(lTotalBirths, 20) + .get_ValueMatrixFixed(lBirthRate, 20) - .get_ValueMatrixFixed(lAlive, 20))

                    dealWithDynamicFields(lTotalDeads, 20)
                    If .get_ValueMatrixFixed(lTotalDeads, 20) > 0 Then
                        .set_TextMatrixFixed(lTotalDeads2, 20, ElriDorclsGlobal_definst.GetFormattedData(.get_ValueMatrixFixed(lBreakdown, 20) / .get_ValueMatrixFixed(lTotalDeads, 20), dataType(lTotalDeads2, 20)))
                    Else
                        .set_TextMatrixFixed(lTotalDeads2, 20, "")
                    End If
                    dealWithDynamicFields(lTotalDeads2, 20)
                    ' The lBreakdownRate row exists only when the grid has more than
                    ' _section4Start + 24 rows, so shorter grids skip this step. The rate is
                    ' lBreakdown3 over lBreakdown2 times 100, e.g. 3 over 12 gives 25.
                    If .Rows > lBreakdownRate Then
                        If .get_ValueMatrixFixed(lBreakdown2, 20) > 0 Then
                            .set_TextMatrixFixed(lBreakdownRate, 20, (.get_ValueMatrixFixed(lBreakdown3, 20) / .get_ValueMatrixFixed(lBreakdown2, 20)) * 100)
                        Else
                            .set_TextMatrixFixed(lBreakdownRate, 20, "")
                        End If
                        dealWithDynamicFields(lBreakdownRate, 20)
                    End If

            End Select

        End With
        Exit Sub
ErrHand:
        ' The error is recorded and the routine returns without finishing the remaining steps.
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "GridCalcs_ReprodAndDeaths" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub


    ''' <summary>
    ''' Saves one grid cell's value to its dynamic field and queues the field for recalculation. The
    ''' cell text is normalised and compared with msBeforeEdit, and an unchanged value leaves early.
    ''' Text that is neither a formula nor a number is saved as a trimmed string. A leading "=" is
    ''' evaluated by ClsCalculation, and numbers in cells whose data type starts with "Per" are
    ''' divided by 100 before they are formatted back into the cell and saved.
    ''' </summary>
    Private Sub dealWithDynamicFields(ByVal row As Integer, ByVal col As Integer)
        On Error GoTo ErrHand
        Dim sEnteredData As String = ""
        Dim sCalcString As String
        Dim iDynFieldID As Integer
        Dim nVal As Double
        With VSFlexGrid1
            ' Non-combo cells have % turned into E-2 before formatting. Combo cells are compared
            ' as they stand, and for them an empty value that matches msBeforeEdit also counts as
            ' unchanged.
            If Not dataType(row, col).Contains("Combo") Then
                sEnteredData = ElriDorclsGlobal_definst.FixedFormat(RemoveExtraDecimals(.TextMatrix(row, col).Replace("%", "E-2")))
                ' An unchanged non-empty value is written back as msBeforeEdit.
                If msBeforeEdit = sEnteredData And sEnteredData <> "" Then
                    .set_TextMatrixFixed(row, col, msBeforeEdit)
                    ' Add back the Space marker
                    If .MergeRow(row) Then
                        If Not dataType(row, col).Contains("MergeRightMergeLeft") Then
                            If col < .Cols - 1 And col > 0 Then
                                If .TextMatrix(row, col) = .TextMatrix(row, col - 1) Then
                                    'then we need to add the marker on the end
                                    .set_TextMatrixFixed(row, col, " " & ElriDorclsGlobal_definst.GetFormattedDataFromDisplayNumber(.TextMatrix(row, col), dataType(row, col)))
                                ElseIf .TextMatrix(row, col) = .TextMatrix(row, col + 1) Then
                                    .set_TextMatrixFixed(row, col, " " & ElriDorclsGlobal_definst.GetFormattedDataFromDisplayNumber(.TextMatrix(row, col), dataType(row, col)))
                                End If
                            End If
                        End If
                    End If
                    Exit Sub
                End If
            Else
                sEnteredData = ElriDorclsGlobal_definst.FixedFormat(RemoveExtraDecimals(.TextMatrix(row, col)))
                If msBeforeEdit = sEnteredData Then
                    Exit Sub
                End If
            End If

            sEnteredData = sEnteredData.Replace(ConstGroupSeparatorForSaving, "") 'No commas, pleases we are British
            Dim nDim As Double
            ' moCalc is created on first use and carries the year and locale used for saving and
            ' evaluating.
            If moCalc Is Nothing Then
                moCalc = New ClsCalculation
                With moCalc
                    .YearID = mlYearID
                    .LocaleID = msLocaleID
                End With
            End If
            iDynFieldID = dynamicFieldID(row, col)
            ' A missing ID is reported but does not stop the routine. The save calls below still
            ' run with that ID, and only the queueing at the end checks for a positive ID.
            If iDynFieldID <= 0 Then
                MessageBox.Show("Dynamic Field ID = 0!", Application.ProductName)
            End If
            Dim Ci = ConstFormatProviderForSaving
            ' Substring(0, Math.Min(Length, 1)) takes the first character without failing on an
            ' empty string. Empty text skips this test and falls through to the numeric path,
            ' where TryParse leaves it as 0, which is then formatted and saved.
            If sEnteredData.Substring(0, Math.Min(sEnteredData.Length, 1)) <> "=" And sEnteredData <> "" Then
                If Double.TryParse(sEnteredData, NumberStyles.Number, Ci, nVal) = False Then
                    ' Not a number, save as a string
                    mbDirty = mbDirty Or moCalc.SaveDynamicFieldData(iDynFieldID, sEnteredData.Trim, False)
                    Exit Sub
                End If
            End If

            ' Entered a number so do the calculation
            Dim bIsPercent As Boolean
            If sEnteredData.Substring(0, Math.Min(sEnteredData.Length, 1)) = "=" Then
                ' Val reads the leading number of the evaluated text and gives 0 when the text
                ' does not start with one. sEnteredData is then rewritten in the saving format.
                nDim = Val(moCalc.EvaluateCalculation(sEnteredData.Substring(1)))
                sEnteredData = nDim.ToString(Ci)
            Else
                Double.TryParse(sEnteredData, NumberStyles.Number, Ci, nDim)
            End If
            ' Example: 25 typed into a cell whose data type begins with "Per" is stored as 0.25.
            bIsPercent = dataType(row, col).Substring(0, Math.Min(dataType(row, col).Length, 3)) = "Per"
            If bIsPercent Then
                nDim = nDim / 100
                .set_TextMatrixFixed(row, col, ElriDorclsGlobal_definst.GetFormattedData(nDim, dataType(row, col)))
            Else
                .set_TextMatrixFixed(row, col, ElriDorclsGlobal_definst.GetFormattedData(nDim, dataType(row, col)))
            End If
            ' For percent cells the saved number is the divided value.
            mbDirty = mbDirty Or moCalc.SaveDynamicFieldData(iDynFieldID, nDim, False)
            sCalcString = ""
            Dim iSuplID As BasDynamicField.EmCalculationType = BasDynamicField.EmCalculationType.emStandard
            ' we need to do a de-referrencing calculation
            If mcolDynFieldIDsToCalc Is Nothing Then mcolDynFieldIDsToCalc = New ClsCalculationIDS
            If iSuplID <> BasDynamicField.EmCalculationType.emStandard Then mcolDynFieldIDsToCalc.Add(iDynFieldID, iSuplID, sCalcString)
            ' Each numeric save queues the field with the calculation string from slot 2 of the
            ' cell's Data array; Validate_Renamed later consumes this queue.
            If iDynFieldID > 0 Then
                mcolDynFieldIDsToCalc.Add(iDynFieldID, BasDynamicField.EmCalculationType.emStandard, calculationString(row, col)) 'Then we need to do a calculation incase
            End If

        End With
ExitHere:
        Exit Sub
ErrHand:
        ' The cursor is reset before the error is reported, then control leaves through ExitHere.
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHere
        Resume Next

    End Sub

    ''' <summary>
    ''' Adds the numeric value of column col over rows iZeroRow to iMaxRow inclusive, skipping
    ''' hidden rows and cells whose data type contains MergeUp. An iMaxRow of 0 cannot be told apart
    ''' from the omitted default and becomes Rows - 3. Because the parameter is ByRef, that value is
    ''' written back to a caller's variable. Val turns text that does not start with a number into
    ''' 0.
    ''' </summary>
    Private Function mySum(ByVal col As Integer, Optional ByRef iMaxRow As Integer = Nothing, Optional ByVal iZeroRow As Integer = Nothing) As Double
        Dim i As Integer
        With VSFlexGrid1

            If iMaxRow = Nothing Then
                iMaxRow = .Rows - 3

            End If
            For i = iZeroRow To iMaxRow
                If Not .RowHidden(i) And Not dataType(i, col).Contains("MergeUp") Then
                    mySum = mySum + Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(i, col)))
                End If
            Next
        End With
    End Function

    ''' <summary>
    ''' Works like mySum but adds, for each row, the value in col times the value in iMultiplierCol,
    ''' which defaults to the next column and is written back ByRef. Percent text in col becomes E-2
    ''' before Val reads it, e.g. 50% with a multiplier of 200 gives 100. The MergeUp test checks
    ''' col only.
    ''' </summary>
    Private Function myMultiplierSum(ByVal col As Integer, Optional ByRef iMaxRow As Integer = Nothing, Optional ByVal iZeroRow As Integer = Nothing, Optional ByRef iMultiplierCol As Integer = Nothing) As Double
        Dim i As Integer
        If iMultiplierCol = Nothing Then
            iMultiplierCol = col + 1
        End If
        With VSFlexGrid1

            If iMaxRow = Nothing Then
                iMaxRow = .Rows - 3

            End If
            For i = iZeroRow To iMaxRow
                If Not .RowHidden(i) And Not dataType(i, col).Contains("MergeUp") Then
                    myMultiplierSum = myMultiplierSum + Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(i, iMultiplierCol))) * Val(ElriDorclsGlobal_definst.FixedFormat(.TextMatrix(i, col).Replace("%", "E-2")))
                End If
            Next
        End With
    End Function

    '--------------------------
    Private Function dynamicFieldID(ByVal row As Integer, ByVal col As Integer) As Integer

        'Purpose: This trys to return the colIDs back if the cell is a right cell
        dynamicFieldID = 0
        ' The cell's Data object is an array: slot 0 holds the field ID, slot 1 the data type and
        ' slot 2 the calculation string. Errors are ignored, so a cell whose Data cannot be read
        ' returns the 0 set above.
        On Error Resume Next
        Dim obj As Object
        obj = VSFlexGrid1.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col)
        If Not obj Is Nothing Then
            dynamicFieldID = obj.GetValue(0)
        Else
            dynamicFieldID = 0
        End If

    End Function
    Private Function dataType(ByVal row As Integer, ByVal col As Integer) As String

        'Purpose: This trys to return the colIDs back if the cell is a right cell
        'answer dynamic field
        On Error Resume Next
        ' Returns slot 1 of the Data array, or an empty string when the cell has no Data object.
        ' Callers test the result for Combo, MergeUp, MergeRightMergeLeft and a "Per" prefix.
        If Not VSFlexGrid1.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col) Is Nothing Then
            dataType = VSFlexGrid1.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col).GetValue(1)
        Else
            dataType = ""
        End If

    End Function
    Private Function calculationString(ByVal row As Integer, ByVal col As Integer) As String

        'Purpose: This trys to return the colIDs back if the cell is a right cell
        'answer dynamic field
        On Error Resume Next
        If Not VSFlexGrid1.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col) Is Nothing Then
            ' Returns slot 2 of the Data array, the calculation string queued with the field, or
            ' an empty string when the cell has no Data.
            calculationString = VSFlexGrid1.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col).GetValue(2)
        Else
            calculationString = ""
        End If

    End Function

    ''' <summary>
    ''' Writes dblMult times the dividend cell over the divisor cell into the result cell, then
    ''' saves and queues it through dealWithDynamicFields. A zero or negative divisor blanks the
    ''' result instead. Example: with dblMult 100, 30 over 60 gives 50.
    ''' </summary>
    Private Sub divideByAndSave(ByVal iRowResultant As Integer, ByVal iColResultant As Integer, ByVal iRowDividend As Integer, ByVal iColDividend As Integer, ByVal iRowDivisor As Integer, ByVal iColDivisor As Integer, Optional ByVal dblMult As Double = 1.0#)
        'We want to divide dividend by divisor
        With VSFlexGrid1
            If .get_ValueMatrixFixed(iRowDivisor, iColDivisor) > 0 Then
                .set_TextMatrixFixed(iRowResultant, iColResultant, (dblMult * .get_ValueMatrixFixed(iRowDividend, iColDividend)) / .get_ValueMatrixFixed(iRowDivisor, iColDivisor))
            Else
                .set_TextMatrixFixed(iRowResultant, iColResultant, "")
            End If
            dealWithDynamicFields(iRowResultant, iColResultant)
        End With

    End Sub


    ''' <summary>
    ''' Runs the queued field calculations through a new ClsCalculation when edits have set mbDirty.
    ''' A failed calculation returns False at once and leaves the queue in place. When bJustSwitch
    ''' is False, the queue is dropped and DoCalulationDrops runs for this year, locale, subcategory
    ''' and mode, even if the queue was empty. mbDirty is not cleared here.
    ''' </summary>
    Public Function Validate_Renamed(Optional ByVal bJustSwitch As Boolean = True) As Boolean
        Dim oCalc As ClsCalculation
        Dim bValid As Boolean = True
        On Error GoTo ErrHand 'Runtime error handler
        If mbDirty Then
            If Not mcolDynFieldIDsToCalc Is Nothing Then
                If mcolDynFieldIDsToCalc.Count > 0 Then
                    oCalc = New ClsCalculation
                    With oCalc
                        .YearID = mlYearID
                        .LocaleID = msLocaleID
                        .CalculationIDs = mcolDynFieldIDsToCalc
                        ' DoCalculation receives bJustSwitch and this control, and its result
                        ' becomes the function's return value.
                        bValid = .DoCalculation(bJustSwitch, Me, False, 0)
                        If Not bValid Then
                            GoTo ExitHere ' Something went wrong don't want to be tampering with the data
                        End If
                    End With
                End If
                If bJustSwitch = False Then
                    mcolDynFieldIDsToCalc = Nothing
                    BasIMportAndStockRec.DoCalulationDrops(mlYearID, msLocaleID, mlSubCategoryID, meMode)
                End If
            End If

        End If
        oCalc = Nothing

ExitHere:
        Validate_Renamed = bValid
        Exit Function
ErrHand:
        ' On failure the error is recorded and the connection's transaction is rolled back with
        ' errors ignored. The function then returns the current bValid.
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        On Error Resume Next
        ElriDorclsGlobal_definst.ADOGlobalConn.RollbackTrans()
        GoTo ExitHere
        Resume Next
    End Function
End Class
