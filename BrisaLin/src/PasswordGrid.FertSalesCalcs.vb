Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports C1.Win.C1FlexGrid.Classic
Imports System.Globalization.CultureInfo
Imports ElriDor
Imports PelreNor
Imports ElriDor.clsGlobal
Imports ElriDor.DatabaseStuff

Partial Public Class PasswordGrid
    Inherits System.Windows.Forms.UserControl

    Private Sub gridCalcs_FertImportedExported(ByVal section As Integer)
        ' These static locals are filled on the first call for a section, and again whenever a
        ' different section is passed. Later calls for the same section reuse those row numbers
        ' without searching again. If no total row is found, element 1 stays 0 and the search
        ' repeats on the next call.
        Static yearlyTotalsRowStartArray(14) As Integer
        'this is set to zero and it is incremented to equal the number of production enterprises the farmer has.
        Static totalNoOfEnterprises As Integer
        Static cachedSection As Integer

        On Error GoTo gridCalcs_FertNutrientBal_err

        Dim v As C1FlexGridClassic, startOfSectionRow As Integer, endOfSectionRow As Integer
        Dim xx As Integer, xxx As Integer

        If section = 3 Then
            startOfSectionRow = _section3Start
            endOfSectionRow = _section4Start
        ElseIf section = 4 Then
            startOfSectionRow = _section4Start
            endOfSectionRow = VSFlexGrid1.Rows
        Else
            ' Only sections 3 and 4 are handled; any other value shows a message and returns.
            MessageBox.Show("gridCalcs_FertImportedExported:" & Environment.NewLine & "Section is invalid.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        'find the number of enterprises that the farmer has.
        On Error GoTo gridCalcs_FertNutrientBal_err

        v = VSFlexGrid1

        If yearlyTotalsRowStartArray(1) = 0 OrElse cachedSection <> section Then 'only want to do this the first time the function is called for this section.
            cachedSection = section
            totalNoOfEnterprises = 0
            For xx = 1 To 14
                yearlyTotalsRowStartArray(xx) = findTotalRow(startOfSectionRow, endOfSectionRow - 1, xx)
                If yearlyTotalsRowStartArray(xx) = 0 Then
                    totalNoOfEnterprises = xx - 1
                    Exit For
                End If
            Next
            If totalNoOfEnterprises = 0 Then totalNoOfEnterprises = xx - 1
        End If

        ' The weight is read from column 26 of the row just above endOfSectionRow. For section 4
        ' that is the last grid row.
        Dim totalPigMeatWeight As Double = v.get_ValueMatrixFixed(endOfSectionRow - 1, C_ACCOUNTS_CATEGORY)

        'calculate the totals for each farm.
        For xxx = yearlyTotalsRowStartArray(1) To yearlyTotalsRowStartArray(totalNoOfEnterprises - 2) Step 3
            ' Steps by 3 rows, so each enterprise block must be three rows deep: input row, total
            ' row, weight row. Only totals 1 to n − 2 are enterprises; n − 1 is the section total
            ' and n is its weight row.
            For i As Integer = 20 To 25
                'calculate the total amounts for each total row per farm
                v.set_TextMatrixFixed(xxx, i, v.get_ValueMatrixFixed(xxx - 1, i) * v.get_ValueMatrixFixed(xxx - 1, C_ACCOUNTS_CATEGORY))
                Call dealWithDynamicFields(xxx, i)
                'calculate the weights
                If totalPigMeatWeight > 0 Then
                    ' Per tonne of pig meat: 100 × 1000 / 2000 = 50. This is blanked when the
                    ' weight is 0 or less, to avoid dividing by zero.
                    v.set_TextMatrixFixed(xxx + 1, i, (v.get_ValueMatrixFixed(xxx, i) * 1000) / totalPigMeatWeight)
                Else
                    v.set_TextMatrixFixed(xxx + 1, i, "")
                End If
                Call dealWithDynamicFields(xxx + 1, i)
            Next
        Next

        'calculate next total for each column, but this time just add the previous total together
        xxx = yearlyTotalsRowStartArray(totalNoOfEnterprises - 1)
        For c As Integer = 20 To 25
            ' Must be reset first because the loop adds into the same cell.
            v.set_TextMatrixFixed(xxx, c, "0")
            For yyy As Integer = 1 To totalNoOfEnterprises - 2
                v.set_TextMatrixFixed(xxx, c, v.get_ValueMatrixFixed(xxx, c) + v.get_ValueMatrixFixed(yearlyTotalsRowStartArray(yyy), c))
            Next
            Call dealWithDynamicFields(xxx, c)
        Next

        're calculate the weights to come down the last column that features the total for that section.
        xxx = yearlyTotalsRowStartArray(totalNoOfEnterprises)
        For c As Integer = 20 To 25
            ' No else branch here, so when the weight is 0 these cells keep their previous
            ' contents.
            If totalPigMeatWeight > 0 Then
                v.set_TextMatrixFixed(xxx, c, (v.get_ValueMatrixFixed(xxx - 1, c) * 1000) / totalPigMeatWeight)
                Call dealWithDynamicFields(xxx, c)
            End If
        Next

        v = Nothing
        Exit Sub

gridCalcs_FertNutrientBal_err:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "GridCalcs_FertNutrientBal" & vbCr & "Line Number: " & CStr(Erl()), MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub
    Private Sub gridCalcs_FertNutrientBal(ByVal row As Integer)
        'no need to import the row in here.
        'THEN it needs to calculate the yearly totals, by finding the first total row, adding the previous totals and
        'adding 4 to this row figure.

        Static prodOutTotalRow As Integer

        On Error GoTo gridCalcs_FertNutrientBal_err

        Dim v As C1FlexGridClassic, vTotalRow As Integer

        v = VSFlexGrid1

        ' Cached on the first call as the first total row before section 2. Inserting rows
        ' afterwards does not move it.
        If prodOutTotalRow = 0 Then
            prodOutTotalRow = findTotalRow(0, _section2Start - 1, 1)
        End If

        vTotalRow = prodOutTotalRow

        ' Per-row ratios and the totals are only recalculated for rows above the total row.
        If row < prodOutTotalRow Then

            'calculate per head columns now for the main Fert bal section
            Call divideByAndSave(row, 22, row, 20, row, 21, 1000) 'alter total storage quantities to per hectare
            Call divideByAndSave(row, C_ACCOUNTS_CATEGORY, row, 25, row, 20, 1) 'alter total storage quantities to per head

            'do yearly total row if we need to

            v.set_TextMatrixFixed(vTotalRow, 20, mySum(20, vTotalRow - 1, 0))
            Call dealWithDynamicFields(vTotalRow, 20)
            v.set_TextMatrixFixed(vTotalRow, 21, mySum(21, vTotalRow - 1, 0))
            Call dealWithDynamicFields(vTotalRow, 21)
            v.set_TextMatrixFixed(vTotalRow, 25, mySum(25, vTotalRow - 1, 0))
            Call dealWithDynamicFields(vTotalRow, 25)

            Call divideByAndSave(vTotalRow, 22, vTotalRow, 20, vTotalRow, 21, 1000) 'alter total storage quantities to per hectare
            Call divideByAndSave(vTotalRow, C_ACCOUNTS_CATEGORY, vTotalRow, 25, vTotalRow, 20, 1) 'alter total storage quantities to per head

            ' myMultiplierSum stops at vTotalRow − 2, and the row directly above the total is
            ' added unmultiplied.
            v.set_TextMatrixFixed(vTotalRow, 27, myMultiplierSum(27, vTotalRow - 2, 0, 20) + v.get_ValueMatrixFixed(vTotalRow - 1, 27))
            Call dealWithDynamicFields(vTotalRow, 27)
            v.set_TextMatrixFixed(vTotalRow, 28, myMultiplierSum(28, vTotalRow - 2, 0, 20) + v.get_ValueMatrixFixed(vTotalRow - 1, 28))
            Call dealWithDynamicFields(vTotalRow, 28)
            v.set_TextMatrixFixed(vTotalRow, 29, myMultiplierSum(29, vTotalRow - 2, 0, 20) + v.get_ValueMatrixFixed(vTotalRow - 1, 29))
            Call dealWithDynamicFields(vTotalRow, 29)
            v.set_TextMatrixFixed(vTotalRow, 30, myMultiplierSum(30, vTotalRow - 2, 0, 20) + v.get_ValueMatrixFixed(vTotalRow - 1, 30))
            Call dealWithDynamicFields(vTotalRow, 30)
            v.set_TextMatrixFixed(vTotalRow, 31, myMultiplierSum(31, vTotalRow - 2, 0, 20) + v.get_ValueMatrixFixed(vTotalRow - 1, 31))
            Call dealWithDynamicFields(vTotalRow, 31)
            v.set_TextMatrixFixed(vTotalRow, 32, myMultiplierSum(32, vTotalRow - 2, 0, 20) + v.get_ValueMatrixFixed(vTotalRow - 1, 32))
            Call dealWithDynamicFields(vTotalRow, 32)

        End If

        'Alway do this bit! (we are running it for every single row).
        vTotalRow = prodOutTotalRow + 4
        ' Runs for every edited row, even below the total. The balance four rows below the total
        ' is row+0 − row+1 + row+2 − row+3 in column 25, e.g. 100 − 30 + 20 − 10 = 80.
        v.set_TextMatrixFixed(vTotalRow, 25, v.get_ValueMatrixFixed(vTotalRow - 4, 25) - v.get_ValueMatrixFixed(vTotalRow - 3, 25) + _
                                        v.get_ValueMatrixFixed(vTotalRow - 2, 25) - v.get_ValueMatrixFixed(vTotalRow - 1, 25))
        Call dealWithDynamicFields(vTotalRow, 25)


        'Now do the C1Report only section

        v.set_TextMatrixFixed(prodOutTotalRow + 2, 27, v.get_ValueMatrixFixed(prodOutTotalRow, 27) * v.get_ValueMatrixFixed(prodOutTotalRow + 1, 27))
        Call dealWithDynamicFields(prodOutTotalRow + 2, 27)
        ' Row +2 is total × factor in column 27, e.g. 80 × 0.5 = 40. Row +3 is the column 25 total
        ' minus that product: 100 − 40 = 60.
        v.set_TextMatrixFixed(prodOutTotalRow + 3, 27, v.get_ValueMatrixFixed(prodOutTotalRow, 25) - v.get_ValueMatrixFixed(prodOutTotalRow + 2, 27))
        Call dealWithDynamicFields(prodOutTotalRow + 3, 27)

        v = Nothing

        Exit Sub

gridCalcs_FertNutrientBal_err:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "GridCalcs_FertNutrientBal" & vbCr & "Line Number: " & CStr(Erl()), MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    Private Function findTotalRow(ByVal startRow As Integer, ByVal endRow As Integer, Optional ByVal iInstance As Integer = 1) As Integer
        'this function returns the row id for the last total row found in the grid.

        Dim rtnID As Integer = 0, iCounter As Integer

        Dim totalText As String = TranslationHelper.TranslateIfNecessary("TOTAL")

        On Error GoTo findTotalRow_Err

        With VSFlexGrid1
            For i As Integer = startRow To endRow
                ' Column 19 holds the row labels. Hyphens are removed and the text is uppercased,
                ' so the translated "TOTAL" only matches when it is also uppercase.
                Dim rowText As String = .get_TextMatrix(i, 19).Replace("-", "").Trim().ToUpper()
                ' Only the first five characters are compared, so a label such as "-- Total N"
                ' counts as a total row.
                If rowText.Substring(0, Math.Min(rowText.Length, 5)) = totalText Then

                    iCounter += 1

                    ' iInstance is 1-based. The function returns 0 when fewer matches exist or
                    ' when an error occurs.
                    If iInstance = iCounter Then
                        rtnID = i
                        Exit For
                    End If
                End If
            Next
        End With

findTotalRow_Exit:
        Return rtnID

findTotalRow_Err:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "FindTotalRow" & vbCr & "Line Number: " & CStr(Erl()), MsgBoxStyle.Critical)
        GoTo findTotalRow_Exit
        Resume Next
        Return rtnID
    End Function

    Private Function findChangeRow() As Integer
        'this will find the calculated row number that equals change in stocks between. If it is not found it will return zero.

        Dim changeRow As Integer = 0
        ' Searches column 22 of the rows above section 2 and returns the first match, or 0 if none
        ' is found.
        Dim findStr As String = If(ElriDorclsGlobal_definst.Settings.SpanishTranslation, "CAMBIAR ENTRE", "CHANGE BETWEEN")
        With VSFlexGrid1
            For i As Integer = 0 To _section2Start - 1
                If .get_TextMatrix(i, 22).ToUpper.Contains(findStr) Then
                    changeRow = i
                    Exit For
                End If
            Next
        End With
        Return changeRow
    End Function
    Private Sub gridCalcs_SalesAndPurchases(ByVal row As Integer, ByVal col As Integer, ByVal section As Integer)
        'no need to import the row in here.
        'this subroutine needs to calculate the per ha values for columns in Value Matrix 22, 24, 25
        'so it needs to check the value in value matrix 20 on the main row, not the row 1 below

        On Error GoTo gridCalcs_SalesAndPurchases_err

        Dim TotalRowforCalcs As Integer, SS As Integer, SE As Integer, LastRow As Integer

        If section = 2 Then
            'Its the sales and purchases section
            SS = _section2Start
            SE = _section3Start
        ElseIf section = 3 Then
            SS = _section3Start
            SE = _section4Start
        Else
            ' Only sections 2 and 3 are handled here.
            MessageBox.Show("gridCalcs_SalesAndPurchases:" & Environment.NewLine & "Section is invalid.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        With VSFlexGrid1

            'Do the Feed - purchased and exported calculation
            TotalRowforCalcs = SE - 5 ' -5 due to the extra Monthly deviation row added.

            ' The total row sits five rows above the next section start; only rows above it get
            ' ratios.
            If row < TotalRowforCalcs Then

                If col = 20 Then 'make a label for the change calc
                    ' Created once with the year and locale known at that time; later changes to
                    ' mlYearID or msLocaleID do not reach it.
                    If moCalc Is Nothing Then
                        moCalc = New ClsCalculation
                        With moCalc
                            .YearID = mlYearID
                            .LocaleID = msLocaleID
                        End With
                    End If
                    ' The label above shows the stored value minus the newly entered value.
                    .set_TextMatrixFixed(row - 1, col, ElriDorclsGlobal_definst.GetFormattedData(moCalc.DynamicFieldValueAsDouble(dynamicFieldID(row - 1, col), False) - .get_ValueMatrixFixed(row, col), dataType(row, col)))
                End If

                .set_TextMatrixFixed(TotalRowforCalcs, col, mySum(col, TotalRowforCalcs - 1, SS))

                ' Ratios need column 20 above zero, e.g. 21 = 500, 20 = 10, 23 = 50 gives 22 = 50,
                ' 24 = 5, 25 = 10. Otherwise the three ratio cells are cleared.
                If .get_ValueMatrixFixed(row, 20) > 0 Then
                    ' Val reads only "." as the decimal point and stops at the first character it
                    ' cannot read.
                    .set_TextMatrixFixed(row, 22, Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(row, 21))) / Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(row, 20))))
                    .set_TextMatrixFixed(row, 24, Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(row, 23))) / Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(row, 20))))
                    If .get_ValueMatrixFixed(row, 23) > 0 Then
                        .set_TextMatrixFixed(row, 25, Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(row, 21))) / Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(row, 23))))
                    Else
                        .set_TextMatrixFixed(row, 25, "")
                    End If

                    ' Only for the sheep stocking subcategory in section 2, and only when the
                    ' edited cell has the window back colour.
                    If mlSubCategoryID = SHEEP_STOCK_REC_SUBCATID And section = 2 And CType(.get_Cell(CellPropertySettings.flexcpBackColor, row, 20), Drawing.Color) = Drawing.SystemColors.Window Then
                        'Sheep Stocking rate per Category recording. need to also do the row above this one.
                        If .get_ValueMatrixFixed(row - 1, 20) > 0 Then
                            .set_TextMatrixFixed(row - 1, 22, Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(row - 1, 21))) / Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(row - 1, 20))))
                            .set_TextMatrixFixed(row - 1, 24, Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(row - 1, 23))) / Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(row - 1, 20))))
                            If .get_ValueMatrixFixed(row - 1, 23) > 0 Then
                                .set_TextMatrixFixed(row - 1, 25, Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(row - 1, 21))) / Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(row - 1, 23))))
                            Else
                                .set_TextMatrixFixed(row - 1, 25, "")
                            End If
                        End If
                        Call dealWithDynamicFields(row - 1, 22)
                        Call dealWithDynamicFields(row - 1, 24)
                        Call dealWithDynamicFields(row - 1, 25)
                    End If

                    ' Total-row ratios are only refreshed inside this branch, so editing a row
                    ' whose column 20 is zero leaves them unchanged.
                    If Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(TotalRowforCalcs, 20))) > 0 Then

                        .set_TextMatrixFixed(TotalRowforCalcs, 22, Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(TotalRowforCalcs, 21))) / Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(TotalRowforCalcs, 20))))
                        .set_TextMatrixFixed(TotalRowforCalcs, 24, Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(TotalRowforCalcs, 23))) / Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(TotalRowforCalcs, 20))))
                    Else
                        .set_TextMatrixFixed(TotalRowforCalcs, 22, "")
                        .set_TextMatrixFixed(TotalRowforCalcs, 24, "")
                    End If

                    If .get_ValueMatrixFixed(TotalRowforCalcs, 23) > 0 Then
                        .set_TextMatrixFixed(TotalRowforCalcs, 25, Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(TotalRowforCalcs, 21))) / Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(TotalRowforCalcs, 23))))
                    Else
                        .set_TextMatrixFixed(TotalRowforCalcs, 25, "")
                    End If

                Else
                    .set_TextMatrixFixed(row, 22, "")
                    .set_TextMatrixFixed(row, 24, "")
                    .set_TextMatrixFixed(row, 25, "")
                End If

                Call dealWithDynamicFields(TotalRowforCalcs, col)
                Call dealWithDynamicFields(row, 22)
                Call dealWithDynamicFields(row, 24)
                Call dealWithDynamicFields(row, 25)

                Call dealWithDynamicFields(TotalRowforCalcs, 22)
                Call dealWithDynamicFields(TotalRowforCalcs, 24)
                Call dealWithDynamicFields(TotalRowforCalcs, 25)

            End If
            ' Do total per category and substract the check

            LastRow = SE - 1


            ' LastRow (SE − 1) is four rows below the total row and gets total − next + next −
            ' next in column 21, e.g. 500 − 120 + 40 − 20 = 400. This runs for any edited row,
            ' including rows below the total.
            .set_TextMatrixFixed(LastRow, 21, Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(LastRow - 4, 21))) - _
                                        Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(LastRow - 3, 21))) + _
                                        Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(LastRow - 2, 21))) - _
                                        Val(ElriDorclsGlobal_definst.FixedFormat(.get_TextMatrix(LastRow - 1, 21))))

            Call dealWithDynamicFields(LastRow, 21)

        End With

        Exit Sub

gridCalcs_SalesAndPurchases_err:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "GridCalcs_SalesAndPurchases" & vbCr & "Line Number: " & CStr(Erl()), MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

End Class
