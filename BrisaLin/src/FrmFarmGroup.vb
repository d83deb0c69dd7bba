''' <summary>
''' Edits which groups a farm has asked to join, using two grids: one for the groups still available
''' and one for the groups the farm has requested. The constructor fills the control arrays and then
''' sets up both grids. The caller sets Mode and calls LoadRecord, which fills the name, the
''' Remember box and both grids for the farm id. The add and remove buttons, and double-clicks, move
''' rows between the grids through two ClsGrid wrappers and enable OK through dirty. OK validates,
''' then save deletes the farm row in delete mode, rewrites FarmGroup rows from the requested grid,
''' and closes the form.
''' </summary>
Friend Class FrmFarmGroup

	''' <summary>
	''' Smallest width and height Resize allows while the window is in the normal state; any smaller
	''' size is pushed back up to these.
	''' </summary>
	Private Const MIN_WINDOW_WIDTH As Integer = 353
	Private Const MIN_WINDOW_HEIGHT As Integer = 333

	''' <summary>
	''' Holds the Farms_Get rows opened in LoadRecord and filtered to the current farm; save deletes
	''' its current row in delete mode, and FormClosing closes it.
	''' </summary>
	Dim mADOrs As ADODB.Recordset

	'FARM GROUP STUFF
	Dim mGridAvailable As ElriDor.ClsGrid 'METHOD TO MOVE ROWS BEWTWEEN GRIDS
	''' <summary>
	''' Two wrappers, bound in Form_Initialize_Renamed to the available grid and the requested grid;
	''' MoveRows on one sends rows to the other, so both must be bound before any button or
	''' double-click runs.
	''' </summary>
	Dim mGridInFarmGroup As ElriDor.ClsGrid 'METHOD TO MOVE ROWS BEWTWEEN GRIDS

	''' <summary>
	''' Farm id stored through Id by LoadRecord; it is the key in every FarmGroup query and the
	''' parameter to both group commands.
	''' </summary>
	Private mlID As Integer
	''' <summary>
	''' Read through Mode; delete mode makes validation ask for confirmation, makes save remove the
	''' farm row, and keeps OK enabled on resize.
	''' </summary>
	Private mEditMode As ElriDor.ClsGlobal.EmEditMode
	''' <summary>
	''' True only while InitializeComponent runs, so Resize and TextChanged ignore the events raised
	''' while the designer builds the controls.
	''' </summary>
	Private isInitializingComponent As Boolean

	''' <summary>
	''' Column index for grid cells: efldName is 0, the column headed Group ID, which is hidden and
	''' is read by saveGroupMembers as the group id.
	''' </summary>
	Private Enum eFields
		efldName
		eFldLast = efldName
	End Enum


	''' <summary>
	''' Index into VsFarmGroups: 0 is the requested grid and 1 the available grid; eFldLast bounds
	''' the label loop in Resize.
	''' </summary>
	Private Enum eGridIndex
		efldInFarmGroup
		eFldAvailable
		eFldLast = eFldAvailable
	End Enum

	Public Sub New()
		MyBase.New()
		isInitializingComponent = True
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		isInitializingComponent = False
		' The control arrays must be filled before Form_Initialize_Renamed, which reads
		' VsFarmGroups, LblLabels and LblGridLabel, so the order of these calls matters.
		InitializeTxtFields()
		InitializeLblGridLabel()
		InitializeLblLabels()
		InitializeVsFarmGroups()
		Form_Initialize_Renamed()
	End Sub

	''' <summary>
	''' Also handles Closed, alongside frmFarmGroup_Closed, and disposes the form once it is shut.
	''' </summary>
	Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
		Dispose(True)
	End Sub

	''' <summary>
	''' These fill the control arrays from the designer's single controls so that code can reach
	''' them by index; only index 0 of TxtFields is filled here.
	''' </summary>
	Public Sub InitializeTxtFields()
		TxtFields(0) = _txtFields_0
	End Sub

	Public Sub InitializeLblGridLabel()
		LblGridLabel(0) = _lblGridLabel_0
		LblGridLabel(1) = _lblGridLabel_1
	End Sub

	Public Sub InitializeLblLabels()
		LblLabels(3) = _lblLabels_3
		LblLabels(1) = _lblLabels_1
	End Sub

	Public Sub InitializeVsFarmGroups()
		VsFarmGroups(0) = _vsFarmGroups_0
		VsFarmGroups(1) = _vsFarmGroups_1
	End Sub

	''' <summary>
	''' Any change to the Remember box marks the form dirty, which enables OK. Each handler here
	''' follows the same pattern: it saves the cursor, and on an error it resets the cursor to
	''' default, records the message with its source and resumes at ExitHere, which restores the
	''' saved cursor.
	''' </summary>
	Private Sub ChkRemember_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkRemember.CheckStateChanged

		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor
		Dim bdirty As Boolean

		lCursor = Me.Cursor
		bdirty = True
		Call dirty(bdirty)

ExitHere:
		Me.Cursor = lCursor
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
	End Sub

	'FARM GROUP STUFF
	Private Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAdd.Click

		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor
		Dim bdirty As Boolean

		lCursor = Me.Cursor
		bdirty = True
		Call dirty(bdirty)

		' Moves rows from the available grid into the requested grid; the Add button passes no
		' flag, while CmdAddAll passes True to the same call.
		Call mGridAvailable.MoveRows(mGridInFarmGroup)

ExitHere:
		Me.Cursor = lCursor
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
	End Sub

	Private Sub CmdAddAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAddAll.Click

		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor
		Dim bdirty As Boolean

		lCursor = Me.Cursor
		bdirty = True
		Call dirty(bdirty)

		Call mGridAvailable.MoveRows(mGridInFarmGroup, True)

ExitHere:
		Me.Cursor = lCursor
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
	End Sub

	Private Sub CmdRemove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdRemove.Click

		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor
		Dim bdirty As Boolean

		lCursor = Me.Cursor
		bdirty = True
		Call dirty(bdirty)

		' Reverse direction: rows leave the requested grid and go back to the available one. save
		' writes only what is left in the requested grid.
		Call mGridInFarmGroup.MoveRows(mGridAvailable)

ExitHere:
		Me.Cursor = lCursor
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
	End Sub

	Private Sub CmdRemoveAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdRemoveAll.Click

		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor
		Dim bdirty As Boolean

		lCursor = Me.Cursor
		bdirty = True
		Call dirty(bdirty)

		Call mGridInFarmGroup.MoveRows(mGridAvailable, True)

ExitHere:
		Me.Cursor = lCursor
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
	End Sub

	Private Sub Form_Initialize_Renamed()

		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor

		lCursor = Me.Cursor
		' The recordset and both wrappers are created here, before anything else in the form uses
		' them.
		mADOrs = New ADODB.Recordset
		mGridAvailable = New ElriDor.ClsGrid
		mGridInFarmGroup = New ElriDor.ClsGrid
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

		' OK starts disabled; dirty(False) at the end sets this again after the setup steps.
		Me.CmdOK.Enabled = False
		Me.Text = ElriDor.TranslationHelper.TranslateIfNecessary("Farm Requests to Join Groups")

		' Each wrapper is bound to its grid before loading, so MoveRows works on the live
		' controls.
		mGridAvailable.Grid = VsFarmGroups(eGridIndex.eFldAvailable)
		mGridInFarmGroup.Grid = VsFarmGroups(eGridIndex.efldInFarmGroup)
		' Restores the form settings saved under the application title; FormClosing saves them
		' again.
		Call ElriDor.ClsSettings.LoadFormSettings((My.Application.Info.Title), Me, 0, 0, 7400, 5900)

		'LOAD EACH GRID FOR CHANGES TO JOIN
		Call ElriDor.ClsGlobal.LoadGrid(VsFarmGroups(eGridIndex.efldInFarmGroup), "", "")
		' Reads each grid's saved layout with empty keys, the same keys SaveGrid uses after a user
		' resize.
		Call ElriDor.ClsGlobal.LoadGrid(VsFarmGroups(eGridIndex.eFldAvailable), "", "")

		'SETUP THE FIXED TEXT FOR THE GROUPGRID
		With VsFarmGroups(eGridIndex.efldInFarmGroup)
			' Rows = 1 leaves only the header row. All eight columns are created, but widths of 0
			' hide the group id, status, password, remember and farm id columns, so only Name,
			' Type and Accepted show.
			.Rows = 1
			.Cols = 8
			.set_TextMatrixFixed(0, 0, ElriDor.TranslationHelper.TranslateIfNecessary("Group ID"))
			.set_TextMatrixFixed(0, 1, ElriDor.TranslationHelper.TranslateIfNecessary("Name"))
			.set_TextMatrixFixed(0, 2, ElriDor.TranslationHelper.TranslateIfNecessary("Type"))
			.set_TextMatrixFixed(0, 3, ElriDor.TranslationHelper.TranslateIfNecessary("Accepted"))
			.set_TextMatrixFixed(0, 4, ElriDor.TranslationHelper.TranslateIfNecessary("Farm Status"))
			.set_TextMatrixFixed(0, 5, ElriDor.TranslationHelper.TranslateIfNecessary("Password"))
			.set_TextMatrixFixed(0, 6, ElriDor.TranslationHelper.TranslateIfNecessary("Remember"))
			.set_TextMatrixFixed(0, 7, ElriDor.TranslationHelper.TranslateIfNecessary("Farm ID"))
			.ColWidth(eFields.efldName) = 0
			' Accepted is typed Boolean and shown as Yes or No.
			.ColDataType(3) = GetType(Boolean)
			.ColFormat(3) = "Yes;No"
			.ColWidth(3) = 53
			.ColWidth(4) = 0
			.ColWidth(5) = 0
			.ColWidth(6) = 0
			.ColWidth(7) = 0
			.Sort = C1.Win.C1FlexGrid.Classic.SortSettings.flexSortStringAscending
		End With

		' Same layout for the available grid, except that Accepted is hidden too, leaving Name and
		' Type.
		With VsFarmGroups(eGridIndex.eFldAvailable)
			.Rows = 1
			.Cols = 8
			.set_TextMatrixFixed(0, 0, ElriDor.TranslationHelper.TranslateIfNecessary("Group ID"))
			.set_TextMatrixFixed(0, 1, ElriDor.TranslationHelper.TranslateIfNecessary("Name"))
			.set_TextMatrixFixed(0, 2, ElriDor.TranslationHelper.TranslateIfNecessary("Type"))
			.set_TextMatrixFixed(0, 3, ElriDor.TranslationHelper.TranslateIfNecessary("Accepted"))
			.set_TextMatrixFixed(0, 4, ElriDor.TranslationHelper.TranslateIfNecessary("Farm Status"))
			.set_TextMatrixFixed(0, 5, ElriDor.TranslationHelper.TranslateIfNecessary("Password"))
			.set_TextMatrixFixed(0, 6, ElriDor.TranslationHelper.TranslateIfNecessary("Remember"))
			.set_TextMatrixFixed(0, 7, ElriDor.TranslationHelper.TranslateIfNecessary("Farm ID"))
			.ColWidth(eFields.efldName) = 0
			.ColWidth(3) = 0
			.ColWidth(4) = 0
			.ColWidth(5) = 0
			.ColWidth(6) = 0
			.ColWidth(7) = 0
			.Sort = C1.Win.C1FlexGrid.Classic.SortSettings.flexSortStringAscending
		End With


		' Setting up the grids does not count as an edit, so OK stays disabled until something
		' marks the form dirty.
		Call dirty(False)
		Call UpgradeSupport.ElriDorclsGlobal_definst.SetHelpText(Me, ToolTip1, ElriDor.TranslationHelper.GetEnglishSpanishTranslations())

		'translate everything
		Call TranslateIfNecessary()

ExitHere:
		Me.Cursor = lCursor
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
	End Sub

	' translate all
	Private Sub TranslateIfNecessary()
		' Each caption is passed through the translator, with its current text as the key.
		CmdOK.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdOK.Text)
		CmdCancel.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdCancel.Text)
		CmdAdd.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdAdd.Text)
		CmdAddAll.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdAddAll.Text)
		CmdRemove.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdRemove.Text)
		CmdRemoveAll.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdRemoveAll.Text)
		ChkRemember.Text = ElriDor.TranslationHelper.TranslateIfNecessary(ChkRemember.Text)

		LblLabels(3).Text = ElriDor.TranslationHelper.TranslateIfNecessary(LblLabels(3).Text)
		LblGridLabel(0).Text = ElriDor.TranslationHelper.TranslateIfNecessary(LblGridLabel(0).Text)
		LblGridLabel(1).Text = ElriDor.TranslationHelper.TranslateIfNecessary(LblGridLabel(1).Text)

		LblLabels(1).Text = ElriDor.TranslationHelper.TranslateIfNecessary(LblLabels(1).Text)

	End Sub

	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor
		lCursor = Me.Cursor

		' Closes without calling save, so no grid changes reach the database.
		Call Me.Close()

ExitHere:
		Me.Cursor = lCursor
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
	End Sub

	Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click

		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor
		lCursor = Me.Cursor

		' save runs only when validation passes; a failed check or a declined delete leaves the
		' form open.
		If Validate_Renamed() Then
			Call save()
			Call Me.Close()
		End If

ExitHere:
		Me.Cursor = lCursor
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
	End Sub

	''' <summary>
	''' Returns True when the form may be saved. In delete mode the result is the user's Yes or No,
	''' and no field checks run.
	''' </summary>
	Private Function Validate_Renamed() As Boolean

		On Error GoTo ERROR_Renamed
		Dim lCursor As System.Windows.Forms.Cursor
		Dim oValidate As New ClsValidate
		Dim bValidateOK As Boolean
		lCursor = Me.Cursor
		bValidateOK = False

		'IF WE ARE A GO FOR LAUNCH
		If Mode = ElriDor.ClsGlobal.EmEditMode.emDelete Then
			Return (MessageBox.Show(ElriDor.TranslationHelper.TranslateIfNecessary("Delete record ?"), ElriDor.TranslationHelper.TranslateIfNecessary("Delete"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes)
		End If

		With oValidate
			.Title = "Request to Join Group"
			.ValidateType = ClsValidate.EnumValidateType.evtCannotBeBlank
			Dim I As Integer

			' Every entry in TxtFields must be non-blank. The first blank one ends the function,
			' which then returns the default False.
			For I = 0 To TxtFields.Length - 1
				.Control = TxtFields(I)
				If Not .Validated(0) Then
					Exit Function 'Return false
				End If
			Next
		End With
		oValidate = Nothing
		' Reaching here means every field passed.
		bValidateOK = True

ExitHere:
		Return bValidateOK
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next

	End Function

	''' <summary>
	''' In delete mode this removes the farm row that mADOrs is positioned on; then, in every mode,
	''' it rewrites group membership.
	''' </summary>
	Private Sub save()

		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor
		lCursor = Me.Cursor

		With mADOrs
			If Mode = ElriDor.ClsGlobal.EmEditMode.emDelete Then
				' EOF means the filter in LoadRecord found no row, so there is nothing to delete.
				If Not .EOF Then
					'this will force the group to be cleared but we don't really need to do as it handled on the server
					Call .Delete(ADODB.AffectEnum.adAffectCurrent)
					Call .UpdateBatch(ADODB.AffectEnum.adAffectAll)
				End If
			End If
		End With


		' Runs even after a delete.
		Call saveGroupMembers()

ExitHere:
		Me.Cursor = lCursor
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
	End Sub

	Private Sub saveGroupMembers()
		'FARM GROUP MEMBERSHIP
		'THIS FUCNTION HANDLES ALL REQUESTS TO JOIN A GROUP
		'REQUEST TO LEAVE A GROUP IS CARRIED OUT BY THE FARM GROUP CLASS

		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor
		Dim lGroup As Integer
		Dim lRow As Integer
		Dim sSQL As String = ""
		Dim adoRs As ADODB.Recordset

		lCursor = Me.Cursor

		adoRs = New ADODB.Recordset

		' First every FarmGroup row of this farm is set to FarmOK False. Then each group id in the
		' requested grid is found or added and set to True, so groups moved back to the available
		' grid stay False.
		With adoRs
			'REMOVE EXISTING IN GROUP OF THIS CLASS MEMEBR BEFORE ADDING ALL
			sSQL = "Update FarmGroup set FarmOK = False Where FarmID = " & mlID
			Call .Open(sSQL, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic, ADODB.CommandTypeEnum.adCmdText)

			' Reopens the same recordset on this farm's rows, which are now all False, so they can
			' be updated in place.
			sSQL = "Select * From FarmGroup Where FarmID = " & mlID
			Call .Open(sSQL, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic, ADODB.CommandTypeEnum.adCmdText)


			'ADD ANY CHANGES
			For lRow = 1 To mGridInFarmGroup.Grid.Rows - 1
				' Row 0 is the header, and only rows with a group id above zero are saved. For
				' example, with rows for groups 4 and 9 where only 4 already exists, group 4's row
				' is found and set back to True, while group 9 is added.
				If mGridInFarmGroup.Grid.get_ValueMatrixFixed(lRow, eFields.efldName) > 0 Then
					lGroup = mGridInFarmGroup.Grid.get_ValueMatrixFixed(lRow, eFields.efldName)
					' An empty set is already at EOF, so Find is only used when rows exist. A Find
					' with no match also leaves the set at EOF, and that leads to AddNew.
					If Not (.BOF And .EOF) Then Call .Find("GroupID = " & lGroup)
					If .EOF Then
						Call .AddNew()
					End If
					.Fields(CStr("FarmID")).Value = mlID
					.Fields(CStr("GroupID")).Value = lGroup
					.Fields(CStr("FarmOK")).Value = True
					' Modified takes the server's clock, not the local one.
					.Fields(CStr("Modified")).Value = UpgradeSupport.ElriDorclsGlobal_definst.GetServerTime
					' Each row is written at once. MoveFirst then puts the cursor back at the
					' start, because Find searches forward from the current row and would miss
					' groups that come earlier.
					Call .UpdateBatch(ADODB.AffectEnum.adAffectAll)
					Call .MoveFirst()
				End If
			Next
			Call .Close()

		End With

ExitHere:
		adoRs = Nothing
		Me.Cursor = lCursor
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
	End Sub

	''' <summary>
	''' Saves the window settings, and closes mADOrs only if it is open; it stays closed when
	''' LoadRecord was never called.
	''' </summary>
	Private Sub frmFarmGroup_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor
		lCursor = Me.Cursor
		Call ElriDor.ClsSettings.SaveFormSettings((My.Application.Info.Title), Me)
		If Not mADOrs Is Nothing Then
			If mADOrs.State = ADODB.ObjectStateEnum.adStateOpen Then Call mADOrs.Close()
		End If

ExitHere:
		mADOrs = Nothing
		Me.Cursor = lCursor
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
	End Sub

	''' <summary>
	''' Re-applies the dirty state, forced on in delete mode, clamps the window size, and then lays
	''' out the grids, labels and buttons from FraGroup's size.
	''' </summary>
	Private Sub frmFarmGroup_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize

		If isInitializingComponent Then Exit Sub

		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor
		Dim bdirty As Boolean
		Dim I As Integer

		lCursor = Me.Cursor
		bdirty = (Mode = ElriDor.ClsGlobal.EmEditMode.emDelete) Or CmdOK.Enabled
		Call dirty(bdirty)


		' The size is clamped only in the normal state; a minimized or maximized window is left
		' alone.
		If (Not WindowState = System.Windows.Forms.FormWindowState.Minimized) And (Not WindowState = System.Windows.Forms.FormWindowState.Maximized) Then
			If Me.Width < MIN_WINDOW_WIDTH Then
				Me.Width = MIN_WINDOW_WIDTH
			End If
			If Me.Height < MIN_WINDOW_HEIGHT Then
				Me.Height = MIN_WINDOW_HEIGHT
			End If
		End If

		'CALC THE WIDTH OF THE GRID IS THERE IS A SPACE BETWEEN EACH GIVEN BY CMDADD BTN
		VsFarmGroups(eGridIndex.efldInFarmGroup).Width = (((FraGroup.Width - (VsFarmGroups(eGridIndex.efldInFarmGroup).Left * 2)) - CmdAdd.Width) - (2 * ElriDor.ClsGlobal.StandardControlGap)) / 2

		' The width above splits the frame, minus both outer margins, the button column and two
		' gaps, between the two grids: frame 700, left 10, button 80 and a gap of 8 give
		' (700-20-80-16)/2 = 292. The height fills down to above the OK button and never goes
		' below 0.
		VsFarmGroups(eGridIndex.efldInFarmGroup).Height = Math.Max((FraGroup.Height - CmdOK.Height) - (2 * ElriDor.ClsGlobal.StandardControlGap) - VsFarmGroups(eGridIndex.efldInFarmGroup).Top, 0)
		' The available grid sits on the right, one gap from the frame edge, with the same top and
		' size; with the numbers above, its Left is 700-292-8 = 400.
		Call VsFarmGroups(eGridIndex.eFldAvailable).SetBounds(FraGroup.Width - VsFarmGroups(eGridIndex.efldInFarmGroup).Width - ElriDor.ClsGlobal.StandardControlGap, VsFarmGroups(eGridIndex.efldInFarmGroup).Top, VsFarmGroups(eGridIndex.efldInFarmGroup).Width, VsFarmGroups(eGridIndex.efldInFarmGroup).Height)

		' Each grid label follows its grid's left and width.
		For I = 0 To eGridIndex.eFldLast
			LblGridLabel(I).Left = VsFarmGroups(I).Left
			LblGridLabel(I).Width = VsFarmGroups(I).Width
		Next

		'POSITION THE ADD BUTTONS
		With CmdAdd
			' Centres the button in the space between the grids; with the numbers above,
			' ((400-302)/2 - 40) + 302 = 311. The other three buttons share this Left.
			.Left = (((VsFarmGroups(eGridIndex.eFldAvailable).Left - (VsFarmGroups(eGridIndex.efldInFarmGroup).Left + VsFarmGroups(eGridIndex.efldInFarmGroup).Width)) / 2) - (.Width / 2)) + VsFarmGroups(eGridIndex.efldInFarmGroup).Left + VsFarmGroups(eGridIndex.efldInFarmGroup).Width
			CmdAddAll.Left = .Left
			CmdRemove.Left = .Left
			CmdRemoveAll.Left = .Left
		End With

		' Starting two button heights above the grids' middle puts the stack of four buttons
		' roughly in the centre, give or take the gaps between them.
		CmdAdd.Top = ((VsFarmGroups(eGridIndex.efldInFarmGroup).Height / 2) + VsFarmGroups(eGridIndex.efldInFarmGroup).Top) - (2 * CmdAdd.Height)
		CmdAddAll.Top = CmdAdd.Top + CmdAdd.Height + ElriDor.ClsGlobal.StandardControlGap
		CmdRemove.Top = CmdAddAll.Top + CmdAddAll.Height + ElriDor.ClsGlobal.StandardControlGap
		CmdRemoveAll.Top = CmdRemove.Top + CmdRemove.Height + ElriDor.ClsGlobal.StandardControlGap

ExitHere:
		Me.Cursor = lCursor
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
	End Sub

	''' <summary>
	''' Drops the references to the recordset and both wrappers once the form has closed.
	''' </summary>
	Private Sub frmFarmGroup_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed

		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor
		lCursor = Me.Cursor

		mADOrs = Nothing
		mGridInFarmGroup = Nothing
		mGridAvailable = Nothing

