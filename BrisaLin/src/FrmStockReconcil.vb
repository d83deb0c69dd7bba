' Editable grid form that loads one sheet of dynamic fields for a subcategory, year and mode from
' the "StockReconcilation" command into a C1 FlexGrid, then writes each changed value back through
' ClsCalculation. RefreshGrid builds the rows and calls SetupCell, which stores each cell's
' dynamic field id, data type and calculation in the cell data and gives it a style chosen by a
' bit mask. The Window back colour of a style also marks a cell as editable, and every edit,
' navigation and recalculation path checks it. An edit goes from AfterEdit to
' dealWithDynamicFields, which saves the value and queues its field id, and then to doEdit, which
' recomputes dependent cells with the gridCalcs routine picked by subcategory or Mode. Queued ids
' are recalculated through Validate_Renamed on Deactivate and through closeANDTidyup when the form
' closes.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid.Classic
Imports System.Globalization
Imports ADODB
Imports ElriDor
Imports ElriDor.ClsGlobal

''' <summary>
''' Callers set SubCategoryID, YearID, Mode, LocaleID and the Other names before the form loads,
''' because Load runs RefreshGrid and the settings keys from those values. RefreshGrid does nothing
''' while SubCategoryID is 0.
''' </summary>
Friend Class FrmStockReconcil
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compared with mlSubCategoryID in three places: the mode offset passed to the query in
    ''' RefreshGrid, the test in closeANDTidyup that opens another sheet, and the StockrecOpen call
    ''' made there.
    ''' </summary>
    Private Const FERT_SUBCATID As Integer = 2360
    ''' <summary>
    ''' Copied from Settings.HideBreedType2 in Load. When set, RefreshGrid hides every visible row
    ''' whose data type contains "H2S".
    ''' </summary>
    Private mbHide2ndBreed As Boolean
    ''' <summary>
    ''' Created only when first needed, by dealWithDynamicFields or gridCalcs_SalesAndPurchases,
    ''' with the form's year and locale. Deactivate and closeANDTidyup call UpdateAll on it, and
    ''' closeANDTidyup then drops it.
    ''' </summary>
    Private moCalc As ClsCalculation
    ''' <summary>
    ''' Set by checkForCombo when the current cell was given a combo list. doEdit reads it to decide
    ''' whether to run checkComboEdit, which clears it for every combo except fertiliser ones.
    ''' </summary>
    Private mbInCombo As Boolean
    Private mlSubCategoryID As Integer
    Private mbDairyPresent As Boolean
    Private mbSheepPresent As Boolean
    Private mbBeefPresent As Boolean
    Private mbOtherPresent As Boolean
    Private mbOther2Present As Boolean
    Private mbCropPresent As Boolean
    ''' <summary>
    ''' When True, SetupCell treats every "Physical" cell as blocked, so such cells never get the
    ''' editable back colour.
    ''' </summary>
    Private mbFinancialOnly As Boolean
    Private mlYearID As Integer
    ''' <summary>
    ''' Ids saved since the last reset, each queued by dealWithDynamicFields with its calculation
    ''' string. Nothing means no save has happened since then, and closeANDTidyup uses that to
    ''' choose between DoCalulationDrops and Validate_Renamed.
    ''' </summary>
    Private mcolDynFieldIDsToCalc As ClsCalculationIDS
    Private msLocaleID As String = ""
    Private msOtherName As String = ""
    Private msOther2Name As String = ""
    ''' <summary>
    ''' ORed with the result of each SaveDynamicFieldData call. It is reset after a full grid load,
    ''' so only later saves make Validate_Renamed recalculate.
    ''' </summary>
    Private mbDirty As Boolean
    Private mbLocked As Boolean
    Private mbLicenseExpired As Boolean
    Private mlHeadingBackColour As System.Drawing.Color
    ''' <summary>
    ''' Cell text captured before an edit. AfterEdit and dealWithDynamicFields compare against it to
    ''' skip saving unchanged values. "zzz" and "" are written into it on purpose so that the
    ''' comparison fails and the value is saved.
    ''' </summary>
    Private msBeforeEdit As String = ""
    ''' <summary>
    ''' True while LoadFormSettings resizes the form, so that Activated events raised by the resize
    ''' do not trigger RefreshGrid.
    ''' </summary>
    Private isResizing As Boolean
    ''' <summary>
    ''' Backing field of Mode. It picks the gridCalcs routine in doEdit, is part of the query
    ''' parameter, and forms part of the grid file name and form settings key.
    ''' </summary>
    Private meMode As EnumMode
    ''' <summary>
    ''' emAutoForImports suppresses the initial selection, grid layout saving, the FrmYear requery
    ''' and the fertiliser sheet auto-open. It also makes reCalcCells re-save cells through
    ''' AfterEdit.
    ''' </summary>
    Public OperatingMode As EnumOperatingMode
#Region "Enums"

    ''' <summary>
    ''' Column indexes of the wool sheet used by gridCalcs_WoolFibre. Column 7, the value per
    ''' weight, is also written by number there.
    ''' </summary>
    Private Enum eWool
        PercentAnnualClipCol = 1
        NumberShornCol = 2
        TotalSalesCol = 3
        PerHeadValCol = 4
        TotalWeightCol = 5
        PerHeadWgtCol = 6
        PerWgtValuCol = 7
    End Enum

    ''' <summary>
    ''' Bit flags combined in SetupCell. Their sum is the name of one of the 511 styles built in
    ''' Load; for example 1 + 4 + 8 = 13 names the right-aligned, editable, bold style.
    ''' </summary>
    Private Enum EnumCellPropertySettings
        Normal = 0
        Alignment_Right = 1
        BackColor_Highlight = 2
        BackColor_Editable = 4
        Font_Bold = 8
        Font_Underline = 16
        ForColor_Red = 32
        ForColor_Blue = 64
        ForColor_Physical = 128
        ForColor_Financial = 256
    End Enum

    ''' <summary>
    ''' Column indexes of the nutrient balance sheet used by gridCalcs_FertNutrientBal. Columns 8 to
    ''' 13 hold the six nutrients that checkComboEdit fills from the product table.
    ''' </summary>
    Private Enum eNutrientBalance
        ecolFARMGATENUTRIENTBALANCE = 0
        ecolTotalTonnes = 1
        ecolAreaApplied = 2
        ecolRateperArea = 3
        ecolMethodApplied = 4
        ecolAppliedOnTo = 5
        ecolTotalCost = 6
        ecolCostPerTonne = 7
        ecolN = 8
        ecolP = 9
        ecolK = 10
        ecolS = 11
        ecolM = 12
        ecolCa = 13
    End Enum

    ''' <summary>
    ''' Column indexes for gridCalcs_FertApplied. The six nutrients sit in columns 1 to 6, and
    ''' column 7 is the area divisor.
    ''' </summary>
    Private Enum eFertApplied
        ecolFERTILISERAPPLIED = 0
        ecolN = 1
        ecolP = 2
        ecolK = 3
        ecolS = 4
        ecolM = 5
        ecolCa = 6
        ecolArea = 7
    End Enum

    Public Enum EnumOperatingMode
        emUserinteraction = 0
        emAutoForImports = 1
    End Enum

    ''' <summary>
    ''' The numeric values go into the query parameter in RefreshGrid, with a -1 offset for the
    ''' fertiliser subcategory. They also form part of the grid settings file name.
    ''' </summary>
    Enum EnumMode
        emodStockRec = 100
        emodSales = 200
        emodPurchases = 300
        eModReprodAndDeaths = 400
        emodWoolFibre = 500
        eModFertNutBalance = 101
        eModFertApplied = 201
        eModFertImportedFeed = 301
        eModFertExportedFeed = 401
    End Enum
    ''' <summary>
    ''' Crop sheet columns. gridCalcs_Crops computes column 8 as column 2 minus column 7, and column
    ''' 9 as column 8 divided by column 1.
    ''' </summary>
    Public Enum CropCol
        cropColArea = 1
        cropColTotalsales = 2
        cropColPerAreaRevenue = 3
        cropColTotalYield = 4
        cropColPerAreaYield = 5
        cropColPerTonneRevenue = 6
        cropColEstimatedCosts = 7
        cropColNettReturn = 8
        cropColPerAreaNettReturn = 9
    End Enum
    ''' <summary>
    ''' Same indexes as eNutrientBalance, with column 12 named ecolMg; it is public, while that enum
    ''' is private.
    ''' </summary>
    Public Enum FertCol
        ' Row 0
        ecolFARMGATENUTRIENTBALANCE = 0
        ecolTotalTonnes = 1
        ecolAreaApplied = 2
        ecolRateperArea = 3
        ecolMethodApplied = 4
        ecolAppliedOnTo = 5
        ecolTotalCost = 6
        ecolCostPerTonne = 7
        ecolN = 8
        ecolP = 9
        ecolK = 10
        ecolS = 11
        ecolMg = 12
        ecolCa = 13
    End Enum

#End Region

    ''' <summary>
    ''' Disposes the form as soon as it is closed.
    ''' </summary>
    Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        Dispose(True)
    End Sub

    ''' <summary>
    ''' Re-runs the per-cell work for every visible editable cell in the range that has a dynamic
    ''' field id. In after-edit mode each cell goes through AfterEdit, so it is saved in a
    ''' transaction; otherwise it goes through doEdit, which only recomputes dependent cells.
    ''' </summary>
    Private Sub doLocalGridCalcs(ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer, Optional ByVal aftereditmode As Boolean = False)
        On Error GoTo ErrLabl
        Dim lRow As Integer
        Dim lCol As Integer
        With VsFlexStockRec
            ' Starts a fresh pending-id set; the saves below fill it again.
            mcolDynFieldIDsToCalc = Nothing
            For lRow = row1 To row2
                For lCol = col1 To col2
                    ' The range can reach past the grid, so cells outside it are skipped.
                    If lRow < .Rows And lCol < .Cols Then

                        If (Not (.RowHidden(lRow) Or VsFlexStockRec.ColHidden(lCol))) Then
                            ' A Window back colour marks an editable cell, so locked, heading and
                            ' calculated cells are left alone.
                            If VsFlexStockRec.Cell(CellPropertySettings.flexcpBackColor, lRow, lCol) = System.Drawing.SystemColors.Window Then
                                msBeforeEdit = VsFlexStockRec.TextMatrix(lRow, lCol)
                                If dynamicFieldID(lRow, lCol) > 0 Then
                                    If aftereditmode Then
                                        'we have already calc'd, don't need to do it again (but run the save routine)
                                        msBeforeEdit = "zzz"
                                        Call VsFlexStockRec_AfterEdit(VsFlexStockRec, New C1.Win.C1FlexGrid.RowColEventArgs(lRow, lCol))
                                    Else
                                        Call doEdit(lRow, lCol)
                                    End If

                                End If
                            End If
                        End If
                    End If
                Next
            Next
        End With
        Exit Sub
ErrLabl:
        ' Logs the failing cell and resumes, so one bad cell does not stop the rest of the range.
        RecordError(Err.Description & vbCr & "lRow = " & lRow & ", lCol=" & lCol & vbCr & "Source: " & Err.Source & "DoLocalGridCalcs" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical, False)
        Resume Next
    End Sub

    Private Sub CmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdPrint.Click
        ' Recalculates the whole grid first, so that derived cells are current when the grid is
        ' copied for printing.
        Call reCalcCells(1, 1, VsFlexStockRec.Rows - 1, VsFlexStockRec.Cols - 1)
        PrintGrid()

    End Sub

    ''' <summary>
    ''' Copies the visible rows into a new grid with three extra leading columns, then shows it in a
    ''' print preview. The report hides the first two of those columns.
    ''' </summary>
    Public Sub PrintGrid()
        On Error GoTo ErrLabl
        Dim lid As Integer
        Dim X As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        X = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Dim m As Windows.Forms.Cursor = Me.Cursor
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim Rpt As CalroMex.ReportGrid = New CalroMex.ReportGrid(ElriDorclsGlobal_definst)
        ' The copy is three columns wider: grid column c is written to report column c + 3,
        ' leaving columns 0 to 2 for row markers.
        X.Cols = VsFlexStockRec.Cols + 3
        X.Rows = VsFlexStockRec.Rows
        lid = 0
        For lrow = 0 To VsFlexStockRec.Rows - 1
            If (Not VsFlexStockRec.RowHidden(lrow)) Then
                ' Highlight rows get "-1" in column 0 and "Highlight" in column 2 of the copy, so
                ' the report can style them.
                If dataType(lrow, 0).Contains("Highlight") Then
                    X.set_TextMatrixFixed(lid, 0, "-1")
                    X.set_TextMatrixFixed(lid, 2, "Highlight")
                End If
                For lcol = 0 To VsFlexStockRec.Cols - 1
                    ' The lower cell of a vertically merged pair is blanked, so the shared value
                    ' prints only once.
                    If dataType(lrow, lcol).Contains("MergeDown") Then
                        X.set_TextMatrixFixed(lid, lcol + 3, "")
                    ElseIf dataType(lrow, lcol).Contains("MergeRight") Then
                        ' A horizontally merged cell is blanked when its right neighbour has the
                        ' same text, so "5 | 5" prints as " | 5".
                        If VsFlexStockRec.TextMatrix(lrow, lcol) = VsFlexStockRec.TextMatrix(lrow, lcol + 1) Then
                            X.set_TextMatrixFixed(lid, lcol + 3, "")
                        Else
                            X.set_TextMatrixFixed(lid, lcol + 3, VsFlexStockRec.TextMatrix(lrow, lcol))
                        End If
                    Else
                        X.set_TextMatrixFixed(lid, lcol + 3, VsFlexStockRec.TextMatrix(lrow, lcol))
                    End If
                Next
                ' Counts copied rows only, so hidden spacer rows leave no gaps. For example, grid
                ' rows 0, 2 and 4 become report rows 0, 1 and 2.
                lid += 1
            End If
        Next
        Rpt.Grid = X
        Rpt.Monthly = False
        Rpt.HiddenColumns = 2
        Rpt.ReportHeader = Me.Text
        Rpt.OwnerName = "LiveStock Reconciliation"
        Rpt.FarmName = ""
        Dim frm As New CalroMex.FrmPrint
        frm.ReportToPreview = Rpt
		frm.ShowDialog()
		frm.Dispose()
		Rpt = Nothing
        X = Nothing
' Reached both normally and after an error, so the saved cursor is always restored.
Cleanup:
        Me.Cursor = m
        Exit Sub
