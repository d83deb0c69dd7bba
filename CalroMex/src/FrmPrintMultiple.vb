' Lets the user choose which reports to print in bulk by moving rows between an "available" grid
' and a "to print" grid, and stores the choice and print options in the application settings. When
' the form is shown, it binds ClsGrid wrappers to the two grids and restores the saved layout. It
' then builds the column headers and fills both grids from a database query, putting rows whose
' IDs were saved last time into the to-print grid. After each move, DataChanged enables OK only
' while the to-print grid holds a visible row. OK checks this again, writes any changed options
' through SaveSettings and closes with DialogResult OK. The shared getters let callers read the
' stored options without opening the form. The presence flags and Other names must be set before
' the form is shown, because LoadAvailableReports reads them only once, from the Shown handler.
Imports ElriDor
Imports ElriDor.ClsGlobal
Imports Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports System.Windows.Forms
Imports ADODB
Imports System.Collections.Generic

Partial Public Class FrmPrintMultiple
    Inherits Form

    ''' <summary>
    ''' Smallest outer size the Resize handler allows, applied only while the window is neither
    ''' minimized nor maximized.
    ''' </summary>
    Private Const MIN_WINDOW_WIDTH As Integer = 353
    Private Const MIN_WINDOW_HEIGHT As Integer = 333

    ''' <summary>
    ''' Indexes into the VsReports control array. The double-click handler relies on index 0 being
    ''' the available grid and any other index being the to-print grid.
    ''' </summary>
    Private Enum eGridIndex
        efldAvailable
        eFldToPrint
        eFldLast = eFldToPrint
    End Enum

    ''' <summary>
    ''' Column order of both grids. It must match the column order of the SELECT in
    ''' LoadAvailableReports, because the GetRows field index is written straight into the grid
    ''' column of the same number. eFldLast + 1 gives the column count, 3.
    ''' </summary>
    Private Enum eFields
        efldID
        efldStockTypeID
        efldReportName
        eFldLast = efldReportName
    End Enum


    ''' <summary>
    ''' Stored in settings as an integer and used directly as the CmbOnFilenameClash SelectedIndex,
    ''' so the order must match the items added in the Shown handler: 0 overwrite, 1 add number, 2
    ''' prompt. auto_increment and prompt are aliases that share the values 1 and 2.
    ''' </summary>
    Public Enum eFilenameClashHandlingMethod
        efldOverwrite
        efldAddNumber
        efldPrompt
        auto_increment = efldAddNumber
        prompt = efldPrompt
    End Enum

    Private mADOrs As ADODB.Recordset
    ''' <summary>
    ''' Wrappers over the two grids; their MoveRows moves rows from one grid to the other.
    ''' </summary>
    Private mGridAvailable As ClsGrid
    Private mGridToPrint As ClsGrid
    Private mlID As Integer
    Private mEditMode As ClsGlobal.EmEditMode
    ''' <summary>
    ''' Set by the caller through the write-only properties. ShouldShowReport uses them to hide rows
    ''' whose stock type is absent. Hidden rows still move between grids and are still saved.
    ''' </summary>
    Private mbDairyPresent As Boolean
    Private mbSheepPresent As Boolean
    Private mbBeefPresent As Boolean
    Private mbOtherPresent As Boolean
    Private mbOther2Present As Boolean
    Private mbCropPresent As Boolean
    ''' <summary>
    ''' Passed to SubstituteTokens when each report's display name is built.
    ''' </summary>
    Private msOtherName As String
    Private msOther2Name As String
    ''' <summary>
    ''' While true, the Resize handler returns at once without laying out controls.
    ''' </summary>
    Private isInitializingComponent As Boolean

    ''' <summary>
    ''' Moves rows from the available grid to the to-print grid. Like the other handlers, it saves
    ''' the cursor, sends any error to RecordError, and restores the cursor through Resume ExitHere.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAdd.Click
        On Error GoTo ErrHandler
        Dim lCursor As System.Windows.Forms.Cursor
        lCursor = Me.Cursor

        ' Called without the True flag that CmdAddAll passes. DataChanged must follow, because any
        ' move can fill or empty the set of visible to-print rows that OK depends on.
        mGridAvailable.MoveRows(mGridToPrint)
        DataChanged()

ExitHere:
        Me.Cursor = lCursor
        Exit Sub
ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHere
    End Sub

    Private Sub CmdAddAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAddAll.Click
        On Error GoTo ErrHandler
        Dim lCursor As System.Windows.Forms.Cursor
        lCursor = Me.Cursor

        ' The True flag is the only difference from CmdAdd; the OK state is refreshed afterwards
        ' in the same way.
        mGridAvailable.MoveRows(mGridToPrint, True)
        DataChanged()