ExitHere:
		Me.Cursor = lCursor
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
	End Sub

	''' <summary>
	''' Any edit of the name enables OK, except while the designer is building the form; LoadRecord
	''' filling the name also raises this event.
	''' </summary>
	Private Sub TxtFields_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtFields_0.TextChanged
		If isInitializingComponent Then Exit Sub

		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor
		Dim bDirty As Boolean

		lCursor = Me.Cursor
		bDirty = True
		Call dirty(bDirty)

ExitHere:
		Me.Cursor = lCursor
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
	End Sub

	Private Sub TxtFields_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtFields_0.Enter

		' Finds which box raised the event, so that Seltext works on that box.
		Dim index As Integer = System.Array.IndexOf(Me.TxtFields, eventSender)
		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor
		lCursor = Me.Cursor


		Call ElriDor.ClsGlobal.Seltext(TxtFields(index))

ExitHere:
		Me.Cursor = lCursor
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next

	End Sub

	Private Sub TxtFields_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtFields_0.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

		Dim Index As Integer = System.Array.IndexOf(Me.TxtFields, eventSender)
		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor

		lCursor = Me.Cursor

		'KEY PRESS
ExitHere:
		Me.Cursor = lCursor
		' KeyAscii is not changed above, so the key is marked handled only for a character whose
		' code is 0.
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
	End Sub

	''' <summary>
	''' Mode must be set before this call, because the farm fields are not read in new mode. Id is
	''' stored first because loadFarmGroups uses it.
	''' </summary>
	Public Sub LoadRecord(ByVal lid As Integer)

		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor
		Dim sSQL As String = ""

		lCursor = Me.Cursor
		Id = lid


		With mADOrs
			sSQL = "Farms_Get"
			' Opens Farms_Get as a table and keeps it open in mADOrs for save and FormClosing.
			Call .Open(sSQL, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic, ADODB.CommandTypeEnum.adCmdTableDirect)

			If Mode <> ElriDor.ClsGlobal.EmEditMode.emNew Then
				' The filter narrows the set to rows with this id; when there are none, the set is
				' at EOF and the name and the Remember box stay unchanged.
				.Filter = " id = " & lid
				If Not .EOF Then
					' Appending an empty string turns a null Name into text.
					TxtFields(0).Text = .Fields(CStr("Name")).Value & ""
					ChkRemember.Checked = .Fields("Remember").Value
				End If
			End If
		End With
		' The group grids load in every mode, new mode included.
		Call loadFarmGroups()

