Option Strict Off
Option Explicit On
Imports ADODB
Imports ElriDor
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports VB = Microsoft.VisualBasic
''' <summary>
''' Keeps farms in two grids, split by whether they belong to the group. OK validates the input,
''' writes the Group_ row through mADOrs, then writes one FarmGroup row per listed farm and raises
''' Updated. Every handler uses the same error pattern: the cursor is reset, the error is recorded,
''' and Resume Next carries on with the statement after the one that failed, so a handler keeps
''' running rather than aborting.
''' </summary>
Friend Class FrmGroup
	Inherits System.Windows.Forms.Form
    '--------------------------------------------------
    'Purpose:   New group creation and group editing
    '           form.
    '           Defines a new group and the
    '           associations between the group and
    '           the farms.
    '--------------------------------------------------
	
	Private Const MIN_WINDOW_HEIGHT As Integer = 333
	Private Const MIN_WINDOW_WIDTH As Integer = 440
	
	''' <summary>
	''' While True, the change handlers set mbEdited to False, so values that code writes into the
	''' controls are not taken as user edits. Form_Initialize_Renamed and FrmGroup_Load set it, and
	''' the end of FrmGroup_Load clears it.
	''' </summary>
	Private mbLoading As Boolean
	''' <summary>
	''' save writes the group fields and the farm links only when this is True. Delete mode ignores
	''' it.
	''' </summary>
	Private mbEdited As Boolean
	
	''' <summary>
	''' Key of the group being shown. It is passed to both farm queries and written as GroupID on
	''' every FarmGroup row. For a new group it stays 0 until save reads back the inserted ID.
	''' </summary>
	Private mlID As Integer
	Private mEditMode As ClsGlobal.EmEditMode
	''' <summary>
	''' Recordset over the whole Group_ table, opened for batch updates. LoadRecord filters it to
	''' one row, Validate_Renamed may add a pending row to it, and save commits changes with
	''' UpdateBatch.
	''' </summary>
	Private mADOrs As ADODB.Recordset
	
	''' <summary>
	''' Wrappers that move rows between the two grids: index 1 is the available farms and index 0 is
	''' the farms in the group.
	''' </summary>
	Private mGridAvailable As ClsGrid
	Private mGridInGroup As ClsGrid
	
	''' <summary>
	''' When True, the Resize and TextChanged handlers return at once.
	''' </summary>
	Private isInitializingComponent As Boolean
	
	''' <summary>
	''' Values match the VSFlexGrid1 control-array indexes, used to tell the two grids apart in the
	''' shared grid handlers.
	''' </summary>
	Private Enum eGridIndex
		efldInGroup
		eFldAvailable
		eFldLast = eFldAvailable
	End Enum
	
	Private Enum eComboFields
		efldGroupType
		efldComboLast = efldGroupType
	End Enum
	
	''' <summary>
	''' efldName (0) indexes TxtFields. saveGroupMembers also uses it as column 0, the hidden Farm
	''' ID column.
	''' </summary>
	Private Enum eFields
		efldName
		eFldLast = efldName
	End Enum
	
	''' <summary>
	''' Any change of group type counts as an edit unless the form is still loading.
	''' </summary>
	Private Sub CboFields_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cboFields_0.SelectedIndexChanged
		On Error GoTo SufferedErrors
		Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
		mbEdited = Not mbLoading
ExitHere: 
		Me.Cursor = SaveCursorState
		Exit Sub
SufferedErrors: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume Next
	End Sub
	
	''' <summary>
	''' Toggling Remember counts as an edit unless the form is loading. Its value is stored by save
	''' as -1 or 0.
	''' </summary>
	Private Sub ChkRemember_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkRemember.CheckStateChanged
        On Error GoTo SufferedErrors
        Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
        mbEdited = Not mbLoading
ExitHere:
        Me.Cursor = SaveCursorState
        Exit Sub
SufferedErrors:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Sub

    ''' <summary>
    ''' Moving farms always marks the form edited, so save rewrites the memberships even if the name
    ''' and type are unchanged.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAdd.Click
        On Error GoTo SufferedErrors
        Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
        mbEdited = True
        mGridAvailable.MoveRows(mGridInGroup)
ExitHere:
        Me.Cursor = SaveCursorState
        Exit Sub