ErrLabl:
        Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Cleanup
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the "StockReconcilation" command for the current subcategory, year
    ''' and mode. The first record sets the form title. Records that share a DynamicFieldOrder_
    ''' value fill consecutive columns of one grid row. Every row is followed by a hidden spacer row
    ''' unless its last cell is MergeDown. At the end all cells are recalculated.
    ''' </summary>
    Public Sub RefreshGrid()
        On Error GoTo ErrLabl
        Dim fldName As String
        Dim oCmd As ADODB.Command
        Dim oRs As ADODB.Recordset
        Dim lRow As Integer
        Dim lDynFldID As Integer
        Dim HEADING As Boolean
        Dim CALCULATED As Boolean
        Dim sDataString As String
        Dim sDataType As String = ""
        Dim bIsLocaleSpecific As Boolean
        Dim sLocaleField As String
        Dim lConsecutive As Integer
        Dim maxcol As Integer = 0
        Dim RowCell As C1.Win.C1FlexGrid.CellRange

		Dim MOUSE_POINTER As Windows.Forms.Cursor = Me.Cursor
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

		mcolDynFieldIDsToCalc = Nothing
        If mlSubCategoryID = 0 Then Exit Sub
        ' Suppresses RowColChange while rows are added and removed. It is cleared in Cleanup,
        ' which the error path also reaches.
        _refreshingGrid = True

        ' Drops all data rows and keeps only the header row.
        VsFlexStockRec.Rows = 1
        '
        If ElriDorclsGlobal_definst.ADOGlobalConn Is Nothing Then GoTo Cleanup
        oCmd = New ADODB.Command

        oCmd.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
        oCmd.CommandText = "StockReconcilation"
        ' The third parameter is the mode plus a Boolean converted to an Integer, where True is
        ' -1. For example, eModFertApplied (201) with FERT_SUBCATID passes 200, while any other
        ' subcategory passes 201.
        oRs = oCmd.Execute(, New Object() {mlSubCategoryID, mlYearID, CInt(Mode) + CInt(mlSubCategoryID = FERT_SUBCATID)})
        oCmd = Nothing
        With oRs
            lRow = 0
            'do title
            If Not .EOF Then
                ' The first record supplies only the window title, after token substitution; it
                ' never becomes a grid row.
                fldName = ElriDorclsGlobal_definst.SubstituteTokens(.Fields("FieldName").Value & "", msOtherName, msOther2Name, .Fields("StockTypeId").Value)
                Me.Text = fldName

                .MoveNext()
            End If
            While Not .EOF
                ' Grows the grid in steps of ten rows ahead of the writes; the final size is
                ' trimmed after the loop.
                If lRow >= VsFlexStockRec.Rows Then VsFlexStockRec.Rows = lRow + 10

                sLocaleField = .Fields("LocaleField").Value & ""
				' Rows are included by default. Only records whose data type contains
				' "LocaleSpecific" and whose LocaleField differs from the form's locale are
				' excluded.
				bIsLocaleSpecific = True
				If (.Fields("DataType").Value & "").Contains("LocaleSpecific") Then
					If msLocaleID <> sLocaleField Then
						bIsLocaleSpecific = False
					End If
				End If


				' All following records with this order value belong to the same grid row.
				lConsecutive = .Fields("DynamicFieldOrder_").Value
                If Not bIsLocaleSpecific Then
                    'We may still have more dynamic fields to get... however the don't apply here
                    Do
                        fldName = ""
                        If lConsecutive <> .Fields("DynamicFieldOrder_").Value Then
                            Exit Do
                        End If
                        .MoveNext()

                    Loop Until .EOF
                Else


                    'this will be the initial row.. subsequent will be dynamic field of multicolumn.
                    Dim lColPlacement As Integer = 0
                    ' Each record of the group becomes the next column of the same row, starting
                    ' at column 0.
                    Do While lConsecutive = .Fields("DynamicFieldOrder_").Value

                        'Set value
                        Dim calculation As String = (.Fields("Calculation").Value & "").Trim
                        ' A blank calculation falls back to the LocaleField text. checkForCombo
                        ' then uses it, for example as the FetchConstant key.
                        If ((calculation = "") And ((.Fields("LocaleField").Value & "").Trim > "")) Then
                            calculation = (.Fields("LocaleField").Value & "").Trim
                        End If
                        '
                        HEADING = .Fields("Heading").Value
                        CALCULATED = .Fields("Calculated").Value
                        sDataType = .Fields("DataType").Value & ""
                        lDynFldID = .Fields("DynamicFieldID").Value
                        ' Text cells show the saved value, or the substituted field name when
                        ' nothing is saved. Combo cells show the substituted saved value. All
                        ' other cells show the saved number formatted for their data type.
                        If sDataType.Contains("String") Then
                            If (.Fields("Value").Value & "") > "" Then
                                sDataString = ElriDorclsGlobal_definst.GetFormattedDataFromSavedNumber(.Fields("Value").Value, sDataType)
                            Else
                                sDataString = ElriDorclsGlobal_definst.SubstituteTokens(.Fields("FieldName").Value & "", msOtherName, msOther2Name, .Fields("StockTypeId").Value)
                                sDataString = ElriDorclsGlobal_definst.GetFormattedDataFromSavedNumber(sDataString, sDataType)
                            End If

                        ElseIf sDataType.Contains("Combo") Then
                            sDataString = ElriDorclsGlobal_definst.SubstituteTokens(.Fields("Value").Value & "", msOtherName, msOther2Name, .Fields("StockTypeId").Value)
                        Else
                            sDataString = ElriDorclsGlobal_definst.GetFormattedDataFromSavedNumber(.Fields("Value").Value & "", sDataType)
                        End If

                        ' CALCULATED is passed by reference, and SetupCell may set it to True for
                        ' Physical cells when the form is financial-only.
                        Call SetupCell(lRow, lColPlacement, HEADING, CALCULATED, sDataString, lDynFldID, sDataType, calculation)
                        'Hide 2nd breed type?
                        If Not .Fields("Displayed").Value Then
                            VsFlexStockRec.RowHidden(lRow) = True
                        ElseIf mbHide2ndBreed Then
                            VsFlexStockRec.RowHidden(lRow) = (sDataType.Contains("H2S"))
                        End If
                        .MoveNext()
                        lColPlacement += 1
                        If .EOF Then Exit Do
                    Loop
                    ' maxcol is the widest row seen so far. Cells to the right of a shorter row
                    ' get the plain heading style "0", so they do not look editable.
                    maxcol = Math.Max(lColPlacement, maxcol)
                    If lColPlacement < maxcol Then
                        RowCell = VsFlexStockRec.GetCellRange(lRow, lColPlacement, lRow, maxcol - 1)
                        RowCell.Style = VsFlexStockRec.Styles("0")
                    End If

                    ' A hidden spacer row follows each data row. This is why the calculation
                    ' routines read neighbours at row - 2 and row + 2. A MergeDown row gets no
                    ' spacer, so the next group lands directly below it and the two can merge.
                    If Not (sDataType.Contains("MergeDown")) Then
                        lRow += 1
                        VsFlexStockRec.AddItem("", lRow)
                        VsFlexStockRec.RowHidden(lRow) = True
                    End If
                    ' When the row at lRow has a fertiliser combo in column 0, it is selected and
                    ' processed through doEdit, which fills its nutrient values from the product
                    ' table.
                    If dataType(lRow, 0).Contains("ComboFert") Then
                        VsFlexStockRec.Row = lRow
                        VsFlexStockRec.Col = 0
                        Call doEdit(lRow, 0)
                    End If
                    lRow += 1
                End If
            End While
            .Close()
        End With
        '
        '
        With VsFlexStockRec
            ' Trims the growth slack and sets the column count to the widest row.
            .Rows = lRow
			.Cols = maxcol
            .WordWrap = True
			.AutoSizeMode = AutoSizeSettings.flexAutoSizeRowHeight
			.AutoSize(0, .Cols - 1, False, 0)
			.Redraw = RedrawSettings.flexRDDirect
			.SubtotalPosition = C1.Win.C1FlexGrid.SubtotalPositionEnum.BelowData
		End With
		' Loading is not an edit, so the dirty flag is cleared before the full recalculation; only
		' saves made by that recalculation can set it again.
		mbDirty = False
		Call reCalcCells(1, 1, VsFlexStockRec.Rows - 1, VsFlexStockRec.Cols - 1)
		'
Cleanup:
		_refreshingGrid = False
		Me.Cursor = MOUSE_POINTER
		Exit Sub
ErrLabl:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume Cleanup
		Resume Next
	End Sub

    ''' <summary>
    ''' Attaches a combo list to an editable cell whose data type starts with "Comb", and sets
    ''' mbInCombo. Locale combos take their list from FetchConstant using the cell's calculation
    ''' string. Fertiliser combos use the product descriptions. Any other combo uses the calculation
    ''' string itself as the list.
    ''' </summary>
    Private Sub checkForCombo(ByVal row As Integer, ByVal col As Integer)
		'
        On Error GoTo ErrLabl
		Dim sSQL As String
		Dim sCombos As String
		With VsFlexStockRec
			sCombos = dataType(row, col)
			'
			If (.Cell(CellPropertySettings.flexcpBackColor, row, col) = System.Drawing.SystemColors.Window) And (sCombos.Substring(0, Math.Min(sCombos.Length, 4)) = "Comb") Then
			'
				sSQL = calculationString(row, col)
			'
				If (sCombos.Contains("Locale")) Then
					' An empty calculation string leaves the current ComboList and mbInCombo
					' unchanged.
					If sSQL > "" Then
						.ComboList = ElriDorclsGlobal_definst.FetchConstant(sSQL, msLocaleID)
						mbInCombo = True
					End If
                ElseIf sCombos.Contains("Fert") Then
                    ' The product list is read once per form and cached in msCombolist. comboMap
                    ' is filled in the same pass, so the two always describe the same products.
                    If msCombolist = "" Then
                        Dim oCmd As Recordset
                        oCmd = New ADODB.Recordset
                        ' Products come in their [Order] column order, giving a list such as
                        ' "|A|B|C".
                        oCmd.Open("Select Id, Description from FertiliserProducts Order by [Order]", ElriDorclsGlobal_definst.ADOGlobalConn, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockBatchOptimistic)
                        Do While Not (oCmd.EOF)
                            msCombolist = msCombolist & "|" & oCmd.Fields("Description").Value
                            ' Maps each description to its Id, so checkComboEdit can turn the
                            ' chosen text back into a product id.
                            comboMap.Add(oCmd.Fields("Description").Value, CInt(oCmd.Fields("Id").Value))
                            oCmd.MoveNext()
                        Loop
                        oCmd.Close()
                        oCmd = Nothing
                    End If
                    VsFlexStockRec.ComboList = msCombolist
                    mbInCombo = True
                    'Quick look-up, a dictionary Description vs Id, so that we can actually get the Id when saving the
                    'fertiliser ID.
                Else
                    .ComboList = sSQL
                    mbInCombo = True

                End If
            Else
                ' Non-combo and non-editable cells clear the list, so no stale dropdown appears.
                .ComboList = ""
                mbInCombo = False
            End If
        End With
Cleanup:
        Exit Sub

ErrLabl:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Cleanup
    End Sub

    ''' <summary>
    ''' Restores the column layout saved by saveGridSettings for this mode and subcategory.
    ''' </summary>
    Private Function loadGridSettings() As Boolean

        On Error GoTo ErrLabl

        Dim sGridPath As String = ""
        Dim mcr As Windows.Forms.Cursor = Me.Cursor
        With VsFlexStockRec
            ' For example, mode eModFertApplied (201) with FERT_SUBCATID gives
            ' "VsFlexStockRec2012360.xml" under the Grids folder. Str adds a leading space, which
            ' Trim removes.
            sGridPath = GetAppDataPath() & "Grids\" & VsFlexStockRec.Name & Str(Mode).Trim & mlSubCategoryID & ".xml"
            LoadGrid(VsFlexStockRec, "", sGridPath)
            '
            .Rows = 1
            For lCol = 0 To .Cols - 1
                .MergeCol(lCol) = False
            Next lCol
        End With

        loadGridSettings = True
Cleanup:
        Me.Cursor = mcr
        Exit Function
ErrLabl:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: LoadGridSetttings " & Err.Source, MsgBoxStyle.Critical)
        Resume Cleanup
    End Function

    ''' <summary>
    ''' Writes one cell: its data array, its text, and a style chosen from the data type and lock
    ''' state. Row and column merging come from the MergeUp and MergeRight markers. Both blocked and
    ''' sdatastring are passed by reference and can be changed here.
    ''' </summary>
    Public Sub SetupCell(ByVal lrow As Integer, ByVal lcol As Integer, ByVal bheading As Boolean, ByRef blocked As Boolean, ByRef sdatastring As String, ByVal ldynamicfieldid As Integer, ByVal sdatatype As String, ByVal scalculation As String)
		Dim bIsPhysical As Boolean
        On Error GoTo ErrLabl
		Dim ICellPropertySettings As Integer = 0
        With VsFlexStockRec
            ' Widening the grid resets merging on every column; the MergeUp check below sets it
            ' again for this column.
            If .Cols < lcol + 1 Then
                .Cols = lcol + 1
                For lc = 0 To .Cols - 1
                    .MergeCol(lc) = False
                Next
            End If

            ' Vertical merging needs the column flag. Blank text in this cell and the one above
            ' becomes a space, so neither cell is empty.
            If (sdatatype.Contains("MergeUp")) Then
                .MergeCol(lcol) = True
                If sdatastring = "" Then sdatastring = " "
                If .TextMatrix(lrow - 1, lcol) = "" Then .set_TextMatrixFixed(lrow - 1, lcol, " ")
            ElseIf (sdatatype.Contains("MergeRight")) Then
                .MergeRow(lrow) = True
            End If
            ' The order id, data type, calculation is what dynamicFieldID, dataType and
            ' calculationString read back by index 0, 1 and 2.
            .Cell(CellPropertySettings.flexcpData, lrow, lcol) = New Object() {ldynamicfieldid, sdatatype, scalculation}
            ' Runs after the data array is stored, because checkForCombo reads the cell's data
            ' type from it.
            If sdatatype.Contains("ComboFert") Then
                checkForCombo(lrow, lcol)
			End If
			.set_TextMatrixFixed(lrow, lcol, sdatastring)
			'Alignment
			If ElriDorclsGlobal_definst.DataTypeShouldBeRightAligned(sdatatype) Then
				ICellPropertySettings += EnumCellPropertySettings.Alignment_Right
			End If

			' Text colour
			If sdatatype.Contains("Physical") Then
				' Column 3 of a Physical row receives a Boolean as text. It is "True" when the
				' form is financial-only or when the column does not already read "False".
				.set_TextMatrixFixed(lrow, 3, mbFinancialOnly Or .TextMatrix(lrow, 3) <> "False")
				blocked = blocked Or mbFinancialOnly
				bIsPhysical = True
			End If
			' Cell colour
			If blocked Or mbLocked Or mbLicenseExpired Then
				If sdatatype.Contains("Highlight") Then
					ICellPropertySettings += EnumCellPropertySettings.BackColor_Highlight
				End If
			Else ' Editing has been enabled
				ICellPropertySettings += EnumCellPropertySettings.BackColor_Editable
			End If


			If bheading Then ICellPropertySettings += EnumCellPropertySettings.Font_Bold

			' Text colour
			If sdatatype.Contains("Red") Then
				ICellPropertySettings += EnumCellPropertySettings.ForColor_Red
			End If
			If sdatatype.Contains("Financial") Then
				ICellPropertySettings += EnumCellPropertySettings.ForColor_Financial
			End If

			' Blue data types stay blue unless column 4 reads 10 and column 0 starts with a
			' non-zero number. For example, "10" with "Ewes" stays blue (Val gives 0), while "10"
			' with "3 rams" turns red.
			If sdatatype.Contains("Blue") Then
				If Val(.TextMatrix(lrow, 4)) = 10.0# Then
					If Val(.TextMatrix(lrow, 0)) = 0 Then
						ICellPropertySettings += EnumCellPropertySettings.ForColor_Blue
					Else
						ICellPropertySettings += EnumCellPropertySettings.ForColor_Red
					End If
				Else
					ICellPropertySettings += EnumCellPropertySettings.ForColor_Blue
				End If

			End If

			If sdatatype.Contains("Underline") Then
				ICellPropertySettings += EnumCellPropertySettings.Font_Underline
			End If
			If bIsPhysical Then
				ICellPropertySettings += EnumCellPropertySettings.ForColor_Physical
			End If

			' The summed flags name the style. For example, editable (4) plus bold (8) plus
			' Physical (128) uses style "140".
			.SetCellStyle(lrow, lcol, ICellPropertySettings.ToString)
		End With