ExitHere:
		Me.Cursor = lCursor
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
	End Sub

	''' <summary>
	''' Fills both grids from two queries that take mlID as their parameter: the available groups
	''' first, then the groups already requested.
	''' </summary>
	Private Sub loadFarmGroups()

		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor
		Dim adoRs As ADODB.Recordset
		Dim adoCMD As ADODB.Command
		lCursor = Me.Cursor
		adoRs = New ADODB.Recordset
		adoCMD = New ADODB.Command

		'special group hold farms that already belong to this fram group
		With adoCMD
			.ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
			.CommandType = ADODB.CommandTypeEnum.adCmdText
			.CommandText = "Select * From AvailableGroups_Get"
			' Passes mlID as the query's single parameter.
			adoRs = .Execute(, New Object() {mlID})
		End With

		With VsFarmGroups(eGridIndex.eFldAvailable)
			' Keeps only the header row before loading; an empty result clears the grid instead.
			.Rows = 1
			If adoRs.EOF Then
				Call .Clear()
			Else
				Call ElriDor.ClsGlobal.LoadArray(adoRs.GetRows(), VsFarmGroups(eGridIndex.eFldAvailable))
			End If
		End With
		Call adoRs.Close()

		With adoCMD
			.CommandText = "Select * From GroupsFarmHasRequestedJoin"
			' The same command and parameter are reused, with only the query text changed.
			adoRs = .Execute(, New Object() {mlID})
		End With

		With VsFarmGroups(eGridIndex.efldInFarmGroup)
			.Rows = 1
			If adoRs.EOF Then
				Call .Clear()
			Else
				Call ElriDor.ClsGlobal.LoadArray(adoRs.GetRows(), VsFarmGroups(eGridIndex.efldInFarmGroup))
			End If
		End With
		Call adoRs.Close()