SufferedErrors:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Sub

    ''' <summary>
    ''' Same move as CmdAdd_Click, but passes True as the second argument of MoveRows.
    ''' </summary>
    Private Sub CmdAddAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAddAll.Click
        On Error GoTo SufferedErrors
        Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
        mbEdited = True
        mGridAvailable.MoveRows(mGridInGroup, True)
ExitHere:
        Me.Cursor = SaveCursorState
        Exit Sub
SufferedErrors:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Sub
	
	''' <summary>
	''' Hands the current password to the dialog and copies the result back only when the dialog
	''' reports OK. A cancelled dialog leaves both the password and mbEdited untouched.
	''' </summary>
	Private Sub CmdChangePassword_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdChangePassword.Click
		Dim lFrx As FrmChangePassword
		On Error GoTo SufferedErrors
		Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
		
		lFrx = New FrmChangePassword
		lFrx.Password = Me.TxtPassword.Text
		lFrx.ShowDialog()
		
		If lFrx.OK Then
			mbEdited = True
			Me.TxtPassword.Text = lFrx.Password
		End If
		
		lFrx = Nothing
ExitHere: 
		Me.Cursor = SaveCursorState
		Exit Sub
SufferedErrors: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume Next
	End Sub
	
	''' <summary>
	''' Reverse of CmdAdd_Click: rows go from the in-group grid back to the available grid, and the
	''' form is marked edited.
	''' </summary>
	Private Sub CmdRemove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdRemove.Click
		On Error GoTo SufferedErrors
		Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
		
		mbEdited = True
		
		mGridInGroup.MoveRows(mGridAvailable)
		
ExitHere: 
		Me.Cursor = SaveCursorState
		Exit Sub
SufferedErrors: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume Next
	End Sub
	
	''' <summary>
	''' Reverse of CmdAddAll_Click, moving rows from the in-group grid to the available grid with
	''' the True argument.
	''' </summary>
	Private Sub CmdRemoveAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdRemoveAll.Click
		On Error GoTo SufferedErrors
		Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
		
		mbEdited = True
		mGridInGroup.MoveRows(mGridAvailable, True)
		
ExitHere: 
		Me.Cursor = SaveCursorState
		Exit Sub
SufferedErrors: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume Next
	End Sub
	
    ''' <summary>
    ''' Opens the group table, binds the grid wrappers and lays out the column headers for both
    ''' grids. It sets mbLoading, so any control filling that happens before FrmGroup_Load finishes
    ''' is not flagged as an edit.
    ''' </summary>
    Private Sub Form_Initialize_Renamed()
        On Error GoTo SufferedErrors
        Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor

        mbLoading = True

        mADOrs = New ADODB.Recordset
        ' The option 512 is adCmdTableDirect, so "Group_" is opened as a whole table rather than
        ' as a query.
        mADOrs.Open("Group_", UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic, 512)

        ' The wrappers are bound crosswise to the indexes: the available wrapper gets grid 1 and
        ' the in-group wrapper gets grid 0, matching eGridIndex.
        mGridAvailable = New ClsGrid
        mGridInGroup = New ClsGrid
        mGridAvailable.Grid = Me.VSFlexGrid1(1)
        mGridInGroup.Grid = Me.VSFlexGrid1(0)

        ClsGlobal.LoadGrid(Me.VSFlexGrid1(0), "", "")
        ClsGlobal.LoadGrid(Me.VSFlexGrid1(1), "", "")
        ' Both grids share seven columns. Columns 0, 3, 4 and 5 are hidden at width 0 but still
        ' hold data, and column 0 carries the Farm ID that saveGroupMembers reads.
        With Me.VSFlexGrid1(0)
            .Rows = 1
            .Cols = 7
			.set_TextMatrixFixed(0, 0, ElriDor.TranslationHelper.TranslateIfNecessary("Farm ID"))
			.set_TextMatrixFixed(0, 1, ElriDor.TranslationHelper.TranslateIfNecessary("Farm Name"))
			.set_TextMatrixFixed(0, 2, ElriDor.TranslationHelper.TranslateIfNecessary("Farmer/Client"))
			.set_TextMatrixFixed(0, 3, ElriDor.TranslationHelper.TranslateIfNecessary("Username "))
			.set_TextMatrixFixed(0, 4, ElriDor.TranslationHelper.TranslateIfNecessary("Password "))
			.set_TextMatrixFixed(0, 5, ElriDor.TranslationHelper.TranslateIfNecessary("Remember "))
			.set_TextMatrixFixed(0, 6, ElriDor.TranslationHelper.TranslateIfNecessary("Farmer/Client Gets Reports "))
            .set_ColWidth(0, 0)
            .set_ColWidth(3, 0)
            .set_ColWidth(4, 0)
            .set_ColWidth(5, 0)
            ' Column 6 is typed Boolean so its cells show checkboxes. loadFarmGroups normalises
            ' them, and saveGroupMembers stores them as UserGetsReports.
            .set_ColDataType(6, GetType(Boolean))
            ' The in-group grid accepts keyboard and mouse editing, but VSFlexGrid1_StartEdit then
            ' cancels every edit except one in column 6.
            .Editable = EditableSettings.flexEDKbdMouse
        End With
        With Me.VSFlexGrid1(1)
            .Rows = 1
            .Cols = 7
			.set_TextMatrixFixed(0, 0, ElriDor.TranslationHelper.TranslateIfNecessary("Farm ID"))
			.set_TextMatrixFixed(0, 1, ElriDor.TranslationHelper.TranslateIfNecessary("Farm Name"))
			.set_TextMatrixFixed(0, 2, ElriDor.TranslationHelper.TranslateIfNecessary("Farmer/Client"))
			.set_TextMatrixFixed(0, 3, ElriDor.TranslationHelper.TranslateIfNecessary("Username "))
			.set_TextMatrixFixed(0, 4, ElriDor.TranslationHelper.TranslateIfNecessary("Password "))
			.set_TextMatrixFixed(0, 5, ElriDor.TranslationHelper.TranslateIfNecessary("Remember "))
			.set_TextMatrixFixed(0, 6, ElriDor.TranslationHelper.TranslateIfNecessary("Farmer/Client Gets Reports "))
            .set_ColWidth(0, 0)
            .set_ColWidth(3, 0)
            .set_ColWidth(4, 0)
            .set_ColWidth(5, 0)
            ' The available grid also hides column 6, since the reports flag only matters for
            ' farms inside the group.
            .set_ColWidth(6, 0)
        End With
