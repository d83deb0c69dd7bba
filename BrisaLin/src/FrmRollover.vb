' Lets the user scale last year's primary stock numbers and effective area into a copy/rollover
' year, one stock category tab at a time, and then writes the chosen scaling factors to the
' database. The caller sets OldYearID, NewYearID, LocaleID, the presence flags and the two custom
' category names, and then calls LoadRecord before showing the form. LoadRecord is the only place
' that fills mADOrs and moCalculation, and Load, tab switching, editing and OK all depend on them.
' The Stock_PrimaryNumbers recordset is filtered per tab, loaded into FlexStockAndArea, and edited
' there; AfterEdit and subTotal recompute the New Year, Increase and % Increase cells and save the
' new values through moCalculation, and workOutTotals re-sums every category for the total labels.
' OK runs Rollover_ScalarUpdate once for each present category and once for all categories, and
' the caller reads Cancelled and IsAreaEdited afterwards.
Option Explicit On

Imports ElriDor.clsGlobal
Imports ElriDor.clsGlobal.EstStockType
Imports ElriDor.TranslationHelper
Imports ElriDor.ClsSettings
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid.Classic.CellPropertySettings

Friend Class FrmRollover
    Inherits System.Windows.Forms.Form

    Private Const TabStripTop_BACKCOLOUR As Integer = &HC0E0FF
    Private Const TabStripTop_ACTIVE_COLOUR As Integer = &H80FF ' Orange

    Private MbHasAreaChanged As Boolean
    ''' <summary>
    ''' Running totals written by workOutTotals: the area pair sums partition 1 rows and the stock
    ''' pair sums partition 5 rows. CmdOK_Click reuses them for the all-category factors.
    ''' </summary>
    Private MdblTotalArea As Double
    Private MdblTotalAreaInc As Double
    Private MdblTotalStock As Double
    Private MdblTotalStockInc As Double
    ''' <summary>
    ''' Set by the caller before the form loads. They decide which tabs survive in Load and which
    ''' categories CmdOK_Click writes.
    ''' </summary>
    Private MbDairyPresent As Boolean
    Private MbCropPresent As Boolean
    Private MbOther2Present As Boolean
    Private MbOtherPresent As Boolean
    Private MbBeefPresent As Boolean
    Private MbSheepPresent As Boolean

    ''' <summary>
    ''' Held already translated, because the OtherName/Other2Name setters translate. They become the
    ''' tab captions for the two custom categories, and TabStripTop_TabPageActivate matches captions
    ''' back against them.
    ''' </summary>
    Private MsOtherName As String = ""
    Private MsOther2Name As String = ""

    ''' <summary>
    ''' Created in LoadRecord for the new year. AfterEdit and CmdOK_Click write dynamic field values
    ''' through it.
    ''' </summary>
    Private moCalculation As ClsCalculation
    ''' <summary>
    ''' Result of Stock_PrimaryNumbers for the old and new year, kept open for the life of the form.
    ''' Its Filter is shared state: Load, TabStripTop_TabPageActivate and workOutTotals each set it
    ''' before reading.
    ''' </summary>
    Private mADOrs As ADODB.Recordset
    Private mlOldYearID As Integer
    Private mlNewYearID As Integer
    Private msLocaleID As String = ""

    Private mbCancelled As Boolean = True

    ''' <summary>
    ''' Set when the user edits the effective area row, cleared at the end of Load, and exposed as
    ''' IsAreaEdited.
    ''' </summary>
    Private mbAreaChanged As Boolean

    ''' <summary>
    ''' Fixed top rows of the grid. Row 1 holds the effective area and row 3 the total stock. Rows
    ''' from rowblank2 downwards are the individual lines that subTotal scales by row 3's
    ''' percentage.
    ''' </summary>
    Private Enum enumGrdRows
        rowHeader = 0
        rowEffectiveArea = 1
        rowBlank1 = 2
        rowTotalStock = 3
        rowblank2 = 4
    End Enum

    ''' <summary>
    ''' Column positions must match the field order that LoadArray writes from GetRows.
    ''' colHeadingFormat carries flag letters (H, B, I, P) and, after a "!", a comma-separated list
    ''' of dynamic field IDs.
    ''' </summary>
    Private Enum enumGrdCols
        colOrder = 0
        colStock = 1
        colDynamicFieldYearID = 2
        colDynamicFieldID = 3
        colCalcFieldName = 4
        colOldYear = 5
        colNewYear = 6
        colIncrease = 7
        colPercentIncrease = 8
        colHeadingFormat = 9
        colCalculationID = 10
        colOrder2 = 11
    End Enum

    ''' <summary>
    ''' InitializeLblLabels runs after InitializeComponent, so the control array points at labels
    ''' that already exist.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        InitializeLblLabels()
    End Sub

    ''' <summary>
    ''' Disposes the form once it has closed. frmRollover_Closed handles the same event and drops
    ''' the recordset and calculation references.
    ''' </summary>
    Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        Dispose(True)
    End Sub

    ''' <summary>
    ''' Only indices 0, 1 and 3 of LblLabels are filled; index 2 is left unset.
    ''' </summary>
    Public Sub InitializeLblLabels()
        LblLabels(1) = _lblLabels_1
        LblLabels(0) = _lblLabels_0
        LblLabels(3) = _lblLabels_3
    End Sub

    Private Sub frmRollover_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        moCalculation = Nothing
        mADOrs = Nothing
    End Sub

    ''' <summary>
    ''' Must run after OldYearID, NewYearID and LocaleID are set, and before the form is shown,
    ''' because Load filters mADOrs straight away. Errors are logged and the cursor is restored, but
    ''' mADOrs may then still be Nothing.
    ''' </summary>
    Public Sub LoadRecord()

        On Error GoTo PROC_ERR

        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        'get Old Year - All Stock Categories

        Dim objCmd As New ADODB.Command

        With objCmd
            .ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
            .CommandText = "Stock_PrimaryNumbers"
            ' Parameters are positional: old year first, then new year.
            mADOrs = .Execute(, New Object() {mlOldYearID, mlNewYearID})
        End With

        moCalculation = New ClsCalculation
        With moCalculation
            .LocaleID = msLocaleID
            .YearID = mlNewYearID
        End With

        ' The token table is fetched with the locale and the two custom names.
        ' OtherName/Other2Name must therefore be set before LoadRecord.
        ElriDorclsGlobal_definst.GetTokenExchangeTable(msLocaleID, OtherName, Other2Name)

        ' Translation happens here, once the locale is known, rather than in the constructor.
        TranslateFormIfNecessary()

PROC_EXIT:
        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub

PROC_ERR:
        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, vbCritical)
        Resume PROC_EXIT

    End Sub

    ''' <summary>
    ''' Each caption is translated in place from its designer text. Tab captions translated here are
    ''' mapped back to English keys in TabStripTop_TabPageActivate.
    ''' </summary>
    Private Sub TranslateFormIfNecessary()
        Me.CmdCancel.Text = TranslateIfNecessary(Me.CmdCancel.Text)
        Me.CmdOK.Text = TranslateIfNecessary(Me.CmdOK.Text)
        Me.TabPage1.Text = TranslateIfNecessary(Me.TabPage1.Text)
        Me.TabPage2.Text = TranslateIfNecessary(Me.TabPage2.Text)
        Me.TabPage3.Text = TranslateIfNecessary(Me.TabPage3.Text)
        Me.TabPage4.Text = TranslateIfNecessary(Me.TabPage4.Text)
        Me.TabPage5.Text = TranslateIfNecessary(Me.TabPage5.Text)
        Me.TabPage6.Text = TranslateIfNecessary(Me.TabPage6.Text)
        Me.LblTotalStockInc.Text = TranslateIfNecessary(Me.LblTotalStockInc.Text)
        Me.LblTotalAreaInc.Text = TranslateIfNecessary(Me.LblTotalAreaInc.Text)
        Me.LblTotalStock.Text = TranslateIfNecessary(Me.LblTotalStock.Text)
        Me.LblTotalArea.Text = TranslateIfNecessary(Me.LblTotalArea.Text)
        Me._lblLabels_1.Text = TranslateIfNecessary(Me._lblLabels_1.Text)
        Me._lblLabels_0.Text = TranslateIfNecessary(Me._lblLabels_0.Text)
        Me._lblLabels_3.Text = TranslateIfNecessary(Me._lblLabels_3.Text)
        Me.Text = TranslateIfNecessary(Me.Text)
    End Sub

    ''' <summary>
    ''' Recomputes the totals across every category, whichever tab is showing, and writes the four
    ''' summary labels. It leaves mADOrs filtered to non-blank Stock rows; the next
    ''' TabStripTop_TabPageActivate call replaces that filter.
    ''' </summary>
    Private Sub workOutTotals()

        On Error GoTo PROC_ERR

        MdblTotalArea = 0
        MdblTotalAreaInc = 0
        MdblTotalStock = 0
        MdblTotalStockInc = 0

        With mADOrs
            ' Rows with a blank Stock are excluded here, even though the per-tab filters include
            ' them.
            .Filter = "Stock <> ''"
            ' Requery re-runs the command, so the sums use the database values as they stand now,
            ' including values saved since load. It also starts the loop at the first record.
            .Requery()
            Do While Not .EOF
                If .Fields("Partition").Value = 1 Then 'All Stock Categories Partition
                    MdblTotalArea = MdblTotalArea + .Fields("LastYear").Value
                    MdblTotalAreaInc = MdblTotalAreaInc + .Fields("Increase").Value
                ElseIf .Fields("Partition").Value = 5 Then 'Estimates
                    MdblTotalStock = MdblTotalStock + .Fields("LastYear").Value
                    MdblTotalStockInc = MdblTotalStockInc + .Fields("Increase").Value
                End If
                .MoveNext()
            Loop
        End With

        With ConstFormatProviderForDisplay
            ' The custom format "#.0" drops the leading zero, so 0.5 shows as ".5" and 12.34 as
            ' "12.3".
            LblTotalArea.Text = String.Format(ConstFormatProviderForDisplay, "{0:#.0}", MdblTotalArea)
            ' The percentage divides the increase by the total, using 1 when the total is zero or
            ' negative. With a total of 200 and an increase of 30, the label shows "15%". With a
            ' total of 0 and an increase of 5, it shows "500%".
            LblTotalAreaInc.Text = " " & TranslateIfNecessary("Increase") & " = " & String.Format(ConstFormatProviderForDisplay, "{0:#0.0}", MdblTotalAreaInc) & ", " & TranslateIfNecessary("Change") & " = " & String.Format(ConstFormatProviderForDisplay, "{0:0%}", MdblTotalAreaInc / If(MdblTotalArea <= 0, 1, MdblTotalArea))
            LblTotalStock.Text = String.Format(ConstFormatProviderForDisplay, "{0:#0}", MdblTotalStock)
            LblTotalStockInc.Text = " " & TranslateIfNecessary("Increase") & " = " & String.Format(ConstFormatProviderForDisplay, "{0:#0.0}", MdblTotalStockInc) & ", " & TranslateIfNecessary("Change") & " = " & String.Format(ConstFormatProviderForDisplay, "{0:0%}", MdblTotalStockInc / If(MdblTotalStock <= 0, 1, MdblTotalStock))
        End With