Cleanup:
		Exit Sub
ErrLabl:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume Cleanup
		Resume Next
	End Sub

	''' <summary>
	''' Recomputes every cell from row 1 and column 1 under a wait cursor.
	''' </summary>
	Private Sub CmdCalculate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCalculate.Click
		On Error GoTo ErrLabl
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		Call reCalcCells(1, 1, VsFlexStockRec.Rows - 1, VsFlexStockRec.Cols - 1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
Cleanup:
		Exit Sub
ErrLabl:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume Cleanup
	End Sub

	''' <summary>
	''' Puts a value computed elsewhere into the first cell, scanning row by row, that carries the
	''' given dynamic field id. If no cell matches, the loops finish with lrow equal to Rows, so the
	''' bounds test writes nothing. A match in column 0 is not written either.
	''' </summary>
	Public Sub UpdateOneEditableCell(ByVal iDynamicFieldId As Integer, ByVal sFieldValue As String)

		Dim lrow As Integer
		Dim lcol As Integer
		Dim bFound As Boolean


		With VsFlexStockRec
			For lrow = 0 To .Rows - 1
				For lcol = 0 To .Cols - 1
					If dynamicFieldID(lrow, lcol) = iDynamicFieldId Then
						bFound = True
						Exit For
					End If
				Next
				If bFound Then Exit For
			Next
			If lrow >= 0 And lrow < .Rows And lcol > 0 And lcol < .Cols Then

				.set_TextMatrixFixed(lrow, lcol, ElriDorclsGlobal_definst.GetFormattedDataFromSavedNumber(sFieldValue, dataType(lrow, lcol)))
				.Redraw = RedrawSettings.flexRDDirect
			End If
		End With
	End Sub

	''' <summary>
	''' Only closes the form; saving and recalculation happen in the Closing handler.
	''' </summary>
	Private Sub CmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdClose.Click
		On Error GoTo ErrLabl
Cleanup:
		Me.Close()
		Exit Sub
ErrLabl:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume Cleanup
	End Sub

	''' <summary>
	''' Work done at close, in order. Pending field changes are flushed through moCalc. If the
	''' nutrient balance sheet is closing, the applied-fertiliser sheet is opened unless it is
	''' already open. Pending ids are recalculated, or DoCalulationDrops runs when there are none.
	''' Finally the year grid is refreshed.
	''' </summary>
	Private Sub closeANDTidyup()
		Dim lcount As Integer
		Dim bFertAppliedActive As Boolean
		Dim oFrm As Form

		If Not moCalc Is Nothing Then
			Call moCalc.UpdateAll()
			moCalc = Nothing
		End If
		' Only in user-interaction mode; auto imports never open another sheet.
		If Mode = EnumMode.eModFertNutBalance And mlSubCategoryID = FERT_SUBCATID And OperatingMode = EnumOperatingMode.emUserinteraction Then
			bFertAppliedActive = False
			lcount = 0
			Do While lcount < Application.OpenForms.Count And Not bFertAppliedActive
				' Open forms are matched by window title, the text RefreshGrid takes from the
				' first record, here with two spaces between the words.
				If Application.OpenForms.Item(lcount).Text = "FERTILISER  APPLIED" Then
					bFertAppliedActive = True
				Else
					lcount += 1
				End If
			Loop
			If Not bFertAppliedActive Then
				' Passes this form's year, locale and the six presence flags, with mode 1 and
				' FERT_SUBCATID.
				Call StockrecOpen(mlYearID, msLocaleID, mbDairyPresent, mbSheepPresent, mbBeefPresent, mbOtherPresent, mbOther2Present, mbCropPresent, 1, FERT_SUBCATID)
			End If
		End If


		' With nothing queued, DoCalulationDrops runs directly. With queued ids,
		' Validate_Renamed(False) recalculates them, runs DoCalulationDrops, and clears the queue;
		' a failed calculation leaves the form dirty.
		If mcolDynFieldIDsToCalc Is Nothing Then 'the calculation didn't require the changing of the default totals
			Call DoCalulationDrops(mlYearID, msLocaleID, mlSubCategoryID, meMode)
		Else
			If Not Validate_Renamed(False) Then Dirty = True
		End If
		' Requeries the first password grid of an open FrmYear so that it shows the new values.
		If OperatingMode <> EnumOperatingMode.emAutoForImports Then
			For Each oFrm In Application.OpenForms
				If oFrm.Name = "FrmYear" Then
					CType(oFrm, FrmYear).UcPasswordGrid(0).RsGridData.Requery()
					Exit For
				End If
			Next
		End If


	End Sub

	''' <summary>
	''' Refreshes the grid on activation, unless the same form was already the active one, which
	''' avoids reloading when focus simply returns. Refreshes are also skipped during the
	''' form-settings resize in Load.
	''' </summary>
	Private Sub frmStockReconcil_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		If Not isResizing Then
			If ClsActivateHelper.myActiveForm Is eventSender Then
				Exit Sub
			End If
			ClsActivateHelper.myActiveForm = eventSender
			' Reloads unless both the debug and reserved settings are set. A grid with fewer than
			' two rows is always reloaded.
			If (ElriDorclsGlobal_definst.Settings.DebugMode And ElriDorclsGlobal_definst.Settings.Reserved) = False Or VsFlexStockRec.Rows < 2 Then
				Call RefreshGrid()
			End If
		End If
	End Sub


	''' <summary>
	''' Whenever focus leaves the form, pending field changes are written and queued ids
	''' recalculated with bjustswitch True; a failure keeps the form dirty.
	''' </summary>
	Private Sub frmStockReconcil_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
		If (ElriDorclsGlobal_definst.Settings.DebugMode And ElriDorclsGlobal_definst.Settings.Reserved) = False Then
			If Not moCalc Is Nothing Then
				Call moCalc.UpdateAll()
			End If
			If Validate_Renamed(True) = False Then Dirty = True
		End If
	End Sub


	''' <summary>
	''' Keeps emAutoForImports if a caller already chose it; any other value becomes
	''' emUserinteraction.
	''' </summary>
	Private Sub Form_Initialize_Renamed()

		If OperatingMode <> EnumOperatingMode.emAutoForImports Then OperatingMode = EnumOperatingMode.emUserinteraction
	End Sub

	''' <summary>
	''' Order matters here. The saved layout is loaded first. The form size is then restored with
	''' isResizing set. The 511 styles are built before RefreshGrid, because SetupCell refers to
	''' them by name.
	''' </summary>
	Private Sub frmStockReconcil_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Call loadGridSettings()
        isResizing = True
        ClsSettings.LoadFormSettings(mlSubCategoryID & My.Application.Info.Title & Mode, Me, 0, 0, 12000, 8000)
		isResizing = False
		mlHeadingBackColour = System.Drawing.SystemColors.Control
        VsFlexStockRec.BackColorBkg = System.Drawing.SystemColors.Info
        ' Free merging lets SetupCell merge any row or column flagged for it.
        VsFlexStockRec.MergeCells = MergeSettings.flexMergeFree
        Call ElriDorclsGlobal_definst.SetHelpText(Me, ToolTip1, TranslationHelper.GetEnglishSpanishTranslations())

        mbHide2ndBreed = ElriDorclsGlobal_definst.Settings.HideBreedType2
        VsFlexStockRec.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Dim I As Integer
		Dim J As Integer
		Dim Obj As C1.Win.C1FlexGrid.CellStyle

		' Setup standard style

		Obj = VsFlexStockRec.Styles.Add("0", VsFlexStockRec.Styles(C1.Win.C1FlexGrid.CellStyleEnum.Normal))
		' Style "0" is the read-only base: heading back colour, black text, left aligned. Every
		' other style starts as a copy of it.
		Obj.BackColor = mlHeadingBackColour
		Obj.ForeColor = System.Drawing.Color.Black
		Obj.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
		' Set up 511 permutations of styles
        For I = 1 To 511
			' J is split into flags from the highest value down. For example 261 = 256 + 4 + 1:
			' financial colour, editable back colour, right aligned.
			J = I
			Obj = VsFlexStockRec.Styles.Add(I.ToString, VsFlexStockRec.Styles("0"))

            ' Text Colour
            If J >= EnumCellPropertySettings.ForColor_Financial Then
                ' Text colours are applied in order financial, physical, blue, red, so the last
                ' one set wins. For example, 160 (128 + 32) ends up red.
                Obj.ForeColor = System.Drawing.ColorTranslator.FromOle(ElriDorclsGlobal_definst.Settings.FinancialOnlyColour)
                J -= EnumCellPropertySettings.ForColor_Financial
            End If

            If J >= EnumCellPropertySettings.ForColor_Physical Then
                Obj.ForeColor = System.Drawing.ColorTranslator.FromOle(ElriDorclsGlobal_definst.Settings.PhysicalColour)
                J -= EnumCellPropertySettings.ForColor_Physical
            End If

            If J >= EnumCellPropertySettings.ForColor_Blue Then
                Obj.ForeColor = System.Drawing.Color.Blue
                J -= EnumCellPropertySettings.ForColor_Blue
            End If

            If J >= EnumCellPropertySettings.ForColor_Red Then
                Obj.ForeColor = System.Drawing.Color.Red
                J -= EnumCellPropertySettings.ForColor_Red
            End If

            ' Font
            If J >= EnumCellPropertySettings.Font_Underline Then
                ' Each font flag replaces the whole font. With both flags set (24), the final
                ' style is bold without underline.
                Obj.Font = New Font(Obj.Font.FontFamily, Obj.Font.SizeInPoints, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point)
                J -= EnumCellPropertySettings.Font_Underline
            End If

            If J >= EnumCellPropertySettings.Font_Bold Then
                Obj.Font = New Font(Obj.Font.FontFamily, Obj.Font.SizeInPoints, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
                J -= EnumCellPropertySettings.Font_Bold
            End If


            ' Back colour
            If J >= EnumCellPropertySettings.BackColor_Editable Then
                ' Editable is applied before highlight, so a style with both bits, such as 6, ends
                ' with the highlight colour.
                Obj.BackColor = System.Drawing.SystemColors.Window
                J -= EnumCellPropertySettings.BackColor_Editable
            End If

			If J >= EnumCellPropertySettings.BackColor_Highlight Then
				Obj.BackColor = System.Drawing.ColorTranslator.FromOle(ElriDorclsGlobal_definst.Settings.SecondRowTabActiveColour)
				J = J - EnumCellPropertySettings.BackColor_Highlight
			End If


			' Alignment
			If J >= EnumCellPropertySettings.Alignment_Right Then
                Obj.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                J -= EnumCellPropertySettings.Alignment_Right
            End If
            ' Every flag value has been subtracted, so anything left over means the flag values
            ' and the loop no longer match.
            If J <> EnumCellPropertySettings.Normal Then MessageBox.Show("Error creating the cell property settings.")
        Next

        ' Enter moves down and Tab moves across; KeyDownEdit then skips to the next editable cell.
        VsFlexStockRec.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveDown
        VsFlexStockRec.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        ' The grid is filled only after the styles exist. Selection is left alone during auto
        ' imports.
        Call RefreshGrid()
        If OperatingMode <> EnumOperatingMode.emAutoForImports Then
            VsFlexStockRec.Select(0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Colours the data block, rows from 1 and columns 1 to Cols - 2, with the Window colour, or
    ''' with the heading colour when locked or expired; column 0 gets the heading colour. It then
    ''' sets keyboard and mouse editing, which is off when locked. Grids with fewer than two rows or
    ''' columns are left as they are.
    ''' </summary>
    Private Function columnsEditable() As Boolean

        On Error GoTo ErrLabl

        With VsFlexStockRec
            If .Rows > 1 And .Cols > 1 Then
                VsFlexStockRec.FillStyle = FillStyleSettings.flexFillRepeat

                ' flexFillRepeat makes CellBackColor apply to the whole selection rather than to
                ' one cell.
                .Select(1, 1, .Rows - 1, .Cols - 2)

                If mbLocked Or mbLicenseExpired Then
                    .CellBackColor = mlHeadingBackColour
                Else

                    .CellBackColor = System.Drawing.SystemColors.Window

                    ' In the unlocked case, column 0 (the headings) is recoloured so that it is
                    ' not editable.
                    .Select(1, 0, .Rows - 1, 0)         ' Headings

                    .CellBackColor = mlHeadingBackColour

                End If

                .Select(1, 1)

                If mbLocked Then
                    .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone
                Else
                    .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
                End If
            End If

            If .Visible And .Enabled Then .Focus()
        End With

Cleanup:
        Exit Function
ErrLabl:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Cleanup
        Resume Next
    End Function

    ''' <summary>
    ''' Tidy-up runs before the layout and window settings are saved, so pending values are stored
    ''' while the grid still exists.
    ''' </summary>
    Private Sub frmStockReconcil_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closing
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor


        closeANDTidyup()

        saveGridSettings()


        ClsSettings.SaveFormSettings(mlSubCategoryID & My.Application.Info.Title.ToString & Mode, Me)

        ' Errors are ignored from here on, so a failure to activate FrmMain does not stop the
        ' close.
        On Error Resume Next
        FrmMain.Activate()

        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Queues every visible non-combo cell in the range that has a dynamic field id, and runs a
    ''' full calculation on them in a throwaway ClsCalculation. The grid's local formulas are then
    ''' applied through doLocalGridCalcs, and the pending set is cleared, so a recalculation by
    ''' itself leaves nothing queued.
    ''' </summary>
    Private Sub reCalcCells(ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
        On Error GoTo ErrLabl
        Dim lDynFldID As Integer
        Dim calc As String = ""
        Dim colDynFldIDsNow As ClsCalculationIDS
        Dim lCalc As ClsCalculation


        'Get a collection of current dynamic field values and see which totals need to be saved
        colDynFldIDsNow = New ClsCalculationIDS
        With VsFlexStockRec
            For lrow = row1 To row2
                For lcol = col1 To col2
                    If (Not .RowHidden(lrow)) And (Not .ColHidden(lcol)) Then

                        lDynFldID = dynamicFieldID(lrow, lcol)
                        ' Combo cells hold text choices rather than numbers, so they are left out
                        ' of the calculation set.
                        If lDynFldID > 0 And Not dataType(lrow, lcol).Contains("Comb") Then
                            calc = calculationString(lrow, lcol)
                            colDynFldIDsNow.Add(lDynFldID, BasDynamicField.EmCalculationType.emStandard, calc)
                        End If
                    End If
                Next lcol
            Next lrow
        End With
        lCalc = New ClsCalculation
        With lCalc
            .YearID = mlYearID
            .LocaleID = msLocaleID
            .CalculationIDs = colDynFldIDsNow
            .DoCalculation(True, Me, True, 0)
        End With
        colDynFldIDsNow = Nothing
        lCalc = Nothing

        ' In auto-import mode each cell is also saved through AfterEdit; in user mode cells are
        ' only recomputed.
        Call doLocalGridCalcs(row1, col1, row2, col2, OperatingMode = EnumOperatingMode.emAutoForImports)
        mcolDynFieldIDsToCalc = Nothing
Cleanup:
        Exit Sub
ErrLabl:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Cleanup
        Resume Next
    End Sub


#Region "Calculations"

    ''' <summary>
    ''' Saves the edited cell and every dependent cell in one transaction: the edited value first
    ''' through dealWithDynamicFields, then the dependents through doEdit. Hidden rows are ignored.
    ''' </summary>
    Private Sub VsFlexStockRec_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles VsFlexStockRec.AfterEdit

		' Weird C1's "AfterEdit" event only calls this if the row/col number changes
		' if the value is same then nothing occurs
		'
        If Not VsFlexStockRec.RowHidden(eventArgs.Row) Then
            On Error GoTo ErrLabl

            With VsFlexStockRec
                ' An unchanged value triggers no save and no recalculation.
                If msBeforeEdit = .TextMatrix(eventArgs.Row, eventArgs.Col) Then Exit Sub
                ' A lone minus sign is stored as 0.
                If .TextMatrix(eventArgs.Row, eventArgs.Col) = "-" Then .set_TextMatrixFixed(eventArgs.Row, eventArgs.Col, "0")
                ElriDorclsGlobal_definst.ADOGlobalConn.BeginTrans()

                Call dealWithDynamicFields(eventArgs.Row, eventArgs.Col)
                ' Cleared before doEdit so that dependent cells are not mistaken for unchanged and
                ' skipped by dealWithDynamicFields.
                msBeforeEdit = ""
                Call doEdit(eventArgs.Row, eventArgs.Col)
            End With

            ElriDorclsGlobal_definst.ADOGlobalConn.CommitTrans()
            Exit Sub
ErrLabl:
            RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "vsFlexStockRec_AfterEdit" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
            ' Any error undoes every save made since BeginTrans, including those for dependent
            ' cells.
            ElriDorclsGlobal_definst.ADOGlobalConn.RollbackTrans()
            Exit Sub
            Resume Next
        End If

    End Sub

    ''' <summary>
    ''' In debug mode the tooltip shows the dynamic field id and data type of the cell under the
    ''' mouse.
    ''' </summary>
    Private Sub VsFlexStockRec_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VsFlexStockRec.MouseMove
        On Error GoTo ErrLabl
        If ElriDorclsGlobal_definst.Settings.DebugMode Then
            Dim temp As String = dynamicFieldID(VsFlexStockRec.MouseRow, VsFlexStockRec.MouseCol).ToString + System.Environment.NewLine() + dataType(VsFlexStockRec.MouseRow, VsFlexStockRec.MouseCol)
            Dim current As String = ToolTip1.GetToolTip(VsFlexStockRec)
            ' The tooltip is set only when the text changes, rather than on every mouse move.
            If current <> temp Then
                ToolTip1.SetToolTip(VsFlexStockRec, temp)
            End If
        End If
Cleanup:
        Exit Sub
ErrLabl:
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Cleanup
        Resume Next
    End Sub

	''' <summary>
	''' Saves any combo change, mirrors the value into a merged neighbour, and then runs the
	''' recalculation routine for this sheet, but only for editable cells.
	''' </summary>
	Private Sub doEdit(ByVal row As Integer, ByVal col As Integer)
		Dim dataT As String = ""
		On Error GoTo ErrLabl

		'now see if it's a combo
		dataT = dataType(row, col) 'this must be done before checkformcombo is run

		' mbInCombo was set by checkForCombo when the cell was entered. checkComboEdit fills
		' fertiliser nutrients, and other combo values are saved directly.
		If mbInCombo Then
			Call checkComboEdit()
			If Not dataT.Contains("ComboFert") Then 'This section not applicable to fertiliser
				Call dealWithDynamicFields(row, col)
			End If
		End If


		Dim aRow As String
		Dim bRow As String
		With VsFlexStockRec

			aRow = .TextMatrix(row, col)
			bRow = .TextMatrix(row + 1, col)

			' Whether AutoFill is on or off ... always keep a mirror image above and below
			' Copy Down / Copy Up RowHeader
			If .MergeCol(col) Then
				If dataT.Contains("MergeUp") Then
					.set_TextMatrixFixed((row - 1), col, .get_ValueMatrixFixed(row, col))
					Call dealWithDynamicFields(row - 1, col)
				ElseIf dataT.Contains("MergeDown") Then
					.set_TextMatrixFixed((row + 1), col, .get_ValueMatrixFixed(row, col))
					Call dealWithDynamicFields(row + 1, col)
				End If
			End If

			aRow = .TextMatrix(row, col)
			bRow = .TextMatrix(row + 1, col)

			If .Cell(CellPropertySettings.flexcpBackColor, row, col) = System.Drawing.SystemColors.Window Then
				' Subcategory 2330 always uses the crop formulas, whatever the Mode.
				If mlSubCategoryID = 2330 Then
                    Call gridCalcs_Crops(row, col)
                Else
					' Each Mode has its own fixed grid layout and formula routine; a mode not
					' listed does no recalculation.
					Select Case Mode
						Case EnumMode.emodStockRec
							Call gridCalcs_StockReconcil(row, col, dataT)
						Case EnumMode.emodSales, EnumMode.emodPurchases
							Call gridCalcs_SalesAndPurchases(row, col)
						Case EnumMode.eModReprodAndDeaths
							Call gridCalcs_ReprodAndDeaths(row)
						Case EnumMode.emodWoolFibre
							Call gridCalcs_WoolFibre(row, col)
						Case EnumMode.eModFertNutBalance
							Call gridCalcs_FertNutrientBal(row)
						Case EnumMode.eModFertApplied
							Call gridCalcs_FertApplied()
						Case EnumMode.eModFertImportedFeed, EnumMode.eModFertExportedFeed
							Call gridCalcs_FertImportedExported()
					End Select
				End If
			End If

		End With
		Exit Sub
ErrLabl:
		RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "DoEdit" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
		Exit Sub
		Resume Next

	End Sub

	''' <summary>
	''' Keeps the totals and change rows of the stock reconciliation in step with an edit above the
	''' first TOTAL row. It then recomputes column 3 of the edited row and saves every cell it
	''' writes. sdatatype is passed by reference and is overwritten with the data type of column 3.
	''' </summary>
	Private Sub gridCalcs_StockReconcil(ByVal row As Integer, ByVal col As Integer, ByRef sdatatype As String)
		Dim totalRow As Integer
		Dim lchangerow As Integer

        On Error GoTo ErrLabl
        Dim anotenumber As Integer

		With VsFlexStockRec

			' find out some rows
			If totalRow = 0 Then totalRow = findTotalRow()
			' Both variables are local and start at 0, so the rows are looked up again on every
			' call. The change row stays 0 when no "CHANGE BETWEEN" text is found.
			If lchangerow = 0 Then lchangerow = findChangeRow()

			' Edits at or below the total row cause no recalculation.
			If row > totalRow Then
			Else

				' -----------------------------------------------------------------------
				' Adjust 'total' row
				'
				Select Case col
					' Columns 1 and 6 hold counts: their total is a plain sum, and the column to
					' the right gets the sum of count times value. For example, rows 100 × 50 and
					' 20 × 80 give a total of 120 and 6600.
					Case 1, 6
                        Dim total As Integer = totalRow - 1
                        .set_TextMatrixFixed(totalRow, col, mySum(col, total, 0))
                        ' 'red' stock cost includes GST
                        total = totalRow - 1
                        .set_TextMatrixFixed(totalRow, col + 1, myMultiplierSum(col, total, 0))
                        ' add note rows together
                        If col = 1 Then
                            ' Visible rows whose column 2 is not editable count as notes, and
                            ' their column 1 values are taken back out of the count total.
                            anotenumber = 0
							For lRow = 0 To totalRow - 1
                                If (Not .RowHidden(lRow) And .Cell(CellPropertySettings.flexcpBackColor, lRow, 2) <> System.Drawing.SystemColors.Window) Then ' Data
                                    anotenumber += .get_ValueMatrixFixed(lRow, 1)
                                End If
                            Next
							.set_TextMatrixFixed(totalRow, col, .get_ValueMatrixFixed(totalRow, col) - anotenumber)
						End If

						' The change row holds column 6 minus column 1 for counts and column 7
						' minus column 2 for values. For example, totals of 520 and 500 give 20.
						.set_TextMatrixFixed(lchangerow, 6, .get_ValueMatrixFixed(totalRow, 6) - .get_ValueMatrixFixed(totalRow, 1))
						.set_TextMatrixFixed(lchangerow, 7, .get_ValueMatrixFixed(totalRow, 7) - .get_ValueMatrixFixed(totalRow, 2))

						Call dealWithDynamicFields(totalRow, col + 1)
						Call dealWithDynamicFields(lchangerow, 6)
						Call dealWithDynamicFields(lchangerow, 7)

					' Columns 3, 4 and 5 only need a column total.
					Case 3, 4, 5
						.set_TextMatrixFixed(totalRow, col, mySum(col, totalRow - 1, 0))
					' Value columns: the total is the sum of count times value using the column to
					' the left, for example column 1 × column 2.
					Case 2, 7
                        Dim total As Integer = totalRow - 1
                        .set_TextMatrixFixed(totalRow, col, myMultiplierSum(col - 1, total, 0))
                        ' Don't forger the change between changes
                        .set_TextMatrixFixed(lchangerow, 7, .get_ValueMatrixFixed(totalRow, 7) - .get_ValueMatrixFixed(totalRow, 2))
						Call dealWithDynamicFields(lchangerow, 7)
				End Select


                Call dealWithDynamicFields(totalRow, col)

                sdatatype = dataType(row, 3)

                ' Column 3 = col 1 + col 4 − col 5 − col 6. For example, 100 + 30 − 10 − 110 = 10.
                .set_TextMatrixFixed(row, 3, .get_ValueMatrixFixed(row, 1) + .get_ValueMatrixFixed(row, 4) - .get_ValueMatrixFixed(row, 5) - .get_ValueMatrixFixed(row, 6))
                ' Merged pairs share one result: the partner's column 1 is added, and the result
                ' is copied into the partner row and saved there as well.
                If (sdatatype.Contains("MergeDownMergeUp")) Then
                    .set_TextMatrixFixed(row, 3, .get_ValueMatrixFixed(row, 3) + .get_ValueMatrixFixed((row - 1), 1) + .get_ValueMatrixFixed((row + 1), 1))
                    .set_TextMatrixFixed(row - 1, 3, .get_ValueMatrixFixed(row, 3))
                    .set_TextMatrixFixed(row + 1, 3, .get_ValueMatrixFixed(row, 3))
                    Call dealWithDynamicFields(row + 1, 3)
                    Call dealWithDynamicFields(row - 1, 3)
                ElseIf (sdatatype.Contains("MergeUp")) Then
                    .set_TextMatrixFixed(row, 3, .get_ValueMatrixFixed(row, 3) + .get_ValueMatrixFixed((row - 1), 1))
                    .set_TextMatrixFixed(row - 1, 3, .get_ValueMatrixFixed(row, 3))
                    Call dealWithDynamicFields(row - 1, 3)
                ElseIf (sdatatype.Contains("MergeDown")) Then
                    .set_TextMatrixFixed(row, 3, .get_ValueMatrixFixed(row, 3) + .get_ValueMatrixFixed((row + 1), 1))
                    .set_TextMatrixFixed(row + 1, 3, .get_ValueMatrixFixed(row, 3))
                    Call dealWithDynamicFields(row + 1, 3)
                End If
                Dim total1 As Integer = totalRow - 1
                ' Column 3 of the total row is the sum of column 3 over the visible rows above it.
                .set_TextMatrixFixed(totalRow, 3, mySum(3, total1, 0))


                Call dealWithDynamicFields(row, 3)
                Call dealWithDynamicFields(totalRow, 3)
            End If
        End With
        Exit Sub