ExitHere:
		adoRs = Nothing
		Me.Cursor = lCursor
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next

	End Sub

	''' <summary>
	''' Plain access to mlID; setting it reloads nothing, so LoadRecord is what changes the farm and
	''' refreshes the form.
	''' </summary>
	Public Property Id() As Integer
		Get

			On Error GoTo ERROR_Renamed

			Dim lCursor As System.Windows.Forms.Cursor
			lCursor = Me.Cursor

			Id = mlID

ExitHere:
			Me.Cursor = lCursor
			Exit Property
ERROR_Renamed:
			Me.Cursor = System.Windows.Forms.Cursors.Default
			Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
			Resume ExitHere
			Resume Next
		End Get
		Set(ByVal Value As Integer)
			On Error GoTo ERROR_Renamed

			Dim lCursor As System.Windows.Forms.Cursor
			lCursor = Me.Cursor

			mlID = Value

ExitHere:
			Me.Cursor = lCursor
			Exit Property
ERROR_Renamed:
			Me.Cursor = System.Windows.Forms.Cursors.Default
			Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
			Resume ExitHere
			Resume Next
		End Set
	End Property

	''' <summary>
	''' Plain access to mEditMode, which Validate_Renamed, save, Resize and LoadRecord read.
	''' </summary>
	Public Property Mode() As ElriDor.ClsGlobal.EmEditMode
		Get

			On Error GoTo ERROR_Renamed

			Dim lCursor As System.Windows.Forms.Cursor
			lCursor = Me.Cursor

			Mode = mEditMode

ExitHere:
			Me.Cursor = lCursor
			Exit Property
ERROR_Renamed:
			Me.Cursor = System.Windows.Forms.Cursors.Default
			Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
			Resume ExitHere
			Resume Next
		End Get
		Set(ByVal Value As ElriDor.ClsGlobal.EmEditMode)
			On Error GoTo ERROR_Renamed

			Dim lCursor As System.Windows.Forms.Cursor

			lCursor = Me.Cursor

			mEditMode = Value

ExitHere:
			Me.Cursor = lCursor
			Exit Property
ERROR_Renamed:
			Me.Cursor = System.Windows.Forms.Cursors.Default
			Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
			Resume ExitHere
			Resume Next
		End Set
	End Property

	''' <summary>
	''' The form's dirty state is just whether OK is enabled; passing False disables OK.
	''' </summary>
	Private Sub dirty(Optional ByRef bdirty As Boolean = True)

		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor
		lCursor = Me.Cursor

		CmdOK.Enabled = bdirty