PROC_EXIT:
        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub

PROC_ERR:
        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, vbCritical)
        Resume PROC_EXIT

    End Sub
    ''' <summary>
    ''' Setting DialogResult closes a modal dialog; mbCancelled stays True.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
        mbCancelled = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' For each present category, the grid is reloaded for that category. Rows 1 and 3 then hold
    ''' its area and stock percentages, and these are passed to Rollover_ScalarUpdate. The overall
    ''' factors come from the totals last computed by workOutTotals.
    ''' </summary>
    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click

        On Error GoTo PROC_ERR

        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim objCMD As New ADODB.Command
        Dim lDouble2 As Double
        Dim lDouble1 As Double

        With objCMD
            .ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
            .CommandType = ADODB.CommandTypeEnum.adCmdStoredProc
            .CommandText = "Rollover_ScalarUpdate"
            ' The same prepared command runs up to seven times, once per present category plus the
            ' final all-category call.
            .Prepared = True

            If DairyPresent Then
                Dim astrArrayControls() As String
                Dim llPos As Integer
                Dim pctIncrease As Double

                ' TabStripTop_TabPageActivate rebuilds the grid from the recordset without
                ' changing the selected tab page, so the rows read below belong to Dairy.
                TabStripTop_TabPageActivate("Dairy")
                With FlexStockAndArea
                    ' Only rows 1 to 3 are checked. Row 2 is normally blank and is skipped by the
                    ' dynamic field ID test.
                    For lRow As Integer = 1 To 3
                        'check if the row contains a number
                        If .get_ValueMatrixFixed(lRow, enumGrdCols.colDynamicFieldID) > 0 Then
                            ' IndexOf returns -1 when there is no "!", so llPos becomes 0 and the
                            ' row is skipped. For "HIP!12,15", the "!" is at index 3, llPos is 4,
                            ' and the list is {"12", "15"}.
                            llPos = .TextMatrix(lRow, enumGrdCols.colHeadingFormat).IndexOf("!"c) + 1
                            If llPos > 0 Then
                                astrArrayControls = .TextMatrix(lRow, enumGrdCols.colHeadingFormat).Substring(llPos).Split(New [Char]() {","c})
                                If astrArrayControls.GetUpperBound(0) >= 0 Then
                                    pctIncrease = .get_ValueMatrixFixed(lRow, enumGrdCols.colPercentIncrease)
                                    ' A zero percentage would leave the values unchanged, so no
                                    ' read/write round trip is made.
                                    If pctIncrease <> 0 Then 'see if there is an increase 
                                        For iLoop As Integer = 0 To astrArrayControls.GetUpperBound(0)
                                            lDouble1 = moCalculation.DynamicFieldValueAsDouble(CInt(astrArrayControls(iLoop)), True)
                                            ' Each listed field is scaled by the row's percentage.
                                            ' For example, 120 with 0.05 becomes 126, and the
                                            ' result is saved back under the same field ID.
                                            lDouble2 = lDouble1 * (1 + pctIncrease)
                                            moCalculation.SaveDynamicFieldData(CInt(astrArrayControls(iLoop)), lDouble2, False)
                                        Next iLoop
                                    End If
                                End If
                            End If
                        End If
                    Next lRow
                End With

                ' The stored procedure takes the new year, the stock percentage (row 3), the area
                ' percentage (row 1) and the category, in that order.
                lDouble1 = FlexStockAndArea.get_ValueMatrixFixed(enumGrdRows.rowTotalStock, enumGrdCols.colPercentIncrease)
                lDouble2 = FlexStockAndArea.get_ValueMatrixFixed(enumGrdRows.rowEffectiveArea, enumGrdCols.colPercentIncrease)
                .Execute(, New Object() {mlNewYearID, lDouble1, lDouble2, EstStockType.estDairy}, ADODB.ExecuteOptionEnum.adExecuteNoRecords)
            End If

            If SheepPresent Then
                TabStripTop_TabPageActivate("Sheep")
                lDouble1 = FlexStockAndArea.get_ValueMatrixFixed(enumGrdRows.rowTotalStock, enumGrdCols.colPercentIncrease)
                lDouble2 = FlexStockAndArea.get_ValueMatrixFixed(enumGrdRows.rowEffectiveArea, enumGrdCols.colPercentIncrease)
                .Execute(, New Object() {mlNewYearID, lDouble1, lDouble2, EstStockType.estSheep}, ADODB.ExecuteOptionEnum.adExecuteNoRecords)
            End If

            If BeefPresent Then
                TabStripTop_TabPageActivate("Beef")
                lDouble1 = FlexStockAndArea.get_ValueMatrixFixed(enumGrdRows.rowTotalStock, enumGrdCols.colPercentIncrease)
                lDouble2 = FlexStockAndArea.get_ValueMatrixFixed(enumGrdRows.rowEffectiveArea, enumGrdCols.colPercentIncrease)
                .Execute(, New Object() {mlNewYearID, lDouble1, lDouble2, EstStockType.estBeef}, ADODB.ExecuteOptionEnum.adExecuteNoRecords)
            End If

            If OtherPresent Then
                TabStripTop_TabPageActivate(MsOtherName)
                lDouble1 = FlexStockAndArea.get_ValueMatrixFixed(enumGrdRows.rowTotalStock, enumGrdCols.colPercentIncrease)
                lDouble2 = FlexStockAndArea.get_ValueMatrixFixed(enumGrdRows.rowEffectiveArea, enumGrdCols.colPercentIncrease)
                .Execute(, New Object() {mlNewYearID, lDouble1, lDouble2, EstStockType.estOther}, ADODB.ExecuteOptionEnum.adExecuteNoRecords)
            End If

            If Other2Present Then
                TabStripTop_TabPageActivate(MsOther2Name)
                lDouble1 = FlexStockAndArea.get_ValueMatrixFixed(enumGrdRows.rowTotalStock, enumGrdCols.colPercentIncrease)
                lDouble2 = FlexStockAndArea.get_ValueMatrixFixed(enumGrdRows.rowEffectiveArea, enumGrdCols.colPercentIncrease)
                .Execute(, New Object() {mlNewYearID, lDouble1, lDouble2, EstStockType.estOther2}, ADODB.ExecuteOptionEnum.adExecuteNoRecords)
            End If

            If CropPresent Then
                TabStripTop_TabPageActivate("Cropping")
                lDouble1 = FlexStockAndArea.get_ValueMatrixFixed(enumGrdRows.rowTotalStock, enumGrdCols.colPercentIncrease)
                lDouble2 = FlexStockAndArea.get_ValueMatrixFixed(enumGrdRows.rowEffectiveArea, enumGrdCols.colPercentIncrease)
                .Execute(, New Object() {mlNewYearID, lDouble1, lDouble2, EstStockType.estCrop}, ADODB.ExecuteOptionEnum.adExecuteNoRecords)
            End If

            ' The all-category factors are the ratios of the summed increases to the summed
            ' totals, with the same guard against zero as the labels. For example, a stock total
            ' of 400 with an increase of 20 gives 0.05. Each earlier tab activation ended with
            ' workOutTotals, so these sums are current.
            lDouble1 = CDbl(MdblTotalStockInc / If(MdblTotalStock <= 0, 1, MdblTotalStock))

            lDouble2 = CDbl(MdblTotalAreaInc / If(MdblTotalArea <= 0, 1, MdblTotalArea))

            .Execute(, New Object() {mlNewYearID, lDouble1, lDouble2, EstStockType.estAll}, ADODB.ExecuteOptionEnum.adExecuteNoRecords)
        End With
PROC_EXIT:

        ' Clearing mbCancelled here is what makes Cancelled report False to the caller.
        mbCancelled = False
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Exit Sub

PROC_ERR:

        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Str(Err.Number) & vbCrLf & Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly)
        Resume PROC_EXIT

    End Sub

    ''' <summary>
    ''' Reformats the Old Year, New Year and Increase text of a data row after any change. Rows down
    ''' to rowEffectiveArea show one decimal, and rows below show whole numbers; 12.345 becomes
    ''' "12.3" in row 1 but "12" in row 5.
    ''' </summary>
    Private Sub FlexStockAndArea_CellChanged(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles FlexStockAndArea.CellChanged
        With FlexStockAndArea
            If .get_ValueMatrixFixed(eventArgs.Row, enumGrdCols.colDynamicFieldID) > 0 Then
                If eventArgs.Row > enumGrdRows.rowEffectiveArea Then
                    .set_TextMatrixFixed(eventArgs.Row, enumGrdCols.colIncrease, String.Format(ConstFormatProviderForDisplay, "{0:0}", .get_ValueMatrixFixed(eventArgs.Row, enumGrdCols.colIncrease)))
                    .set_TextMatrixFixed(eventArgs.Row, enumGrdCols.colNewYear, String.Format(ConstFormatProviderForDisplay, "{0:0}", .get_ValueMatrixFixed(eventArgs.Row, enumGrdCols.colNewYear)))
                    .set_TextMatrixFixed(eventArgs.Row, enumGrdCols.colOldYear, String.Format(ConstFormatProviderForDisplay, "{0:0}", .get_ValueMatrixFixed(eventArgs.Row, enumGrdCols.colOldYear)))
                Else
                    .set_TextMatrixFixed(eventArgs.Row, enumGrdCols.colIncrease, String.Format(ConstFormatProviderForDisplay, "{0:0.0}", .get_ValueMatrixFixed(eventArgs.Row, enumGrdCols.colIncrease)))
                    .set_TextMatrixFixed(eventArgs.Row, enumGrdCols.colNewYear, String.Format(ConstFormatProviderForDisplay, "{0:0.0}", .get_ValueMatrixFixed(eventArgs.Row, enumGrdCols.colNewYear)))
                    .set_TextMatrixFixed(eventArgs.Row, enumGrdCols.colOldYear, String.Format(ConstFormatProviderForDisplay, "{0:0.0}", .get_ValueMatrixFixed(eventArgs.Row, enumGrdCols.colOldYear)))
                End If
            End If
        End With
    End Sub


    ''' <summary>
    ''' Lays out the grid and its styles, removes tabs for absent or under-populated categories, and
    ''' loads the first remaining tab. It relies on LoadRecord having filled mADOrs.
    ''' </summary>
    Private Sub frmRollover_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim lCursor As System.Windows.Forms.Cursor

        On Error GoTo PROC_ERR

        lCursor = Me.Cursor
        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' Paired with SaveFormSettings in FormClosing, both keyed by the application title.
        LoadFormSettings(My.Application.Info.Title, Me, 0, 0, 12000, 8000)

        ElriDorclsGlobal_definst.SetHelpText(Me, ToolTip1, GetEnglishSpanishTranslations())

        With FlexStockAndArea
            ' Twelve columns match enumGrdCols 0 to 11. Rows = 1 keeps only the header row until
            ' LoadArray fills the grid.
            .Cols = 12
            .Select(0, 0)
            .Rows = 1
            .set_TextMatrixFixed(enumGrdRows.rowHeader, enumGrdCols.colOrder, TranslateIfNecessary("Order"))
            .set_TextMatrixFixed(enumGrdRows.rowHeader, enumGrdCols.colStock, TranslateIfNecessary("Stock"))
            .set_TextMatrixFixed(enumGrdRows.rowHeader, enumGrdCols.colDynamicFieldYearID, TranslateIfNecessary("Dynamic Field Year ID"))
            .set_TextMatrixFixed(enumGrdRows.rowHeader, enumGrdCols.colDynamicFieldID, TranslateIfNecessary("Dynamic Field ID"))
            .set_TextMatrixFixed(enumGrdRows.rowHeader, enumGrdCols.colCalcFieldName, TranslateIfNecessary("Primary Amount/No.s"))
            .set_TextMatrixFixed(enumGrdRows.rowHeader, enumGrdCols.colOldYear, TranslateIfNecessary("Old Year"))
            .set_TextMatrixFixed(enumGrdRows.rowHeader, enumGrdCols.colNewYear, TranslateIfNecessary("Copy/Rollover Year"))
            .set_TextMatrixFixed(enumGrdRows.rowHeader, enumGrdCols.colIncrease, TranslateIfNecessary("Increase"))
            .set_TextMatrixFixed(enumGrdRows.rowHeader, enumGrdCols.colPercentIncrease, TranslateIfNecessary("% Increase"))
            .set_TextMatrixFixed(enumGrdRows.rowHeader, enumGrdCols.colHeadingFormat, TranslateIfNecessary("Heading Format"))
            ' The hidden columns carry keys and flags for the code. Only the field name, Old Year,
            ' New Year, Increase and % Increase columns are visible.
            .ColHidden(enumGrdCols.colOrder) = True
            .ColHidden(enumGrdCols.colStock) = True
            .ColHidden(enumGrdCols.colDynamicFieldYearID) = True
            .ColHidden(enumGrdCols.colDynamicFieldID) = True
            .ColWidth(enumGrdCols.colCalcFieldName) = 233
            .ColWidth(enumGrdCols.colOldYear) = 80
            .ColWidth(enumGrdCols.colNewYear) = 80
            ' The percentage is stored as a fraction and displayed times 100, so 0.05 shows as
            ' "5.00%".
            .ColFormat(enumGrdCols.colPercentIncrease) = "0.00%"
            .ColDataType(enumGrdCols.colPercentIncrease) = GetType(Double)
            .ColHidden(enumGrdCols.colHeadingFormat) = True
            .ColHidden(enumGrdCols.colCalculationID) = True
            .ColHidden(enumGrdCols.colOrder2) = True


            Dim lStyle As C1.Win.C1FlexGrid.CellStyle

            ' The grey Control back colour of "Default" is what BeforeEdit and EnterCell treat as
            ' read-only. A cell becomes editable only when it is given one of the styles below
            ' that uses the Window colour.
            lStyle = .Styles.Add("Default", .Styles(C1.Win.C1FlexGrid.CellStyleEnum.Normal))
            lStyle.BackColor = System.Drawing.SystemColors.Control
            lStyle.ForeColor = System.Drawing.Color.Black


            '=================
            '   Add new style
            '=================
            lStyle = .Styles.Add("BackColor_Editable", .Styles("Default"))
            lStyle.BackColor = System.Drawing.SystemColors.Window

            '   Add new style
            '=================

            lStyle = .Styles.Add("Font_Bold", .Styles("Default"))
            ' The bold font keeps the family and point size of the Default style.
            lStyle.Font = New Font(lStyle.Font.FontFamily, lStyle.Font.SizeInPoints, FontStyle.Bold, GraphicsUnit.Point)

            '   Add new style
            '=================

            lStyle = .Styles.Add("Font_Bold_and_BackColor_Editable", .Styles("Font_Bold"))
            lStyle.BackColor = System.Drawing.SystemColors.Window

        End With

        'set up the Repeat section
        With Me.TabStripTop
            Dim iLoop As Integer
            ' Tabs are visited from the last index down, so removing a page never shifts the
            ' indices of pages still to be visited.
            For iLoop = 5 To 0 Step -1
                Select Case iLoop
                    Case 0
                        ' Rows with a blank Stock are shared by every category, so each filter
                        ' keeps them alongside the category's own rows.
                        mADOrs.Filter = "Stock = 'Dairy' or Stock = ''"
                    Case 1
                        mADOrs.Filter = "Stock = 'Sheep' or Stock = ''"
                    Case 2
                        mADOrs.Filter = "Stock = 'Beef' or Stock = ''"
                    Case 3
                        mADOrs.Filter = "Stock = 'Crop' or Stock = ''"
                    Case 4
                        mADOrs.Filter = "Stock = 'Other' or Stock = ''"
                    Case 5
                        mADOrs.Filter = "Stock = 'Other2' or Stock = ''"
                End Select

                'check if you have all the required rows for display
                If mADOrs.RecordCount < 3 Then
                    .TabPages.RemoveAt(iLoop)
                Else
                    If iLoop = 0 And Not Me.DairyPresent Then
                        .TabPages.RemoveAt(iLoop)
                    ElseIf iLoop = 1 And Not Me.SheepPresent Then
                        .TabPages.RemoveAt(iLoop)
                    ElseIf iLoop = 2 And Not Me.BeefPresent Then
                        .TabPages.RemoveAt(iLoop)
                    ElseIf iLoop = 3 And Not Me.CropPresent Then
                        .TabPages.RemoveAt(iLoop)
                    ElseIf iLoop = 4 Then
                        If Not Me.OtherPresent Then
                            .TabPages.RemoveAt(iLoop)
                        Else
                            .TabPages(iLoop).Text = MsOtherName
                        End If
                    ElseIf iLoop = 5 Then
                        If Not Me.Other2Present Then
                            .TabPages.RemoveAt(iLoop)
                        Else
                            .TabPages(iLoop).Text = MsOther2Name
                        End If
                    End If
                End If
                ' The filter is cleared after each pass, so code that runs later sees the whole
                ' recordset.
                mADOrs.Filter = ""
            Next iLoop
        End With

        ' The explicit activation loads the grid even when selecting index 0 raises no Selecting
        ' event. If every tab was removed, TabPages(0) raises an error that PROC_ERR reports.
        Me.TabStripTop.SelectTab(0)
        Me.TabStripTop_TabPageActivate(Me.TabStripTop.TabPages(0).Text)

        mbAreaChanged = False

        ' Each tab gets an equal share of the strip width, less 2; a 600-wide strip with four tabs
        ' gives 148 each.
        TabStripTop.ItemSize = New Size(CInt(TabStripTop.Size.Width / TabStripTop.TabCount - 2), TabStripTop.ItemSize.Height) 'width

        ' These settings apply outside edit mode. While a cell is being edited, KeyDownEdit
        ' handles Enter and Tab itself.
        FlexStockAndArea.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        FlexStockAndArea.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveDown

        Me.Cursor = System.Windows.Forms.Cursors.Default

PROC_EXIT:
        ' Restores the cursor captured on entry, on both the normal and the error path.
        Me.Cursor = lCursor

        Exit Sub

PROC_ERR:
        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Str(Err.Number) & vbCrLf & Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly)
        Resume PROC_EXIT

    End Sub

    ''' <summary>
    ''' Keeps the tab widths in step with the form width.
    ''' </summary>
    Private Sub FrmRollover_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        TabStripTop.ItemSize = New Size(CInt(TabStripTop.Size.Width / TabStripTop.TabCount - 2), TabStripTop.ItemSize.Height) 'width
    End Sub

    Private Sub frmRollover_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim lCursor As System.Windows.Forms.Cursor

        On Error GoTo PROC_ERR

        lCursor = Me.Cursor

        SaveFormSettings(My.Application.Info.Title, Me)

PROC_EXIT:
        Me.Cursor = lCursor

        Exit Sub

PROC_ERR:
        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, vbCritical)
        Resume PROC_EXIT

    End Sub

    ''' <summary>
    ''' Maps a tab caption back to an English key and filters the recordset to that category. It
    ''' then reloads the grid, applies row styles from the flag letters, substitutes tokens, and
    ''' refreshes the row values and totals. CmdOK_Click calls it as well as tab selection.
    ''' </summary>
    Private Sub TabStripTop_TabPageActivate(ByVal tabtoactivate As String)
        On Error GoTo PROC_ERR
        Dim bFoundArea As Boolean
        Dim lCellRange As C1.Win.C1FlexGrid.CellRange

        ' Some translated captions are matched by substring before the general fallback to
        ' TranslateBackToEnglish.
        If tabtoactivate.ToLower.Contains("merino") Then
            tabtoactivate = "Merino"
        ElseIf tabtoactivate.ToLower.Contains("ovino") Then
            tabtoactivate = "Sheep"
        ElseIf tabtoactivate.ToLower.Contains("cultivos") Then
            tabtoactivate = "Cropping"
        Else
            tabtoactivate = TranslateBackToEnglish(tabtoactivate)
        End If

        bFoundArea = False

        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        FlexStockAndArea.BringToFront()
        FlexStockAndArea.Select(0, 0)
        FlexStockAndArea.Rows = 1

        With mADOrs
            Select Case tabtoactivate
                Case "Dairy"
                    mADOrs.Filter = "Stock = 'Dairy' or Stock = ''"
                Case "Sheep"
                    mADOrs.Filter = "Stock = 'Sheep' or Stock = ''"
                Case "Beef"
                    mADOrs.Filter = "Stock = 'Beef' or Stock = ''"
                Case "Cropping"
                    mADOrs.Filter = "Stock = 'Crop' or Stock = ''"
                ' Both sides pass through TranslateBackToEnglish, so a custom category caption
                ' compares in the same form as the incoming name.
                Case TranslateBackToEnglish(MsOtherName)
                    mADOrs.Filter = "Stock = 'Other' or Stock = ''"
                Case TranslateBackToEnglish(MsOther2Name)
                    mADOrs.Filter = "Stock = 'Other2' or Stock = ''"
                Case Else
                    ' An unrecognised name only shows a message; the method then carries on with
                    ' whatever filter is already set.
                    MessageBox.Show("Tab Page name """ & tabtoactivate & """ not valid.", "Rollover")
            End Select
            ' Requery picks up values saved since load while keeping the filter just set.
            .Requery()
            If Not .EOF Then
                ' GetRows returns the filtered rows in recordset order. Grid row n therefore
                ' matches the n-th record, which the styling loop relies on.
                LoadArray(.GetRows, FlexStockAndArea, True)
            End If
        End With

        ' Ensure that no previously bolded rows are now not bolded!
        With FlexStockAndArea
            bFoundArea = False

            ' All data rows are first reset to the grey read-only style, so editable or bold cells
            ' from the previous tab do not carry over.
            lCellRange = .GetCellRange(1, 0, .Rows - 1, .Cols - 1)
            lCellRange.Style = .Styles("Default")
            For lRow As Integer = 1 To mADOrs.RecordCount
                lCellRange = .GetCellRange(lRow, 0, lRow, .Cols - 1)
                'Format/Style Bold row based on active tab heading
                If .TextMatrix(lRow, enumGrdCols.colHeadingFormat).Contains("H") Then
                    lCellRange.Style = .Styles("Font_Bold")
                    bFoundArea = True
                End If

                ' Rows whose flags include B are hidden while the HideBreedType2 setting is on.
                If .TextMatrix(lRow, enumGrdCols.colHeadingFormat).Contains("B") And ElriDorclsGlobal_definst.Settings.HideBreedType2 Then
                    .RowHidden(lRow) = True
                End If

                'Format Increase/Change row based on active tab heading
                If .TextMatrix(lRow, enumGrdCols.colHeadingFormat).Contains("I") Then
                    If bFoundArea Then
                        .SetCellStyle(lRow, enumGrdCols.colIncrease, "Font_Bold_and_BackColor_Editable")
                    Else
                        .SetCellStyle(lRow, enumGrdCols.colIncrease, "BackColor_Editable")
                    End If
                End If


                'Format Increase/% Change row based on active tab heading
                If .TextMatrix(lRow, enumGrdCols.colHeadingFormat).Contains("P") Then
                    If bFoundArea Then
                        .SetCellStyle(lRow, enumGrdCols.colPercentIncrease, "Font_Bold_and_BackColor_Editable")
                    Else
                        .SetCellStyle(lRow, enumGrdCols.colPercentIncrease, "BackColor_Editable")
                    End If
                End If

                ' Cells containing "<" are passed through SubstituteTokens with the custom
                ' category names; other cells are left as loaded.
                For lCol As Integer = 1 To .Cols - 1
                    If .TextMatrix(lRow, lCol).Contains("<") Then
                        .set_TextMatrixFixed(lRow, lCol, ElriDorclsGlobal_definst.SubstituteTokens(.TextMatrix(lRow, lCol), OtherName, Other2Name))
                    End If

                Next lCol
            Next lRow
        End With

        ' subTotal rescales the detail rows from row 3's percentage first; workOutTotals then
        ' re-sums every category from the database.
        subTotal()
        workOutTotals()
PROC_EXIT:

        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub

PROC_ERR:
        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, vbCritical)
        Resume PROC_EXIT
    End Sub

    ''' <summary>
    ''' Keeps Increase, New Year and % Increase consistent after an edit, rescales the detail rows,
    ''' and saves the new values through moCalculation. Editing row 1 also sets the area-changed
    ''' flag.
    ''' </summary>
    Private Sub FlexStockAndArea_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles FlexStockAndArea.AfterEdit
        Dim dblArea As Double ' This is the Area that you are going to apply a Percent Increase to.
        Dim dblPctIncrease As Double

        With FlexStockAndArea
            If eventArgs.Col = enumGrdCols.colIncrease Then 'apply a specific Amount Increase to the New Year (LastYear)
                'couldn't find a way to avoid literal below
                .set_TextMatrixFixed(eventArgs.Row, enumGrdCols.colNewYear, .get_ValueMatrixFixed(eventArgs.Row, enumGrdCols.colOldYear) + .get_ValueMatrixFixed(eventArgs.Row, enumGrdCols.colIncrease))
                ' Make sure you don't get divide by zero exception
                dblArea = .get_ValueMatrixFixed(eventArgs.Row, enumGrdCols.colOldYear)
                ' % Increase is the increase over the Old Year, dividing by 1 when Old Year is 0.
                ' An Old Year of 50 with an increase of 10 gives a New Year of 60 and 0.2.
                .set_TextMatrixFixed(eventArgs.Row, enumGrdCols.colPercentIncrease, .get_ValueMatrixFixed(eventArgs.Row, enumGrdCols.colIncrease) / If(dblArea = 0, 1, dblArea))

            ElseIf eventArgs.Col = enumGrdCols.colPercentIncrease Then 'apply a specific Amount Increase to the New Year (LastYear)
                dblPctIncrease = .get_ValueMatrixFixed(eventArgs.Row, enumGrdCols.colPercentIncrease)
                ' From a percentage, New Year is Old Year times (1 + p), and Increase is the
                ' difference. An Old Year of 80 with p = 0.25 gives 100 and 20.
                .set_TextMatrixFixed(eventArgs.Row, enumGrdCols.colNewYear, .get_ValueMatrixFixed(eventArgs.Row, enumGrdCols.colOldYear) * (1 + dblPctIncrease))
                .set_TextMatrixFixed(eventArgs.Row, enumGrdCols.colIncrease, .get_ValueMatrixFixed(eventArgs.Row, enumGrdCols.colNewYear) - .get_ValueMatrixFixed(eventArgs.Row, enumGrdCols.colOldYear))
                .set_TextMatrixFixed(eventArgs.Row, enumGrdCols.colPercentIncrease, dblPctIncrease) ' because we disabled row below this on the tabpage used to edit this value
            End If
        End With

        ' subTotal runs before saving, so the detail rows saved below already carry the rescaled
        ' New Year values.
        Call subTotal()
        ' Val reads the leading number from the ID text. The New Year text is passed as the value
        ' to store for the edited row.
        moCalculation.SaveDynamicFieldData(CInt(Val(FlexStockAndArea.TextMatrix(eventArgs.Row, enumGrdCols.colDynamicFieldID))), FlexStockAndArea.TextMatrix(eventArgs.Row, enumGrdCols.colNewYear), False)

        ' Every detail row from rowblank2 down that has a dynamic field ID is saved again, because
        ' subTotal may have changed its New Year.
        For i As Integer = enumGrdRows.rowblank2 To (FlexStockAndArea.Rows) - 1
            If FlexStockAndArea.get_ValueMatrixFixed(i, enumGrdCols.colDynamicFieldID) > 0 Then
                moCalculation.SaveDynamicFieldData(CInt(Val(FlexStockAndArea.TextMatrix(i, enumGrdCols.colDynamicFieldID))), FlexStockAndArea.TextMatrix(i, enumGrdCols.colNewYear), False)
            End If
        Next i

        If eventArgs.Row = enumGrdRows.rowEffectiveArea Then
            mbAreaChanged = True
        End If

        Call workOutTotals()
    End Sub
    ''' <summary>
    ''' Shows a tooltip naming the selected tab when the mouse is over the % Increase cell of row 1
    ''' or row 3, and clears it elsewhere. The tooltip is switched off while the text is replaced,
    ''' and is only touched when the text actually changes.
    ''' </summary>
    Private Sub FlexStockAndArea_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FlexStockAndArea.MouseMove

        Dim Mrow As Integer
        Dim Mcol As Integer
        Dim s As String

        With FlexStockAndArea
            Mrow = .MouseRow
            Mcol = .MouseCol

            If (Mrow = 1 Or Mrow = 3) And Mcol = enumGrdCols.colPercentIncrease Then

                If Mrow = 1 Then
                    s = SplitToolTip("Area Total Increase Percentage represents the Scaling Factor used for Copy/Rollover Years for " & Me.TabStripTop.SelectedTab.Text)
                Else
                    s = SplitToolTip("Total Percentage increase represents the Scaling used for Copy/Rollover Years for " & Me.TabStripTop.SelectedTab.Text)
                End If
                If s <> ToolTip1.GetToolTip(FlexStockAndArea) Then
                    ToolTip1.Active = False
                    ToolTip1.SetToolTip(FlexStockAndArea, s)
                    ToolTip1.Active = True
                End If
            Else
                If ToolTip1.GetToolTip(FlexStockAndArea) <> "" Then
                    ToolTip1.SetToolTip(FlexStockAndArea, "")
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Scales each detail row by the total-stock percentage in row 3: Increase = p × Old Year, and
    ''' New Year = Old Year + Increase. With an Old Year of 120 and p = 0.05, the row gets 6 and
    ''' 126. A grid with fewer than three rows is padded to four first.
    ''' </summary>
    Private Function subTotal() As Boolean
        Dim dblPctIncrease As Double
        With FlexStockAndArea
            If .Rows < 3 Then
                .Rows = 4
            End If
            dblPctIncrease = .get_ValueMatrixFixed(enumGrdRows.rowTotalStock, enumGrdCols.colPercentIncrease)
            For lRow As Integer = enumGrdRows.rowblank2 To .Rows - 1

                'UPGRADE_WARNING: Couldn't resolve default property of object FlexStockAndArea(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object FlexStockAndArea().Rows. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If .get_ValueMatrixFixed(lRow, enumGrdCols.colDynamicFieldID) > 0 Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object FlexStockAndArea(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    Dim dblGrowth As Double
                    Dim dblInc As Double
                    Dim dblArea As Double = .get_ValueMatrixFixed(lRow, enumGrdCols.colOldYear)
                    dblGrowth = dblPctIncrease * dblArea
                    dblInc = dblArea + dblGrowth

                    If lRow > enumGrdRows.rowEffectiveArea Then
                        'UPGRADE_WARNING: Couldn't resolve default property of object FlexStockAndArea().TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        .set_TextMatrixFixed(lRow, enumGrdCols.colIncrease, String.Format(ConstFormatProviderForDisplay, "{0:0}", dblGrowth))
                        'UPGRADE_WARNING: Couldn't resolve default property of object FlexStockAndArea().TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        .set_TextMatrixFixed(lRow, enumGrdCols.colNewYear, String.Format(ConstFormatProviderForDisplay, "{0:0}", dblInc))
                        ' The row under the cursor keeps its own % Increase. Every other detail
                        ' row is overwritten with row 3's percentage.
                        If lRow = .Row Then
                            'Do nothing
                        Else
                            'UPGRADE_WARNING: Couldn't resolve default property of object FlexStockAndArea().TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            .set_TextMatrixFixed(lRow, enumGrdCols.colPercentIncrease, dblPctIncrease)
                        End If
                    Else
                        'UPGRADE_WARNING: Couldn't resolve default property of object FlexStockAndArea().TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        .set_TextMatrixFixed(lRow, enumGrdCols.colIncrease, String.Format(ConstFormatProviderForDisplay, "{0:0.0}", dblGrowth))
                        'UPGRADE_WARNING: Couldn't resolve default property of object FlexStockAndArea().TextMatrix. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        .set_TextMatrixFixed(lRow, enumGrdCols.colNewYear, String.Format(ConstFormatProviderForDisplay, "{0:0.0}", dblInc))
                    End If

                End If
            Next lRow
        End With
    End Function


    ''' <summary>
    ''' Refuses to edit any cell still showing the grey Control back colour, so only cells given an
    ''' Editable style in TabStripTop_TabPageActivate can change.
    ''' </summary>
    Private Sub FlexStockAndArea_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles FlexStockAndArea.BeforeEdit
        With FlexStockAndArea
            If CType(.Cell(flexcpBackColor, .Row, .Col), System.Drawing.Color) = System.Drawing.SystemColors.Control Then
                eventArgs.Cancel = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Entering an editable cell opens the editor at once with a solid focus rectangle; read-only
    ''' cells get the light one.
    ''' </summary>
    Private Sub FlexStockAndArea_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FlexStockAndArea.EnterCell
        With FlexStockAndArea
            If CType(.Cell(flexcpBackColor, .Row, .Col), System.Drawing.Color) <> System.Drawing.SystemColors.Control Then
                'UPGRADE_WARNING: Couldn't resolve default property of object .FocusRect. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
                .EditCell()
            Else
                'UPGRADE_WARNING: Couldn't resolve default property of object .FocusRect. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Light
            End If
        End With
    End Sub

    ''' <summary>
    ''' While editing, Enter or Tab cycles through Increase in row 1, then % Increase in row 1, then
    ''' % Increase in row 3, and back to Increase in row 1. If the target cell is read-only, the
    ''' handler calls itself again to advance one more step. Keys for which NumericKey returns 0 are
    ''' swallowed.
    ''' </summary>
    Private Sub FlexStockAndArea_KeyPressEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles FlexStockAndArea.KeyDownEdit
        On Error GoTo PROC_ERR
        Dim lCursor As System.Windows.Forms.Cursor
        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        lCursor = Me.Cursor

        With FlexStockAndArea
            If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Or eventArgs.KeyCode = System.Windows.Forms.Keys.Tab Then

                If .Col = enumGrdCols.colIncrease Then
                    .Col = enumGrdCols.colPercentIncrease
                    .Row = enumGrdRows.rowEffectiveArea
                ElseIf .Col = enumGrdCols.colPercentIncrease Then
                    If .Row = enumGrdRows.rowEffectiveArea Then
                        .Row = enumGrdRows.rowTotalStock
                    Else
                        .Col = enumGrdCols.colIncrease
                        .Row = enumGrdRows.rowEffectiveArea
                    End If
                Else
                    .Col = enumGrdCols.colIncrease
                    .Row = enumGrdRows.rowEffectiveArea
                End If


                eventArgs.Handled = True

                If CType(.Cell(flexcpBackColor, .Row, .Col), System.Drawing.Color) = System.Drawing.SystemColors.Control Then
                    Call FlexStockAndArea_KeyPressEdit(eventSender, eventArgs)
                End If

            ElseIf NumericKey(eventArgs.KeyCode) = 0 Then
                ' Ignore the bad typing
                eventArgs.Handled = True
            End If


        End With

PROC_EXIT:

        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Me.Cursor = lCursor
        Exit Sub

PROC_ERR:
        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, vbCritical)
        Resume PROC_EXIT


    End Sub

    ''' <summary>
    ''' The grid is reloaded for the page being selected, using its caption.
    ''' </summary>
    Private Sub TabStripTop_Selecting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabStripTop.Selecting
        Me.TabStripTop_TabPageActivate(TabStripTop.TabPages(e.TabPageIndex).Text)
    End Sub


    ''' <summary>
    ''' Read by LoadRecord, so it must be set before that call.
    ''' </summary>
    Public Property OldYearID() As Integer
        Get
            OldYearID = mlOldYearID
        End Get
        Set(ByVal Value As Integer)
            mlOldYearID = Value
        End Set
    End Property

    ''' <summary>
    ''' Used as the second Stock_PrimaryNumbers parameter, as the calculation year, and as the year
    ''' passed to Rollover_ScalarUpdate.
    ''' </summary>
    Public Property NewYearID() As Integer
        Get
            NewYearID = mlNewYearID
        End Get
        Set(ByVal Value As Integer)
            mlNewYearID = Value
        End Set
    End Property

    ''' <summary>
    ''' Drives the token table lookup in LoadRecord and is copied into the calculation object.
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
    ''' Reads and writes the text box directly; no copy is kept.
    ''' </summary>
    Public Property YearName() As String
        Get
            YearName = TxtYearName.Text
        End Get
        Set(ByVal Value As String)
            TxtYearName.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' True until OK clears it, so Cancel and the close box both leave it True.
    ''' </summary>
    Public ReadOnly Property Cancelled() As Boolean
        Get
            Cancelled = mbCancelled
        End Get
    End Property

    ''' <summary>
    ''' True once the effective area row has been edited since Load.
    ''' </summary>
    Public ReadOnly Property IsAreaEdited() As Boolean
        Get
            IsAreaEdited = mbAreaChanged
        End Get
    End Property

    ''' <summary>
    ''' Like the other presence flags, it must be set before the form loads. A True flag still loses
    ''' its tab if the category has fewer than three rows.
    ''' </summary>
    Public Property DairyPresent() As Boolean
        Get
            DairyPresent = MbDairyPresent
        End Get
        Set(ByVal Value As Boolean)
            MbDairyPresent = Value
        End Set
    End Property

    Public Property CropPresent() As Boolean
        Get
            CropPresent = MbCropPresent
        End Get
        Set(ByVal Value As Boolean)
            MbCropPresent = Value
        End Set
    End Property
    Public Property Other2Present() As Boolean
        Get
            Other2Present = MbOther2Present
        End Get
        Set(ByVal Value As Boolean)
            MbOther2Present = Value
        End Set
    End Property
    Public Property OtherPresent() As Boolean
        Get
            OtherPresent = MbOtherPresent
        End Get
        Set(ByVal Value As Boolean)
            MbOtherPresent = Value
        End Set
    End Property

    Public Property BeefPresent() As Boolean
        Get
            BeefPresent = MbBeefPresent
        End Get
        Set(ByVal Value As Boolean)
            MbBeefPresent = Value
        End Set
    End Property

    Public Property SheepPresent() As Boolean
        Get
            SheepPresent = MbSheepPresent
        End Get
        Set(ByVal Value As Boolean)
            MbSheepPresent = Value
        End Set
    End Property


    ''' <summary>
    ''' The setter stores the translated value, so the getter returns the translated name. That name
    ''' is what LoadRecord and the token substitution receive.
    ''' </summary>
    Public Property OtherName() As String
        Get
            OtherName = MsOtherName
        End Get
        Set(ByVal Value As String)
            MsOtherName = TranslateIfNecessary(Value)
        End Set
    End Property

    Public Property Other2Name() As String
        Get
            Other2Name = MsOther2Name
        End Get
        Set(ByVal Value As String)
            MsOther2Name = TranslateIfNecessary(Value)
        End Set
    End Property

End Class