ExitHere:
        Me.Cursor = lCursor
        Exit Sub
ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHere
    End Sub

    Private Sub CmdRemove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdRemove.Click
        On Error GoTo ErrHandler
        Dim lCursor As System.Windows.Forms.Cursor
        lCursor = Me.Cursor

        ' Same call as CmdAdd but in the opposite direction, so removed rows return to the
        ' available grid.
        mGridToPrint.MoveRows(mGridAvailable)
        DataChanged()

ExitHere:
        Me.Cursor = lCursor
        Exit Sub
ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHere
    End Sub

    Private Sub CmdRemoveAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdRemoveAll.Click
        On Error GoTo ErrHandler
        Dim lCursor As System.Windows.Forms.Cursor
        lCursor = Me.Cursor

        ' True flag with the reverse direction. OK is disabled afterwards unless a visible row is
        ' still left.
        mGridToPrint.MoveRows(mGridAvailable, True)
        DataChanged()

ExitHere:
        Me.Cursor = lCursor
        Exit Sub
ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHere
    End Sub

    ''' <summary>
    ''' Opens the folder picker at the current text, or at My Documents when the box is empty.
    ''' Cancelling leaves the text unchanged. The path is stored only when OK runs SaveSettings.
    ''' </summary>
    Private Sub CmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBrowse.Click
        Dim f As New FolderBrowserDialog
        f.Description = TranslationHelper.TranslateIfNecessary("Select the directory that you want to save the reports to")
        f.ShowNewFolderButton = True
        If String.IsNullOrEmpty(TxtSaveLocation.Text) Then
            f.SelectedPath = FileIO.SpecialDirectories.MyDocuments
        Else
            f.SelectedPath = TxtSaveLocation.Text
        End If
        If (f.ShowDialog() = DialogResult.OK) Then
            TxtSaveLocation.Text = f.SelectedPath
        End If

    End Sub

    Private Sub FrmPrintMultiple_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        On Error GoTo ErrHandler
        Dim lCursor As System.Windows.Forms.Cursor
        lCursor = Me.Cursor
        ' The wrappers must exist before their Grid properties are bound below, and before any
        ' button handler calls MoveRows on them.
        mADOrs = New ADODB.Recordset
        mGridAvailable = New ClsGrid
        mGridToPrint = New ClsGrid
        ' OK stays disabled until the final DataChanged finds a visible to-print row.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        CmdOK.Enabled = False
        Me.Text = TranslationHelper.TranslateIfNecessary("Print Multiple Reports")

        mGridAvailable.Grid = VsReports(eGridIndex.efldAvailable)
        mGridToPrint.Grid = VsReports(eGridIndex.eFldToPrint)

        ' Restores the window geometry saved by FormClosing, with the given fallback numbers used
        ' when nothing is stored.
        ClsSettings.LoadFormSettings(My.Application.Info.Title, Me, 0, 0, 7400, 5900)

        ' LoadGrid restores each grid's saved layout, which the resize handler writes through
        ' SaveGrid. The With blocks then reset the rows and headers.
        LoadGrid(VsReports(eGridIndex.efldAvailable), "", "")
        LoadGrid(VsReports(eGridIndex.eFldToPrint), "", "")

        With VsReports(eGridIndex.efldAvailable)
            ' Leaves only the header row, and sets three columns to match eFields.
            .Rows = 1
            .Cols = eFields.eFldLast + 1
            .set_TextMatrixFixed(0, eFields.efldID, TranslationHelper.TranslateIfNecessary("ID"))
            .set_TextMatrixFixed(0, eFields.efldStockTypeID, TranslationHelper.TranslateIfNecessary("StockTypeID"))
            .set_TextMatrixFixed(0, eFields.efldReportName, TranslationHelper.TranslateIfNecessary("Report Name"))
            ' The ID and StockTypeID columns are hidden unless debug mode is on. They are still
            ' filled, and SaveSettings reads the ID column.
            If (ElriDorclsGlobal_definst.Settings.DebugMode = False) Then
                .ColHidden(eFields.efldID) = True
                .ColHidden(eFields.efldStockTypeID) = True
            End If
            .Sort = SortSettings.flexSortStringAscending
        End With

        With VsReports(eGridIndex.eFldToPrint)
            .Rows = 1
            .Cols = eFields.eFldLast + 1
            .set_TextMatrixFixed(0, eFields.efldID, TranslationHelper.TranslateIfNecessary("ID"))
            .set_TextMatrixFixed(0, eFields.efldStockTypeID, TranslationHelper.TranslateIfNecessary("StockTypeID"))
            .set_TextMatrixFixed(0, eFields.efldReportName, TranslationHelper.TranslateIfNecessary("Report Name"))
            If (ElriDorclsGlobal_definst.Settings.DebugMode = False) Then
                .ColHidden(eFields.efldID) = True
                .ColHidden(eFields.efldStockTypeID) = True
            End If
            .Sort = SortSettings.flexSortStringAscending
        End With

        Call ElriDorclsGlobal_definst.SetHelpText(Me, ToolTip1, TranslationHelper.GetEnglishSpanishTranslations())

        TranslateIfNecessary()
        ' Must run after the headers and column counts are set, because it writes cell values by
        ' eFields column into both grids.
        LoadAvailableReports()

        ' Restores the options through the same shared getters that callers use, so the dialog
        ' shows exactly what a bulk print would read.
        TxtSaveLocation.Text = GetReportSaveLocation()
        TxtFilenameSuffix.Text = GetFilenameSuffix()
        ChkShowPrintPreview.Checked = GetShowPrintPreview()

        CmbOnFilenameClash.Items.Clear()
        CmbOnFilenameClash.Items.Add(TranslationHelper.TranslateIfNecessary("Overwrite Old File"))
        CmbOnFilenameClash.Items.Add(TranslationHelper.TranslateIfNecessary("Add Number To Filename"))
        CmbOnFilenameClash.Items.Add(TranslationHelper.TranslateIfNecessary("Prompt For A New Filename"))
        ' Casts the stored enum to an integer index, which relies on the enum order matching the
        ' item order above. A stored value outside 0 to 2 makes this assignment throw, jumping to
        ' ErrHandler and skipping DataChanged.
        CmbOnFilenameClash.SelectedIndex = CType(GetFilenameClashHandlingMethod(), Integer)

        ' Enables OK straight away when the restored selection already contains a visible report.
        DataChanged()