ExitHere: 
		Me.Cursor = SaveCursorState
		Exit Sub
SufferedErrors: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume Next
	End Sub
	
	''' <summary>
	''' Fills the group-type combo, restores the saved window size and translates the captions. Mode
	''' must already be set before this runs. In edit mode mADOrs must already sit on the group's
	''' row, because its GroupTypeID is read here.
	''' </summary>
	Private Sub FrmGroup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		On Error GoTo SufferedErrors
		
		Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
		Dim strSQL As String
		
		Dim Rs As ADODB.Recordset
		
		strSQL = ""
		
		mbLoading = True
		
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		
		Rs = New ADODB.Recordset
		
		strSQL = "Select ID, Description FROM GroupType"

		' In new mode, group type 8 is left out of the list. In edit mode, a group whose type is 8
		' gets its name and type controls locked. Delete mode changes nothing here.
		Select Case Me.Mode
			Case ClsGlobal.EmEditMode.emNew
				strSQL = strSQL & " Where ID<>8"
			Case ClsGlobal.EmEditMode.emEdit
				If mADOrs.Fields("GroupTypeID").Value = 8 Then
					TxtFields(0).Enabled = False
					CboFields(0).Enabled = False
				End If
            Case ClsGlobal.EmEditMode.emDelete

		End Select
		' The combo is filled only when empty, because LoadRecord may already have filled it and
		' selected the group's stored type.
		If Me.CboFields(eComboFields.efldGroupType).Items.Count < 1 Then
            Rs.Open(strSQL, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified, 512)
            FillListbox(CboFields(eComboFields.efldGroupType), Rs)
			Rs.Close()
		End If
		
		UpgradeSupport.ElriDorclsGlobal_definst.SetHelpText(Me, ToolTip1, ElriDor.TranslationHelper.GetEnglishSpanishTranslations)
		
        ' Restores the form's saved position and size, with 0, 0, 7400 and 5900 given as defaults.
        ClsSettings.LoadFormSettings(My.Application.Info.Title, Me, 0, 0, 7400, 5900)

		TranslateTextIfNecessary()
		
		Me.Cursor = System.Windows.Forms.Cursors.Default
		
ExitHere: 
		' Reached on the normal path as well as after errors, so loading always ends with
		' mbLoading False. From then on, control changes count as edits.
		mbLoading = False
		
		Rs = Nothing
		Me.Cursor = SaveCursorState
		Exit Sub
SufferedErrors: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume Next
	End Sub

	''' <summary>
	''' Replaces each button, label and form caption with its translation, where one is needed.
	''' </summary>
	Private Sub TranslateTextIfNecessary()
		CmdCancel.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdCancel.Text)
		CmdOK.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdOK.Text)
		ChkRemember.Text = ElriDor.TranslationHelper.TranslateIfNecessary(ChkRemember.Text)
		CmdAdd.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdAdd.Text)
		CmdAddAll.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdAddAll.Text)
		CmdRemove.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdRemove.Text)
		CmdRemoveAll.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdRemoveAll.Text)
		CmdChangePassword.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdChangePassword.Text)

		_lblLabels_3.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_3.Text)
		_lblGridLabel_0.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblGridLabel_0.Text)
		_lblGridLabel_1.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblGridLabel_1.Text)
		_lblLabels_2.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_2.Text)
		_lblLabels_1.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_1.Text)
		Me.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.Text)
	End Sub
	
	''' <summary>
	''' Closes without saving. frmGroup_FormClosing still stores the window settings.
	''' </summary>
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
		On Error GoTo SufferedErrors
		Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
		
		Me.Close()
		
ExitHere: 
		Me.Cursor = SaveCursorState
		Exit Sub
SufferedErrors: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume Next
	End Sub
	
	''' <summary>
	''' save runs before Close because frmGroup_FormClosing releases mADOrs. Updated is raised only
	''' after a successful validation, and after the form has closed.
	''' </summary>
	Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
		On Error GoTo SufferedErrors
		Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
		
		If Validate_Renamed() Then
			' A new group with an empty password opens the password dialog before saving. If that
			' dialog is cancelled, the group is saved with the empty password.
			If mEditMode = ClsGlobal.EmEditMode.emNew And TxtPassword.Text = "" Then 'Ask user for Password
                CmdChangePassword_Click(CmdChangePassword, New System.EventArgs()) ' Allows for password changes
            End If
            save()

            Me.Close()

            RaiseEvent Updated()
        End If
ExitHere: 
		Me.Cursor = SaveCursorState
		Exit Sub
SufferedErrors: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume Next
	End Sub
	
	''' <summary>
	''' Returns True when the form's data may be saved or deleted. In new mode it can also leave
	''' mADOrs on a freshly added row, which save then fills in.
	''' </summary>
	Private Function Validate_Renamed() As Boolean
		On Error GoTo SufferedErrors
		Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
		
		Validate_Renamed = False
		
		Dim Validator As ClsValidate
		
		Validator = New ClsValidate
		
		If Me.Mode = ClsGlobal.EmEditMode.emDelete Then
            ' Rows includes the single header row, so Rows > 1 means at least one farm is still in
            ' the group. For example, Rows = 3 means two attached farms, and the delete is
            ' refused.
            If Me.VSFlexGrid1(0).Rows > 1 Then
                MessageBox.Show(TranslationHelper.TranslateIfNecessary("Unable to delete this group because it has attached Farms."), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Validate_Renamed = False
                Exit Function
            Else
                ' The No button is the default, so pressing Enter does not delete the group.
                If MessageBox.Show(TranslationHelper.TranslateIfNecessary("Delete this group ?"), TranslationHelper.TranslateIfNecessary("Delete"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                    Validate_Renamed = True
                    Exit Function
                Else
                    Validate_Renamed = False
                    Exit Function
                End If
            End If

        End If
		
		With Validator
			.Title = "Edit Farm Group"
			.ValidateType = ClsValidate.EnumValidateType.evtCannotBeBlank
			Dim i As Integer
			' Every text box and every combo must be non-blank. The first one that fails ends the
			' function with False still set.
			For i = 0 To TxtFields.Length - 1
				.Control = TxtFields(i)
				If Not .Validated() Then Exit Function
			Next 
			
			Dim j As Integer
			For j = 0 To CboFields.Length - 1
				.Control = CboFields(j)
				If Not .Validated() Then Exit Function
			Next 
			
			' Duplicate-name checks apply only to new groups, so renaming a group in edit mode
			' skips them.
			If mEditMode = ClsGlobal.EmEditMode.emNew Then
				.ValidateType = ClsValidate.EnumValidateType.evtRecordAlreadyExists

                If Me.Mode = ClsGlobal.EmEditMode.emNew Then
                    ' Looks for an existing Group_ row with this name in the open recordset. Only
                    ' when none is found is a new row added; otherwise the cursor stays on the
                    ' match. In both cases the SQL check below decides whether the name already
                    ' exists.
                    mADOrs.Find("FullName = '" & ClsGlobal.BuildSQLString(TxtFields(eFields.efldName).Text) & "'", 0, ADODB.SearchDirectionEnum.adSearchForward)
                    If mADOrs.EOF = True Then mADOrs.AddNew()
                End If
                .Control = TxtFields(eFields.efldName)
                .SQL = "Select * From [Group_] Where FullName = '" & ClsGlobal.BuildSQLString(TxtFields(eFields.efldName).Text.Trim) & "'"
                If Not .Validated() Then Exit Function
			End If
		End With

        Validator = Nothing

        Validate_Renamed = True
ExitHere:
        Me.Cursor = SaveCursorState
        Exit Function
SufferedErrors:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Next
	End Function
	
	''' <summary>
	''' Delete mode removes the current row. Otherwise, provided something was edited, it writes the
	''' group fields, commits, learns the group's ID and rewrites the farm links. With no edits,
	''' nothing is written.
	''' </summary>
	Private Sub save()
		On Error GoTo SufferedErrors
		Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor

        With mADOrs

            If Me.Mode = ClsGlobal.EmEditMode.emDelete Then
                ' The row deleted is wherever the cursor is: for edit and delete, LoadRecord's
                ' filter leaves the cursor on the chosen group.
                If Not .EOF Then
                    .Delete(ADODB.AffectEnum.adAffectCurrent)
                    .UpdateBatch()
                End If
            ElseIf mbEdited Then
                .Fields("FullName").Value = TxtFields(eFields.efldName).Text & ""
                .Fields("Password").Value = TxtPassword.Text & ""
                ' CheckState is turned into a stored flag: Checked (1) becomes -1 and Unchecked
                ' (0) becomes 0.
                .Fields("Remember").Value = -CInt(ChkRemember.CheckState)
                ' The type ID comes from the ClsListItem selected in the combo, not from the
                ' item's display text.
                .Fields("GroupTypeID").Value = CType(CboFields(eComboFields.efldGroupType).SelectedItem, ElriDor.ClsListItem).Id
                ' Modified takes the server's time rather than the local clock.
                .Fields("Modified").Value = UpgradeSupport.ElriDorclsGlobal_definst.GetServerTime
                .UpdateBatch()
                
                If Me.Mode = ClsGlobal.EmEditMode.emNew Then
                    .Close()
                    ' The new row's ID is taken to be the highest ID in Group_. It is set into
                    ' mlID before saveGroupMembers uses it as GroupID.
                    .Open("Select * From Group_ where id = (Select Max(ID) From Group_ )")
                    Id = .Fields("ID").Value
                ElseIf Me.Mode <> ClsGlobal.EmEditMode.emDelete Then
                    Id = .Fields("ID").Value
                End If

                saveGroupMembers()
            End If

        End With
		