ErrLabl:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "GridCalcs_StockReconcil" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Recomputes the wool sheet. The sheet has two blocks that each have their own total and a
    ''' "+2" per-head row, and a combined total (livetotal) that both blocks feed. Rows above
    ''' totalRow form the first block, and rows between totalRow and lchangerow form the second.
    ''' Edits below lchangerow only recompute a ratio and the row at livetotal + 8. Every cell
    ''' written is saved.
    ''' </summary>
    Private Sub gridCalcs_WoolFibre(ByVal row As Integer, ByVal col As Integer)
        Dim totalRow As Integer
        Dim lchangerow As Integer
        Dim livetotal As Integer
		Dim meattotal As Integer
		Dim lfirstrow As Integer

        On Error GoTo ErrLabl

		With VsFlexStockRec
            ' Rows 0 and 1 are headings.
            If row < 2 Then Exit Sub

            ' find out some rows
            If totalRow = 0 Then totalRow = findTotalRow()
            ' Rows are taken by position among the TOTAL rows: the second and fourth for
            ' subcategory 2310, and the third and fifth for any other subcategory.
            If lchangerow = 0 Then
                If mlSubCategoryID = 2310 Then
                    lchangerow = findTotalRow(2)
                Else
                    lchangerow = findTotalRow(3)
                End If
            End If
            If livetotal = 0 Then
                If mlSubCategoryID = 2310 Then
                    livetotal = findTotalRow(4)
                Else
                    livetotal = findTotalRow(5)
                End If
            End If

			' Below the second block, column 5 is column 3 divided by column 4. Row livetotal + 8
			' gets row livetotal − row +2 + row +4 − row +6 in column 3. meattotal stays 0 in this
			' branch, so nothing further is recalculated.
			If row > lchangerow Then
                If Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row, 4)))) > 0 Then
                    .set_TextMatrixFixed(row, 5, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row, 3)))) / Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row, 4)))))
                Else
                    .set_TextMatrixFixed(row, 5, "")
                End If
                .set_TextMatrixFixed(livetotal + 8, 3, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(livetotal, 3)))) - Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(livetotal + 2, 3)))) + Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(livetotal + 4, 3)))) - Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(livetotal + 6, 3)))))
                Call dealWithDynamicFields(row, 5)
                Call dealWithDynamicFields(livetotal + 8, 3)
            ElseIf row > totalRow Then
                meattotal = lchangerow
                lfirstrow = totalRow + 6
            Else
                meattotal = totalRow
                lfirstrow = 2
            End If

            If meattotal > 0 Then
               Select Case col
                    ' Row meattotal + 2 gets the sum of column 1 × column 2 over the block. The
                    ' block totals divided by that sum give its per-head value and weight, which
                    ' are blank when the sum is 0.
                    Case eWool.PercentAnnualClipCol
                        .set_TextMatrixFixed(meattotal + 2, col, myMultiplierSum(col, meattotal - 1, lfirstrow, 0))
                        'high price
                        If Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(meattotal + 2, eWool.PercentAnnualClipCol)))) > 0 Then
                            .set_TextMatrixFixed(meattotal + 2, eWool.PerHeadValCol, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(meattotal, eWool.TotalSalesCol)))) / Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(meattotal + 2, eWool.PercentAnnualClipCol)))))
                            .set_TextMatrixFixed(meattotal + 2, eWool.PerHeadWgtCol, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(meattotal, eWool.TotalWeightCol)))) / Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(meattotal + 2, eWool.PercentAnnualClipCol)))))

                        Else
                            .set_TextMatrixFixed(meattotal + 2, eWool.PerHeadValCol, "")
                            .set_TextMatrixFixed(meattotal + 2, eWool.PerHeadWgtCol, "")

                        End If
                        Call dealWithDynamicFields(meattotal + 2, 1)
                    ' The call with col − 1 first refreshes the columns to the left. Column 1 ends
                    ' that chain because its case does not recurse.
                    Case eWool.NumberShornCol, eWool.TotalSalesCol, eWool.TotalWeightCol
                        'high price
                        Call gridCalcs_WoolFibre(row, col - 1)

                        .set_TextMatrixFixed(meattotal, col, mySum(col, meattotal - 1, lfirstrow))

                        ' Per-head values of the edited row. For example, sales 9000 with 300
                        ' shorn gives 30, a weight of 1500 gives 5 per head, and sales per weight
                        ' is 9000 / 1500 = 6.
                        If Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row, eWool.NumberShornCol)))) > 0 Then
                            .set_TextMatrixFixed(row, eWool.PerHeadValCol, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row, eWool.TotalSalesCol)))) / Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row, eWool.NumberShornCol)))))
                            .set_TextMatrixFixed(row, eWool.PerHeadWgtCol, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row, eWool.TotalWeightCol)))) / Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row, eWool.NumberShornCol)))))
                        Else
                            .set_TextMatrixFixed(row, eWool.PerHeadValCol, "")
                            .set_TextMatrixFixed(row, eWool.PerHeadWgtCol, "")
                        End If

						If Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row, eWool.TotalWeightCol)))) > 0 Then
							.set_TextMatrixFixed(row, 7, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row, 3)))) / Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row, eWool.TotalWeightCol)))))
						Else
							.set_TextMatrixFixed(row, 7, "")
						End If

						' low price
						If Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(meattotal, eWool.NumberShornCol)))) > 0 Then
							.set_TextMatrixFixed(meattotal, eWool.PerHeadValCol, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(meattotal, eWool.TotalSalesCol)))) / Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(meattotal, eWool.NumberShornCol)))))
							.set_TextMatrixFixed(meattotal, eWool.PerHeadWgtCol, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(meattotal, eWool.TotalWeightCol)))) / Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(meattotal, eWool.NumberShornCol)))))
						Else
							.set_TextMatrixFixed(meattotal, eWool.PerHeadValCol, "")
							.set_TextMatrixFixed(meattotal, eWool.PerHeadWgtCol, "")

						End If
						If Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(meattotal, eWool.TotalWeightCol)))) > 0 Then
							.set_TextMatrixFixed(meattotal, 7, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(meattotal, 3)))) / Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(meattotal, eWool.TotalWeightCol)))))
						Else
							.set_TextMatrixFixed(meattotal, 7, "")
						End If



                        ' Edits to the weight column are written to column 4 of livetotal; other
                        ' columns go to the same column. The value is the sum of the two block
                        ' totals.
                        If col = eWool.TotalWeightCol Then
                            .set_TextMatrixFixed(livetotal, col - 1, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(totalRow, col)))) + Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(lchangerow, col)))))
                            Call dealWithDynamicFields(livetotal, col - 1)
                        Else
                            .set_TextMatrixFixed(livetotal, col, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(totalRow, col)))) + Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(lchangerow, col)))))
                            Call dealWithDynamicFields(livetotal, col)
                        End If


                        If Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(livetotal, 4)))) > 0 Then
                            .set_TextMatrixFixed(livetotal, 5, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(livetotal, 3)))) / Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(livetotal, 4)))))
                            Call dealWithDynamicFields(livetotal, 5)
                        End If

                        Call dealWithDynamicFields(meattotal, col)
                End Select

                ' Refreshes the row two above livetotal as well. When that row lies below
                ' lchangerow, the call takes the first branch and does not recurse further.
                Call gridCalcs_WoolFibre(livetotal - 2, col)
            End If
            Call dealWithDynamicFields(row, eWool.PerHeadValCol)
            Call dealWithDynamicFields(row, eWool.PerHeadWgtCol)
            Call dealWithDynamicFields(row, 7)

            If meattotal > 0 Then
                Call dealWithDynamicFields(meattotal + 2, eWool.PerHeadValCol)
                Call dealWithDynamicFields(meattotal + 2, eWool.PerHeadWgtCol)
                Call dealWithDynamicFields(meattotal, eWool.PerHeadValCol)
                Call dealWithDynamicFields(meattotal, eWool.PerHeadWgtCol)
                Call dealWithDynamicFields(meattotal, 7)
            End If
        End With
		Exit Sub

ErrLabl:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "GridCalcs_WoolFibre" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

	''' <summary>
	''' Derives the per-area nutrient rows of the applied-fertiliser sheet, using TOTAL rows 1 to 5
	''' as anchors, and saves each result through divideByAndSave.
	''' </summary>
	Private Sub gridCalcs_FertApplied()
		' Static locals keep the located rows for the life of this form instance; a value of 0
		' means the row has not been looked up yet.
		Static lrowFertProd As Integer
		Static lrowFertProdSub As Integer
		Static lrowNutN As Integer
		Static lrowNutTotal As Integer
		Static lrowSub As Integer

		Dim lRow As Integer
		Dim lcol As Integer
		On Error GoTo ErrLabl
		With VsFlexStockRec
			If lrowFertProd = 0 Then lrowFertProd = findTotalRow(1)
			If lrowFertProdSub = 0 Then lrowFertProdSub = findTotalRow(2)
			If lrowNutN = 0 Then lrowNutN = findTotalRow(3)
			If lrowNutTotal = 0 Then lrowNutTotal = findTotalRow(4)
			If lrowSub = 0 Then lrowSub = findTotalRow(5)
			'
			lRow = lrowFertProd + 1
			' Every fourth row from two below the first anchor gets 1000 × the nutrient two rows
			' up, divided by that row's area in column 7. For example, N 50 over an area of 25
			' gives 2000.
			For lRow = lrowFertProd + 2 To lrowNutTotal + 2 Step 4
				For lcol = eFertApplied.ecolN To eFertApplied.ecolCa
					Call divideByAndSave(lRow, lcol, lRow - 2, lcol, lRow - 2, eFertApplied.ecolArea, 1000.0#)
				Next
				'
			Next
			' The row at anchor 5 gets the value two rows up times its own area, in each nutrient
			' column.
			lRow = lrowSub
			For lcol = eFertApplied.ecolN To eFertApplied.ecolCa
				.set_TextMatrixFixed(lRow, lcol, .get_ValueMatrixFixed(lRow - 2, lcol) * .get_ValueMatrixFixed(lRow, eFertApplied.ecolArea))

				Call dealWithDynamicFields(lRow, lcol)
			Next


			'apply fertiliser formla
			lRow = lrowSub + 2
			' The row below it is divided by the area on the first anchor row, again scaled by
			' 1000.
			For lcol = eFertApplied.ecolN To eFertApplied.ecolCa
				Call divideByAndSave(lRow, lcol, lRow - 2, lcol, lrowFertProd, eFertApplied.ecolArea, 1000.0#)
			Next
		End With
		Exit Sub
ErrLabl:
		RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "GridCalcs_FertApplied" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
		Exit Sub
		Resume Next
	End Sub

    ''' <summary>
    ''' Totals nutrient rows for imported or exported feed, using up to 14 TOTAL rows. The anchors
    ''' before the last two are product blocks, the second-to-last anchor is their sum, and the last
    ''' anchor is that sum per tonne. Every written cell is saved.
    ''' </summary>
    Private Sub gridCalcs_FertImportedExported()
        Static lrowFirst(14) As Integer
        Static lrowFirstTotal As Integer
        Dim lrow As Integer
        Dim lcol As Integer
        Dim lMax As Integer

        On Error GoTo ErrLabl
        With VsFlexStockRec
            ' Looked up once per form instance, when the first entry is still 0. lrowFirstTotal
            ' becomes the number of TOTAL rows found; for example, five rows found gives 5.
            If lrowFirst(1) = 0 Then
                For lrow = 1 To 14
                    lrowFirst(lrow) = findTotalRow(lrow)
                    If lrowFirst(lrow) = 0 Then
                        lrowFirstTotal = lrow - 1
                        Exit For
                    End If
                Next lrow
                ' When all 14 rows exist the loop finishes with lrow at 15, giving 14.
                If lrowFirstTotal = 0 Then lrowFirstTotal = lrow - 1
            End If
            Dim lTotalImportedtons As Double
            ' The tonnage divisor is read from the second-to-last row, last column.
            lTotalImportedtons = .get_ValueMatrixFixed(.Rows - 2, .Cols - 1)

            ' Blocks are six rows apart. The anchor row gets column n × column 7 from two rows up,
            ' and the row below it gets that × 1000 / tonnes. For example, 2.5 × 40 = 100, and
            ' with 200 tonnes 100 × 1000 / 200 = 500.
            For lrow = lrowFirst(1) To lrowFirst(lrowFirstTotal - 2) Step 6

                For lcol = 1 To 6
					.set_TextMatrixFixed(lrow, lcol, .get_ValueMatrixFixed(lrow - 2, lcol) * .get_ValueMatrixFixed(lrow - 2, 7))
					Call dealWithDynamicFields(lrow, lcol)
                    'do the next row
                    If lTotalImportedtons > 0 Then
                        .set_TextMatrixFixed(lrow + 2, lcol, (.get_ValueMatrixFixed(lrow, lcol) * 1000 / lTotalImportedtons))
                    Else
                        .set_TextMatrixFixed(lrow + 2, lcol, "")
                    End If
                    Call dealWithDynamicFields(lrow + 2, lcol)
                Next lcol
            Next lrow

            'Dealing with imported and exported fertiliser totals.
            lrow = lrowFirst(lrowFirstTotal - 1)
            ' The sum row is reset to 0 and then accumulates each block anchor.
            For lcol = 1 To 6
                .set_TextMatrixFixed(lrow, lcol, "0")
                For lMax = 1 To lrowFirstTotal - 2
                    .set_TextMatrixFixed(lrow, lcol, .get_ValueMatrixFixed(lrow, lcol) + .get_ValueMatrixFixed(lrowFirst(lMax), lcol))
                Next
                Call dealWithDynamicFields(lrow, lcol)
            Next lcol
            'next calc
            lrow = lrowFirst(lrowFirstTotal)
            ' Without a positive tonnage the per-tonne row keeps its old value.
            For lcol = 1 To 6
                'do the next row
                If lTotalImportedtons > 0 Then
                    .set_TextMatrixFixed(lrow, lcol, (.get_ValueMatrixFixed(lrow - 2, lcol) * 1000 / lTotalImportedtons))
                    Call dealWithDynamicFields(lrow, lcol)
                End If
            Next

        End With
        Exit Sub

