' Runs a C1 FlexGrid (classic API) whose rows are split into up to five sections, each with its
' own calculation mode held in meMode. StartEdit lets only cells with the window back colour be
' edited and saves their text, and AfterEdit compares against that text. AfterEdit then picks the
' mode from the edited row, flags the later sections that need recalculating, and runs
' dealWithDynamicFields and doEdit inside one transaction on the global ADO connection. When the
' cursor moves into a different section after an edit, RowColChange calls closeANDTidyup,
' requeries mrsGridData and calls SubCategoryID. It then recalculates the flagged sections.
' PrintGridStockRec copies the visible rows into a new grid for a report.
Option Strict Off

Imports C1.Win.C1FlexGrid.Classic
Imports ElriDor
Imports ElriDor.ClsGlobal

Partial Public Class PasswordGrid
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Grid column indexes for crop figures; the crop data columns run from 20 to 28.
    ''' </summary>
    Public Enum CropCol
        cropColArea = 20
        cropColTotalsales = 21
        cropColPerAreaRevenue = 22
        cropColTotalYield = 23
        cropColPerAreaYield = 24
        cropColPerTonneRevenue = 25
        cropColEstimatedCosts = 26
        cropColNettReturn = 27
        cropColPerAreaNettReturn = 28
    End Enum
    ''' <summary>
    ''' Column indexes for the fertiliser grid. Column 19 is the first data column, and the nutrient
    ''' columns 27 to 32 are the ones checkComboEdit fills by literal number.
    ''' </summary>
    Public Enum FertCol
        ecolFARMGATENUTRIENTBALANCE = 19
        ecolTotalTonnes = 20
        ecolAreaApplied = 21
        ecolRateperArea = 22
        ecolMethodApplied = 23
        ecolAppliedOnTo = 24
        ecolTotalCost = 25
        ecolCostPerTonne = 26
        ecolN = 27
        ecolP = 28
        ecolK = 29
        ecolS = 30
        ecolMg = 31
        ecolCa = 32
    End Enum

    ''' <summary>
    ''' Holds the same values as FertCol, so ecolM here is column 31, the same as FertCol.ecolMg.
    ''' </summary>
    Private Enum eNutrientBalance
        ecolFARMGATENUTRIENTBALANCE = 19
        ecolTotalTonnes = 20
        ecolAreaApplied = 21
        ecolRateperArea = 22
        ecolMethodApplied = 23
        ecolAppliedOnTo = 24
        ecolTotalCost = 25
        ecolCostPerTonne = 26
        ecolN = 27
        ecolP = 28
        ecolK = 29
        ecolS = 30
        ecolM = 31
        ecolCa = 32

    End Enum
    ''' <summary>
    ''' Columns of the fertiliser-applied section: the nutrients sit in 20 to 25 and the area in 26,
    ''' which differs from the nutrient-balance layout.
    ''' </summary>
    Private Enum eFertApplied
        ecolFERTILISERAPPLIED = 19
        ecolN = 20
        ecolP = 21
        ecolK = 22
        ecolS = 23
        ecolM = 24
        ecolCa = 25
        ecolArea = 26
    End Enum

    ''' <summary>
    ''' Column indexes for the wool section, in columns 20 to 26.
    ''' </summary>
    Private Enum eWool
        PercentAnnualClipCol = 20
        NumberShornCol = 21
        TotalSalesCol = 22
        PerHeadValCol = 23
        TotalWeightCol = 24
        PerHeadWgtCol = 25
        PerWgtValuCol = 26
    End Enum

    <System.Runtime.InteropServices.ProgId("YearStartChangeEventArgs_NET.YearStartChangeEventArgs")>
    Public NotInheritable Class YearStartChangeEventArgs

        Inherits EventArgs
        Public StartMonth As Integer

        Public Sub New(ByVal startmonth As Integer)
            MyBase.New()
            Me.StartMonth = startmonth

        End Sub


    End Class
    ''' <summary>
    ''' Cancel is copied from the ByRef argument when the object is built, so setting the field
    ''' later does not change the caller's variable.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("BeforeEditEventArgs_NET.BeforeEditEventArgs")>
    Public NotInheritable Class BeforeEditEventArgs

        Inherits EventArgs
        Public Row As Integer
        Public Col As Integer
        Public Cancel As Boolean

        Public Sub New(ByVal row As Integer, ByVal col As Integer, ByRef cancel As Boolean)
            MyBase.New()
            Me.Row = row
            Me.Col = col
            Me.Cancel = cancel

        End Sub


    End Class
    <System.Runtime.InteropServices.ProgId("AfterEditEventArgs_NET.AfterEditEventArgs")>
    Public NotInheritable Class AfterEditEventArgs

        Inherits EventArgs
        Public Row As Integer
        Public Col As EnumPasswordGridInfoColumns

        Public Sub New(ByVal row As Integer, ByVal col As EnumPasswordGridInfoColumns)
            MyBase.New()
            Me.Row = row
            Me.Col = col


        End Sub


    End Class
    ''' <summary>
    ''' bFinished is a copy taken at construction, so changing it later does not write back through
    ''' the ByRef argument.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("FinishedEventArgs_NET.FinishedEventArgs")>
    Public NotInheritable Class FinishedEventArgs

        Inherits EventArgs
        Public bFinished As Boolean

        Public Sub New(ByRef bfinished As Boolean)
            MyBase.New()
            Me.bFinished = bfinished

        End Sub


    End Class
    <System.Runtime.InteropServices.ProgId("NotesEnteredEventArgs_NET.NotesEnteredEventArgs")>
    Public NotInheritable Class NotesEnteredEventArgs
        Inherits EventArgs
        Public sNotes As String = ""

        Public Sub New(ByVal snotes As String)
            MyBase.New()
            Me.sNotes = snotes

        End Sub
    End Class
    ''' <summary>
    ''' Password is copied when the object is built; the ByRef parameter does not tie the field to
    ''' the caller's variable.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("PasswordEnteredEventArgs_NET.PasswordEnteredEventArgs")>
    Public NotInheritable Class PasswordEnteredEventArgs
        Inherits EventArgs
        Public Password As String = ""

        Public Sub New(ByRef password As String)
            MyBase.New()
            Me.Password = password

        End Sub
    End Class
    <System.Runtime.InteropServices.ProgId("AfterUserResizeEventArgs_NET.AfterUserResizeEventArgs")>
    Public NotInheritable Class AfterUserResizeEventArgs
        Inherits EventArgs
        Public Row As Integer
        Public Col As EnumPasswordGridInfoColumns

        Public Sub New(ByVal row As Integer, ByVal col As EnumPasswordGridInfoColumns)
            MyBase.New()
            Me.Row = row
            Me.Col = col


        End Sub


    End Class

    Public Delegate Sub AfterEditEventHandler(ByVal Sender As Object, ByVal e As PasswordGrid.AfterEditEventArgs)
    Public Delegate Sub AfterUserResizeEventHandler(ByVal Sender As Object, ByVal e As PasswordGrid.AfterUserResizeEventArgs)
    Public Delegate Sub BeforeEditEventHandler(ByVal Sender As Object, ByVal e As PasswordGrid.BeforeEditEventArgs)
    Public Delegate Sub ChangePasswordEventHandler(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub CloseButtonEventHandler(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub ComparisonYearsChangedEventHandler(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub FinishedEventHandler(ByVal Sender As Object, ByVal e As PasswordGrid.FinishedEventArgs)
    Public Delegate Sub NotesEnteredEventHandler(ByVal Sender As Object, ByVal e As PasswordGrid.NotesEnteredEventArgs)
    Public Delegate Sub PasswordEnteredEventHandler(ByVal Sender As Object, ByVal e As PasswordGrid.PasswordEnteredEventArgs)
    Public Delegate Sub YearStartChangeEventHandler(ByVal Sender As Object, ByVal e As PasswordGrid.YearStartChangeEventArgs)

    ''' <summary>
    ''' The values are powers of two, so settings can be combined with Or and tested with And; for
    ''' example Font_Bold Or ForColor_Red gives 80.
    ''' </summary>
    Public Enum EnumCellPropertySettings
        Normal = 0
        Alignment_Right = 1
        BackColor_Highlight = 2
        BackColor_Editable = 4
        BackColor_Gray = 8
        Font_Bold = 16
        Font_Underline = 32
        ForColor_Red = 64
        ForColor_Blue = 128
        ForColor_Financial = 256
        ForColor_Physical = 512
    End Enum
    ''' <summary>
    ''' Members without a value count up from 0, so colStockTypeID is 17 and colLastInfo is an alias
    ''' for it. colDynamicFieldName is 18 and coleditable is 19, which is the first visible data
    ''' column used by the loops and column enums. colEditableLast is fixed at 32.
    ''' </summary>
    Public Enum EnumPasswordGridInfoColumns
        colHeading
        colToolTipText
        colFormatType
        colLocked
        colValidationTypeID
        colLocaleField
        colDynamicFieldID
        colOrder
        colCalculationID
        colCalculation
        colMonthsCalculation
        colMonth12Calculation
        colMonth13Calculation
        colMonthlyPercentages
        colHideLeftCols
        colHideRightCols
        colStored
        colStockTypeID
        colLastInfo = colStockTypeID
        colDynamicFieldName
        coleditable
        colEditableLast = 32
    End Enum
    Public Enum EnumPasswordSection
        psGeneralFinanical = 1
        psOther = 2
    End Enum
    Public Enum EnumOperatingMode
        emUserinteraction = 0
        emAutoForImports = 1
    End Enum
    Public Enum EnumPasswordGridMode
        gmGrid = 1
        gmDisplayNotes = 2
        gmDisplayChart = 3
        gmDisplayGst = 4
        gmDisplayIncomeTax = 5
        gmDisplayStockRecBtns = 6
        gmDisplayDotReport = 7
    End Enum

    ''' <summary>
    ''' The stock sections use multiples of 100 and the fertiliser sections add 1. closeANDTidyup
    ''' casts the value to FrmStockReconcil.EnumMode, so the numbers must match that enum.
    ''' </summary>
    Public Enum EnumMode
        emodStockRec = 100
        emodSales = 200
        emodPurchases = 300
        emodReprodAndDeaths = 400
        emodWoolFibre = 500
        eModFertNutBalance = 101
        eModFertApplied = 201
        eModFertImportedFeed = 301
        eModFertExportedFeed = 401
    End Enum

    'Start Row of each section

    Private Sub doEdit(ByVal row As Integer, ByVal col As Integer)

        Dim sType As String = ""

        On Error GoTo doEditError

        ' The cell's type string drives this routine; the substrings "ComboFert", "MergeUp" and
        ' "MergeDown" each change what happens next.
        sType = dataType(row, col)

        ' After a combo edit, checkComboEdit clears mbInCombo and loads fertiliser nutrients.
        ' Cells whose type contains "ComboFert" then skip the dynamic-field call here.
        If mbInCombo Then
            checkComboEdit()

            'hack for fert crp....
            If sType.Contains("ComboFert") Then GoTo badfix

            dealWithDynamicFields(row, col)
        End If

badfix:

        With VSFlexGrid1
            Dim current = .TextMatrix(row, col)
            Dim below = If(row + 1 < .Rows, .TextMatrix(row + 1, col), "")

            ' A merged pair shares one value: it is copied into the row above or below, and that
            ' row's dynamic field is processed too, so both halves stay in step.
            If sType.Contains("MergeUp") Then
                .set_TextMatrixFixed(row - 1, col, .get_ValueMatrixFixed(row, col))
                dealWithDynamicFields(row - 1, col)
            ElseIf sType.Contains("MergeDown") Then
                .set_TextMatrixFixed(row + 1, col, .get_ValueMatrixFixed(row, col))
                dealWithDynamicFields(row + 1, col)
            End If

            Dim newTopVal = .TextMatrix(row, col)
            Dim newBotVal = If(row + 1 < .Rows, .TextMatrix(row + 1, col), "")


            ' Calculations run only for cells with the window back colour, which is the same
            ' editable test that StartEdit uses.
            If CType(.Cell(CellPropertySettings.flexcpBackColor, row, col), Color) = SystemColors.Window Then
                ' The crop subcategory always uses its own calculation, whatever meMode holds.
                If mlSubCategoryID = CROP_SUBCATID Then
                    gridCalcs_Crops(row, col)
                Else
                    Select Case meMode
                        Case EnumMode.emodStockRec
                            gridCalcs_StockReconcil(row, col, sType)
                        Case EnumMode.emodSales
                            ' The numbers passed here (2 and 3 for sales and purchases, 3 and 4
                            ' for imported and exported feed) match the section numbers that
                            ' RowColChange and AfterEdit use for the same rows.
                            gridCalcs_SalesAndPurchases(row, col, 2)
                        Case EnumMode.emodPurchases
                            gridCalcs_SalesAndPurchases(row, col, 3)
                        Case EnumMode.emodReprodAndDeaths
                            gridCalcs_ReprodAndDeaths(row)
                        Case EnumMode.emodWoolFibre
                            gridCalcs_WoolFibre(row, col)
                        Case EnumMode.eModFertNutBalance
                            gridCalcs_FertNutrientBal(row)
                        Case EnumMode.eModFertApplied
                            gridCalcs_FertApplied()
                        Case EnumMode.eModFertImportedFeed
                            gridCalcs_FertImportedExported(3)
                        Case EnumMode.eModFertExportedFeed
                            gridCalcs_FertImportedExported(4)
                    End Select
                End If
            End If
        End With

        Exit Sub

doEditError:
        ' The error is copied before logging so that the same number, source and text can be
        ' raised again to AfterEdit, whose handler rolls the transaction back.
        Dim editErrNumber As Integer = Err.Number
        Dim editErrSource As String = Err.Source
        Dim editErrDescription As String = Err.Description
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "DoEdit" & vbCr & "Line Number: " & Erl(), vbCritical)
        Err.Raise(editErrNumber, editErrSource, editErrDescription)
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Clears mbInCombo and maps the shown combo text to an ID through comboMap. For fertiliser
    ''' cells it reads that product's N, P, K, S, Mg and Ca into columns 27 to 32 and runs each one
    ''' through dealWithDynamicFields.
    ''' </summary>
    Private Function checkComboEdit() As Boolean

        mbInCombo = False

        With VSFlexGrid1

            Dim row As Integer

            row = .Row

            Dim sType = dataType(.Row, .Col)
            Dim ID As String = comboMap(CStr(.TextMatrix(.Row, .Col)))

            If sType.Contains("Fert") Then
                Dim rs As ADODB.Recordset
                rs = New ADODB.Recordset
                ' If the product is not found, no columns are written. A null field becomes an
                ' empty string through the & "" concatenation, so Val turns it into 0.
                rs.Open("Select * from FertiliserProducts where ID = " & Val(ID), ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockBatchOptimistic)
                If Not rs.EOF Then
                    VSFlexGrid1.set_TextMatrixFixed(row, 27, Val(rs.Fields("N").Value & ""))
                    VSFlexGrid1.set_TextMatrixFixed(row, 28, Val(rs.Fields("P").Value & ""))
                    VSFlexGrid1.set_TextMatrixFixed(row, 29, Val(rs.Fields("K").Value & ""))
                    VSFlexGrid1.set_TextMatrixFixed(row, 30, Val(rs.Fields("S").Value & ""))
                    VSFlexGrid1.set_TextMatrixFixed(row, 31, Val(rs.Fields("Mg").Value & ""))
                    VSFlexGrid1.set_TextMatrixFixed(row, 32, Val(rs.Fields("Ca").Value & ""))

                    For col2 As Double = 27 To 32
                        dealWithDynamicFields(row, CInt(col2))
                    Next

                End If

                ' The flag is set back to True after a fertiliser lookup, so the next doEdit still
                ' treats the cell as a combo edit.
                mbInCombo = True
                rs.Close()
                rs = Nothing
            End If

        End With
    End Function
    ''' <summary>
    ''' Builds a copy of the grid for a report with three leading columns for flags. Hidden rows are
    ''' dropped, and merged or repeated values are blanked so that each one prints once.
    ''' </summary>
    Public Sub PrintGridStockRec(Optional ByVal immediatePdfSaveLocation As String = Nothing)
        Dim rep As CalroMex.ReportGrid
        Dim newGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

        Dim newRow As Integer

        On Error GoTo PrintGrid_Error

        Dim oldCursor = Cursor
        Cursor = Cursors.WaitCursor

        rep = New CalroMex.ReportGrid(ElriDorclsGlobal_definst)
        newGrid = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

        ' Source column c maps to c + 3 - 19. Column 19 therefore lands in column 3, and a
        ' 33-column grid (0 to 32) gives 17 columns.
        newGrid.Cols = VSFlexGrid1.Cols + 3 - CInt(EnumPasswordGridInfoColumns.coleditable)
        ' Rows is set to the full source count, but newRow only advances for visible rows, so any
        ' rows left over at the end stay empty.
        newGrid.Rows = VSFlexGrid1.Rows

        newRow = 0
        For row = 0 To VSFlexGrid1.Rows - 1
            If Not VSFlexGrid1.RowHidden(row) Then
                ' A highlighted row is marked with "-1" in column 0 and "Highlight" in column 2 of
                ' the copy.
                If dataType(row, 19).Contains("Highlight") Then
                    newGrid.set_TextMatrixFixed(newRow, 0, "-1")
                    newGrid.set_TextMatrixFixed(newRow, 2, "Highlight")
                End If

                For col = 19 To VSFlexGrid1.Cols - 1
                    ' The MergeDown half of a merged pair prints blank, so the shared value shows
                    ' once.
                    If dataType(row, col).Contains("MergeDown") Then
                        newGrid.set_TextMatrixFixed(newRow, col + 3 - CInt(EnumPasswordGridInfoColumns.coleditable), "")
                    ElseIf dataType(row, col).Contains("MergeRight") Then

                        ' In the last column there is no neighbour to compare with, so a
                        ' MergeRight cell there prints blank.
                        If col + 1 = VSFlexGrid1.Cols Then

                            newGrid.set_TextMatrixFixed(newRow, col + 3 - CInt(EnumPasswordGridInfoColumns.coleditable), "")
                        Else
                            ' A cell equal to its right neighbour is blanked, so a run across
                            ' columns prints once, in its last cell. For example, "A","A","A"
                            ' prints as "","","A".
                            If VSFlexGrid1.TextMatrix(row, col) = VSFlexGrid1.TextMatrix(row, col + 1) Then
                                newGrid.set_TextMatrixFixed(newRow, col + 3 - CInt(EnumPasswordGridInfoColumns.coleditable), "")
                            Else
                                newGrid.set_TextMatrixFixed(newRow, col + 3 - CInt(EnumPasswordGridInfoColumns.coleditable), VSFlexGrid1.TextMatrix(row, col))
                            End If
                        End If
                    Else
                        newGrid.set_TextMatrixFixed(newRow, col + 3 - CInt(EnumPasswordGridInfoColumns.coleditable), VSFlexGrid1.TextMatrix(row, col))
                    End If
                Next
                newRow = newRow + 1
            End If
        Next

        rep.Grid = newGrid
        rep.Monthly = False
        rep.HiddenColumns = 2
        rep.ReportHeader = "Reconciliation"
        rep.OwnerName = msOwnerName
        rep.FarmName = msFarmName

        Dim frpPrint As New CalroMex.FrmPrint With {
            .ReportToPreview = rep,
            .ImmediatePdfSaveLocation = immediatePdfSaveLocation}

        ' ShowDialog is modal, so the form is disposed only after the user closes the preview.
        frpPrint.ShowDialog()
        frpPrint.Dispose()

        rep = Nothing
        newGrid = Nothing

PrintGrid_Exit:
        Cursor = oldCursor
        Exit Sub

' The error is logged, and Resume PrintGrid_Exit then puts back the cursor that was saved at the
' start.
PrintGrid_Error:
        Cursor = Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, vbCritical)
        Resume PrintGrid_Exit

    End Sub
    Private Sub closeANDTidyup()

        ' moCalc is asked to UpdateAll once and then released, so a second call skips this step.
        If Not moCalc Is Nothing Then
            moCalc.UpdateAll()

            moCalc = Nothing
        End If

        ' meMode is cast to the form's mode enum here, so callers set meMode before calling this
        ' routine.
        If mcolDynFieldIDsToCalc Is Nothing Then
            'deals with doing a dynamic calc on a import/export
            DoCalulationDrops(mlYearID, msLocaleID, mlSubCategoryID, CType(meMode, FrmStockReconcil.EnumMode))
        Else

            'Recalc all dynamics
            If Not Validate_Renamed(False) Then

                Dirty = True
            End If

        End If

    End Sub
    ''' <summary>
    ''' Cancelling here stops the editor opening on any cell that is not window-coloured. The saved
    ''' text lets AfterEdit detect a real change.
    ''' </summary>
    Private Sub VsFlexStockRec_StartEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs)

        If CType(VSFlexGrid1.Cell(CellPropertySettings.flexcpBackColor, eventArgs.Row, eventArgs.Col), Color) <> SystemColors.Window Then
            eventArgs.Cancel = True
            Exit Sub
        End If

        msBeforeEdit = VSFlexGrid1.TextMatrix(eventArgs.Row, eventArgs.Col)

    End Sub

    Private Sub VsFlexStockRec_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        On Error GoTo RowColChangeError

        ' Setting .Rows or .Row below raises this event again. The flag makes those nested calls
        ' return at once.
        If _refreshingGrid Then Exit Sub

        With VSFlexGrid1

            Dim row = .Row
            Dim col = .Col

            If .Rows > 0 Then

                Dim oldRowState As Boolean = _refreshingGrid
                ' The grid is kept at three or more rows, so Rows - 3 below never goes negative.
                If .Rows < 3 Then

                    _refreshingGrid = True
                    .Rows = 3
                    _refreshingGrid = oldRowState

                End If

                ' Row 0 is not used for editing, so the cursor is moved to the third row from the
                ' end.
                If .Row = 0 Then

                    _refreshingGrid = True
                    .Row = .Rows - 3
                    row = .Row
                    _refreshingGrid = oldRowState

                End If

                If .Col > -1 Then
                    If .RowHidden(.Row) Then Exit Sub
                    Dim bRecalcneeded As Boolean
                    Dim bReRequry As Boolean

                    ' Sections are tested from the bottom up, and _section5Start of -1 means there
                    ' is no wool section. In each branch, leaving another section that was edited
                    ' (_currentSection of -1 means none yet) tidies up, requeries and reloads
                    ' through SubCategoryID before the new section is recorded.
                    If .Row >= _section5Start And _section5Start <> -1 Then
                        If (_currentSection <> 5) And (_currentSection <> -1) And _sectionEdited Then
                            closeANDTidyup()

                            mrsGridData.Requery()
                            SubCategoryID(mlSubCategoryID, mlCategoryID, True)
                            _sectionEdited = False
                            bReRequry = True
                        End If
                        _currentSection = 5
                    ElseIf .Row >= _section4Start Then
                        If (_currentSection <> 4) And (_currentSection <> -1) And _sectionEdited Then
                            closeANDTidyup()

                            mrsGridData.Requery()
                            SubCategoryID(mlSubCategoryID, mlCategoryID, True)
                            _sectionEdited = False

                            bReRequry = True
                        End If
                        _currentSection = 4

                    ElseIf .Row >= _section3Start Then
                        If (_currentSection <> 3) And (_currentSection <> -1) And _sectionEdited Then
                            closeANDTidyup()

                            mrsGridData.Requery()
                            SubCategoryID(mlSubCategoryID, mlCategoryID, True)
                            _sectionEdited = False
                            bReRequry = True
                        End If
                        _currentSection = 3
                    ElseIf .Row >= _section2Start Then
                        If (_currentSection <> 2) And (_currentSection <> -1) And _sectionEdited Then
                            closeANDTidyup()

                            mrsGridData.Requery()
                            SubCategoryID(mlSubCategoryID, mlCategoryID, True)
                            _sectionEdited = False
                            bReRequry = True
                        End If
                        _currentSection = 2
                    Else
                        If (_currentSection <> 1) And (_currentSection <> -1) And _sectionEdited Then
                            closeANDTidyup()

                            mrsGridData.Requery()
                            SubCategoryID(mlSubCategoryID, mlCategoryID, True)
                            _sectionEdited = False
                            bReRequry = True
                        End If
                        _currentSection = 1
                    End If

                    ' Only after a reload are the sections flagged by AfterEdit recalculated.
                    ' meMode is set before each reCalcCells, and the last one set is the mode that
                    ' closeANDTidyup receives below.
                    If bReRequry Then
                        ' Subcategory 2360 is the fertiliser layout, where only section 2 depends
                        ' on edits in section 1.
                        If mlSubCategoryID = 2360 Then
                            If _section2ReCalc Then
                                meMode = EnumMode.eModFertApplied
                                reCalcCells(_section2Start + 3, 20, _section3Start - 1, .Cols - 1)
                                bRecalcneeded = True

                                _section2ReCalc = False
                            End If
                        Else
                            If _section2ReCalc Then
                                meMode = EnumMode.emodSales
                                ' Rows start a few rows below the section start (5 here, 3 for
                                ' fertiliser and reproduction), and columns start at 20. For
                                ' example, with sections 2 and 3 starting at rows 10 and 30, rows
                                ' 15 to 29 are recalculated.
                                reCalcCells(_section2Start + 5, 20, _section3Start - 1, .Cols - 1)
                                bRecalcneeded = True

                                _section2ReCalc = False
                            End If
                            If _section3ReCalc Then
                                meMode = EnumMode.emodPurchases
                                reCalcCells(_section3Start + 5, 20, _section4Start - 1, .Cols - 1)
                                bRecalcneeded = True
                                _section3ReCalc = False
                            End If
                            If _section4ReCalc Then
                                meMode = EnumMode.emodReprodAndDeaths
                                ' With no wool section, the reproduction section runs to the last
                                ' grid row.
                                If _section5Start = -1 Then
                                    reCalcCells(_section4Start + 3, 20, VSFlexGrid1.Rows - 1, VSFlexGrid1.Cols - 1)
                                Else
                                    reCalcCells(_section4Start + 3, 20, _section5Start - 1, VSFlexGrid1.Cols - 1)
                                End If
                                bRecalcneeded = True
                                _section4ReCalc = False
                            End If
                            If _section5ReCalc Then
                                meMode = EnumMode.emodWoolFibre

                                reCalcCells(_section5Start + 5, 20, .Rows - 1, .Cols - 1)

                                bRecalcneeded = True
                                _section5ReCalc = False
                            End If
                        End If

                    End If

                    ' Recalculated values go through a second tidy-up and requery so that
                    ' mrsGridData reflects them.
                    If bReRequry And bRecalcneeded Then
                        closeANDTidyup()
                        mrsGridData.Requery()

                    End If

                    ' Restores the selection saved at the start, or the row moved to above,
                    ' because the reload and recalculation may have moved it.
                    .Select(row, col)

                    ' An editable cell gets its combo list and opens its editor straight away. A
                    ' locked cell has any leftover combo list cleared so that no drop-down
                    ' appears.
                    If CType(.Cell(CellPropertySettings.flexcpBackColor, .Row, .Col), Color) = SystemColors.Window Then

                        checkForComboStockRec(.Row, .Col)
                        .EditCell()
                    ElseIf .ComboList <> "" Then
                        .ComboList = ""
                    End If

                End If

            End If
        End With


        Exit Sub

RowColChangeError:
        Cursor = Cursors.Default
        RecordError(Err.Description & vbCrLf & " vsFlexStockRec_RowColChange - Source: " & Err.Source, vbCritical)
        Exit Sub
        Resume Next
    End Sub
    Private Sub VsFlexStockRec_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs)

        If VSFlexGrid1.RowHidden(eventArgs.Row) Then Exit Sub
        On Error GoTo asdfError

        ' If the old and new text format to the same fixed value, only the formatting changed. The
        ' original text is put back (translated if needed) and nothing is recalculated.
        If ElriDorclsGlobal_definst.FixedFormat(msBeforeEdit) = ElriDorclsGlobal_definst.FixedFormat(RemoveExtraDecimals(VSFlexGrid1.TextMatrix(eventArgs.Row, eventArgs.Col))) Then
            VSFlexGrid1.set_TextMatrixFixed(eventArgs.Row, eventArgs.Col, TranslationHelper.TranslateIfNecessary(msBeforeEdit))
            Exit Sub
        End If

        With VSFlexGrid1
            If msBeforeEdit = .TextMatrix(eventArgs.Row, eventArgs.Col) Then Exit Sub

            ' Marks the section as edited, so the next move into another section in RowColChange
            ' triggers the tidy-up and reload.
            _sectionEdited = True

            ' For crop rows meMode is left as it is, because doEdit sends crop cells to
            ' gridCalcs_Crops whatever the mode.
            If mlSubCategoryID = CROP_SUBCATID Then
            Else
                ' The fertiliser layout has four sections, and an edit in the first one flags only
                ' section 2 for recalculation.
                If mlSubCategoryID = 2360 Then
                    'FERT
                    If eventArgs.Row >= _section4Start Then
                        meMode = EnumMode.eModFertExportedFeed

                    ElseIf eventArgs.Row >= _section3Start Then
                        meMode = EnumMode.eModFertImportedFeed

                    ElseIf eventArgs.Row >= _section2Start Then
                        meMode = EnumMode.eModFertApplied

                    Else
                        meMode = EnumMode.eModFertNutBalance
                        _section2ReCalc = True
                    End If
                Else

                    ' In the stock layout, an edit in the first section flags every later section,
                    ' and section 5 only when it exists.
                    If eventArgs.Row >= _section5Start And _section5Start <> -1 Then
                        meMode = EnumMode.emodWoolFibre
                    ElseIf eventArgs.Row >= _section4Start Then
                        meMode = EnumMode.emodReprodAndDeaths
                    ElseIf eventArgs.Row >= _section3Start Then
                        meMode = EnumMode.emodPurchases
                    ElseIf eventArgs.Row >= _section2Start Then
                        meMode = EnumMode.emodSales
                    Else
                        meMode = EnumMode.emodStockRec
                        _section2ReCalc = True
                        _section3ReCalc = True
                        _section4ReCalc = True
                        If _section5Start <> -1 Then
                            _section5ReCalc = True
                        End If
                    End If
                End If
            End If

            ' A lone "-" is stored as 0, so the calculations get a number.
            If .TextMatrix(eventArgs.Row, eventArgs.Col) = "-" Then
                .set_TextMatrixFixed(eventArgs.Row, eventArgs.Col, "0")

            End If

            ' BeginTrans must come before dealWithDynamicFields and doEdit, so that their writes
            ' are committed together. Errors raised inside doEdit are recorded by its own handler
            ' and passed on here, so the transaction is rolled back.
            ElriDorclsGlobal_definst.ADOGlobalConn.BeginTrans()

            dealWithDynamicFields(eventArgs.Row, eventArgs.Col)
            ' Cleared before doEdit, so a later AfterEdit cannot compare against text from this
            ' edit.
            msBeforeEdit = ""


            doEdit(eventArgs.Row, eventArgs.Col)
        End With

        ElriDorclsGlobal_definst.ADOGlobalConn.CommitTrans()

        Exit Sub

' Any error after BeginTrans lands here, including one re-raised from doEdit. All writes made
' since BeginTrans are rolled back together.
asdfError:

        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "vsFlexStockRec_AfterEdit" & vbCr & "Line Number: " & Erl(), vbCritical)
        ElriDorclsGlobal_definst.ADOGlobalConn.RollbackTrans()

        Exit Sub
        Resume Next
    End Sub
End Class