ExitHere: 
		Me.Cursor = SaveCursorState
		Exit Sub
SufferedErrors: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume Next
	End Sub
	
	''' <summary>
	''' Writes FarmGroup rows for every farm in both grids. Farms in the group get GroupOK True, and
	''' farms left available get GroupOK False. Rows are never deleted; membership is switched
	''' through these flags. Each changed row is committed at once with UpdateBatch.
	''' </summary>
	Private Sub saveGroupMembers()
		Dim strsql As String
		Dim Rs As ADODB.Recordset
        Dim i_Renamed As Integer
		Dim iFarmID As Integer
		
		On Error GoTo SufferedErrors
		Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
		
		strsql = ""

        Rs = New ADODB.Recordset
        With Rs
            strsql = "Select * From FarmGroup Where GroupID = " & mlID
            ' The option 1 is adCmdText, so strsql is run as an SQL statement. The recordset holds
            ' only this group's links.
            Rs.Open(strsql, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic, 1)

            For i_Renamed = 1 To mGridInGroup.Grid.Rows - 1
                ' Find searches forward from the current row, so the cursor goes back to the first
                ' row before each search. Otherwise a link earlier in the recordset would be
                ' missed and a duplicate added. The BOF test skips this when no links exist yet.
                If Not Rs.BOF Then Rs.MoveFirst()
                ' Column 0 is the hidden Farm ID. Rows whose ID is 0 or less are skipped.
                If mGridInGroup.Grid.get_ValueMatrixFixed(i_Renamed, eFields.efldName) > 0 Then
                    iFarmID = mGridInGroup.Grid.get_ValueMatrixFixed(i_Renamed, eFields.efldName)
                    Rs.Find("FarmID = " & iFarmID, 0, ADODB.SearchDirectionEnum.adSearchForward)
                    Dim bNew As Boolean = Rs.EOF
                    If bNew Then Rs.AddNew()
                    ' A new link counts as not getting reports (0). An existing one uses its
                    ' stored flag as a number, with True stored as -1.
                    Dim intUserGetsReports As Double = If(bNew, 0, Val(CStr(Rs.Fields("UserGetsReports").Value + 0)))
                    ' An existing link is rewritten only if its reports flag differs from the
                    ' checkbox or it is not yet marked GroupOK. For example, a stored -1 with the
                    ' box checked and GroupOK True gives -1 = -1, so there is no write. Unchecking
                    ' the box gives -1 <> 0, so the row is rewritten with False.
                    If bNew OrElse intUserGetsReports <> If(mGridInGroup.Grid.get_Cell(CellPropertySettings.flexcpChecked, i_Renamed, 6) = CellCheckedSettings.flexChecked, -1, 0) OrElse Not Rs.Fields("GroupOK").Value Then
                        Rs.Fields("GroupID").Value = mlID
                        Rs.Fields("GroupOK").Value = True
                        Rs.Fields("FarmOK").Value = True
                        Rs.Fields("FarmID").Value = iFarmID
                        Rs.Fields("Modified").Value = UpgradeSupport.ElriDorclsGlobal_definst.GetServerTime
                        Rs.Fields("UserGetsReports").Value = (mGridInGroup.Grid.Cell(CellPropertySettings.flexcpChecked, i_Renamed, 6) = CellCheckedSettings.flexChecked)
                        Rs.UpdateBatch()
                    End If
                End If
            Next

            ' Second pass: every available farm is marked as not in this group.
            For i_Renamed = 1 To mGridAvailable.Grid.Rows - 1
                If Not Rs.BOF Then Rs.MoveFirst()

                If mGridAvailable.Grid.get_ValueMatrixFixed(i_Renamed, eFields.efldName) > 0 Then
                    iFarmID = mGridAvailable.Grid.get_ValueMatrixFixed(i_Renamed, eFields.efldName)
                    Rs.Find("FarmID = " & iFarmID, 0, ADODB.SearchDirectionEnum.adSearchForward)
                    Dim bNewRow As Boolean = Rs.EOF
                    If bNewRow Then Rs.AddNew()
                    ' Only new links, or existing links whose FarmOK is True, are written. A link
                    ' with FarmOK False is left as it is.
                    If bNewRow OrElse Rs.Fields("FarmOK").Value Then
                        Rs.Fields("GroupID").Value = mlID
                        Rs.Fields("GroupOK").Value = False
                        Rs.Fields("FarmOK").Value = True
                        Rs.Fields("FarmID").Value = iFarmID
                        Rs.Fields("Modified").Value = UpgradeSupport.ElriDorclsGlobal_definst.GetServerTime
                        Rs.UpdateBatch()
                    End If
                End If
            Next

            Rs.Close()
        End With

ExitHere:
        Rs = Nothing
        Me.Cursor = SaveCursorState
        Exit Sub
SufferedErrors:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Sub

    ''' <summary>
    ''' Saves the window layout. ExitHere then drops the recordset reference, even after an error,
    ''' because Resume Next continues into it.
    ''' </summary>
    Private Sub frmGroup_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error GoTo SufferedErrors
        Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
        ClsSettings.SaveFormSettings(My.Application.Info.Title, Me)
ExitHere:
        mADOrs = Nothing
        Me.Cursor = SaveCursorState
        Exit Sub
SufferedErrors:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Sub

    ''' <summary>
    ''' Keeps a minimum size, then splits the frame between the two grids with the four move buttons
    ''' centred in the gap between them.
    ''' </summary>
    Private Sub frmGroup_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        Dim i As Integer
        If isInitializingComponent Then
            Exit Sub
        End If
        On Error GoTo SufferedErrors
        Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor

        'Cannot make the window any smaller
        If (Me.WindowState <> System.Windows.Forms.FormWindowState.Minimized And Me.WindowState <> System.Windows.Forms.FormWindowState.Maximized) Then
            If Me.Width < MIN_WINDOW_WIDTH Then
                Me.Width = MIN_WINDOW_WIDTH
            End If
            If Me.Height < MIN_WINDOW_HEIGHT Then
                Me.Height = MIN_WINDOW_HEIGHT
            End If
        End If

        ' Each grid gets half of what is left after the margins, a button width and two gaps. For
        ' example, a frame width of 600, a left of 8, a button width of 80 and a gap of 8 give
        ' (600 - 16 - 80 - 16) / 2 = 244.
        VSFlexGrid1(0).Width = (FraGroup.Width - VSFlexGrid1(0).Left * 2 - CmdAdd.Width - 2 * ClsGlobal.StandardControlGap) / 2

        ' The grids reach down to one gap above CmdChangePassword. Math.Max stops the height going
        ' negative on a very short form.
        VSFlexGrid1(0).Height = Math.Max((Me.CmdChangePassword.Top - ClsGlobal.StandardControlGap) - Me.VSFlexGrid1(0).Top, 0)
        ' The second grid is placed one gap in from the frame's right edge, with the same top and
        ' size as the first. With the numbers above, its left is 600 - 244 - 8 = 348.
        VSFlexGrid1(1).SetBounds(FraGroup.Width - VSFlexGrid1(0).Width - ClsGlobal.StandardControlGap, VSFlexGrid1(0).Top, VSFlexGrid1(0).Width, VSFlexGrid1(0).Height)
        For i = 0 To 1
            Me.LblGridLabel(i).Left = VSFlexGrid1(i).Left
            Me.LblGridLabel(i).Width = VSFlexGrid1(i).Width
        Next

        With Me.CmdAdd
            ' Centres the button in the space between the grids. With the numbers above, the first
            ' grid ends at 252 and the gap is 96 wide, so the left is 48 - 40 + 252 = 260. That
            ' places the button at 260 to 340.
            .Left = (VSFlexGrid1(1).Left - (VSFlexGrid1(0).Left + VSFlexGrid1(0).Width)) / 2 - .Width / 2 + VSFlexGrid1(0).Left + VSFlexGrid1(0).Width
            Me.CmdAddAll.Left = .Left
            Me.CmdRemove.Left = .Left
            Me.CmdRemoveAll.Left = .Left
        End With

        ' CmdAdd starts two button heights above the grids' vertical middle, and the other three
        ' buttons stack below it, each one gap apart.
        Me.CmdAdd.Top = Me.VSFlexGrid1(0).Height / 2 + Me.VSFlexGrid1(0).Top - 2 * CmdAdd.Height
        Me.CmdAddAll.Top = Me.CmdAdd.Top + Me.CmdAdd.Height + ClsGlobal.StandardControlGap
        Me.CmdRemove.Top = Me.CmdAddAll.Top + Me.CmdAddAll.Height + ClsGlobal.StandardControlGap
        Me.CmdRemoveAll.Top = Me.CmdRemove.Top + Me.CmdRemove.Height + ClsGlobal.StandardControlGap
ExitHere:
        Me.Cursor = SaveCursorState
        Exit Sub
SufferedErrors:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Sub

    ''' <summary>
    ''' Drops the recordset and grid-wrapper references once the form has closed.
    ''' </summary>
    Private Sub frmGroup_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        On Error GoTo SufferedErrors
        Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
        mADOrs = Nothing
        mGridAvailable = Nothing
        mGridInGroup = Nothing