ErrLabl:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "GridCalcs_FertImportedExported" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Edits above the first TOTAL row refresh per-row rates and the totals row. The balance rows
    ''' below TOTAL are recomputed for every edit. Every written cell is saved.
    ''' </summary>
    Private Sub gridCalcs_FertNutrientBal(ByVal row As Integer)
        ' Found once per form instance and kept.
        Static lrowFirstTotal As Integer
        On Error GoTo ErrLabl
        Dim lrow As Integer
        With VsFlexStockRec
            'some refs that need to be determined
            If lrowFirstTotal = 0 Then

                lrowFirstTotal = findTotalRow()
            End If
            lrow = lrowFirstTotal
            ' Per-row rate = 1000 × tonnes / area. For example, 20 t over 50 gives 400; a zero
            ' area leaves it blank.
            If row < lrowFirstTotal Then

                'calc the total rate per hectarage applied
                Call divideByAndSave((row), eNutrientBalance.ecolRateperArea, row, eNutrientBalance.ecolTotalTonnes, row, eNutrientBalance.ecolAreaApplied, 1000)
                ' Per-row cost per tonne = total cost / tonnes.
                Call divideByAndSave((row), eNutrientBalance.ecolCostPerTonne, row, eNutrientBalance.ecolTotalCost, row, eNutrientBalance.ecolTotalTonnes)
                'sum and save the total of the tonnage column
                .set_TextMatrixFixed(lrowFirstTotal, eNutrientBalance.ecolTotalTonnes, mySum(1, lrowFirstTotal - 1))
                Call dealWithDynamicFields(lrowFirstTotal, eNutrientBalance.ecolTotalTonnes)
                'sum and save the total of the area column
                .set_TextMatrixFixed(lrowFirstTotal, eNutrientBalance.ecolAreaApplied, mySum(2, lrowFirstTotal - 1))
                Call dealWithDynamicFields(lrowFirstTotal, eNutrientBalance.ecolAreaApplied)
                'sum and save the total of the cost column
                .set_TextMatrixFixed(lrowFirstTotal, eNutrientBalance.ecolTotalCost, mySum(6, lrowFirstTotal - 1))
                Call dealWithDynamicFields(lrowFirstTotal, eNutrientBalance.ecolTotalCost)

                Call divideByAndSave((lrowFirstTotal), eNutrientBalance.ecolRateperArea, lrowFirstTotal, eNutrientBalance.ecolTotalTonnes, lrowFirstTotal, eNutrientBalance.ecolAreaApplied, 1000.0#)
                Call divideByAndSave((lrowFirstTotal), eNutrientBalance.ecolCostPerTonne, lrowFirstTotal, eNutrientBalance.ecolTotalCost, lrowFirstTotal, eNutrientBalance.ecolTotalTonnes, 1)
                'get the kgN per tonne
                .set_TextMatrixFixed(lrowFirstTotal, eNutrientBalance.ecolN, myMultiplierSum(eNutrientBalance.ecolN, lrowFirstTotal - 4, 0, 1) + .get_ValueMatrixFixed(lrowFirstTotal - 2, eNutrientBalance.ecolN))
                ' Each nutrient total in this group is the sum of nutrient × tonnes (column 1) up
                ' to four rows above TOTAL, plus the value two rows above TOTAL. For example, 20 ×
                ' 10 + 46 × 5 = 430, plus that row.
                Call dealWithDynamicFields(lrowFirstTotal, eNutrientBalance.ecolN)
                'get the kgP per tonne
                .set_TextMatrixFixed(lrowFirstTotal, eNutrientBalance.ecolP, myMultiplierSum(eNutrientBalance.ecolP, lrowFirstTotal - 4, 0, 1) + .get_ValueMatrixFixed(lrowFirstTotal - 2, eNutrientBalance.ecolP))
                Call dealWithDynamicFields(lrowFirstTotal, eNutrientBalance.ecolP)
                'get the kgK per tonne
                .set_TextMatrixFixed(lrowFirstTotal, eNutrientBalance.ecolK, myMultiplierSum(eNutrientBalance.ecolK, lrowFirstTotal - 4, 0, 1) + .get_ValueMatrixFixed(lrowFirstTotal - 2, eNutrientBalance.ecolK))
                Call dealWithDynamicFields(lrowFirstTotal, eNutrientBalance.ecolK)
                'get the kgS per tonne
                .set_TextMatrixFixed(lrowFirstTotal, eNutrientBalance.ecolS, myMultiplierSum(eNutrientBalance.ecolS, lrowFirstTotal - 4, 0, 1) + .get_ValueMatrixFixed(lrowFirstTotal - 2, eNutrientBalance.ecolS))
                Call dealWithDynamicFields(lrowFirstTotal, eNutrientBalance.ecolS)
                'get the kgMg per tonne
                .set_TextMatrixFixed(lrowFirstTotal, eNutrientBalance.ecolM, myMultiplierSum(eNutrientBalance.ecolM, lrowFirstTotal - 4, 0, 1) + .get_ValueMatrixFixed(lrowFirstTotal - 2, eNutrientBalance.ecolM))
                Call dealWithDynamicFields(lrowFirstTotal, eNutrientBalance.ecolM)
                'get the kgCa per tonne
                .set_TextMatrixFixed(lrowFirstTotal, eNutrientBalance.ecolCa, myMultiplierSum(eNutrientBalance.ecolCa, lrowFirstTotal - 4, 0, 1) + .get_ValueMatrixFixed(lrowFirstTotal - 2, eNutrientBalance.ecolCa))
                Call dealWithDynamicFields(lrowFirstTotal, eNutrientBalance.ecolCa)
            End If
            'total nutrient imported
            lrow = lrowFirstTotal + 8
            ' Row TOTAL + 8, column 6 = TOTAL − row +2 + row +4 − row +6, all read in column 6.
            .set_TextMatrixFixed(lrow, 6, .get_ValueMatrixFixed(lrow - 8, 6) - .get_ValueMatrixFixed(lrow - 6, 6) + .get_ValueMatrixFixed(lrow - 4, 6) - .get_ValueMatrixFixed(lrow - 2, 6))
            Call dealWithDynamicFields(lrow, 6)
            'totals
            .set_TextMatrixFixed(lrowFirstTotal + 4, 8, .get_ValueMatrixFixed(lrowFirstTotal, 8) * .get_ValueMatrixFixed(lrowFirstTotal + 2, 8))
            Call dealWithDynamicFields(lrowFirstTotal + 4, 8)
            ' Column 8 of row TOTAL + 4 is the product of rows TOTAL and TOTAL + 2; row TOTAL + 6
            ' is column 6 of TOTAL minus that product.
            .set_TextMatrixFixed(lrowFirstTotal + 6, 8, .get_ValueMatrixFixed(lrowFirstTotal, 6) - .get_ValueMatrixFixed(lrowFirstTotal + 4, 8))
            Call dealWithDynamicFields(lrowFirstTotal + 6, 8)
        End With
        Exit Sub

ErrLabl:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "GridCalcs_FertNutrientBal" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

	''' <summary>
	''' Returns the linstance-th row whose first column, after removing dashes and uppercasing,
	''' starts with the translated "TOTAL"; it returns 0 when there are fewer such rows. For
	''' example, "- Total sheep -" matches.
	''' </summary>
	Private Function findTotalRow(Optional ByVal _
		linstance As Integer = 1) As Integer
		Dim found As Integer
		Dim total As String = TranslationHelper.TranslateIfNecessary("TOTAL")
		Dim sCellText As String

        On Error GoTo ErrLabl
        With VsFlexStockRec
            For lrow = 0 To .Rows - 1
                ' Dashes are removed and the text trimmed so that decorated labels still match;
                ' only the first five characters are compared.
                sCellText = .TextMatrix(lrow, 0).Replace("-", "").Trim.ToUpper
                If sCellText.Substring(0, Math.Min(sCellText.Length, 5)) = total Then
                    found += 1
                    If linstance = found Then
                        findTotalRow = lrow
                        Exit For
                    End If
                End If
            Next
        End With
        Exit Function
ErrLabl:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "FindTotalRow" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' Finds the first row whose column 3 contains "CHANGE BETWEEN", or the Spanish text when
    ''' translation is on. It returns 0 when no row matches.
    ''' </summary>
    Private Function findChangeRow() As Integer
        Dim changereadon As String
        findChangeRow = 0
        ' Don't want hard coded rows
		If ElriDorclsGlobal_definst.Settings.SpanishTranslation Then
			changereadon = "CAMBIAR ENTRE"
		Else
			changereadon = "CHANGE BETWEEN"
		End If
        With VsFlexStockRec
			Dim lRow As Integer
            For lRow = 0 To .Rows - 1
                If .TextMatrix(lRow, 3).ToUpper.Contains(changereadon) Then
                    findChangeRow = lRow
                    Exit For
                End If
            Next
        End With
    End Function

	''' <summary>
	''' Recomputes a sales or purchases sheet with a fixed layout: the total row is ten rows from
	''' the bottom and the closing row two from the bottom. The row two above an edited count gets
	''' whatever remains of its stored value.
	''' </summary>
	Private Sub gridCalcs_SalesAndPurchases(ByVal row As Integer, ByVal col As Integer)

        On Error GoTo ErrLabl
		With VsFlexStockRec
			Dim ltotalRow As Integer

            ltotalRow = (.Rows - 10)

			' -----------------------------------------------------------------------
			' Adjust 'total' row
			'
			If row < ltotalRow Then
				' Is HIGH PRICE?

				If col = 1 Then
					' No longer categorise Stock as High/Low at Calculation stage
					'
					If moCalc Is Nothing Then
						' Created here when no edit has created it yet, so the stored value of the
						' row above can be read.
						moCalc = New ClsCalculation
						With moCalc
							.YearID = mlYearID
							.LocaleID = msLocaleID
						End With
					End If
					' Count edits move the difference to the row two above: its stored value minus
					' this row. For example, a stored 120 with 45 entered leaves 75.
					.set_TextMatrixFixed(row - 2, col, ElriDorclsGlobal_definst.GetFormattedData(moCalc.DynamicFieldValueAsDouble(dynamicFieldID(row - 2, col), False) - .get_ValueMatrixFixed(row, col), dataType(row, col)))
				End If

                ' Column total over every visible row above the total row.
                .set_TextMatrixFixed(ltotalRow, col, mySum(col, ltotalRow - 1))
                If .get_ValueMatrixFixed(row, 1) > 0 Then

                    ' Column 3 = column 2 / column 1 and column 5 = column 4 / column 1; for
                    ' example, 4500 / 45 = 100. Column 6 = column 2 / column 4, blank when column
                    ' 4 is 0.
                    .set_TextMatrixFixed(row, 3, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row, 2)))) / Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row, 1)))))
                    .set_TextMatrixFixed(row, 5, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row, 4)))) / Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row, 1)))))

                    If .get_ValueMatrixFixed(row, 4) > 0 Then
                        .set_TextMatrixFixed(row, 6, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row, 2)))) / Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row, 4)))))
                    Else
                        .set_TextMatrixFixed(row, 6, "")
                    End If

                    ' From row 5 on, the row two above was changed by the count split, so its
                    ' ratios are recomputed too.
                    If row >= 5 Then
                        If .get_ValueMatrixFixed((row - 2), 1) > 0 Then
                            .set_TextMatrixFixed((row - 2), 3, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row - 2, 2)))) / Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row - 2, 1)))))
                            .set_TextMatrixFixed((row - 2), 5, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row - 2, 4)))) / Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row - 2, 1)))))

                            If .get_ValueMatrixFixed(row - 2, 4) > 0 Then
                                .set_TextMatrixFixed((row - 2), 6, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row - 2, 2)))) / Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(row - 2, 4)))))
                            Else
                                .set_TextMatrixFixed((row - 2), 6, "")
                            End If
                        End If
                        Call dealWithDynamicFields(row - 2, 3)
                        Call dealWithDynamicFields(row - 2, 5)
                        Call dealWithDynamicFields(row - 2, 6)
                    End If

                    If Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(ltotalRow, 1)))) > 0 Then
                        .set_TextMatrixFixed(ltotalRow, 3, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(ltotalRow, 2)))) / Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(ltotalRow, 1)))))
                        .set_TextMatrixFixed(ltotalRow, 5, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(ltotalRow, 4)))) / Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(ltotalRow, 1)))))
                    Else
                        .set_TextMatrixFixed(ltotalRow, 3, "")
                        .set_TextMatrixFixed(ltotalRow, 5, "")
                    End If

                    If .get_ValueMatrixFixed(ltotalRow, 4) > 0 Then
                        .set_TextMatrixFixed(ltotalRow, 6, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(ltotalRow, 2)))) / Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(ltotalRow, 4)))))
                    Else
                        .set_TextMatrixFixed(ltotalRow, 6, "")
                    End If
                Else
                    .set_TextMatrixFixed(row, 3, "")
                    .set_TextMatrixFixed(row, 5, "")
                    .set_TextMatrixFixed(row, 6, "")

                End If

                Call dealWithDynamicFields(ltotalRow, col)
                Call dealWithDynamicFields(row, 3)
                Call dealWithDynamicFields(row, 5)
                Call dealWithDynamicFields(row, 6)
                Call dealWithDynamicFields(ltotalRow, 3)
                Call dealWithDynamicFields(ltotalRow, 5)
                Call dealWithDynamicFields(ltotalRow, 6)

            End If
            'Now for the closing row.
            Dim lclosingStockrow As Integer
            lclosingStockrow = .Rows - 2

            ' Closing value = row −8 − row −6 + row −4 − row −2, in column 2. For example, 1000 −
            ' 200 + 150 − 300 = 650. This runs for every edit, including edits on the total rows.
            .set_TextMatrixFixed(lclosingStockrow, 2, Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(lclosingStockrow - 8, 2)))) - Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(lclosingStockrow - 6, 2)))) + Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(lclosingStockrow - 4, 2)))) - Val(ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(lclosingStockrow - 2, 2)))))

            Call dealWithDynamicFields(lclosingStockrow, 2)

        End With
        Exit Sub

