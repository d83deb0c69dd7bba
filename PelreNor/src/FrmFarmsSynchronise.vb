' Lets the user pick which farms, grouped under their login names, take part in synchronisation,
' and records each choice in the Farm table's Purchase field. On load the form fills a two-level
' grid from the FarmsAvailableForSynch query, then reopens the shared recordset on the Farm table
' for batch updates; the OK handler writes through that reopened recordset. OK checks every ticked
' farm against its group memberships, unticks and lists any farm without a qualifying membership,
' and sets the global SynchroniseCancel flag if any were listed. Cancel always sets the flag. The
' grid handlers keep mId on the current row's ID and save the column layout after a resize.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ElriDor

Friend Class FrmFarmsSynchronise
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' ID from column 0 of the current row, set by RowColChange (0 on a login header row) and
	''' passed to the grid helper after a sort.
	''' </summary>
	Private mId As Integer
	Private mGrid As ElriDor.ClsGrid
	''' <summary>
	''' Holds the FarmsAvailableForSynch rows while the grid is filled, then the Farm table opened
	''' for batch-optimistic updates; CmdOk_Click finds farms in it by ID.
	''' </summary>
	Private mADOrs As ADODB.Recordset
	Private isInitializingComponent As Boolean
	
	''' <summary>
	''' Grid column indexes. colNumberOfCols is the column count, 4. The ID column is hidden, and
	''' the purchase column holds the text True or False.
	''' </summary>
	Private Enum enumFarmsSync
		colID
		colLoginName
		colPurchase
		colFarmName
		colNumberOfCols
	End Enum
	
	Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
		Dispose(True)
	End Sub
	
	''' <summary>
	''' Sets every farm row's tick to the text of bselect. Rows start at 2 because row 0 is the
	''' header and row 1 is the first login header. Login header rows have an empty column 0, so
	''' they are skipped.
	''' </summary>
	Public Sub SelectAll(Optional ByVal bselect As Boolean = True)
		Dim Rowcount As Integer
		
		For Rowcount = 2 To VSFlexGrid1.Rows - 1
			If VB.Len(VSFlexGrid1.get_TextMatrix(Rowcount, 0)) > 0 Then
				VSFlexGrid1.set_TextMatrixFixed(Rowcount, enumFarmsSync.colPurchase, CStr(bselect))
			End If
		Next 
	End Sub
	
	Private Sub CmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOk.Click
		On Error GoTo CmdOK_ClickErr
		
		Dim sError As String = ""
		Dim trcFG As System.Windows.Forms.Cursor
		trcFG = Me.Cursor
		Dim mADOcmd As New ADODB.Recordset
		Dim strSQL As String
		Dim adotrs As ADODB.Recordset
		
		' Every farm-to-group membership, with its two approval flags and the description of the
		' group's type; the whole set is scanned for each ticked farm.
		strSQL = "SELECT FarmGroup.ID, FarmGroup.FarmID, FarmGroup.GroupID, FarmGroup.FarmOK, FarmGroup.GroupOK, GroupType.Description FROM GroupType INNER JOIN (Group_ INNER JOIN FarmGroup ON Group_.ID = FarmGroup.GroupID) ON GroupType.ID = Group_.GroupTypeID;"
        mADOcmd.Open(strSQL, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
		
		adotrs = mADOrs
		Dim rc As Integer
		For rc = 2 To VSFlexGrid1.Rows - 1
			' Each farm row is located in the Farm table by its ID. MoveFirst is needed because
			' Find searches forward from the current record, and a miss leaves the recordset at
			' EOF.
			adotrs.MoveFirst()
			If Not adotrs.EOF Then
				If VB.Len(VSFlexGrid1.get_TextMatrix(rc, enumFarmsSync.colID)) > 0 Then
					adotrs.Find("ID=" & VSFlexGrid1.get_TextMatrix(rc, enumFarmsSync.colID), 0, ADODB.SearchDirectionEnum.adSearchForward)
					If Not adotrs.EOF Then
						If VSFlexGrid1.get_TextMatrix(rc, enumFarmsSync.colPurchase) = CStr(True) Then
							mADOcmd.MoveFirst()
							' A farm passes only if one of its memberships has both FarmOK and
							' GroupOK True in a group of type "BrisaLin Account". Reaching EOF
							' means no such membership was found.
							Do While Not mADOcmd.EOF 
								' The field value is compared with the grid's text, relying on the
								' loose comparison that Option Strict Off allows.
								If mADOcmd.Fields("FarmID").Value = VSFlexGrid1.get_TextMatrix(rc, enumFarmsSync.colID) Then
									If mADOcmd.Fields("FarmOK").Value = True And mADOcmd.Fields("GroupOK").Value = True And mADOcmd.Fields("Description").Value = "BrisaLin Account" Then
										Exit Do
									End If
								End If
								
								mADOcmd.MoveNext()
							Loop 
							' Example: farms A and B are ticked and C is not; A has a qualifying
							' membership and B has none. A is stored True; B is unticked, stored
							' False and listed; C is stored False; the cancel flag is set because
							' the list is not empty.
							If mADOcmd.EOF Then 
								sError = sError & "    " & VSFlexGrid1.get_TextMatrix(rc, enumFarmsSync.colFarmName) & Environment.NewLine
								VSFlexGrid1.set_TextMatrixFixed(rc, enumFarmsSync.colPurchase, "False")
								adotrs.Fields("Purchase").Value = "False"
								' UpdateBatch after each row sends that row's pending change to
								' the database straight away.
								adotrs.UpdateBatch()
							Else 
								adotrs.Fields("Purchase").Value = "True"
								adotrs.UpdateBatch()
							End If
						Else
							adotrs.Fields("Purchase").Value = "False"
							adotrs.UpdateBatch()
						End If
					End If
				End If
			End If
		Next 
		If mADOcmd.State = ADODB.ObjectStateEnum.adStateOpen Then mADOcmd.Close()
		adotrs = Nothing
		' The form closes in either case; only a non-empty list of rejected farms sets the cancel
		' flag.
		If sError.Length > 0 Then
			MessageBox.Show(TranslationHelper.TranslateIfNecessary("Synchronise cannot proceed as the following farm(s) are NOT joined to a BrisaLin Account Group:") & Environment.NewLine & Environment.NewLine & sError & Environment.NewLine & TranslationHelper.TranslateIfNecessary("Please check with these Farms(s) that you have both APPLIED to join a Group as well as then ADMITTED the Farm to that Group") & Environment.NewLine & Environment.NewLine & TranslationHelper.TranslateIfNecessary("Select OK to continue and complete the joining of the Farm(s) to a BrisaLin Account Group"), TranslationHelper.TranslateIfNecessary("PelreNor"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
			UpgradeSupport.ElriDorclsGlobal_definst.SynchroniseCancel = True
		End If
		
		Me.Close()

		On Error GoTo 0
		Me.Cursor = trcFG
		Exit Sub
		
		
' After logging, Resume Next continues at the statement after the failing one, so the remaining
' rows are still processed.
CmdOK_ClickErr: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Global.ElriDor.clsGlobal.RecordError(VB.Err.Description, MsgBoxStyle.Critical)
		Resume Next
	End Sub
	
	Private Sub Cmdcancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmdcancel.Click
		' Cancel sets the shared flag without touching the Farm table.
		UpgradeSupport.ElriDorclsGlobal_definst.SynchroniseCancel = True
		Me.Close()
	End Sub
	
	Private Sub CmdSelectAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdSelectAll.Click
		SelectAll()
	End Sub
	
	Private Sub CmdUnSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdUnSelect.Click
		SelectAll(False)
	End Sub
	
	
	''' <summary>
	''' Builds the grid. It loads the saved layout and fixes the four columns, then adds one bold
	''' header row at outline level 1 for each login name, each followed by that login's farms,
	''' unticked.
	''' </summary>
	Private Sub Form_Initialize_Renamed()

		On Error GoTo LoadErr

        Dim sQuery, sLoginName As String
        Dim trcFG As System.Windows.Forms.Cursor
		trcFG = Me.Cursor
		
		mGrid = New ElriDor.ClsGrid
		mGrid.Grid = VSFlexGrid1
		mADOrs = New ADODB.Recordset
		
		ElriDor.ClsSettings.LoadFormSettings(My.Application.Info.Title, Me)
		
		'get all farm login names and corresponding registered farm names
		sQuery = "Select * From FarmsAvailableForSynch"
        mADOrs.Open(sQuery, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
		
        ' Layout saved by the resize handler at the same path is restored here, before the column
        ' count and types are forced below.
        ElriDor.clsGlobal.LoadGrid(VSFlexGrid1, "", ElriDor.ClsGlobal.GetAppDataPath() & "Grids\Grid_FarmsSyncronise.xml")

		With VSFlexGrid1
			.OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSymbolsLeaf
			.OutlineCol = 1
			'number of columns is the number of selectable columns
			.Cols = enumFarmsSync.colNumberOfCols
			.set_ColHidden(enumFarmsSync.colID, True)
			.set_ColDataType(enumFarmsSync.colPurchase, System.Type.GetType("System.Boolean"))
			
			.AllowBigSelection = False
			.AllowSelection = True
			.ExtendLastCol = True
			.GridLines = C1.Win.C1FlexGrid.Classic.GridStyleSettings.flexGridNone
			.MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeSpill
			.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeColumns
			
			.Rows = 1
			
			.set_TextMatrixFixed(0, enumFarmsSync.colPurchase, TranslationHelper.TranslateIfNecessary("Synchronise ?"))
			.set_TextMatrixFixed(0, enumFarmsSync.colFarmName, TranslationHelper.TranslateIfNecessary("Farm"))

			.set_TextMatrixFixed(0, enumFarmsSync.colLoginName, TranslationHelper.TranslateIfNecessary("Login Name"))

			' The query was already opened above; closing and reopening it starts the fill loop
			' from the first record.
			If mADOrs Is Nothing Then
				mADOrs = New ADODB.Recordset
			ElseIf mADOrs.State = ADODB.ObjectStateEnum.adStateOpen Then 
				mADOrs.Close()
                mADOrs.Open(sQuery, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
			End If

			' Only consecutive records with the same LoginName share a header, so a login that
			' reappears after a different one gets a second header.
			Do While Not mADOrs.EOF
				sLoginName = mADOrs.Fields("LoginName").Value
				.AddItem(vbTab & sLoginName)
				.set_IsSubtotal(.Rows - 1, True)
				.SubtotalPosition = C1.Win.C1FlexGrid.SubtotalPositionEnum.AboveData
				.set_RowOutlineLevel(.Rows - 1, 1)
				'add the subtotal header which is the login name
				.set_Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, .Rows - 1, enumFarmsSync.colLoginName, True)
				If Not mADOrs.EOF Then
					'add all farm names corresponding to the current login name
					Do While sLoginName = mADOrs.Fields("LoginName").Value
						' The row text is split at tabs into ID, an empty login cell, False, and
						' the farm name.
						.AddItem(CStr(mADOrs.Fields("ID").Value) & vbTab & vbTab & CStr(CBool(False)) & vbTab & CStr(mADOrs.Fields("Name").Value) & vbTab)
						mADOrs.MoveNext()
						If mADOrs.EOF Then Exit Do
					Loop 
				End If
			Loop 
			
			.Outline(-1)
			.AutoSizeCols(enumFarmsSync.colLoginName, .Cols - 1, 20)
			' Row 2 is the first farm row when at least one login has farms.
			If .Rows > 2 Then .Row = 2
		End With
		mADOrs.Close()
        ' Reopened on the Farm table with batch-optimistic locking so CmdOk_Click can change
        ' Purchase and call UpdateBatch.
        mADOrs.Open("Farm", UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockBatchOptimistic, ADODB.CommandTypeEnum.adCmdTable)

		'translates were necessary
		TranslateIfNecessary()
		
		On Error GoTo 0
		Me.Cursor = trcFG
		Exit Sub
		
		
LoadErr: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Global.ElriDor.clsGlobal.RecordError(VB.Err.Description, MsgBoxStyle.Critical)
		Resume Next
	End Sub
	
	Private Sub TranslateIfNecessary()
		CmdUnSelect.Text = TranslationHelper.TranslateIfNecessary(CmdUnSelect.Text)
		CmdSelectAll.Text = TranslationHelper.TranslateIfNecessary(CmdSelectAll.Text)
		Cmdcancel.Text = TranslationHelper.TranslateIfNecessary(Cmdcancel.Text)
		CmdOk.Text = TranslationHelper.TranslateIfNecessary(CmdOk.Text)
		Me.Text = TranslationHelper.TranslateIfNecessary(Me.Text)
	End Sub
	
	''' <summary>
	''' Saves the form's settings and closes the recordset. Errors are logged and skipped, so
	''' closing carries on.
	''' </summary>
	Private Sub frmFarmsSynchronise_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error GoTo FormClosingError
		Dim trcFG As System.Windows.Forms.Cursor
		trcFG = Me.Cursor
		
		ElriDor.ClsSettings.SaveFormSettings(My.Application.Info.Title, Me)
		
		If mADOrs.State = ADODB.ObjectStateEnum.adStateOpen Then
			mADOrs.Close()
		End If
		
FormClosing: 
		mADOrs = Nothing
		Me.Cursor = trcFG
		
		Exit Sub
		
FormClosingError: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Global.ElriDor.clsGlobal.RecordError(VB.Err.Description, MsgBoxStyle.Critical)
		Resume Next
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub frmFarmsSynchronise_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
		mGrid = Nothing
		mADOrs = Nothing
	End Sub
	
	Private Sub VSFlexGrid1_AfterSort(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.SortColEventArgs) Handles VSFlexGrid1.AfterSort
		
		On Error GoTo VSFlexGrid1_AfterSortErr
		Dim trcFG As System.Windows.Forms.Cursor
		trcFG = Me.Cursor
		
		mGrid.ChooseRow(CStr(mId))

VSFlexGrid1_AfterSort: 
		On Error GoTo 0
		Me.Cursor = trcFG
		Exit Sub
		
VSFlexGrid1_AfterSortErr: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Global.ElriDor.clsGlobal.RecordError(VB.Err.Description, MsgBoxStyle.Critical)
		Resume Next
	End Sub
	
	''' <summary>
	''' Handles both column and row resizes, saving the layout to the file that is loaded at
	''' startup.
	''' </summary>
	Private Sub VSFlexGrid1_AfterUserResize(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles VSFlexGrid1.AfterResizeColumn, VSFlexGrid1.AfterResizeRow
		
		On Error GoTo GridErr
		Dim trcFG As System.Windows.Forms.Cursor
		trcFG = Me.Cursor
		
        ElriDor.ClsGlobal.SaveGrid((VSFlexGrid1), "", ElriDor.ClsGlobal.GetAppDataPath() & "Grids\Grid_FarmsSyncronise.xml")



GridEnd: 
		On Error GoTo 0
		Me.Cursor = trcFG
		Exit Sub
		
GridErr: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Global.ElriDor.clsGlobal.RecordError(VB.Err.Description, MsgBoxStyle.Critical)
		Resume Next
	End Sub
	
	
	Private Sub VSFlexGrid1_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VSFlexGrid1.RowColChange
		
		On Error GoTo VSFlexGrid1_RowColChangeErr
		Dim trcFG As System.Windows.Forms.Cursor
		trcFG = Me.Cursor
		
		' Val yields 0 for the empty ID cell of a header row.
		mId = CInt(Val(VSFlexGrid1.get_TextMatrix(VSFlexGrid1.Row, 0)))

VSFlexGrid1_RowColChange: 
		On Error GoTo 0
		Me.Cursor = trcFG
		Exit Sub
		
VSFlexGrid1_RowColChangeErr: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Global.ElriDor.clsGlobal.RecordError(VB.Err.Description, MsgBoxStyle.Critical)
		Resume Next
	End Sub
	
	''' <summary>
	''' A click opens the editor only when it lands in the tick column.
	''' </summary>
	Private Sub VSFlexGrid1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VSFlexGrid1.Click
		If Me.VSFlexGrid1.Col = enumFarmsSync.colPurchase Then
			Me.VSFlexGrid1.EditCell()
		End If
	End Sub
End Class