ExitHere:
        Me.Cursor = SaveCursorState
        Exit Sub
SufferedErrors:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Sub

    ''' <summary>
    ''' Typing in the name marks the form edited unless the form is still loading.
    ''' </summary>
    Private Sub TxtFields_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtFields_0.TextChanged
        If isInitializingComponent Then
            Exit Sub
        End If
        On Error GoTo SufferedErrors
        Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
        mbEdited = Not mbLoading
ExitHere:
        Me.Cursor = SaveCursorState
        Exit Sub
SufferedErrors:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Sub

    Private Sub TxtFields_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtFields_0.Enter
        ' The entered box is located in the TxtFields control array and passed to
        ' ClsGlobal.Seltext.
        Dim Index As Integer = Array.IndexOf(Me.TxtFields, eventSender)
        On Error GoTo SufferedErrors
        Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
        ClsGlobal.Seltext(Me.TxtFields(Index))
ExitHere:
        Me.Cursor = SaveCursorState
        Exit Sub
SufferedErrors:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Sub

    ''' <summary>
    ''' Id is set first because loadFarmGroups passes mlID to both farm queries. Outside new mode,
    ''' the filter leaves mADOrs on this group's row, which FrmGroup_Load and save then rely on. In
    ''' new mode only the farm grids are loaded, using ID 0.
    ''' </summary>
    Public Sub LoadRecord(ByVal lid As Integer)
        On Error GoTo SufferedErrors
        Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
        Id = lid
        Dim Rs As ADODB.Recordset
        Rs = New ADODB.Recordset

        With mADOrs
            If Me.Mode <> ClsGlobal.EmEditMode.emNew Then
                .Filter = " id = " & lid
                If Not .EOF Then
                    TxtFields(eFields.efldName).Text = .Fields("FullName").Value & ""
                    ' The fields are copied straight into the controls. Because they fire change
                    ' handlers, mbLoading decides whether these count as edits.
                    TxtPassword.Text = .Fields("Password").Value
                    ChkRemember.Checked = .Fields("Remember").Value
                    Rs.Open("Select ID, Description FROM GroupType", UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified, 512)
                    ' The combo is refilled with the group's stored GroupTypeID as the selection.
                    ' Once filled here, FrmGroup_Load skips its own fill.
                    FillListbox(CboFields(0), Rs, CInt(.Fields("GroupTypeID").Value))
                    Rs.Close()
                End If
            End If
        End With
        loadFarmGroups()