ErrLabl:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "GridCalcs_SalesAndPurchases" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Exit Sub
        Resume Next

    End Sub

	''' <summary>
	''' Recomputes a crop sheet with the same fixed layout as sales: the total row ten from the
	''' bottom and the closing row two from the bottom. It handles net return, per-area figures and
	''' the closing rows, and saves every written cell.
	''' </summary>
	Private Sub gridCalcs_Crops(ByVal row As Integer, ByVal col As Integer)
		On Error GoTo ErrLabl
		With VsFlexStockRec
			Dim ltotalRow As Integer

			' -----------------------------------------------------------------------
			' Adjust 'total' row
			'

			ltotalRow = (.Rows - 10)

			If row < ltotalRow Then

                .set_TextMatrixFixed(ltotalRow, col, mySum(col, ltotalRow - 1))
                ' Net return = column 2 − column 7. For example, 12000 − 4000 = 8000, and over an
                ' area of 20 the per-area figure in column 9 is 400.
                .set_TextMatrixFixed(row, 8, -.get_ValueMatrixFixed(row, 7) + .get_ValueMatrixFixed(row, 2))
                If .get_ValueMatrixFixed(row, 1) > 0 Then

                    .set_TextMatrixFixed(row, 9, .get_ValueMatrixFixed(row, 8) / .get_ValueMatrixFixed(row, 1))
                Else
                    .set_TextMatrixFixed(row, 9, "")
                End If
                .set_TextMatrixFixed(ltotalRow, 8, -.get_ValueMatrixFixed(ltotalRow, 7) + .get_ValueMatrixFixed(ltotalRow, 2))
                If .get_ValueMatrixFixed(ltotalRow, 1) > 0 Then

                    .set_TextMatrixFixed(ltotalRow, 9, .get_ValueMatrixFixed(ltotalRow, 8) / .get_ValueMatrixFixed(ltotalRow, 1))
                Else
                    .set_TextMatrixFixed(ltotalRow, 9, "")
                End If

				If .get_ValueMatrixFixed(row, 1) > 0 Then

					' Per-area revenue and yield divide by column 1; revenue per yield divides
					' column 2 by column 4.
					.set_TextMatrixFixed(row, 3, .get_ValueMatrixFixed(row, 2) / .get_ValueMatrixFixed(row, 1))
                    .set_TextMatrixFixed(row, 5, .get_ValueMatrixFixed(row, 4) / .get_ValueMatrixFixed(row, 1))
                    If .get_ValueMatrixFixed(row, 4) > 0 Then
                        .set_TextMatrixFixed(row, 6, .get_ValueMatrixFixed(row, 2) / .get_ValueMatrixFixed(row, 4))
                    Else
                        .set_TextMatrixFixed(row, 6, "")
                    End If
                    If .get_ValueMatrixFixed(ltotalRow, 1) > 0 Then

                        .set_TextMatrixFixed(ltotalRow, 3, .get_ValueMatrixFixed(ltotalRow, 2) / .get_ValueMatrixFixed(ltotalRow, 1))
                        .set_TextMatrixFixed(ltotalRow, 5, .get_ValueMatrixFixed(ltotalRow, 4) / .get_ValueMatrixFixed(ltotalRow, 1))
                    Else
                        .set_TextMatrixFixed(ltotalRow, 3, "")
                        .set_TextMatrixFixed(ltotalRow, 5, "")
                    End If
                    If .get_ValueMatrixFixed(ltotalRow, 4) > 0 Then
                        .set_TextMatrixFixed(ltotalRow, 6, .get_ValueMatrixFixed(ltotalRow, 2) / .get_ValueMatrixFixed(ltotalRow, 4))
                    Else
                        .set_TextMatrixFixed(ltotalRow, 6, "")
                    End If
                Else
                    .set_TextMatrixFixed(row, 3, "")
                    .set_TextMatrixFixed(row, 5, "")
                    .set_TextMatrixFixed(row, 6, "")

                End If

                Call dealWithDynamicFields(ltotalRow, col)
                Call dealWithDynamicFields(row, 3)
                Call dealWithDynamicFields(row, 5)
                Call dealWithDynamicFields(row, 6)
                Call dealWithDynamicFields(ltotalRow, 3)
                Call dealWithDynamicFields(ltotalRow, 5)
                Call dealWithDynamicFields(ltotalRow, 6)

                Call dealWithDynamicFields(row, CropCol.cropColNettReturn)
                Call dealWithDynamicFields(row, CropCol.cropColPerAreaNettReturn)

                Call dealWithDynamicFields(ltotalRow, CropCol.cropColNettReturn)
                Call dealWithDynamicFields(ltotalRow, CropCol.cropColPerAreaNettReturn)
            End If
            'Now for the closing row.
            Dim lclosingStockrow As Integer
            lclosingStockrow = .Rows - 2
            ' The closing value uses the same alternating sum as the sales sheet.
            .set_TextMatrixFixed(lclosingStockrow, 2, .get_ValueMatrixFixed(lclosingStockrow - 8, 2) - .get_ValueMatrixFixed(lclosingStockrow - 6, 2) + .get_ValueMatrixFixed(lclosingStockrow - 4, 2) - .get_ValueMatrixFixed(lclosingStockrow - 2, 2))

            ' Each of the two rows above the closing row gets column 2 / column 3 in column 4,
            ' only when column 3 is positive.
            If .get_ValueMatrixFixed(lclosingStockrow - 2, 3) > 0 Then

                .set_TextMatrixFixed(lclosingStockrow - 2, 4, .get_ValueMatrixFixed(lclosingStockrow - 2, 2) / .get_ValueMatrixFixed(lclosingStockrow - 2, 3))
            End If
            If .get_ValueMatrixFixed(lclosingStockrow - 4, 3) > 0 Then

                .set_TextMatrixFixed(lclosingStockrow - 4, 4, .get_ValueMatrixFixed(lclosingStockrow - 4, 2) / .get_ValueMatrixFixed(lclosingStockrow - 4, 3))
            End If

            Call dealWithDynamicFields(lclosingStockrow, 2)
            Call dealWithDynamicFields(lclosingStockrow - 4, 4)
            Call dealWithDynamicFields(lclosingStockrow - 2, 4)

        End With
        Exit Sub

ErrLabl:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "GridCalcs_Crops" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Recomputes the fixed rows of the reproduction sheet, using only column 1. Edits to rows 2,
    ''' 4, 6 and 16 update the first section; any other row updates the second section.
    ''' </summary>
    Private Sub gridCalcs_ReprodAndDeaths(ByVal row As Integer)
        On Error GoTo ErrLabl
        With VsFlexStockRec

            Select Case row
                Case 2, 4, 6, 16

                    ' When row 10 is hidden, row 12 starts from 0. Otherwise it starts from row 6,
                    ' and row 10 becomes 100 × row 6 / row 8.
                    If .RowHidden(10) Then
                        .set_TextMatrixFixed(12, 1, "0")
                    Else
                        ' reposed to add lamb loss for snters too.
                        .set_TextMatrixFixed(12, 1, .get_ValueMatrixFixed(6, 1))
                        If .get_ValueMatrixFixed(8, 1) > 0 Then
                            .set_TextMatrixFixed(10, 1, 100 * .get_ValueMatrixFixed(6, 1) / .get_ValueMatrixFixed(8, 1))
                        Else
                            .set_TextMatrixFixed(10, 1, 0)
                        End If
                        Call dealWithDynamicFields(10, 1)
                    End If
                    ' Row 12 = start + row 2 − row 4. For example, 0 + 500 − 20 = 480.
                    .set_TextMatrixFixed(12, 1, .get_ValueMatrixFixed(12, 1) + .get_ValueMatrixFixed(2, 1) - .get_ValueMatrixFixed(4, 1))
                    Call dealWithDynamicFields(12, 1)

                    ' Row 18 = row 14 + row 16. For example, 400 + 50 = 450, and row 20 then shows
                    ' 450 / 480 formatted as "Percent".
                    .set_TextMatrixFixed(18, 1, .get_ValueMatrixFixed(14, 1) + .get_ValueMatrixFixed(16, 1))
                    Call dealWithDynamicFields(18, 1)
                    'Figure out weaning rate

                    If .get_ValueMatrixFixed(12, 1) > 0 Then
                        .set_TextMatrixFixed(20, 1, ElriDorclsGlobal_definst.GetFormattedData(.get_ValueMatrixFixed(18, 1) / .get_ValueMatrixFixed(12, 1), "Percent"))
                    Else
                        .set_TextMatrixFixed(20, 1, "")
                    End If
                    Call dealWithDynamicFields(20, 1)

                Case Else
                    ' Row 32 = row 26 + row 28 − row 30. Row 36 is then row 34 / row 32, formatted
                    ' with row 36's own data type.
                    .set_TextMatrixFixed(32, 1, .get_ValueMatrixFixed(26, 1) + .get_ValueMatrixFixed(28, 1) - .get_ValueMatrixFixed(30, 1))

                    Call dealWithDynamicFields(32, 1)

                    If .get_ValueMatrixFixed(32, 1) > 0 Then
                        .set_TextMatrixFixed(36, 1, ElriDorclsGlobal_definst.GetFormattedData(.get_ValueMatrixFixed(34, 1) / .get_ValueMatrixFixed(32, 1), dataType(36, 1)))
                    Else
                        .set_TextMatrixFixed(36, 1, "")
                    End If
                    Call dealWithDynamicFields(36, 1)
                    ' The last ratio is computed only on grids with at least 46 rows.
                    If .Rows >= 46 Then
                        If .get_ValueMatrixFixed(42, 1) > 0 Then
                            .set_TextMatrixFixed(46, 1, .get_ValueMatrixFixed(44, 1) / .get_ValueMatrixFixed(42, 1) * 100)
                        Else
                            .set_TextMatrixFixed(46, 1, "")
                        End If
                        Call dealWithDynamicFields(46, 1)
                    End If
            End Select
        End With
        Exit Sub
ErrLabl:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "GridCalcs_ReprodAndDeaths" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

	''' <summary>
	''' Normalises the cell text and saves it under the cell's dynamic field id, then queues that id
	''' for recalculation. Unchanged text is restored without saving. Non-numeric text not starting
	''' with "=" is saved as plain text. Text starting with "=" is evaluated first.
	''' </summary>
	Private Sub dealWithDynamicFields(ByVal row As Integer, ByVal col As Integer)
		'common call for saving a dynamic field value and recalculating any dynamic fields
		Dim lNewRate As Double
		Dim sappW As String = ""
		Dim iCalculationType As BasDynamicField.EmCalculationType
		Dim sCalculation As String
		Dim lDynFldId As Integer

		On Error GoTo ErrLabl
		With VsFlexStockRec
			If (Not dataType(row, col).Contains("Combo")) Then
				' "%" becomes "E-2" so that a typed percentage can parse as a number.
				sappW = ClsGlobal.RemoveExtraDecimals(.TextMatrix(row, col).Replace("%", "E-2"))
				Dim sCellB As String = sappW
				sCellB = ElriDorclsGlobal_definst.FixedFormat(sCellB)
				sappW = sCellB
				' Matches the value from before the edit, so nothing is saved. The cell gets the
				' old text back, and merged-row cells that equal a neighbour get a leading space.
				If msBeforeEdit = sappW And sappW <> "" Then
					.set_TextMatrixFixed(row, col, msBeforeEdit)
					' In a merged row, equal neighbours would merge into one cell, so the leading
					' space keeps this cell visually separate.
					If .MergeRow(row) Then
						If Not dataType(row, col).Contains("MergeRightMergeLeft") Then
							If col < .Cols - 1 And col > 0 Then
								If ((.TextMatrix(row, col)) = (.TextMatrix(row, col - 1))) Then
									.set_TextMatrixFixed(row, col, " " & ElriDorclsGlobal_definst.GetFormattedDataFromDisplayNumber(.TextMatrix(row, col), dataType(row, col)))
									Exit Sub
								End If 'Actually best to check whether the right hand side value (if present) is the same too. So call RIGHT_FILL on the LEFT_FILL cell if the value, text etc the same on the RIGHT_FILL cell.
								If ((.TextMatrix(row, col)) = (.TextMatrix(row, col + 1))) Then
									.set_TextMatrixFixed(row, col, " " & ElriDorclsGlobal_definst.GetFormattedDataFromDisplayNumber(.TextMatrix(row, col), dataType(row, col)))
								End If
							End If
						End If
					End If
					Exit Sub
				End If
			Else
				' Combo cells skip the percent handling and exit on any match, including empty
				' text.
				sappW = ClsGlobal.RemoveExtraDecimals(.TextMatrix(row, col))
				Dim sCellB As String = sappW
				sCellB = ElriDorclsGlobal_definst.FixedFormat(sCellB)
				sappW = sCellB
				If msBeforeEdit = sappW Then
					Exit Sub
				End If
			End If


			' Group separators are removed so that "1,234" parses with the saving format provider.
			sappW = sappW.Replace(ConstGroupSeparatorForSaving, "")

			' Created with the form's year and locale the first time anything is saved.
			If moCalc Is Nothing Then
				moCalc = New ClsCalculation
				With moCalc
					.YearID = mlYearID
					.LocaleID = msLocaleID
				End With
			End If
			lDynFldId = dynamicFieldID(row, col)
			' A cell without an id still continues after the warning, saving under that id.
			If lDynFldId <= 0 Then
				MessageBox.Show("Dynamic Field ID = 0!", Application.ProductName)
			End If
			Dim ads As Double
			Dim sProv As System.IFormatProvider = ClsGlobal.ConstFormatProviderForSaving
			' Text that is not a number and does not start with "=" is saved as text, and no
			' recalculation is queued.
			If sappW.Substring(0, Math.Min(sappW.Length, 1)) <> "=" And sappW <> "" And Not (Double.TryParse(sappW, NumberStyles.Number, sProv, ads)) Then
				mbDirty = mbDirty Or moCalc.SaveDynamicFieldData(lDynFldId, sappW.Trim, False)
				Exit Sub 'If not numerical and doesn't begin with an "=" then save it as is and end proceedings. This part catches e.g. the operators in the breeding sheet. 
			ElseIf sappW.Substring(0, Math.Min(sappW.Length, 1)) = "=" Then
				lNewRate = Val(moCalc.EvaluateCalculation(sappW.Substring(1)))
				sappW = lNewRate.ToString(sProv)
			Else
				' A failed parse leaves 0, so empty text is saved as 0.
				Dim ld As Double
				Double.TryParse(sappW, NumberStyles.Number, sProv, ld)
				lNewRate = ld
			End If
			' Data types starting with "Per" are entered as percentages: 12.5 is stored as 0.125,
			' and the cell is redisplayed in its format.
			Dim sperc As Boolean = (dataType(row, col).Substring(0, Math.Min(dataType(row, col).Length, 3)) = "Per")
			If sperc Then
				lNewRate = lNewRate / 100
				.set_TextMatrixFixed(row, col, ElriDorclsGlobal_definst.GetFormattedData(lNewRate, dataType(row, col))) 'Stops the leading zeros problem.
			Else
				.set_TextMatrixFixed(row, col, ElriDorclsGlobal_definst.GetFormattedData(lNewRate, dataType(row, col)))
			End If

			' The dirty flag stays set once any save reports a change.
			mbDirty = mbDirty Or moCalc.SaveDynamicFieldData(lDynFldId, lNewRate, False)

			sCalculation = ""
			iCalculationType = BasDynamicField.EmCalculationType.emStandard


			' The queue is created on the first save after a reset, which is what closeANDTidyup
			' and Validate_Renamed test for.
			If mcolDynFieldIDsToCalc Is Nothing Then mcolDynFieldIDsToCalc = New ClsCalculationIDS
			If iCalculationType <> BasDynamicField.EmCalculationType.emStandard Then
				Call mcolDynFieldIDsToCalc.Add(lDynFldId, iCalculationType, sCalculation)
			End If

			' Only ids above 0 are queued, each with its cell's calculation string.
			If lDynFldId > 0 Then mcolDynFieldIDsToCalc.Add(lDynFldId, BasDynamicField.EmCalculationType.emStandard, calculationString(row, col))
		End With
