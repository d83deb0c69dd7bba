' Lets the user pick which years to synchronise, listed by farm in a flex grid with a check
' column, and writes those choices back to the Year table. Form_Initialize_Renamed builds the grid
' columns. Load adds one bold outline header row per farm followed by that farm's year rows, then
' replaces mADOrs with an editable recordset on the Year table. OK copies each row's check value
' into that recordset's Calculate field and closes the form; Cancel, or closing the window without
' OK, sets SynchroniseCancel on the shared global instance. MblnNormalMode must be set before the
' form loads, because it chooses both the title and the query.
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Friend Class FrmYearsSynchronise
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Grid column indices in display order; colNumberOfCols follows the last real column, so its
    ''' value (7) is the column count. Load fills columns 0 to 5 from the query, and colCalculated
    ''' stays hidden and empty in this form.
    ''' </summary>
    Private Enum enumYearsSync
        colID = 0
        colFarmName
        colCalculate
        colYearName
        colLoginName
        colStdEdited
        colCalculated
        colNumberOfCols
    End Enum

    ''' <summary>
    ''' ID of the grid's current row, kept up to date by RowColChange; it is 0 when that row has no
    ''' ID, such as a farm header.
    ''' </summary>
    Private mId As Integer

    Private mGrid As ElriDor.ClsGrid

    ''' <summary>
    ''' Holds the year query result while Load fills the grid, then the editable Year table
    ''' recordset that CmdOk updates.
    ''' </summary>
    Private mADOrs As ADODB.Recordset
	''' <summary>
	''' Must be set by the caller before the form loads: True lists years from
	''' YearsAvailableForSynch, False lists benchmark years from AvailableYears.
	''' </summary>
	Public MblnNormalMode As Boolean
	''' <summary>
	''' Lets FormClosing tell a close started by OK from any other, since Close called from code
	''' also arrives as UserClosing.
	''' </summary>
	Private mbOKPressed As Boolean
    Private isInitializingComponent As Boolean

	Public Sub New()
		MyBase.New()
        isInitializingComponent = True
		'This call is required by the Windows Form Designer.
        InitializeComponent()
        isInitializingComponent = False
		'Add any initialization after the InitializeComponent() call
        Form_Initialize_Renamed()
	End Sub

    ''' <summary>
    ''' Disposes the form once it has closed; it shares the Closed event with
    ''' frmYearsSynchronise_Closed.
    ''' </summary>
    Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        Dispose(True)
    End Sub
	
	Private Sub CmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOk.Click
		On Error GoTo ErrHandler
		Dim oldCursor As System.Windows.Forms.Cursor
        oldCursor = Me.Cursor
		' Set first so that FormClosing, raised by the Close call below, does not flag the
		' synchronisation as cancelled.
		mbOKPressed = True
		
		Dim recset As ADODB.Recordset
		Dim intRow As Integer
        recset = mADOrs

        ' Row 0 is the caption row and row 1 is the first farm's header, so years start at row 2;
        ' later farm headers have an empty ID and fail the test below.
        For intRow = 2 To VSFlexGrid1.Rows - 1
            ' Find searches forward from the current record, so each grid row starts its search
            ' again from the first record.
            recset.MoveFirst()

            If recset.EOF = False Then
                If CStr(VSFlexGrid1.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, intRow, 0)) > "" Then
                    ' For example, a row whose ID cell reads 42 finds the Year record with ID 42,
                    ' and a check cell reading True stores "True" in Calculate; an ID missing from
                    ' the table leaves the recordset at EOF, and that row is skipped.
                    recset.Find("ID=" & CStr(VSFlexGrid1.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, intRow, 0)), 0, ADODB.SearchDirectionEnum.adSearchForward)
                    If recset.EOF = False Then
                        recset.Fields("Calculate").Value = VSFlexGrid1.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, intRow, 2)
                        ' Writes the pending change through the batch-optimistic recordset opened
                        ' at the end of Load; Requery then reloads the records before the next
                        ' row.
                        recset.UpdateBatch(ADODB.AffectEnum.adAffectAll)
                        recset.Requery()
                    End If
                End If
            End If
        Next

        recset = Nothing

        Call Me.Close()
		
ExitProc: 
		Me.Cursor = oldCursor
		Exit Sub
ErrHandler: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description, MsgBoxStyle.Critical)
		Resume ExitProc
        Resume Next
	End Sub
	
	Private Sub CmdSelectAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdSelectAll.Click
        SelectAll(True)
	End Sub
	
	''' <summary>
	''' Sets the check cell of every year row to "True" or "False"; rows with an empty ID column,
	''' which are the farm headers, are left unchanged.
	''' </summary>
	Public Sub SelectAll(Optional ByRef bselect As Boolean = True)
		
		Dim lngRow As Integer
        For lngRow = 2 To VSFlexGrid1.Rows - 1
            If VSFlexGrid1.TextMatrix(lngRow, 0).Length > 0 Then
                VSFlexGrid1.set_TextMatrixFixed(lngRow, enumYearsSync.colCalculate, CStr(bselect))
            End If
        Next
	End Sub
	
    Private Sub CmdUnSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdUnSelect.Click
        SelectAll(False)
    End Sub

    Private Sub Form_Initialize_Renamed()
        On Error GoTo ErrHandler
        Dim oldCursor As System.Windows.Forms.Cursor
        oldCursor = Me.Cursor

        ' mGrid wraps VSFlexGrid1 so that AfterSort can call ChooseRow on it.
        mGrid = New ElriDor.ClsGrid
        mGrid.Grid = VSFlexGrid1


        ' A new recordset starts closed, so Load sees State 0 and runs its query.
        mADOrs = New ADODB.Recordset


        ElriDor.ClsSettings.LoadFormSettings(My.Application.Info.Title, Me, 0, 0, 8000, 5000)
        ' The saved layout is loaded first, so the column count, hidden columns and captions set
        ' below apply over it.
        ElriDor.ClsGlobal.LoadGrid(VSFlexGrid1, "", ElriDor.ClsGlobal.GetAppDataPath() & "Grids\" & "Grid_YearsSyncronise.xml")


        With VSFlexGrid1
            ' Rows = 1 keeps only the caption row, so Load can append farm and year rows after it.
            .Cols = enumYearsSync.colNumberOfCols : .ColHidden(enumYearsSync.colID) = True : .ColHidden(enumYearsSync.colLoginName) = True : .ColHidden(enumYearsSync.colCalculated) = True : .Rows = 1
            .set_TextMatrixFixed(0, enumYearsSync.colID, ElriDor.TranslationHelper.TranslateIfNecessary("ID"))
            .set_TextMatrixFixed(0, enumYearsSync.colFarmName, ElriDor.TranslationHelper.TranslateIfNecessary("Farm"))
            .set_TextMatrixFixed(0, enumYearsSync.colCalculate, ElriDor.TranslationHelper.TranslateIfNecessary("Synchronise ?"))
            .set_TextMatrixFixed(0, enumYearsSync.colYearName, ElriDor.TranslationHelper.TranslateIfNecessary("Year"))
            .set_TextMatrixFixed(0, enumYearsSync.colLoginName, ElriDor.TranslationHelper.TranslateIfNecessary("Login Name"))
            .set_TextMatrixFixed(0, enumYearsSync.colStdEdited, ElriDor.TranslationHelper.TranslateIfNecessary("Std Area/Altered"))

            ' A Boolean column shows a check box, and its text reads True or False, which is the
            ' value CmdOk stores.
            .ColDataType(enumYearsSync.colCalculate) = GetType(Boolean)
            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarComplete
            ' The outline tree is drawn in column 1, which holds the farm name on header rows.
            .OutlineCol = 1
            .AllowBigSelection = False
            .AllowSelection = False
            .ExtendLastCol = True
            .GridLines = C1.Win.C1FlexGrid.Classic.GridStyleSettings.flexGridNone
            .MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeSpill
            .AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeColumns
        End With
        TranslateIfNecessary()
ExitProc:
        Me.Cursor = oldCursor
        Exit Sub

ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description, MsgBoxStyle.Critical)
        Resume ExitProc
        Resume Next

    End Sub

    Private Sub TranslateIfNecessary()
        CmdSelectAll.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdSelectAll.Text)
        CmdUnSelect.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdUnSelect.Text)
        Cmdcancel.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Cmdcancel.Text)
        CmdOk.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdOk.Text)
        Me.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.Text)

    End Sub


    Private Sub FrmYearsSynchronise_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrHandler

        Dim oldCursor As System.Windows.Forms.Cursor
        oldCursor = Me.Cursor

        Dim strFarm As String


        ' The title set here replaces the one translated in TranslateIfNecessary.
        If MblnNormalMode Then
            MyBase.Text = ElriDor.TranslationHelper.TranslateIfNecessary("Synchronise - Select Years")
        Else
            MyBase.Text = ElriDor.TranslationHelper.TranslateIfNecessary("Synchronise - Select Benchmark Years")

        End If

        With VSFlexGrid1

            If mADOrs Is Nothing Then mADOrs = New ADODB.Recordset
            ' State 0 means closed, so the query runs only when mADOrs is not already open.
            If mADOrs.State = 0 Then
                If MblnNormalMode Then
                    mADOrs = ElriDorclsGlobal_definst.ADOGlobalConn.Execute("YearsAvailableForSynch")
                Else
                    mADOrs = ElriDorclsGlobal_definst.ADOGlobalConn.Execute("AvailableYears")
                End If
            End If


            ' Consecutive records with the same FarmName go under one header, so a farm's records
            ' must be adjacent or that farm gets one header per run. For example, farms A, A, B
            ' give header A, two year rows, header B and one year row.
            Do While mADOrs.EOF = False

                strFarm = mADOrs.Fields("FarmName").Value
                .AddItem(vbTab & strFarm)
                ' Marks the farm row as a level-1 outline node placed above its year rows.
                .IsSubtotal(.Rows - 1) = True
                .SubtotalPosition = C1.Win.C1FlexGrid.SubtotalPositionEnum.AboveData
                .RowOutlineLevel(.Rows - 1) = 1
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, .Rows - 1, 1) = True

                If mADOrs.EOF = False Then
                    Do While strFarm = CStr(mADOrs.Fields("FarmName").Value)

                        ' The columns are, in order: ID, an empty farm cell, an unchecked box, the
                        ' year name, the login name, then Altered or Standard from IsFreeArea.
                        .AddItem(CStr(mADOrs.Fields("ID").Value) & vbTab & vbTab & False & vbTab & CStr(mADOrs.Fields("Name").Value) & vbTab & CStr(mADOrs.Fields("Fullname").Value) & vbTab & If(CBool(mADOrs.Fields("IsFreeArea").Value), ElriDor.TranslationHelper.TranslateIfNecessary("Altered"), ElriDor.TranslationHelper.TranslateIfNecessary("Standard")))

                        mADOrs.MoveNext()
                        ' Leaves the inner loop at the end of the data, so FarmName is never read
                        ' past the last record; the outer loop then ends as well.
                        If mADOrs.EOF = True Then Exit Do
                    Loop
                End If
            Loop

            .Outline(-1)
            .AutoSizeCols(1, .Cols - 1, 20)
            ' Row 1 is the first farm header, so row 2 selects that farm's first year when there
            ' is one.
            If .Rows > 2 Then .Row = 2
        End With


        ' Replaces the query result with the whole Year table, opened with a keyset cursor and
        ' batch-optimistic locking so that CmdOk can Find by ID and call UpdateBatch.
        mADOrs.Close()
        mADOrs.Open("[Year]", ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockBatchOptimistic, ADODB.CommandTypeEnum.adCmdTable)

ExitProc:
        Me.Cursor = oldCursor
        Exit Sub

ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description, MsgBoxStyle.Critical)
        Resume ExitProc
        Resume Next

    End Sub

	Private Sub frmYearsSynchronise_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		
		On Error GoTo ErrHandler
		Dim oldCursor As System.Windows.Forms.Cursor
        oldCursor = Me.Cursor


        ' Only a user close without OK counts as a cancel; other close reasons leave the flag as
        ' it is.
        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing And Not mbOKPressed Then
            ElriDorclsGlobal_definst.SynchroniseCancel = True
        End If

        ElriDor.ClsSettings.SaveFormSettings(My.Application.Info.Title, Me)

        ' Closes the recordset only while its connection is open; mADOrs is then released at
        ' ExitProc in either case.
        If mADOrs.ActiveConnection.State = ConnectionState.Open Then mADOrs.Close()

ExitProc:
		mADOrs = Nothing
		Me.Cursor = oldCursor
		Exit Sub
ErrHandler: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description, MsgBoxStyle.Critical)
		Resume ExitProc
        Resume Next
        eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub frmYearsSynchronise_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        mGrid = Nothing

        mADOrs = Nothing
	End Sub
	
	Private Sub VSFlexGrid1_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VSFlexGrid1.RowColChange
		' Caption and farm header rows have an empty ID, so Val gives 0 and mId stays 0.
		mId = 0
		If VSFlexGrid1.Row > 0 Then mId = CInt(Val(VSFlexGrid1.TextMatrix(VSFlexGrid1.Row, enumYearsSync.colID)))
	End Sub

	Private Sub VSFlexGrid1_AfterSort(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.SortColEventArgs) Handles VSFlexGrid1.AfterSort
		On Error GoTo ErrHandler
		Dim oldCursor As System.Windows.Forms.Cursor
        oldCursor = Me.Cursor
		
		' Passes the ID that RowColChange captured before the rows were moved to mGrid.ChooseRow.
		mGrid.ChooseRow(CStr(mId))
		
ExitProc: 
		Me.Cursor = oldCursor
		Exit Sub
ErrHandler: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description, MsgBoxStyle.Critical)
		Resume ExitProc
        Resume Next
	End Sub
	
	Private Sub VSFlexGrid1_AfterUserResize(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles VSFlexGrid1.AfterResizeRow, VSFlexGrid1.AfterResizeColumn
		On Error GoTo ErrHandler
		Dim oldCursor As System.Windows.Forms.Cursor
        oldCursor = Me.Cursor


        ' Writes the layout to the same file that Form_Initialize_Renamed loads, so resized
        ' columns persist between openings.
        ElriDor.ClsGlobal.SaveGrid(Me.VSFlexGrid1, "", ElriDor.ClsGlobal.GetAppDataPath() & "Grids\" & "Grid_YearsSyncronise.xml")

ExitProc: 
		Me.Cursor = oldCursor
		Exit Sub
ErrHandler: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description, MsgBoxStyle.Critical)
		Resume ExitProc
        Resume Next
	End Sub
	
	Private Sub VSFlexGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles VSFlexGrid1.Click
        ' Opens the check cell for editing when the check column is clicked.
        If VSFlexGrid1.Col = enumYearsSync.colCalculate Then
            VSFlexGrid1.EditCell()
        End If
	End Sub
	
	Private Sub Cmdcancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmdcancel.Click
        ' Sets the same flag that FormClosing sets when the user closes the form without OK.
        ElriDorclsGlobal_definst.SynchroniseCancel = True
        Me.Close()
	End Sub
End Class