ExitHere:
        Rs = Nothing
        Me.Cursor = SaveCursorState
        Exit Sub
SufferedErrors:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Sub

    ''' <summary>
    ''' Runs the two farm queries with mlID as their single parameter. Available farms go into grid
    ''' 1 and farms in the group go into grid 0. Resetting Rows to 1 leaves only the header before
    ''' loading.
    ''' </summary>
    Private Sub loadFarmGroups()
        On Error GoTo SufferedErrors
        Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
        Dim Rs As New Recordset
        Dim Cmd As New Command

        With Cmd
            .ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
            .CommandType = CommandTypeEnum.adCmdText
            .CommandText = "Select * From AvailableFarms_Get"
            ' The ID goes in through the Parameters argument of Execute, not by joining it into
            ' the SQL text.
            Rs = .Execute(, New Object() {Me.mlID})
        End With

        With Me.VSFlexGrid1(1)
            .Rows = 1
            If Rs.EOF Then
                .Clear()
            Else
                ClsGlobal.LoadArray(Rs.GetRows, Me.VSFlexGrid1(1))
            End If
        End With
        Rs.Close()

        With Cmd
            .CommandText = "Select * From FarmsInGroup_Get"
            Rs = .Execute(, New Object() {Me.mlID})
        End With

        With Me.VSFlexGrid1(0)
            .Rows = 1
            If Rs.EOF Then
                .Clear()
            Else
                ClsGlobal.LoadArray(Rs.GetRows, Me.VSFlexGrid1(0))
                Dim iRow As Integer
                ' Gives every row's column 6 an explicit checked or unchecked state.
                ' saveGroupMembers compares exactly against flexChecked, so any other state is
                ' treated as unchecked.
                For iRow = .FixedRows To .Rows - 1
                    If .get_Cell(CellPropertySettings.flexcpChecked, iRow, 6) <> CellCheckedSettings.flexChecked Then
                        .set_Cell(CellPropertySettings.flexcpChecked, iRow, 6, CellCheckedSettings.flexUnchecked)
                    Else
                        .set_Cell(CellPropertySettings.flexcpChecked, iRow, 6, CellCheckedSettings.flexChecked)
                    End If
                Next iRow

            End If
        End With
        Rs.Close()
ExitHere:
        Rs = Nothing
        Me.Cursor = SaveCursorState
        Exit Sub
SufferedErrors:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Sub

    ''' <summary>
    ''' Group key. LoadRecord and save set it, and the farm queries and link rows read it.
    ''' </summary>
    Public Property Id() As Integer
        Get
            On Error GoTo SufferedErrors
            Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
            Id = mlID