Cleanup:
		Exit Sub
ErrLabl:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume Cleanup
		Resume Next
	End Sub

	''' <summary>
	''' Sums column col over visible rows from lzerorow to lmaxrow. MergeUp rows are skipped so that
	''' a merged pair counts once. An lmaxrow of 0 means Rows − 6 and is written back to the
	''' caller's variable.
	''' </summary>
	Private Function mySum(ByVal col As Integer, Optional ByRef lmaxrow As Integer = 0, Optional ByVal lzerorow As Integer = 0) As Double
		Dim lRow As Integer
		Dim lsum As Double

		lsum = 0
		With VsFlexStockRec
            ' For example, with 30 rows a 0 becomes 24.
            If lmaxrow = 0 Then lmaxrow = .Rows - 6
			For lRow = lzerorow To lmaxrow
                ' Only shows visible MAIN GRID.
                If Not .RowHidden(lRow) And Not dataType(lRow, col).Contains("MergeUp") Then
                    lsum = lsum + .get_ValueMatrixFixed(lRow, col)
                End If
            Next
        End With
        mySum = lsum
    End Function

    ''' <summary>
    ''' Sums col × lmultipliercol over the visible rows, skipping MergeUp rows as mySum does. A
    ''' multiplier column of 0 means col + 1. For example, counts 100 and 20 with values 50 and 80
    ''' give 6600.
    ''' </summary>
    Private Function myMultiplierSum(ByVal col As Integer, Optional ByRef lmaxrow As Integer = 0, Optional ByVal lzerorow As Integer = 0, Optional ByRef lmultipliercol As Double = 0) As Double
        Dim lRow As Integer
        Dim lsum As Double

        'if lzerorow > 0 some some text on the header that needs to be skipped
        '
        lsum = 0
        ' Both lmultipliercol and lmaxrow are ByRef, so the defaults filled in here are written
        ' back to variables passed by the caller.
        If lmultipliercol = 0 Then lmultipliercol = col + 1

        With VsFlexStockRec
            If lmaxrow = 0 Then lmaxrow = .Rows - 6 'excludes the last six rows of the grid
            For lRow = lzerorow To lmaxrow
                ' Only shows visible MAIN GRID !!!
                If Not .RowHidden(lRow) And Not dataType(lRow, col).Contains("MergeUp") Then
                    ' number times area (placed in the column to the right.
                    lsum = lsum + .get_ValueMatrixFixed(lRow, lmultipliercol) * .get_ValueMatrixFixed(lRow, col)
                End If
            Next
        End With
        myMultiplierSum = lsum
    End Function

    ''' <summary>
    ''' After any manual resize, row heights are refitted to the resized column so that wrapped text
    ''' stays visible.
    ''' </summary>
    Private Sub VsFlexStockRec_AfterUserResize(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles VsFlexStockRec.AfterResizeColumn, VsFlexStockRec.AfterResizeRow


        On Error GoTo ErrLabl
        VsFlexStockRec.AutoSizeMode = C1.Win.C1FlexGrid.Classic.AutoSizeSettings.flexAutoSizeRowHeight
        VsFlexStockRec.AutoSize(eventArgs.Col)
        System.Windows.Forms.Application.DoEvents()

Cleanup:
        Exit Sub
ErrLabl:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Cleanup
        Resume Next
    End Sub

    ''' <summary>
    ''' Saves the layout to the same per-mode and per-subcategory file that loadGridSettings reads.
    ''' Nothing is saved in auto-import mode.
    ''' </summary>
    Private Function saveGridSettings() As Boolean

        On Error GoTo ErrLabl
        Dim m As Windows.Forms.Cursor = Me.Cursor
        Dim sGridPath As String = ""

        If Me.OperatingMode = EnumOperatingMode.emUserinteraction Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            sGridPath = GetAppDataPath() & "Grids\" & VsFlexStockRec.Name & Str(Mode).Trim & mlSubCategoryID & ".xml"
            SaveGrid(VsFlexStockRec, "", sGridPath)
        End If

Cleanup:
        Me.Cursor = m
        Exit Function
ErrLabl:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: SaveGridSettings " & Err.Source, MsgBoxStyle.Critical)
        Resume Cleanup
    End Function

    ''' <summary>
    ''' Cancels editing on any cell without the Window back colour, and records the text before the
    ''' edit for the unchanged checks.
    ''' </summary>
    Private Sub VsFlexStockRec_StartEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles VsFlexStockRec.StartEdit
        'Set what to look for
        If VsFlexStockRec.Cell(CellPropertySettings.flexcpBackColor, eventArgs.Row, eventArgs.Col) <> System.Drawing.SystemColors.Window Then
            eventArgs.Cancel = True
        Else
            msBeforeEdit = VsFlexStockRec.TextMatrix(eventArgs.Row, eventArgs.Col)

        End If
    End Sub

    ''' <summary>
    ''' Reads index 1, the data type, of the data array stored by SetupCell. Cells without data give
    ''' "", and errors are ignored.
    ''' </summary>
    Private Function dataType(ByVal row As Integer, ByVal col As Integer) As String
        On Error Resume Next
        '
        If Not (VsFlexStockRec.Cell(CellPropertySettings.flexcpData, row, col) Is Nothing) Then
            dataType = VsFlexStockRec.Cell(CellPropertySettings.flexcpData, row, col).GetValue(1)
        Else
            dataType = ""
        End If
    End Function

    ''' <summary>
    ''' Reads index 0, the dynamic field id. Cells without data give 0, which callers treat as "no
    ''' field".
    ''' </summary>
    Private Function dynamicFieldID(ByVal row As Integer, ByVal col As Integer) As Integer
        On Error Resume Next

        If Not (VsFlexStockRec.Cell(CellPropertySettings.flexcpData, row, col) Is Nothing) Then
            dynamicFieldID = VsFlexStockRec.Cell(CellPropertySettings.flexcpData, row, col).GetValue(0)
        Else
            dynamicFieldID = 0
        End If
    End Function

    ''' <summary>
    ''' Reads index 2, the calculation string, which checkForCombo also uses as a combo list or
    ''' lookup key.
    ''' </summary>
    Private Function calculationString(ByVal row As Integer, ByVal col As Integer) As String
        On Error Resume Next

        If Not (VsFlexStockRec.Cell(CellPropertySettings.flexcpData, row, col) Is Nothing) Then
            calculationString = VsFlexStockRec.Cell(CellPropertySettings.flexcpData, row, col).GetValue(2)
        Else
            calculationString = ""

        End If
    End Function

    'Returns True is calculations come back OK
    Public Function Validate_Renamed(Optional ByVal bjustswitch As Boolean = True) As Boolean 'Optional parameter actually switches locked to st calculations
        Dim lCalc As ClsCalculation
        Dim bOK As Boolean

        On Error GoTo ErrLabl
        ' When dirty with queued ids, runs the full calculation on them, passing bjustswitch
        ' through. With False it also clears the queue and runs DoCalulationDrops. On an error it
        ' rolls back the open transaction.
        Validate_Renamed = True

        bOK = True
        ' Clean forms and empty queues skip the calculation and return True.
        If mbDirty Then
            If Not mcolDynFieldIDsToCalc Is Nothing Then
                If mcolDynFieldIDsToCalc.Count > 0 Then
                    lCalc = New ClsCalculation
                    With lCalc
                        .YearID = mlYearID
                        .LocaleID = msLocaleID
                        .CalculationIDs = mcolDynFieldIDsToCalc
                        bOK = .DoCalculation(bjustswitch, Me, False, 0)
                        If Not bOK Then
                                Exit Function
                        End If
                    End With
                End If
                ' Deactivate passes True and keeps the queue for later; closing passes False,
                ' which consumes the queue.
                If bjustswitch = False Then
                    mcolDynFieldIDsToCalc = Nothing
                    Call DoCalulationDrops(mlYearID, msLocaleID, mlSubCategoryID, meMode)
                End If
            End If
        End If
        lCalc = Nothing
        Exit Function
ErrLabl:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        On Error Resume Next
        ' Errors are ignored here, because there may be no open transaction to roll back.
        ElriDorclsGlobal_definst.ADOGlobalConn.RollbackTrans()
        Exit Function
        Resume Next
    End Function

    Private Sub VsFlexStockRec_KeyDownEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles VsFlexStockRec.KeyDownEdit
        Dim lrowtotal As Integer
        Dim lcoltotal As Integer
        Dim lrowtotalend As Integer
        Dim lcoltotalend As Integer
        Dim lhorzright As Boolean
        Dim lhorzleft As Boolean
        Dim lvertup As Boolean
        Dim lvertdown As Boolean
        On Error GoTo ErrLabl
        ' Don't let CTRL key get through as a standard character
        Select Case eventArgs.KeyCode
            ' Arrow keys, Tab and Enter set a direction; Shift reverses Tab and Enter. Any other
            ' key leaves the selection as it is.
            Case System.Windows.Forms.Keys.Right
                lhorzright = True
            Case System.Windows.Forms.Keys.Left
                lhorzleft = True
            Case System.Windows.Forms.Keys.Up
                lvertup = True
            Case System.Windows.Forms.Keys.Down
                lvertdown = True
            Case System.Windows.Forms.Keys.Tab
                If eventArgs.Shift Then
                    lhorzleft = True
                Else
                    lhorzright = True
                End If
            Case System.Windows.Forms.Keys.Enter
                If eventArgs.Shift Then
                    lvertup = True
                Else
                    lvertdown = True
                End If
        End Select
        Dim hit As Boolean
        With Me.VsFlexStockRec
            Dim lRow0 As Integer = eventArgs.Row
            Dim lCol0 As Integer = eventArgs.Col
            ' The merged range of the starting cell; a target inside that same range does not
            ' count as a move.
            Call .GetMergedRange(eventArgs.Row, eventArgs.Col, lrowtotal, lcoltotal, lrowtotalend, lcoltotalend)

            'Loop until you either get a non-hidden row with an editable column in it
            'or you get back where you started (to prevent endless loops.
            Do
                ' Movement wraps at the edges: left from column 0 goes to the last column, and
                ' right from the last column goes to column 0.
                If lhorzleft Then
                    If .Col = 0 Then
                        .Col = .Cols - 1
                    Else : .Col -= 1
                    End If
                End If

                If lhorzright Then
                    If .Col = .Cols - 1 Then
                        .Col = 0
                    Else : .Col += 1
                    End If
                End If
                If lvertup Then
                    If .Row = 1 Then .Row = .Rows - 1 Else .Row -= 1
                End If
                ' Down from the last row wraps to row 1. If the increment does not move the
                ' selection, it tries two rows further.
                If lvertdown Then
                    If .Row = .Rows - 1 Then
                        .Row = 1
                    Else
                        Dim a As Integer = .Row
                        .Row += 1
                        If .Row = a Then .Row += 2
                    End If
                End If
                If .Col = -1 Then .Col = .Cols - 1
                Dim lRow As Integer
                Dim lCol As Integer
                Dim lRowEnd As Integer
                Dim lColEnd As Integer
                Call .GetMergedRange(.Row, .Col, lRow, lCol, lRowEnd, lColEnd)
                ' A candidate counts as a hit only if it lies outside the starting merged range
                ' and its row is visible. The loop ends on an editable hit, or when it comes back
                ' to the starting cell.
                hit = Not (lrowtotal = lRow And lcoltotal = lCol And lrowtotalend = lRowEnd And lcoltotalend = lColEnd) And Not (.RowHidden(.Row))
            Loop Until (hit And (.Cell(CellPropertySettings.flexcpBackColor, .Row, .Col) = System.Drawing.SystemColors.Window)) Or ((lRow0 = .Row And lCol0 = .Col))
        End With

        'stop the cursor jumping two cells
        If (lvertdown Or lhorzleft Or lhorzright Or lvertup) Then
            ' Marks the key handled so the grid does not move the selection a second time.
            eventArgs.Handled = True
        End If

Cleanup:
        Exit Sub
ErrLabl:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Cleanup
        Resume Next
    End Sub

    ''' <summary>
    ''' Column 0 takes any keys; other columns accept a key only when NumericKey approves it for the
    ''' current edit text and selection.
    ''' </summary>
    Private Sub VsFlexStockRec_KeyPressEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles VsFlexStockRec.KeyPressEdit
		'
		On Error GoTo ErrLabl
		If eventArgs.Col <> 0 Then eventArgs.Handled = Not NumericKey(eventArgs.KeyChar, VsFlexStockRec.EditText, VsFlexStockRec.EditSelStart, VsFlexStockRec.EditSelText)
Cleanup:
		Exit Sub
ErrLabl:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume Cleanup
		Resume Next
	End Sub
#End Region

#Region "Events"

#Region "Row Col Change"
	'
	' Any code to handle when the row/col changes
	'
	Private _refreshingGrid As Boolean
	''' <summary>
	''' On every move, opens the editor on editable cells straight away, with their combo list set,
	''' and clears any combo list elsewhere. Nothing happens while RefreshGrid is rebuilding or on
	''' hidden rows.
	''' </summary>
	Private Sub VsFlexStockRec_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VsFlexStockRec.RowColChange
		On Error GoTo ErrLabl
		If _refreshingGrid Then Exit Sub
		With VsFlexStockRec
			If .Rows > 0 Then
				' At least three rows are kept, so that the Rows − 3 jump below stays in range.
				If .Rows < 3 Then
					.Rows = 3
				End If
                ' Selecting the header row moves the selection to the third row from the bottom.
                If .Row = 0 Then
                    .Row = .Rows - 3
                End If
				If .Col > -1 Then
					If VsFlexStockRec.RowHidden(VsFlexStockRec.Row) Then Exit Sub 'don't do anything with hidden rows
					.Select(.Row, .Col)
					'
					If .Cell(CellPropertySettings.flexcpBackColor, .Row, .Col) = System.Drawing.SystemColors.Window Then
						' The combo list is set before EditCell, so the editor opens as a dropdown
						' when the cell has one.
						checkForCombo(.Row, .Col)
						.EditCell()
					Else
						' Clears the list so that the previous cell's dropdown does not carry
						' over.
						If .ComboList <> "" Then
							.ComboList = ""
						End If
					End If
				End If
			End If
		End With
		Exit Sub

ErrLabl:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & " vsFlexStockRec_RowColChange" & " - Source: " & Err.Source, MsgBoxStyle.Critical)
		Exit Sub
		Resume Next
	End Sub

#End Region


    ''' <summary>
    ''' Pipe-separated fertiliser descriptions, built on first use by checkForCombo and kept for the
    ''' form's lifetime.
    ''' </summary>
    Private msCombolist As String = ""
    ''' <summary>
    ''' Fertiliser description to Id, filled together with msCombolist.
    ''' </summary>
    Private comboMap As System.Collections.Specialized.ListDictionary = New System.Collections.Specialized.ListDictionary
    ''' <summary>
    ''' For a fertiliser combo, looks up the chosen product by Id and copies its N, P, K, S, Mg and
    ''' Ca into columns 8 to 13 of the current row, saving each. It works on the grid's current row
    ''' and column, not on a passed cell.
    ''' </summary>
    Private Function checkComboEdit() As Boolean
        Dim lRow As Integer
        Dim scombos As String
        Dim FertProdid As String
        Dim findval As Double
        Dim oCmd As Recordset
        Dim oFertQuery As ADODB.Command
        ' Cleared first; only a fertiliser combo sets it back to True.
        mbInCombo = False
        With VsFlexStockRec
            lRow = .Row
            scombos = dataType(.Row, .Col)
            ' The displayed description is turned back into the product Id through comboMap.
            FertProdid = comboMap(.TextMatrix(.Row, .Col))
            '.ComboList will be the Description from fert producty. Breed typem, Rearing sytem etc.

            If scombos.Contains("Fert") Then
                oFertQuery = New ADODB.Command
                oFertQuery.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
                ' The Id is passed as a parameter rather than put into the SQL text.
                oFertQuery.CommandText = "Select * from FertiliserProducts where ID = ?"
                oFertQuery.Parameters.Append(oFertQuery.CreateParameter("ID", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, , CInt(FertProdid)))
                oCmd = oFertQuery.Execute()
                oFertQuery = Nothing
                ' Empty nutrient fields become 0 through Val.
                If Not oCmd.EOF Then
                    VsFlexStockRec.set_TextMatrixFixed(lRow, 8, Val(oCmd.Fields("N").Value & ""))
                    VsFlexStockRec.set_TextMatrixFixed(lRow, 9, Val(oCmd.Fields("P").Value & ""))
                    VsFlexStockRec.set_TextMatrixFixed(lRow, 10, Val(oCmd.Fields("K").Value & ""))
                    VsFlexStockRec.set_TextMatrixFixed(lRow, 11, Val(oCmd.Fields("S").Value & ""))
                    VsFlexStockRec.set_TextMatrixFixed(lRow, 12, Val(oCmd.Fields("Mg").Value & ""))
                    VsFlexStockRec.set_TextMatrixFixed(lRow, 13, Val(oCmd.Fields("Ca").Value & ""))
                    ' Saves each nutrient cell so that the values and the queue match the grid.
                    For findval = 8 To 13
                        dealWithDynamicFields(lRow, findval)
                    Next
                End If
                mbInCombo = True
                oCmd.Close()
                oCmd = Nothing
            End If

        End With
    End Function

    ''' <summary>
    ''' Writes dblmult × dividend / divisor into the result cell, or blank when the divisor is 0 or
    ''' negative, and always saves the result. For example, 1000 × 12 / 4 = 3000.
    ''' </summary>
    Private Sub divideByAndSave(ByVal lrowresultant As Integer, ByVal lcolresultant As Integer, ByVal lrowdividend As Integer, ByVal lcoldividend As Integer, ByVal lrowdivisor As Integer, ByVal lcoldivisor As Integer, Optional ByVal dblmult As Double = 1)
        With VsFlexStockRec
            If .get_ValueMatrixFixed(lrowdivisor, lcoldivisor) > 0 Then
                .set_TextMatrixFixed(lrowresultant, lcolresultant, dblmult * .get_ValueMatrixFixed(lrowdividend, lcoldividend) / .get_ValueMatrixFixed(lrowdivisor, lcoldivisor))
            Else
                .set_TextMatrixFixed(lrowresultant, lcolresultant, "")
            End If
            Call dealWithDynamicFields(lrowresultant, lcolresultant)
        End With
    End Sub

#End Region

#Region "Property Procedures"

	''' <summary>
	''' Set by closeANDTidyup and Deactivate when recalculation fails, so the form counts as having
	''' unsaved calculations.
	''' </summary>
	Public Property Dirty() As Boolean
		Get
			Dirty = mbDirty
		End Get
		Set(ByVal Value As Boolean)
			mbDirty = Value
		End Set
	End Property


	''' <summary>
	''' Used to filter locale-specific rows, to fetch locale combos, and by every ClsCalculation the
	''' form creates.
	''' </summary>
	Public Property LocaleID() As String
		Get
			LocaleID = msLocaleID
		End Get
		Set(ByVal Value As String)
			msLocaleID = Value
		End Set
	End Property

	''' <summary>
	''' The six presence flags are only stored; closeANDTidyup passes them to StockrecOpen when it
	''' opens the fertiliser sheet.
	''' </summary>
	Public WriteOnly Property OtherPresent() As Boolean
		Set(ByVal Value As Boolean)
			mbOtherPresent = Value
		End Set
	End Property

	Public WriteOnly Property BeefPresent() As Boolean
		Set(ByVal Value As Boolean)
			mbBeefPresent = Value
		End Set
	End Property


	Public WriteOnly Property CropPresent() As Boolean
		Set(ByVal Value As Boolean)
			mbCropPresent = Value
		End Set
	End Property

	Public WriteOnly Property Other2Present() As Boolean
		Set(ByVal Value As Boolean)
			mbOther2Present = Value
		End Set
	End Property


	Public WriteOnly Property DairyPresent() As Boolean
		Set(ByVal Value As Boolean)
			mbDairyPresent = Value
		End Set
	End Property

	Public WriteOnly Property SheepPresent() As Boolean
		Set(ByVal Value As Boolean)
			mbSheepPresent = Value
		End Set
	End Property


	''' <summary>
	''' OtherName and Other2Name are passed to SubstituteTokens for the title and for text and combo
	''' cells.
	''' </summary>
	Public Property OtherName() As String
        Get
            OtherName = msOtherName
        End Get
        Set(ByVal Value As String)
            msOtherName = Value
        End Set
    End Property

    Public Property Other2Name() As String
        Get
            Other2Name = msOther2Name
        End Get
        Set(ByVal Value As String)
            msOther2Name = Value
        End Set
    End Property

    ''' <summary>
    ''' Read when the grid file name, the form settings key and the query parameter are built, so
    ''' set it before the form loads.
    ''' </summary>
    Public Property Mode() As EnumMode
        Get
            Mode = meMode
        End Get
        Set(ByVal Value As EnumMode)
            meMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before load: 0 makes RefreshGrid do nothing, and the value selects which
    ''' formulas doEdit runs.
    ''' </summary>
    Public WriteOnly Property SubCategoryID() As Integer
        Set(ByVal Value As Integer)
            mlSubCategoryID = Value
        End Set
    End Property

    ''' <summary>
    ''' Year passed to the query and to every ClsCalculation, and reused when closeANDTidyup opens
    ''' another sheet.
    ''' </summary>
    Public Property YearID() As Integer
        Get
            YearID = mlYearID
        End Get
        Set(ByVal Value As Integer)
            mlYearID = Value
        End Set
    End Property

    ''' <summary>
    ''' Only stored; SetupCell reads it on the next RefreshGrid, so a change has no effect until the
    ''' grid is rebuilt.
    ''' </summary>
    Public WriteOnly Property Locked() As Boolean
        Set(ByVal Value As Boolean)
            On Error GoTo ErrLabl
            mbLocked = Value

Cleanup:
            Exit Property
ErrLabl:
            Me.Cursor = System.Windows.Forms.Cursors.Default
            RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
            Resume Cleanup
        End Set
    End Property

#End Region


End Class