ExitHere:
        Me.Cursor = lCursor
        Exit Sub
ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHere
    End Sub

    ''' <summary>
    ''' Passes each control's current text through the translation helper. It runs once, from the
    ''' Shown handler.
    ''' </summary>
    Private Sub TranslateIfNecessary()
        CmdOK.Text = TranslationHelper.TranslateIfNecessary(CmdOK.Text)
        CmdCancel.Text = TranslationHelper.TranslateIfNecessary(CmdCancel.Text)

        CmdAdd.Text = TranslationHelper.TranslateIfNecessary(CmdAdd.Text)
        CmdAddAll.Text = TranslationHelper.TranslateIfNecessary(CmdAddAll.Text)
        CmdRemove.Text = TranslationHelper.TranslateIfNecessary(CmdRemove.Text)
        CmdRemoveAll.Text = TranslationHelper.TranslateIfNecessary(CmdRemoveAll.Text)

        _lblGridLabel_0.Text = TranslationHelper.TranslateIfNecessary(_lblGridLabel_0.Text)
        _lblGridLabel_1.Text = TranslationHelper.TranslateIfNecessary(_lblGridLabel_1.Text)

        LblSaveLocation.Text = TranslationHelper.TranslateIfNecessary(LblSaveLocation.Text)

        LblFilenameSuffix.Text = TranslationHelper.TranslateIfNecessary(LblFilenameSuffix.Text)
        LblOnFilenameClash.Text = TranslationHelper.TranslateIfNecessary(LblOnFilenameClash.Text)

        ChkShowPrintPreview.Text = TranslationHelper.TranslateIfNecessary(ChkShowPrintPreview.Text)
    End Sub

    ''' <summary>
    ''' Queries every report, sizes both grids for the worst case, sorts each record into one of
    ''' them by saved ID, then trims the grids to the rows actually used.
    ''' </summary>
    Private Sub LoadAvailableReports()
        'Clear the grids
        On Error GoTo ErrHandler
        Dim lCursor As System.Windows.Forms.Cursor
        lCursor = Me.Cursor

        Dim vTempRs As New ADODB.Recordset
        Dim vTempCmd As New ADODB.Command

        'set the connected ADO recordsets command object properties
        '   1 => adCmdText
        With vTempCmd
            .ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
            .CommandType = ADODB.CommandTypeEnum.adCmdText
            ' Columns are returned in eFields order (ID, StockTypeID, ReportName). Categories are
            ' limited to a fixed SectionID.
            .CommandText = "SELECT ID, StockTypeID, ReportName FROM DynamicFieldSubCategory WHERE CategoryID IN (SELECT ID FROM DynamicFieldCategory WHERE SectionID = 6);"
            vTempRs = .Execute(, New Object() {mlID})
        End With
        ' Resets both grids to header only, so an empty result or an error leaves no stale rows.
        VsReports(eGridIndex.efldAvailable).Rows = 1
        VsReports(eGridIndex.eFldToPrint).Rows = 1

        ' EOF right after Execute means no records. The grids stay empty and OK stays disabled.
        If (vTempRs.EOF = True) Then
            MessageBox.Show(TranslationHelper.TranslateIfNecessary("Failed to find any reports to print"), TranslationHelper.TranslateIfNecessary("CalroMex"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' GetRows returns an array indexed as (field, record), so dimension 1 counts records
            ' and dimension 0 counts fields. For example, 12 records give an upper bound of 11 on
            ' dimension 1 and a count of 12.
            Dim lrowdata As Object(,) = vTempRs.GetRows()

            Dim iRecordCount As Integer = lrowdata.GetUpperBound(1) + 1
            Dim iFieldCount As Integer = lrowdata.GetUpperBound(0) + 1

            ' Either grid might receive every record, so each is sized to hold all of them plus
            ' the header before the loop.
            VsReports(eGridIndex.efldAvailable).Rows = iRecordCount + 1
            VsReports(eGridIndex.eFldToPrint).Rows = iRecordCount + 1

            Dim iNumberOfRecordsAdded_Available As Integer = 0
            Dim iNumberOfRecordsAdded_ToPrint As Integer = 0

            ' IDs saved by the last OK. They are compared as strings against the ID cell's
            ' ToString.
            Dim savedIds As List(Of String) = GetReportIdsToSave()

            Dim reportName As String
            For iRecordLoop As Integer = 0 To iRecordCount - 1
                reportName = lrowdata(eFields.efldReportName, iRecordLoop).ToString()
                ' Records with a blank or whitespace-only name go into neither grid, so they
                ' cannot be saved again even if their ID was in the saved list.
                If String.IsNullOrEmpty(reportName) Or reportName.Trim().Length = 0 Then
                    Continue For
                End If
                Dim gridToAddRowTo As C1FlexGridClassic
                Dim rowToAdd As Integer
                ' Separate counters give the next free row in each grid, starting at 1 below the
                ' header. For example, records A (saved), B and C (saved) put A and C in to-print
                ' rows 1 and 2 and B in available row 1, and the grids are later trimmed to 3 and
                ' 2 rows.
                If savedIds.Contains(lrowdata(eFields.efldID, iRecordLoop).ToString()) Then
                    gridToAddRowTo = VsReports(eGridIndex.eFldToPrint)
                    iNumberOfRecordsAdded_ToPrint += 1
                    rowToAdd = iNumberOfRecordsAdded_ToPrint
                Else
                    gridToAddRowTo = VsReports(eGridIndex.efldAvailable)
                    iNumberOfRecordsAdded_Available += 1
                    rowToAdd = iNumberOfRecordsAdded_Available
                End If

                For iFieldLoop As Integer = 0 To iFieldCount - 1
                    ' The report-name column gets token substitution for the Other names and stock
                    ' type, then translation, then "&&" collapsed to "&". Every other column is
                    ' copied unchanged.
                    If iFieldLoop = eFields.efldReportName Then
                        reportName = _
                        ElriDorclsGlobal_definst.SubstituteTokens( _
                            reportName, _
                            msOtherName, _
                            msOther2Name, _
                            CInt(lrowdata(eFields.efldStockTypeID, iRecordLoop)))
                        reportName = TranslationHelper.TranslateIfNecessary(reportName)

                        reportName = reportName.Replace("&&", "&")
                        gridToAddRowTo.Item(rowToAdd, iFieldLoop) = reportName
                    Else
                        gridToAddRowTo.Item(rowToAdd, iFieldLoop) = lrowdata(iFieldLoop, iRecordLoop)
                    End If
                Next

                ' The row is hidden rather than dropped, so it still counts for SaveSettings but
                ' not for enabling OK.
                gridToAddRowTo.RowHidden(rowToAdd) = Not ShouldShowReport(CInt(lrowdata(eFields.efldStockTypeID, iRecordLoop)))

            Next

            ' Trims each grid to its header plus the rows actually filled, removing the empty
            ' spare rows from the pre-sizing.
            VsReports(eGridIndex.efldAvailable).Rows = iNumberOfRecordsAdded_Available + 1
            VsReports(eGridIndex.eFldToPrint).Rows = iNumberOfRecordsAdded_ToPrint + 1

        End If

        ' Reached only on the normal path. After an error, ExitHere releases the reference without
        ' closing the recordset.
        vTempRs.Close()

ExitHere:
        vTempRs = Nothing
        Me.Cursor = lCursor
        Exit Sub
ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHere
    End Sub

    ''' <summary>
    ''' Maps a stock type to its presence flag, and always shows Social. An unknown ID shows a
    ''' message and hides the row. Because this runs once per loaded record, several bad records
    ''' give several messages.
    ''' </summary>
    Private Function ShouldShowReport(ByVal stockTypeId As Integer) As Boolean
        Select Case stockTypeId
            Case eStockType.Dairy
                Return Me.mbDairyPresent

            Case eStockType.Sheep
                Return Me.mbSheepPresent

            Case eStockType.Beef
                Return Me.mbBeefPresent

            Case eStockType.Other
                Return Me.mbOtherPresent

            Case eStockType.Social
                Return True

            Case eStockType.Other2
                Return Me.mbOther2Present

            Case eStockType.Crops
                Return Me.mbCropPresent

            Case Else
                MessageBox.Show(String.Format(TranslationHelper.TranslateIfNecessary("Encountered an invalid StockTypeID of: {0}"), stockTypeId.ToString()), TranslationHelper.TranslateIfNecessary("CalroMex"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Splits the stored comma-separated list. An empty or missing value gives an empty list.
    ''' Entries are not trimmed, so "5, 9" yields " 9", which would not match an ID of "9".
    ''' </summary>
    Public Shared Function GetReportIdsToSave() As List(Of String)
        Dim ids As String = ElriDorclsGlobal_definst.Settings.PrintMultipleReportIds
        If (String.IsNullOrEmpty(ids)) Then
            Return New List(Of String)
        Else
            Return New List(Of String)(ids.Split(","c))
        End If
    End Function

    ''' <summary>
    ''' Falls back to My Documents when nothing is stored. If the user leaves that default in place,
    ''' SaveSettings then sees it differs from the empty setting and stores the path.
    ''' </summary>
    Public Shared Function GetReportSaveLocation() As String
        Dim saveLocation As String = ElriDorclsGlobal_definst.Settings.PrintMultipleReportSaveLocation
        If (String.IsNullOrEmpty(saveLocation)) Then
            Return FileIO.SpecialDirectories.MyDocuments
        Else
            Return saveLocation
        End If
    End Function

    ''' <summary>
    ''' Returned exactly as stored, so it can be empty.
    ''' </summary>
    Public Shared Function GetFilenameSuffix() As String
        Return ElriDorclsGlobal_definst.Settings.PrintMultipleReportFilenameSuffix
    End Function

    ''' <summary>
    ''' Casts the stored integer without a range check. Its meaning depends on the enum order, which
    ''' also drives the combo box.
    ''' </summary>
    Public Shared Function GetFilenameClashHandlingMethod() As eFilenameClashHandlingMethod
        Return CType(ElriDorclsGlobal_definst.Settings.PrintMultipleReportFilenameClashHandling, eFilenameClashHandlingMethod)
    End Function

    Public Shared Function GetShowPrintPreview() As Boolean
        Return ElriDorclsGlobal_definst.Settings.PrintMultipleReportShowPrintPreview
    End Function

    ''' <summary>
    ''' Writes each option only when it differs from the stored value, and calls Save only if at
    ''' least one changed, so pressing OK with no changes does not save.
    ''' </summary>
    Private Sub SaveSettings()
        Dim bSaveRequired As Boolean = False

        'grab the grid elements and stick them in a comma delimited list for storage.
        Dim saveReportsIds As New List(Of String)()
        ' Collects the IDs of all rows in the to-print grid, hidden ones included, in grid order.
        ' For example, rows with IDs 3 and 7 give "3,7", which GetReportIdsToSave later splits
        ' back.
        For i As Integer = 1 To VsReports(eGridIndex.eFldToPrint).Rows - 1
            saveReportsIds.Add(VsReports(eGridIndex.eFldToPrint).Item(i, eFields.efldID).ToString)
        Next
        Dim sSaveIds As String = String.Join(",", saveReportsIds.ToArray())
        If (sSaveIds <> ElriDorclsGlobal_definst.Settings.PrintMultipleReportIds) Then
            ElriDorclsGlobal_definst.Settings.PrintMultipleReportIds = sSaveIds
            bSaveRequired = True
        End If

        If (TxtSaveLocation.Text <> ElriDorclsGlobal_definst.Settings.PrintMultipleReportSaveLocation) Then
            ElriDorclsGlobal_definst.Settings.PrintMultipleReportSaveLocation = TxtSaveLocation.Text
            bSaveRequired = True
        End If

        If (TxtFilenameSuffix.Text <> ElriDorclsGlobal_definst.Settings.PrintMultipleReportFilenameSuffix) Then
            ElriDorclsGlobal_definst.Settings.PrintMultipleReportFilenameSuffix = TxtFilenameSuffix.Text
            bSaveRequired = True
        End If

        ' The combo index is stored directly as the clash-handling integer, keeping the enum order
        ' and the item order linked.
        If (CmbOnFilenameClash.SelectedIndex <> ElriDorclsGlobal_definst.Settings.PrintMultipleReportFilenameClashHandling) Then
            ElriDorclsGlobal_definst.Settings.PrintMultipleReportFilenameClashHandling = CmbOnFilenameClash.SelectedIndex
            bSaveRequired = True
        End If

        If (ChkShowPrintPreview.Checked <> ElriDorclsGlobal_definst.Settings.PrintMultipleReportShowPrintPreview) Then
            ElriDorclsGlobal_definst.Settings.PrintMultipleReportShowPrintPreview = ChkShowPrintPreview.Checked
            bSaveRequired = True
        End If

        'Because we want to retrieve the settings BEFORE we show the dialog and check whether the preview / save options first thing when we're doing a bulk print.

        If (bSaveRequired) Then
            ElriDorclsGlobal_definst.Settings.Save()
        End If

    End Sub

    ''' <summary>
    ''' Closes without calling SaveSettings, so grid choices and option changes are discarded.
    ''' Window geometry is still saved by FormClosing. DialogResult is not set here.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
        On Error GoTo ErrHandler
        Dim lCursor As System.Windows.Forms.Cursor
        lCursor = Me.Cursor
        Me.Close()
ExitHere:
        Me.Cursor = lCursor
        Exit Sub
ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHere
    End Sub

    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
        On Error GoTo ErrHandler
        Dim lCursor As System.Windows.Forms.Cursor
        lCursor = Me.Cursor
        Dim bSelectedReportToPrint As Boolean
        bSelectedReportToPrint = False

        ' Repeats the DataChanged check, so settings are saved only when at least one visible
        ' report is selected.
        For i As Integer = 1 To VsReports(eGridIndex.eFldToPrint).Rows - 1
            If VsReports(eGridIndex.eFldToPrint).RowHidden(i) = False Then
                bSelectedReportToPrint = True
                Exit For
            End If
        Next

        If bSelectedReportToPrint = False Then
            MessageBox.Show(TranslationHelper.TranslateIfNecessary("No reports are selected to print. Please add some reports and try again."), TranslationHelper.TranslateIfNecessary("CalroMex"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Runs before closing, so a caller that reads the shared getters after the dialog
            ' returns OK sees the new values.
            SaveSettings()

            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If

ExitHere:
        Me.Cursor = lCursor
        Exit Sub
ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHere
    End Sub

    ''' <summary>
    ''' Runs for OK, Cancel and the window close box alike, saving geometry for LoadFormSettings on
    ''' the next Shown.
    ''' </summary>
    Private Sub FrmPrintMultiple_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error GoTo ErrHandler
        Dim lCursor As System.Windows.Forms.Cursor
        lCursor = Me.Cursor
        ClsSettings.SaveFormSettings(My.Application.Info.Title, Me)
ExitHere:
        mADOrs = Nothing
        Me.Cursor = lCursor
        Exit Sub
ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHere
    End Sub

    ''' <summary>
    ''' Clamps the window size, then lays out the two grids side by side inside FraGroup with the
    ''' four move buttons centred in the space between them.
    ''' </summary>
    Private Sub FrmPrintMultiple_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        If isInitializingComponent = True Then Exit Sub
        On Error GoTo ErrHandler
        Dim lCursor As System.Windows.Forms.Cursor
        lCursor = Me.Cursor

        If Not Me.WindowState = System.Windows.Forms.FormWindowState.Minimized And Not Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
            If Me.Width < MIN_WINDOW_WIDTH Then Me.Width = MIN_WINDOW_WIDTH
            If Me.Height < MIN_WINDOW_HEIGHT Then Me.Height = MIN_WINDOW_HEIGHT
        End If


        ' Each grid gets half of what is left after the two outer margins, the button width and
        ' two gaps. For example, a frame 600 wide with left 8, button 80 and gap 8 gives (600 - 16
        ' - 80 - 16) / 2 = 244. The height is clamped so it never goes below 0.
        VsReports(eGridIndex.efldAvailable).Width = (FraGroup.Width - (VsReports(eGridIndex.efldAvailable).Left * 2) - CmdAdd.Width - 2 * StandardControlGap) / 2
        VsReports(eGridIndex.efldAvailable).Height = Math.Max(FraGroup.Height - 2 * StandardControlGap - VsReports(eGridIndex.efldAvailable).Top, 0)

        With VsReports(eGridIndex.eFldToPrint)
            ' The right grid copies the left grid's size and top, with its right edge one gap
            ' inside the frame. In the example, its left is 600 - 244 - 8 = 348.
            .SetBounds(FraGroup.Width - VsReports(eGridIndex.efldAvailable).Width - StandardControlGap, VsReports(eGridIndex.efldAvailable).Top, VsReports(eGridIndex.efldAvailable).Width, VsReports(eGridIndex.efldAvailable).Height)
        End With

        Dim i As Integer
        ' Aligns each label with the grid at the same index, so the label and grid arrays must
        ' share indexes.
        For i = 0 To 1
            LblGridLabel(i).Left = VsReports(i).Left
            LblGridLabel(i).Width = VsReports(i).Width
        Next i

        With CmdAdd
            ' Centres the buttons in the space between the grids. In the example, the space runs
            ' from 252 to 348 with its centre at 300, so an 80-wide button gets left 260.
            .Left = (((VsReports(eGridIndex.eFldToPrint).Left) - (VsReports(eGridIndex.efldAvailable).Left + VsReports(eGridIndex.efldAvailable).Width)) / 2) - .Width / 2 + VsReports(eGridIndex.efldAvailable).Left + VsReports(eGridIndex.efldAvailable).Width

            CmdAddAll.Left = .Left
            CmdRemove.Left = .Left
            CmdRemoveAll.Left = .Left
        End With

        ' The first button starts two button heights above the grid's vertical midpoint, and the
        ' rest stack below it one gap apart, so the column of four sits roughly centred.
        CmdAdd.Top = VsReports(eGridIndex.efldAvailable).Height / 2 + VsReports(eGridIndex.efldAvailable).Top - 2 * CmdAdd.Height
        CmdAddAll.Top = CmdAdd.Top + CmdAdd.Height + StandardControlGap
        CmdRemove.Top = CmdAddAll.Top + CmdAddAll.Height + StandardControlGap
        CmdRemoveAll.Top = CmdRemove.Top + CmdRemove.Height + StandardControlGap

ExitHere:
        Me.Cursor = lCursor
        Exit Sub
ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHere
    End Sub

    Private Sub FrmPrintMultiple_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        On Error GoTo ErrHandler
        Dim lCursor As System.Windows.Forms.Cursor
        lCursor = Me.Cursor

        ' Releases the recordset and the grid wrappers once the form is closed.
        mADOrs = Nothing
        mGridAvailable = Nothing
        mGridToPrint = Nothing

ExitHere:
        Me.Cursor = lCursor
        Exit Sub
ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHere
    End Sub

    ''' <summary>
    ''' Reads and replaces the shared default instance, which every method and shared getter here
    ''' uses for settings and the database connection.
    ''' </summary>
    Public Property ElriDorClsGlobal() As ClsGlobal
        Get
            ElriDorClsGlobal = ElriDorclsGlobal_definst
        End Get
        Set(ByVal Value As ClsGlobal)
            ElriDorclsGlobal_definst = Value
        End Set
    End Property

    ''' <summary>
    ''' Write-only inputs that take effect only if set before the form is shown, because the grid is
    ''' filled once, from the Shown handler.
    ''' </summary>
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

    Public WriteOnly Property BeefPresent() As Boolean
        Set(ByVal Value As Boolean)
            mbBeefPresent = Value
        End Set
    End Property

    Public WriteOnly Property OtherPresent() As Boolean
        Set(ByVal Value As Boolean)
            mbOtherPresent = Value
        End Set
    End Property

    Public WriteOnly Property Other2Present() As Boolean
        Set(ByVal Value As Boolean)
            mbOther2Present = Value
        End Set
    End Property

    Public WriteOnly Property CropPresent() As Boolean
        Set(ByVal Value As Boolean)
            mbCropPresent = Value
        End Set
    End Property

    ''' <summary>
    ''' Used only during token substitution when the grid is loaded, so these too must be set before
    ''' the form is shown.
    ''' </summary>
    Public WriteOnly Property OtherName() As String
        Set(ByVal Value As String)
            msOtherName = Value
        End Set
    End Property

    Public WriteOnly Property Other2Name() As String
        Set(ByVal Value As String)
            msOther2Name = Value
        End Set
    End Property

    ''' <summary>
    ''' A plain store and read of mEditMode, wrapped in the same cursor and error pattern as the
    ''' handlers.
    ''' </summary>
    Public Property Mode() As ClsGlobal.EmEditMode
        Get
            On Error GoTo ErrHandler
            Dim lCursor As System.Windows.Forms.Cursor
            lCursor = Me.Cursor
            Mode = mEditMode
ExitHere:
            Me.Cursor = lCursor
            Exit Property
ErrHandler:
            Me.Cursor = System.Windows.Forms.Cursors.Default
            RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
            Resume ExitHere
        End Get
        Set(ByVal Value As ClsGlobal.EmEditMode)
            On Error GoTo ErrHandler
            Dim lCursor As System.Windows.Forms.Cursor
            lCursor = Me.Cursor
            mEditMode = Value
ExitHere:
            Me.Cursor = lCursor
            Exit Property
ErrHandler:
            Me.Cursor = System.Windows.Forms.Cursors.Default
            RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
            Resume ExitHere
        End Set
    End Property

    ''' <summary>
    ''' Enables OK only when at least one to-print row is visible. A selection made up only of
    ''' reports for absent stock types therefore leaves OK disabled.
    ''' </summary>
    Private Sub DataChanged()
        On Error GoTo ErrHandler
        Dim lCursor As System.Windows.Forms.Cursor
        lCursor = Me.Cursor
        Dim bSelectedReportToPrint As Boolean
        bSelectedReportToPrint = False

        For i As Integer = 1 To VsReports(eGridIndex.eFldToPrint).Rows - 1
            If VsReports(eGridIndex.eFldToPrint).RowHidden(i) = False Then
                bSelectedReportToPrint = True
                Exit For
            End If
        Next

        CmdOK.Enabled = bSelectedReportToPrint

ExitHere:
        Me.Cursor = lCursor
        Exit Sub
ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHere
    End Sub

    ''' <summary>
    ''' Handles column and row resizes on both grids. It finds the grid by its position in VsReports
    ''' and saves that grid's layout, which LoadGrid restores the next time the form is shown.
    ''' </summary>
    Private Sub VsFarmGroups_AfterUserResize(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles _vsReports_0.AfterResizeColumn, _vsReports_1.AfterResizeColumn, _vsReports_0.AfterResizeRow, _vsReports_1.AfterResizeRow
        Dim iIndex As Integer = Array.IndexOf(VsReports, eventSender)
        On Error GoTo ErrHandler
        Dim lCursor As System.Windows.Forms.Cursor
        lCursor = Me.Cursor
        SaveGrid(VsReports(iIndex), "", "")
ExitHere:
        Me.Cursor = lCursor
        Exit Sub
ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: vsFarmGroups_AfterUserResize" & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHere
    End Sub

    ''' <summary>
    ''' A double-click on a data row moves it: index 0 adds it, any other index removes it. A
    ''' MouseRow below 1 means the header or no row, and the click is ignored.
    ''' </summary>
    Private Sub VsFarmGroups_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _vsReports_1.DoubleClick, _vsReports_0.DoubleClick
        Dim iGridIndex As Integer = Array.IndexOf(VsReports, eventSender)

        On Error GoTo ErrHandler
        If VsReports(iGridIndex).MouseRow < 1 Then Exit Sub
        If iGridIndex = 0 Then 'available reports list double click
            CmdAdd_Click(CmdAdd, New System.EventArgs)
        Else 'reports to print
            CmdRemove_Click(CmdRemove, New System.EventArgs)
        End If

        Exit Sub
ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: VSFelxGrid_DblClick " & vbCrLf & Err.Source, MsgBoxStyle.Critical)
        Exit Sub

    End Sub

End Class