ExitHere:
            Me.Cursor = SaveCursorState
            Exit Property
SufferedErrors:
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
            Resume Next
        End Get
        Set(ByVal Value As Integer)
            On Error GoTo SufferedErrors
            Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
            mlID = Value
ExitHere:
            Me.Cursor = SaveCursorState
            Exit Property
SufferedErrors:
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
            Resume Next
        End Set
    End Property

    ''' <summary>
    ''' Setting Mode also sets the caption. New mode calls LoadRecord(0) to fill the farm lists at
    ''' once, and delete mode renames the OK button. The caption is translated as a whole: for
    ''' example, "Edit" becomes the translation of "Edit Group".
    ''' </summary>
    Public Property Mode() As ClsGlobal.EmEditMode
        Get
            On Error GoTo SufferedErrors
            Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
            Mode = mEditMode
ExitHere:
            Me.Cursor = SaveCursorState
            Exit Property
SufferedErrors:
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
            Resume Next
        End Get
        Set(ByVal Value As ClsGlobal.EmEditMode)
            On Error GoTo SufferedErrors
            Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
            mEditMode = Value
            Select Case mEditMode
                Case ClsGlobal.EmEditMode.emNew
                    Me.Text = "New"
                    LoadRecord(0)
                Case ClsGlobal.EmEditMode.emEdit
                    Me.Text = "Edit"
                Case ClsGlobal.EmEditMode.emDelete
                    Me.Text = "Delete"
                    Me.CmdOK.Text = TranslationHelper.TranslateIfNecessary("Delete...")
            End Select
            Me.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.Text & " Group")
ExitHere:
            Me.Cursor = SaveCursorState
            Exit Property
SufferedErrors:
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
            Resume Next
        End Set
    End Property

    Private Sub VSFlexGrid1_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles _VSFlexGrid1_0.AfterEdit, _VSFlexGrid1_1.AfterEdit
        Dim Index As Integer = Array.IndexOf(Me.VSFlexGrid1, eventSender)
        On Error GoTo SufferedErrors
        Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
        ' Only editing column 6 of the in-group grid counts as a change, and it enables OK.
        If Index = eGridIndex.efldInGroup And eventArgs.Col = 6 Then
            Me.CmdOK.Enabled = True
            mbEdited = True
        End If
ExitHere:
        Me.Cursor = SaveCursorState
        Exit Sub
SufferedErrors:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Sub

    ''' <summary>
    ''' After any column or row resize, that grid's layout is saved through ClsGlobal.SaveGrid.
    ''' </summary>
    Private Sub VSFlexGrid1_AfterUserResize(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles _VSFlexGrid1_0.AfterResizeColumn, _VSFlexGrid1_0.AfterResizeRow, _VSFlexGrid1_1.AfterResizeColumn, _VSFlexGrid1_1.AfterResizeRow
        Dim Index As Integer = Array.IndexOf(Me.VSFlexGrid1, eventSender)
        On Error GoTo SufferedErrors
        Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
        ClsGlobal.SaveGrid(Me.VSFlexGrid1(Index), "", "")
ExitHere:
        Me.Cursor = SaveCursorState
        Exit Sub
SufferedErrors:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: VSFlexGrid1_AfterUserResize" & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Sub

    Private Sub VSFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _VSFlexGrid1_0.DoubleClick, _VSFlexGrid1_1.DoubleClick
        Dim Index As Integer = Array.IndexOf(Me.VSFlexGrid1, eventSender)
        On Error GoTo SufferedErrors
        ' Double-clicking a farm in the group removes it, and double-clicking an available farm
        ' adds it. This goes through the same handlers as the buttons.
        If Index = eGridIndex.efldInGroup Then
            CmdRemove_Click(CmdRemove, New System.EventArgs())
        Else
            CmdAdd_Click(CmdAdd, New System.EventArgs())
        End If
        Exit Sub
' Unlike the other handlers, this one leaves after recording an error instead of resuming.
SufferedErrors:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: VSFelxGrid_DblClick " & vbNewLine & Err.Source, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    Private Sub VSFlexGrid1_StartEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles _VSFlexGrid1_0.StartEdit, _VSFlexGrid1_1.StartEdit
        Dim Index As Integer = Array.IndexOf(Me.VSFlexGrid1, eventSender)
        On Error GoTo SufferedErrors
        Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor
        ' Cancels every edit except in column 6 of the in-group grid, so the reports checkbox is
        ' the only editable cell.
        If Index <> 0 Or eventArgs.Col <> 6 Then
            eventArgs.Cancel = True
        End If
ExitHere:
        Me.Cursor = SaveCursorState
        Exit Sub
SufferedErrors:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Sub

    ''' <summary>
    ''' Raised by CmdOK_Click after a successful save or delete, once the form has closed.
    ''' </summary>
    Public Event Updated()
End Class