ExitHere:
		Me.Cursor = lCursor
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next

	End Sub

	''' <summary>
	''' Saves a grid's layout after the user resizes a row or column, under the same empty keys that
	''' LoadGrid reads at start.
	''' </summary>
	Private Sub VsFarmGroups_AfterUserResize(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles _vsFarmGroups_0.AfterResizeColumn, _vsFarmGroups_0.AfterResizeRow, _vsFarmGroups_1.AfterResizeColumn, _vsFarmGroups_1.AfterResizeRow

		Dim index As Integer = System.Array.IndexOf(Me.VsFarmGroups, eventSender)
		On Error GoTo ERROR_Renamed

		Dim lCursor As System.Windows.Forms.Cursor
		lCursor = Me.Cursor

		Call ElriDor.ClsGlobal.SaveGrid(VsFarmGroups(index), "", "")

ExitHere:
		Me.Cursor = lCursor
		Exit Sub
ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: vsFarmGroups_AfterUserResize" & Err.Source), MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
	End Sub

	''' <summary>
	''' A double-click on a data row acts like Remove in the requested grid and like Add in the
	''' available grid; MouseRow below 1, the header or no row, does nothing.
	''' </summary>
	Private Sub VsFarmGroups_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _vsFarmGroups_0.DoubleClick, _vsFarmGroups_1.DoubleClick

		Dim index As Integer = System.Array.IndexOf(Me.VsFarmGroups, eventSender)
		On Error GoTo ERROR_Renamed

		With VsFarmGroups(index)
			'IF SOMETHING SELCTED IN THE GRID
			If .MouseRow >= 1 Then

				'JUST REMOVE FROM THE FARM WHAT HAS BEEN SELECTED
				If index = eGridIndex.efldInFarmGroup Then
					Call CmdRemove_Click(CmdRemove, New System.EventArgs())
				Else
					Call CmdAdd_Click(CmdAdd, New System.EventArgs())
				End If
			End If

		End With
		' Unlike the other handlers, this one has no ExitHere and does not save or restore the
		' cursor.
		Exit Sub

ERROR_Renamed:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: VSFelxGrid_DblClick " & vbCrLf & Err.Source), MsgBoxStyle.Critical)
		Exit Sub
		Resume Next
	End Sub
End Class
