' Fills the password grid with the dynamic fields of one subcategory, or of a whole category, from
' the shared recordset mrsGridData. The recordset is filtered first. It is then walked in one of
' two layouts. In stock-rec mode, each group of records with the same DynamicFieldOrder_ becomes
' one row, with one column per field from column 19. Rows whose order is a multiple of 10000
' become merged section headings, and each section is recalculated after loading. In every other
' mode, each DynamicFieldID becomes one or more rows, each described by a tab-separated format
' string passed to SetCategoryField. Both walks rely on records of the same field and order being
' adjacent in the recordset.
Imports C1.Win.C1FlexGrid.Classic

Imports ElriDor.TranslationHelper

Partial Public Class PasswordGrid
    Inherits UserControl


    ''' <summary>
    ''' Rebuilds the grid for the given subcategory and category IDs. When bfiltered is True, the
    ''' rows are limited to the subcategory; when False, to the whole category. The monthly
    ''' percentage rows are only added when bfiltered is True. The grid's row count, merged ranges,
    ''' section start fields, mbDirty and mbNeedsValidating are all changed as side effects.
    ''' </summary>
    Public Function SubCategoryID(ByRef lsubcategoryid As Integer, ByRef lcategoryid As Integer, Optional ByRef bfiltered As Boolean = True) As Boolean

        ' Any runtime error jumps to Err_Renamed, which logs it and resumes at Proc_Exit, where
        ' the cursor and _refreshingGrid are reset.
        On Error GoTo Err_Renamed

        Dim rs As ADODB.Recordset
        Dim i As Integer
        Dim s As String
        Dim F As Integer
        Dim lFieldID As Integer
        Dim col As Integer
        Dim CellText As String
        Dim bAllowLeftEdit As Boolean
        Dim bheading As Boolean
        Dim bDisplayed As Boolean
        Dim dValues() As Double
        Dim dvalue1 As Double
        Dim sformat As String
        Dim ssrec As String
        Dim sStored As String = ""
        Dim x As String

        Dim cellFormat As String
        Dim cellFormat13 As String
        Dim sMonthValues As String = ""
        Dim sMonthPercents As String = ""

        Dim hiddenstart As Integer
        Dim hiddenend As Integer

        ' The current cursor is saved so Proc_Exit can put it back after the wait cursor.
        Dim oldCursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        ' The IDs are stored before the zero check, so the rest of the control sees the current
        ' selection even when the grid is only cleared.
        mlSubCategoryID = lsubcategoryid
        mlCategoryID = lcategoryid

        'clear the grid
        If lsubcategoryid = 0 Then

            ' A zero subcategory only reloads the help tips and leaves through Proc_Exit; no rows
            ' are built.
            loadHelpTips()

            GoTo Proc_Exit

        End If

        mcolDynFieldIDsToCalc = Nothing

        'validate input
        If mlSubCategoryID = 0 Then Exit Function

        If mrsGridData Is Nothing Then

            MessageBox.Show("grid data is empty .. ", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)

        End If

        ' rs refers to the same recordset object as mrsGridData, so the Filter set below and every
        ' MoveNext act on the shared recordset and stay in effect after this method.
        rs = mrsGridData

        'apply filters
        If bfiltered Then

            ' Outside debug mode, records flagged as not Displayed are filtered out. Stock-rec
            ' mode keeps them, because the loop below hides their rows or grays their cells
            ' instead.
            If Not (UpgradeSupport.ElriDorclsGlobal_definst.Settings.DebugMode) And Not (GridMode = EnumPasswordGridMode.gmDisplayStockRecBtns) Then
                rs.Filter = " [Displayed] = True and SubcategoryID = " & mlSubCategoryID
            Else
                rs.Filter = ("SubcategoryID = " & mlSubCategoryID)
            End If

        Else

            ' Unfiltered loading covers the whole category, again dropping non-displayed records
            ' unless debug mode is on.
            rs.Filter = ""

            If Not (UpgradeSupport.ElriDorclsGlobal_definst.Settings.DebugMode) Then
                rs.Filter = "Categoryid =" & lcategoryid & " AND [Displayed] = True"
            Else
                rs.Filter = ("Categoryid =" & lcategoryid)
            End If

        End If

        ' Stock-rec layout: each row is one field order value, and each column from 19 onwards is
        ' one field of that order.
        If GridMode = EnumPasswordGridMode.gmDisplayStockRecBtns Then

            '********************************* STOCK REC
            'So here each row is a stock type and each column is a dynamic field. We need to set the row labels as the stock types
            'and the column heading as the corresponding field.
            'Because there can be different numbers defined for a field of
            'different stock types, the display can't be protected. Also, regardless of the user permission level,
            'the display will always be unprotected for fields where NO stock type is defined.
            i = 1
            Dim c As Integer
            Dim r As Integer
            Dim P As Integer
            ' c ends up as one past the highest column used by any row so far. Headings and gray
            ' fills only extend to it.
            c = 0 'This will give us the largest col number in the whole sheet, which we'll need later
            s = ""
            ' _refreshingGrid stays True while the grid is rebuilt and is cleared at Proc_Exit.
            _refreshingGrid = True
            VSFlexGrid1.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Custom

            ' Old merges are cleared and the grid cut back to its header row, so nothing from the
            ' previous subcategory survives.
            VSFlexGrid1.MergedRanges.Clear()

            VSFlexGrid1.Rows = 1
            ' r counts heading rows as they appear. The first heading is not recorded; the second
            ' to fifth set _section2Start to _section5Start.
            r = 1

            ' A value of -1 marks a section with no heading row. _section5Start is tested for this
            ' after loading.
            _section2Start = -1
            _section3Start = -1
            _section4Start = -1
            _section5Start = -1

            While Not (rs.EOF) 'Loop through grid rows

                ' Rows are added ten at a time, just before i would run past the end.
                If i >= VSFlexGrid1.Rows Then VSFlexGrid1.Rows = i + 10

                s = rs.Fields("DataType").Value & ""
                x = rs.Fields("LocaleField").Value & ""
                bDisplayed = True

                'show section if data type = "LocalSpecific" and LocaleID = SpecificLocaleID
                If s.Contains("LocaleSpecific") Then

                    ' Stock-rec rows need an exact locale match, whereas the other layout below
                    ' uses a substring match.
                    If msLocaleID <> x Then bDisplayed = False

                End If

                ' P identifies the grid row: every following record with the same
                ' DynamicFieldOrder_ adds a column to it.
                P = rs.Fields("DynamicFieldOrder_").Value

                If Not bDisplayed Then 'This row is for a locale-specific field and this isn't the specific locale

                    ' A hidden locale row consumes all records of its order without advancing i,
                    ' so no grid row is used.
                    Do
                        sformat = "" 'for next loop round

                        If (P <> rs.Fields("DynamicFieldOrder_").Value) Then Exit Do

                        rs.MoveNext()

                    Loop Until rs.EOF

                Else 'We can process the data for this dynamic field

                    ' F is the column for the next field of this row.
                    F = 19 'This is the first col which holds real values, not headings

                    Do

                        ' The row ends at the first record whose field order differs from P.
                        If (rs.Fields("DynamicFieldOrder_").Value <> P) Then Exit Do

                        ssrec = rs.Fields("Calculation").Value & ""
                        ssrec = ssrec.Trim

                        ' When the field has no calculation, the locale field text is used in its
                        ' place as the value passed to SetupStockRecCell.
                        If ssrec = "" And (rs.Fields("LocaleField").Value & "").Trim > "" Then 'Added why the stock recording fields show only the locale col heading where there is no default
                            ssrec = rs.Fields("LocaleField").Value & ""
                            ssrec = ssrec.Trim
                        End If

                        bheading = rs.Fields("Heading").Value
                        bAllowLeftEdit = rs.Fields("Calculated").Value

                        s = rs.Fields("DataType").Value & ""

                        lFieldID = rs.Fields("DynamicFieldID").Value

                        ' Cell text depends on the data type. String fields show the saved value,
                        ' or, if empty, the field name with tokens substituted. Combo fields show
                        ' the token-substituted value. All others show the formatted saved number.
                        If s.Contains("String") Then 'This is for stock rec only

                            If rs.Fields("Value").Value & "" > "" Then
                                CellText = UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedDataFromSavedNumber(rs.Fields("Value").Value & "", s)
                            Else
                                CellText = UpgradeSupport.ElriDorclsGlobal_definst.SubstituteTokens(rs.Fields("FieldName").Value & "", msOtherName, msOther2Name, CShort(rs.Fields("StockTypeId").Value))
                                CellText = UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedDataFromSavedNumber(CellText, s)
                            End If

                        ElseIf s.Contains("Combo") Then

                            CellText = UpgradeSupport.ElriDorclsGlobal_definst.SubstituteTokens(rs.Fields("Value").Value & "", msOtherName, msOther2Name, CShort(rs.Fields("StockTypeId").Value))

                        Else

                            CellText = UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedDataFromSavedNumber(rs.Fields("Value").Value & "", s)

                        End If

                        SetupStockRecCell(i, F, bheading, bAllowLeftEdit, CellText, lFieldID, s, ssrec)

                        ' A non-displayed record in column 19 hides the whole row; in a later
                        ' column it only grays that cell. When the second stock type is hidden,
                        ' RowHidden is set from the H2S test, so rows without H2S are explicitly
                        ' shown.
                        If Not (rs.Fields("Displayed").Value) And F = 19 Then
                            'Don't display the row if the current stock and sex are n/a OR if 
                            'the row has been hidden by the admin.
                            VSFlexGrid1.RowHidden(i) = True
                        ElseIf Not (rs.Fields("Displayed").Value) Then
                            VSFlexGrid1.GetCellRange(i, F).Style = VSFlexGrid1.Styles("StockRecGray")
                        ElseIf mbHide2ndStocktype Then
                            VSFlexGrid1.RowHidden(i) = s.Contains("H2S") 'if value is not required, hide this row.
                        End If

                        rs.MoveNext()
                        F = F + 1

                        ' After moving past the current record, any further records with the same
                        ' DynamicFieldID are skipped, so each field fills exactly one column.
                        Do 'skip any further records of the same field

                            If rs.EOF Then Exit Do
                            If lFieldID <> rs.Fields("DynamicFieldID").Value Then Exit Do
                            rs.MoveNext()

                        Loop

                    Loop Until rs.EOF

                    ''blank any remaining cells and set background gray
                    If c < F Then c = F 'If the most recent stock-rec field has more stocktypes defined than the last largest stock
                    'rec field, use these number of stocktypes because we need the largest col number for later
                    If P Mod 10000 = 0 Then
                        For F = F To c - 1
                            VSFlexGrid1.Cell(CellPropertySettings.flexcpData, i, F) = New Object() {0, "MergeRight", ""}
                            VSFlexGrid1.set_TextMatrixFixed(i, F, TranslateIfNecessary(CellText))
                        Next F

                        With VSFlexGrid1.GetCellRange(i, 19, i, c - 1)
                            .Style = VSFlexGrid1.Styles("StockRecHeading")
                        End With
                        VSFlexGrid1.MergedRanges.Add(VSFlexGrid1.GetCellRange(i, 19, i, c - 1))

                        ' The heading's row index is recorded as the start of its section; the
                        ' recalculation at the end of the method uses these starts.
                        Select Case r
                            Case 2
                                _section2Start = i
                            Case 3
                                _section3Start = i
                            Case 4
                                _section4Start = i
                            Case 5
                                _section5Start = i
                        End Select

                        r = r + 1

                    End If

                    ' For a heading row the For loop leaves F equal to c, so this gray fill only
                    ' applies to ordinary rows narrower than the widest row seen so far.
                    If F < c Then
                        With VSFlexGrid1.GetCellRange(i, F, i, c - 1)
                            .Style = VSFlexGrid1.Styles("StockRecGray")
                        End With

                    End If

                    i = i + 1

                End If

            End While

            ' Column count is trimmed to the widest row.
            VSFlexGrid1.Cols = c

            VSFlexGrid1.Select(3, 20)

            ' The top header row is colored across all value columns.
            VSFlexGrid1.Cell(CellPropertySettings.flexcpBackColor, 0, 19, 0, VSFlexGrid1.Cols - 1) = SystemColors.InactiveCaption


            'Add field names to second col heading
            For F = 19 To c - 1
                VSFlexGrid1.Cell(CellPropertySettings.flexcpData, 1, F) = New Object() {0, "MergeRight", ""}
                VSFlexGrid1.set_TextMatrixFixed(1, F, TranslateIfNecessary(VSFlexGrid1.TextMatrix(1, 19).Replace("  ", " ")))
            Next F

            With VSFlexGrid1.GetCellRange(1, 19, 1, c - 1) 'This merges fields for the spanning heading at the top
                .Style = VSFlexGrid1.Styles("StockRecHeading")
            End With
            VSFlexGrid1.MergedRanges.Add(VSFlexGrid1.GetCellRange(1, 19, 1, c - 1))

            ' The parent form must be a FrmYear; otherwise CType throws and the error handler
            ' takes over. Its indexer result for the subcategory supplies the centre cell values
            ' to LoadGrid.
            Call LoadGrid(CType(Me.ParentForm, FrmYear)(mlSubCategoryID)) 'to load the centre cell values

            '****************

        Else

            '*************************************************
            'go through list of fields

            i = 1
            ' Normal layout: no merging; one or more rows per dynamic field.
            VSFlexGrid1.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None

            While Not (rs.EOF)

                ' Rows are added 100 at a time once i is within five rows of the end.
                If i >= VSFlexGrid1.Rows - 5 Then
                    VSFlexGrid1.Rows = i + 100
                End If

                ' When set, bIsHidden blanks the four calculation strings in this field's format
                ' string.
                Dim bIsHidden As Boolean = False 'used below

                s = rs.Fields("DataType").Value & ""
                ssrec = rs.Fields("StockTypeID").Value & ""
                x = rs.Fields("LocaleField").Value & ""
                bDisplayed = True

                'show section if data type = "LocalSpecific" and LocaleID = SpecificLocaleID
                If s.Contains("LocaleSpecific") Then

                    ' LocaleSpecific fields show only when LocaleField contains the current locale
                    ' ID; LocaleOmit fields hide when it does. Both use substring matching.
                    If Not (x.Contains(msLocaleID)) Then bDisplayed = False

                ElseIf s.Contains("LocaleOmit") Then

                    If x.Contains(msLocaleID) Then bDisplayed = False

                End If

                lFieldID = rs.Fields("DynamicFieldID").Value

                If Not bDisplayed Then 'This row is for a locale-specific field and this isn't the specific locale

                    ' All records of a hidden field are consumed, so i is not advanced for it.
                    Do

                        CellText = ""

                        If lFieldID <> rs.Fields("DynamicFieldID").Value Then Exit Do
                        rs.MoveNext()

                    Loop Until rs.EOF

                Else 'This row is for the current specific locale, or a locale non-specific field

                    'so get the attributes
                    bheading = rs.Fields("Heading").Value
                    bAllowLeftEdit = rs.Fields("Calculated").Value

                    If Not IsDBNull(rs.Fields("DataType").Value) Then

                        'If the cash flow has been disabled, disable calcs that can be overridden and set to <blank>
                        'The ht/wt gain calculations are left since the grazing calcs depend on them.
                        If CStr(rs.Fields("DataType").Value).IndexOf("CanOverrideCalc") + 1 And _
                                UpgradeSupport.ElriDorclsGlobal_definst.Settings.HideCashFlowMilkProdScreen Then

                            bAllowLeftEdit = False
                            bIsHidden = True

                        End If

                    End If

                    ' The fields are scanned from last to first for a column named Stored. The
                    ' loop stops at a match giving "Yes" or "-"; if no column has that name,
                    ' sStored ends as "N/A".
                    For col = rs.Fields.Count - 1 To 0 Step -1

                        If rs.Fields(col).Name = "Stored" Then

                            sStored = IIf((rs.Fields("Stored").Value), "Yes", "-")

                            Exit For

                        Else

                            sStored = "N/A"

                        End If

                    Next col

                    ' F is reused here to hold the validation type ID. Any positive value sets
                    ' mbNeedsValidating, which this method never resets.
                    F = Val(rs.Fields("ValidationTypeID").Value & "")

                    If F > 0 Then
                        mbNeedsValidating = True
                    End If

                    ' Val of the null-safe string gives 0 for empty or null column counts.
                    hiddenstart = CInt(Val(rs.Fields("HideLeftColumns").Value & ""))
                    hiddenend = CInt(Val(rs.Fields("HideRightColumns").Value & ""))

                    ' Monthly mode builds two format strings: one for values and one for
                    ' percentages.
                    If mbMonthly Then

                        ' Nineteen values, each followed by a tab, in the same order as the other
                        ' two format strings in this method. The month values are appended after
                        ' the final tab. In this branch ssrec holds the StockTypeID.
                        cellFormat = bheading & vbTab &
                                    rs.Fields("ToolTip").Value & vbTab &
                                    s & vbTab &
                                    bAllowLeftEdit & vbTab &
                                    F & vbTab &
                                    x & vbTab &
                                    lFieldID & vbTab &
                                    rs.Fields("DynamicFieldOrder_").Value & vbTab &
                                    rs.Fields("CalculationID").Value & vbTab &
                                    IIf(bIsHidden, "", rs.Fields("Calculation").Value) & vbTab &
                                    IIf(bIsHidden, "", rs.Fields("MonthCalculation").Value) & vbTab &
                                    IIf(bIsHidden, "", rs.Fields("Month12Calculation").Value) & vbTab &
                                    IIf(bIsHidden, "", rs.Fields("Month13Calculation").Value) & vbTab &
                                    rs.Fields("ShowMonthlyPercentages").Value & vbTab &
                                    hiddenstart & vbTab &
                                    hiddenend & vbTab &
                                    sStored & vbTab &
                                    ssrec & vbTab &
                                    UpgradeSupport.ElriDorclsGlobal_definst.SubstituteTokens(rs.Fields("FieldName").Value & "", msOtherName, msOther2Name, CShort(rs.Fields("StockTypeId").Value)) & vbTab

                        ' Identical to cellFormat except the data type slot is fixed to "Percent",
                        ' so the percentage row formats its values as percentages.
                        cellFormat13 = bheading & vbTab &
                                    rs.Fields("ToolTip").Value & vbTab &
                                    "Percent" & vbTab &
                                    bAllowLeftEdit & vbTab &
                                    F & vbTab &
                                    x & vbTab &
                                    lFieldID & vbTab &
                                    rs.Fields("DynamicFieldOrder_").Value & vbTab &
                                    rs.Fields("CalculationID").Value & vbTab &
                                    IIf(bIsHidden, "", rs.Fields("Calculation").Value) & vbTab &
                                    IIf(bIsHidden, "", rs.Fields("MonthCalculation").Value) & vbTab &
                                    IIf(bIsHidden, "", rs.Fields("Month12Calculation").Value) & vbTab &
                                    IIf(bIsHidden, "", rs.Fields("Month13Calculation").Value) & vbTab &
                                    rs.Fields("ShowMonthlyPercentages").Value & vbTab &
                                    hiddenstart & vbTab &
                                    hiddenend & vbTab &
                                    sStored & vbTab &
                                    ssrec & vbTab &
                                    UpgradeSupport.ElriDorclsGlobal_definst.SubstituteTokens(rs.Fields("FieldName").Value & "", msOtherName, msOther2Name, CShort(rs.Fields("StockTypeId").Value)) & vbTab

                        ' The single saved value is parsed with a default of 0 when empty or not
                        ' numeric.
                        dvalue1 = ElriDor.ClsGlobal.DoubleParse(rs.Fields("Value").Value & "", 0)

                        ' Types whose first four letters are "Stri" get a single row with no month
                        ' values; the Min guard lets types shorter than four characters be
                        ' compared without throwing.
                        If s.Substring(0, System.Math.Min(s.Length, 4)) = "Stri" Then

                            SetCategoryField(i, bheading, bAllowLeftEdit, s, cellFormat)
                            VSFlexGrid1.RowData(i) = lFieldID
                            i = i + 1

                        Else

                            ' A fresh ClsCalculation for the current year and locale supplies this
                            ' field's month values.
                            With New ClsCalculation

                                .YearID = mlYearID
                                .LocaleID = msLocaleID

                                dValues = .DynamicFieldMonthValues(lFieldID)

                            End With

                            ' The month strings appended to the rows below come from this call's
                            ' sMonthValues and sMonthPercents arguments.
                            CreateMonthsCellValues(dvalue1, dValues, s, hiddenstart, hiddenend, sMonthValues, sMonthPercents, 13, True)

                            ' When shown, the percentage row is placed above the value row, and
                            ' both rows carry the same field ID in RowData.
                            If rs.Fields("ShowMonthlyPercentages").Value And bfiltered Then

                                'JUNE 2011 - Added check to see if month 13 needs to be shown before creating Month12 cell !!

                                If IsDBNull(rs.Fields("Month12Calculation").Value) Then

                                    ' For the percentage row, the sixth argument is False only
                                    ' when Month12Calculation is null; AllowMonth13Edit is passed
                                    ' inverted.
                                    SetCategoryField(i, bheading, bAllowLeftEdit, s, cellFormat13 & sMonthPercents, False, Not rs.Fields("AllowMonth13Edit").Value, hiddenstart, hiddenend)

                                Else

                                    SetCategoryField(i, bheading, bAllowLeftEdit, s, cellFormat13 & sMonthPercents, True, Not rs.Fields("AllowMonth13Edit").Value, hiddenstart, hiddenend)

                                End If

                                VSFlexGrid1.RowData(i) = lFieldID
                                i = i + 1

                            End If

                            ' For the value row, the sixth argument is True only when
                            ' Month12Calculation exists and lacks "Immed:". For example, "Immed:x"
                            ' gives IndexOf 0, +1 = 1, so False.
                            If IsDBNull(rs.Fields("Month12Calculation").Value) Then

                                SetCategoryField(i, bheading, bAllowLeftEdit, s, cellFormat & sMonthValues,
                                                    False, Not rs.Fields("AllowMonth13Edit").Value, hiddenstart, hiddenend)

                            Else

                                SetCategoryField(i, bheading, bAllowLeftEdit, s, cellFormat & sMonthValues,
                                                    (CStr(rs.Fields("Month12Calculation").Value).IndexOf("Immed:") + 1) = 0, Not rs.Fields("AllowMonth13Edit").Value, hiddenstart, hiddenend)

                            End If
                            VSFlexGrid1.RowData(i) = lFieldID

                            i = i + 1

                        End If

                        ' A monthly field uses only its first record, so the remaining records
                        ' with the same ID are skipped.
                        Do

                            If lFieldID <> rs.Fields("DynamicFieldID").Value Then Exit Do
                            rs.MoveNext()

                        Loop Until rs.EOF

                    Else

                        'don't display calculated fields in heifer nutrition
                        bIsHidden = Not (bAllowLeftEdit) And Not (mbStockRec) And s.Contains("StockRec")

                        'don't display calculated fields if administrator has choosen to display 4 year
                        'market data without combine column view.
                        If s.Contains("_4YrMrkt") Then
                            If HasCombined4YearMarket Then
                                bAllowLeftEdit = True
                            End If
                        End If

                        ' Same 19-value layout as cellFormat, here using ssrec as StockTypeID. The
                        ' loops below append one value per record.
                        sformat = bheading & vbTab &
                                    rs.Fields("ToolTip").Value & vbTab &
                                    s & vbTab &
                                    bAllowLeftEdit & vbTab &
                                    F & vbTab &
                                    x & vbTab &
                                    lFieldID & vbTab &
                                    rs.Fields("DynamicFieldOrder_").Value & vbTab &
                                    rs.Fields("CalculationID").Value & vbTab &
                                    IIf(bIsHidden, "", rs.Fields("Calculation").Value) & vbTab &
                                    IIf(bIsHidden, "", rs.Fields("MonthCalculation").Value) & vbTab &
                                    IIf(bIsHidden, "", rs.Fields("Month12Calculation").Value) & vbTab &
                                    IIf(bIsHidden, "", rs.Fields("Month13Calculation").Value) & vbTab &
                                    rs.Fields("ShowMonthlyPercentages").Value & vbTab &
                                    hiddenstart & vbTab &
                                    hiddenend & vbTab &
                                    sStored & vbTab &
                                    ssrec & vbTab &
                                    UpgradeSupport.ElriDorclsGlobal_definst.SubstituteTokens(rs.Fields("FieldName").Value & "", msOtherName, msOther2Name, CShort(rs.Fields("StockTypeId").Value)) & vbTab

                        ' Non-string values are formatted through GetFormattedDataFromSavedNumber;
                        ' string values are appended raw.
                        If Not s.Contains("String") Then

                            Do

                                sformat = sformat & UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedDataFromSavedNumber(rs.Fields("Value").Value & "", s) & vbTab

                                If lFieldID <> rs.Fields("DynamicFieldID").Value Then Exit Do

                                rs.MoveNext()

                            Loop Until rs.EOF

                        Else

                            Do

                                sformat = sformat & rs.Fields("Value").Value & vbTab

                                If lFieldID <> rs.Fields("DynamicFieldID").Value Then Exit Do

                                rs.MoveNext()

                            Loop Until rs.EOF

                        End If

                        'remove last tab from format string this happens as string fields do not have a value.
                        If sformat.Substring(sformat.Length - Math.Min(sformat.Length, 1)) = vbTab Then
                            sformat = sformat.Substring(0, sformat.Length - 1)
                        End If

                        'translate fields like soil class.
                        Dim words() As String = sformat.Split(CChar(vbTab))
                        Dim newSformat As String = String.Empty

                        For j As Integer = 0 To UBound(words)
                            If j <> 0 Then newSformat += vbTab

                            If words(j).Contains("|") Then

                                Dim subwords() As String = words(j).Split(CChar("|"))
                                Dim s2 As String = String.Empty

                                For k As Integer = 0 To UBound(subwords)

                                    If k <> 0 Then s2 += "|"
                                    If subwords(k).StartsWith("<") AndAlso subwords(k).Contains(">") Then

                                        'Translate string after tag <tag>
                                        Dim t As Integer = subwords(k).IndexOf(">")
                                        s2 += subwords(k).Substring(0, t + 1)
                                        s2 += TranslateIfNecessary(subwords(k).Substring(t + 1))

                                    Else

                                        s2 += TranslateIfNecessary(subwords(k))

                                    End If

                                Next

                                newSformat += s2
                            Else
                                newSformat += words(j)
                            End If

                        Next

                        'solve problem of animal class field crashing the locale.
                        'splitting the string in SetCategoryField causes problems.
                        'work with a string without locale in this method only does
                        'not effect other languages.
                        'only the name is lost. value is stored locale independently.
                        sformat = newSformat

                        ' Non-monthly rows pass no month-12 flag, no month-13 lock and no hidden
                        ' column range.
                        SetCategoryField(i, bheading, bAllowLeftEdit, s, sformat, False, False, 0, 0)
                        VSFlexGrid1.RowData(i) = lFieldID
                        i = i + 1

                    End If

                End If

            End While

        End If

        ' Only the local reference is cleared; mrsGridData keeps its object and filter.
        rs = Nothing

        Call loadHelpTips()

        With VSFlexGrid1
            ' i is one past the last filled row, so extra rows added while loading are dropped.
            .Rows = i
            .WordWrap = True

            .AutoSizeMode = AutoSizeSettings.flexAutoSizeRowHeight
            ' Row heights are fitted to wrapped text in columns 18 to the last column.
            .AutoSize(18, .Cols - 1)
            ' The password text-change handler is run again against the rebuilt grid.
            TxtPassword_TextChanged(TxtPassword, New System.EventArgs())
            .Redraw = RedrawSettings.flexRDDirect
            ' Scrolls so the first value column, 19, is leftmost.
            .LeftCol = 19
        End With

        ' Each section is recalculated from three rows below its heading to the row before the
        ' next heading. For example, with _section2Start = 15, the first range is rows 4 to 14 and
        ' the second starts at row 18. meMode is set before each call, so each range runs under
        ' its own mode.
        If meGridMode = EnumPasswordGridMode.gmDisplayStockRecBtns Then

            ' Subcategory 2360 uses eModFertApplied for all four ranges, and its first range
            ' starts at row 3 instead of 4.
            If mlSubCategoryID = 2360 Then
                meMode = EnumMode.eModFertApplied
                reCalcCells(3, 20, _section2Start - 1, VSFlexGrid1.Cols - 1)
                meMode = EnumMode.eModFertApplied
                reCalcCells(_section2Start + 3, 20, _section3Start - 1, VSFlexGrid1.Cols - 1)
                meMode = EnumMode.eModFertApplied
                reCalcCells(_section3Start + 3, 20, _section4Start - 1, VSFlexGrid1.Cols - 1)
                meMode = EnumMode.eModFertApplied
                reCalcCells(_section4Start + 3, 20, VSFlexGrid1.Rows - 1, VSFlexGrid1.Cols - 1)
            Else
                meMode = EnumMode.emodStockRec
                reCalcCells(4, 20, _section2Start - 1, VSFlexGrid1.Cols - 1)
                meMode = EnumMode.emodSales
                reCalcCells(_section2Start + 3, 20, _section3Start - 1, VSFlexGrid1.Cols - 1)
                meMode = EnumMode.emodPurchases
                reCalcCells(_section3Start + 3, 20, _section4Start - 1, VSFlexGrid1.Cols - 1)

                ' With no fifth heading, the fourth section runs to the last row; otherwise a
                ' fifth range is recalculated in wool and fibre mode.
                If _section5Start = -1 Then
                    meMode = EnumMode.emodReprodAndDeaths
                    reCalcCells(_section4Start + 3, 20, VSFlexGrid1.Rows - 1, VSFlexGrid1.Cols - 1)
                Else
                    meMode = EnumMode.emodReprodAndDeaths
                    reCalcCells(_section4Start + 3, 20, _section5Start - 1, VSFlexGrid1.Cols - 1)
                    meMode = EnumMode.emodWoolFibre
                    reCalcCells(_section5Start + 3, 20, VSFlexGrid1.Rows - 1, VSFlexGrid1.Cols - 1)
                End If
            End If

            VSFlexGrid1.Refresh()
            VSFlexGrid1.Refresh()

        End If

        'JUNE 2011 - refresh charts when on charts screen and selecting some other sub screen (e.g. gross margins)
        If Not C1PrintPreviewControl1 Is Nothing Then
            If C1PrintPreviewControl1.Visible And mlCategoryID = C_CHART_CATEGORY Then
                showCharts()
            End If
        End If

        ' The grid is marked clean only after a full load. The zero-subcategory and error paths
        ' jump past this line.
        mbDirty = False

' Reached after a normal load, a zero subcategory or an error.
Proc_Exit:
        _refreshingGrid = False
        Cursor.Current = oldCursor
        Exit Function

Err_Renamed:

        ' The cursor is set to Default here, then restored to the saved cursor at Proc_Exit.
        Cursor.Current = Cursors.Default

        ' The error description and source are logged as critical before control resumes at
        ' Proc_Exit.
        ElriDor.ClsGlobal.RecordError(Err.Description & ControlChars.NewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)

        Resume Proc_Exit
        Resume Next

    End Function

End Class
