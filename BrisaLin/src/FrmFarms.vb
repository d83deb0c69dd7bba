Option Strict Off
Option Explicit On
''' <summary>
''' Shows farms joined to their owning users in the VsflexFarms grid and sends new, edit, delete and
''' group-join actions to their own dialogs. The constructor docks the form in FrmMain and calls
''' Form_Initialize_Renamed, which ties mGrid to the grid and calls RefreshGrid. RefreshGrid fills
''' the grid from a join of Farm and User_, then leaves mADOrs open on the Farm table so a rename
''' typed into the grid can be written back in AfterEdit. mId holds the selected farm and is used to
''' select that row again after dialogs and sorts. Edit and group-join first call getRecordDetails
''' and, unless the owner's password is remembered or empty, ask for it through a login dialog.
''' </summary>
Friend Class FrmFarms
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid column indexes, in the same order as the fields in RefreshGrid's SELECT, so LoadArray
    ''' puts each field in its matching column. colLast is 6, which is why the grid is given 7
    ''' columns.
    ''' </summary>
    Private Enum grdColumns
        colFarmID
        colFarmName
        colUserFullname
        colUsername
        colPassword
        colRemember
        colLicenseExpiry
        colLast = colLicenseExpiry
    End Enum

	''' <summary>
	''' Farm ID of the selected row, set by RowColChange and getRecordDetails and passed to
	''' ChooseRow to select that row again.
	''' </summary>
	Private mId As Integer 'List selected
	''' <summary>
	''' The next three fields are filled by getRecordDetails from hidden grid columns and read by
	''' the password check in edit and group-join.
	''' </summary>
	Private msPassword As String = ""
	Private msUsername As String = ""
	Private mbRemember As Boolean
    Private mobjFarm As FrmFarm
    ''' <summary>
    ''' Wrapper around VsflexFarms, used to select a row by its farm ID.
    ''' </summary>
    Private mGrid As ElriDor.ClsGrid
    ''' <summary>
    ''' After RefreshGrid this stays open on the Farm table with batch optimistic locking, so
    ''' AfterEdit can find a farm and update its name.
    ''' </summary>
    Private mADOrs As ADODB.Recordset

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' FrmMain is shown before initialisation so the form has an open MDI parent when it first
        ' appears.
        Me.MdiParent = FrmMain
        FrmMain.Show()
        Form_Initialize_Renamed()
        Me.Show()
	End Sub

    Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        Me.Dispose(True)
    End Sub

    Private Sub CmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDelete.Click
        On Error GoTo ERR_CmdDelete

        Dim ofrm As System.Windows.Forms.Form
        Dim lOldID As Integer
        Dim lnCursor As Windows.Forms.Cursor
        lnCursor = Me.Cursor

        ' Val turns a blank or non-numeric ID cell into 0.
        lOldID = Val(VsflexFarms.get_TextMatrix(VsflexFarms.Row, grdColumns.colFarmID))

        ' Unlike edit, delete asks for no password before the dialog opens.
        mobjFarm = New FrmFarm

        With mobjFarm
            .Mode = ElriDor.ClsGlobal.EmEditMode.emDelete
            .LoadRecord(lOldID)
            .ShowDialog()
        End With

        ' The grid is reloaded after the dialog closes, so any change the dialog made shows at
        ' once.
        RefreshGrid()

        ' An open FrmYears is found by name and refreshed, and the loop stops at the first match.
        ' If no such form is open, nothing happens.
        For Each ofrm In System.Windows.Forms.Application.OpenForms
            If ofrm.Name = "FrmYears" Then
                CType(ofrm, FrmYears).RefreshGrid(False)
                Exit For
            End If
        Next ofrm

        mGrid.ChooseRow(CStr(lOldID))
        mGrid.Grid.Focus()

SProc_Exit:
        Me.Cursor = lnCursor
        Exit Sub

' Each handler in this form follows the same pattern: reset the cursor, record the error with its
' source, then leave through SProc_Exit, which restores the cursor saved on entry.
ERR_CmdDelete:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
        GoTo SProc_Exit
    End Sub

    Private Sub CmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdEdit.Click
        On Error GoTo ERR_CmdEdit

        Dim oPwd As ElriDor.FrmLogin
        Dim ofrm As System.Windows.Forms.Form
        Dim oCmd As ADODB.Command
        Dim lnCursor As Windows.Forms.Cursor
        lnCursor = Me.Cursor

        ' Loads mId, the user name, the password and mbRemember from the current row before
        ' deciding whether to ask for the password.
        getRecordDetails()

        ' The login dialog is only shown when the password is neither remembered nor empty.
        ' Cancelling it leaves without opening the farm.
        If mbRemember = False Then
            'If permission is ok then requirring entering stored password...
            oPwd = New ElriDor.FrmLogin
            oPwd.Password = msPassword
            oPwd.UserName(msUsername)
            oPwd.UserLogin = True
            'The user has specified the exit password
            oPwd.ShowDialog()
            If oPwd.OK = True Then
                ' If the user ticks Remember, the flag is stored in the hidden grid cell and in
                ' User_, so later edits for this user skip the prompt.
                If oPwd.Remember = True Then
                    mbRemember = oPwd.Remember
                    VsflexFarms.set_TextMatrixFixed(VsflexFarms.Row, grdColumns.colRemember, "-1")
                    oCmd = New ADODB.Command
                    oCmd.ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
                    oCmd.CommandText = "UPDATE User_ Set Remember=True Where UserName = ?"
                    ' The parameter size is the user name's length, with a floor of one for an
                    ' empty name. For example, "bob" gives a size of 3.
                    oCmd.Parameters.Append(oCmd.CreateParameter("UserName", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(msUsername)), msUsername))
                    Call oCmd.Execute()
                    ' Re-reads the row so the member fields match the cell just changed.
                    getRecordDetails()
                End If
            Else
                oPwd.Close()
                Exit Sub
            End If
            oPwd.Close()
            oPwd = Nothing
        End If

        mobjFarm = New FrmFarm
        With mobjFarm
            .Mode = ElriDor.ClsGlobal.EmEditMode.emEdit
            .LoadRecord(mId)
            .ShowDialog()
        End With

        RefreshGrid()

        For Each ofrm In System.Windows.Forms.Application.OpenForms
            If ofrm.Name = "FrmYears" Then
                CType(ofrm, FrmYears).RefreshGrid(False)
                Exit For
            End If
        Next ofrm

        ' Selects the edited farm's row again, since RefreshGrid moved the selection to the first
        ' row.
        mGrid.ChooseRow(CStr(mId))
        mGrid.Grid.Focus()

        ' Refresh Users form if necessary
        For Each ofrm In System.Windows.Forms.Application.OpenForms
            If ofrm.Name = "FrmUsers" Then
                CType(ofrm, FrmUsers).RefreshGrid()
                Exit For
            End If
        Next ofrm

SProc_Exit:
        Me.Cursor = lnCursor
        Exit Sub

ERR_CmdEdit:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
        GoTo SProc_Exit
    End Sub

    Private Sub CmdJoinGroups_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdJoinGroups.Click
        On Error GoTo ERR_CmdEdit

        Dim oPwd As ElriDor.FrmLogin
        Dim lnCursor As Windows.Forms.Cursor
        lnCursor = Me.Cursor

        getRecordDetails()

        ' Same password gate as edit, except a Remember choice made here is not saved.
        If mbRemember = False Then
            'If permission is ok then requirring entering stored password...
            oPwd = New ElriDor.FrmLogin
            oPwd.Password = msPassword
            oPwd.UserName(msUsername)
            oPwd.UserLogin = True
            'The user has specified the exit password
            oPwd.ShowDialog()
            If oPwd.OK = True Then
            Else
                oPwd.Close()
                Exit Sub
            End If
            oPwd.Close()
            oPwd = Nothing
        End If

        Dim oFarmGroup As FrmFarmGroup
        oFarmGroup = New FrmFarmGroup
        With oFarmGroup
            .Mode = ElriDor.ClsGlobal.EmEditMode.emEdit
            .LoadRecord(mId)
            .ShowDialog()
        End With

        ' The grid is not reloaded here. Only the farm's row is selected again.
        mGrid.ChooseRow(CStr(mId))

SProc_Exit:
        Me.Cursor = lnCursor
        Exit Sub

ERR_CmdEdit:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
        GoTo SProc_Exit
    End Sub
	
	Public Sub CmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdNew.Click
        On Error GoTo ERR_CmdNew

        Dim lnCursor As Windows.Forms.Cursor
        lnCursor = Me.Cursor

        mobjFarm = New FrmFarm

        With mobjFarm
            .Mode = ElriDor.ClsGlobal.EmEditMode.emNew
            .ShowDialog()
        End With

        RefreshGrid()

        ' mId is not set from the new-farm dialog, so this selects the farm that mId held before,
        ' not the new one.
        mGrid.ChooseRow(CStr(mId))
        mGrid.Grid.Focus()

SProc_Exit:
        Me.Cursor = lnCursor
        Exit Sub

ERR_CmdNew:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
        GoTo SProc_Exit
    End Sub

    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
        ' Close button
        Me.Close()
    End Sub

    Private Sub Form_Initialize_Renamed()
        On Error GoTo ERR_Form_Initialize

        Dim lnCursor As Windows.Forms.Cursor
        lnCursor = Me.Cursor

        mADOrs = New ADODB.Recordset
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' The last four numbers are passed as the form's default position and size for
        ' LoadFormSettings.
        Call ElriDor.ClsSettings.LoadFormSettings(My.Application.Info.Title, Me, 0, 0, 12000, 8000)

        ' Initialise the grid focus class
        mGrid = New ElriDor.ClsGrid
        mGrid.Grid = Me.VsflexFarms
        ' RefreshGrid needs mGrid already tied to the grid, so this call must come after the two
        ' lines above.
        Call RefreshGrid()

SProc_Exit:
        Me.Cursor = lnCursor
        Exit Sub

ERR_Form_Initialize:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
        GoTo SProc_Exit
    End Sub

	Private Sub frmFarms_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		On Error GoTo ERR_frmFarms_Unload
		
        Dim lnCursor As Windows.Forms.Cursor
        lnCursor = Me.Cursor

        ' The form's layout is saved before the recordset is released.
        Call ElriDor.ClsSettings.SaveFormSettings(My.Application.Info.Title, Me)

        ' The recordset is only closed when it exists and is open, because closing a closed ADO
        ' recordset raises an error.
        If Not (mADOrs Is Nothing) Then
            If mADOrs.State = ADODB.ObjectStateEnum.adStateOpen Then mADOrs.Close()
        End If

SProc_Exit:
        ' This also runs after an error, so the reference is always dropped.
        mADOrs = Nothing
        Me.Cursor = lnCursor
		Exit Sub
		
ERR_frmFarms_Unload: 
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		GoTo SProc_Exit
	End Sub

	Private Sub VsflexFarms_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles VsflexFarms.AfterEdit
		
		With mADOrs
			' Find searches forward from the current record, so moving first makes it search the
			' whole Farm table. EOF here means the table is empty.
			.MoveFirst()
            ' Read first record
            If Not .EOF Then
                ' Locate row
                .Find("ID=" & VsflexFarms.get_ValueMatrixFixed(eventArgs.Row, grdColumns.colFarmID))
                ' If not end of recordset then update
                If Not .EOF Then
                    ' Update
                    .Fields("Name").Value = VsflexFarms.get_TextMatrix(eventArgs.Row, eventArgs.Col)
                    ' Because of the batch optimistic lock set in RefreshGrid, the name change is
                    ' only sent to the database by this UpdateBatch call.
                    mADOrs.UpdateBatch()
                End If
            End If
        End With
		
	End Sub

	Private Sub VsflexFarms_AfterSort(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.SortColEventArgs) Handles VsflexFarms.AfterSort
        On Error GoTo ERR_VsflexFarms_AfterSort

        Dim lnCursor As Windows.Forms.Cursor
        lnCursor = Me.Cursor

        ' After sort goto last row...
        mGrid.ChooseRow(CStr(mId))

SProc_Exit:
        Me.Cursor = lnCursor
        Exit Sub

ERR_VsflexFarms_AfterSort:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
        GoTo SProc_Exit

	End Sub

	Private Sub VsflexFarms_AfterUserResize(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles VsflexFarms.AfterResizeColumn, VsflexFarms.AfterResizeRow
		On Error GoTo ERR_frmFarms_Resize

        Dim lnCursor As Windows.Forms.Cursor
        lnCursor = Me.Cursor

        ' After resize save user details
        Call ElriDor.ClsGlobal.SaveGrid(VsflexFarms, "", "")

SProc_Exit:
        Me.Cursor = lnCursor
        Exit Sub

ERR_frmFarms_Resize:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
        GoTo SProc_Exit
    End Sub

    Private Sub VsflexFarms_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles VsflexFarms.BeforeEdit
        ' Only the farm name can be edited in the grid, which is why AfterEdit can write the cell
        ' straight into the Name field.
        If eventArgs.Col <> grdColumns.colFarmName Then eventArgs.Cancel = True
    End Sub

	Private Sub VsflexFarms_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VsflexFarms.DoubleClick
        On Error GoTo ERR_VsflexFarms_DblClick

        ' A double-click on the header row or outside any row does nothing.
        If VsflexFarms.MouseRow < 1 Then Exit Sub

        Dim lnCursor As Windows.Forms.Cursor
        lnCursor = Me.Cursor

        ' A double-click on a data row runs the same path as the Edit button, password check
        ' included.
        Call CmdEdit_Click(CmdEdit, New System.EventArgs())

SProc_Exit:
        Me.Cursor = lnCursor
        Exit Sub

ERR_VsflexFarms_DblClick:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
        GoTo SProc_Exit
    End Sub

    Private Sub VsflexFarms_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VsflexFarms.RowColChange
        On Error GoTo ERR_VsflexFarms_RowColChange

        Dim lnCursor As Windows.Forms.Cursor
        lnCursor = Me.Cursor

        ' Only read the selected ID if there are rows in the list
        If VsflexFarms.Rows > 0 Then mId = CInt(Val(VsflexFarms.get_TextMatrix(VsflexFarms.Row, grdColumns.colFarmID)))

SProc_Exit:
        Me.Cursor = lnCursor
		Exit Sub

ERR_VsflexFarms_RowColChange: 
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "vsflexFarms_RowColChange- Source: " & Err.Source), MsgBoxStyle.Critical)
        GoTo SProc_Exit
    End Sub

	Private Sub getRecordDetails()
		On Error GoTo ERR_getRecordDetails

        Dim lnCursor As Windows.Forms.Cursor
        lnCursor = Me.Cursor

        With VsflexFarms
            mId = .get_ValueMatrixFixed(VsflexFarms.Row, grdColumns.colFarmID)
            msUsername = .get_TextMatrix(VsflexFarms.Row, grdColumns.colUsername)
            msPassword = .get_TextMatrix(VsflexFarms.Row, grdColumns.colPassword)
            ' CBool("-1") is True. A row whose stored password is empty also counts as remembered.
            ' For example, Remember "0" with password "" gives True, but "0" with "abc" gives
            ' False, so the user is asked.
            mbRemember = CBool(.get_TextMatrix(VsflexFarms.Row, grdColumns.colRemember)) Or (msPassword = "")
        End With

SProc_Exit:
        Me.Cursor = lnCursor
        Exit Sub

ERR_getRecordDetails:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
        GoTo SProc_Exit
    End Sub

	Public Sub RefreshGrid()
		On Error GoTo ERR_RefreshGrid
		
        Dim sSQL As String
        Dim lnCursor As Windows.Forms.Cursor

        ' Button and form captions are translated on every refresh.
        TranslateText()

        lnCursor = Me.Cursor

        sSQL = ""

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' Initialise the grid
        sSQL = "Select FARM.ID, Farm.Name, " & " [User_].Fullname, " & " [User_].Username, " & " [User_].Password, " & " [User_].Remember, " & "[Farm].LicenseExpiry " & "FROM Farm " & "Inner Join [User_] On Farm.UserID = " & " [User_].ID " & "order by Farm.Name"
        ' Seven columns, colFarmID through colLicenseExpiry.
        VsflexFarms.Cols = 7
        Call ElriDor.ClsGlobal.LoadGrid(VsflexFarms, "", "")
        ' These widths are set after LoadGrid, so whatever layout it applies, the ID, user name,
        ' password and Remember columns end up hidden.
        VsflexFarms.set_ColWidth(grdColumns.colFarmID, 0)
        VsflexFarms.set_ColWidth(grdColumns.colUsername, 0)
        VsflexFarms.set_ColWidth(grdColumns.colPassword, 0)
        VsflexFarms.set_ColWidth(grdColumns.colRemember, 0)

        mADOrs = Nothing
        mADOrs = New ADODB.Recordset
        mADOrs.Open(sSQL, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified, ADODB.CommandTypeEnum.adCmdText)
        ' Leaves only the header row before the data loads.
        VsflexFarms.Rows = 1
		' Add the sub titles per area
        VsflexFarms.set_TextMatrixFixed(0, grdColumns.colFarmName, ElriDor.TranslationHelper.TranslateIfNecessary("Farm Name"))
        VsflexFarms.set_TextMatrixFixed(0, grdColumns.colUserFullname, ElriDor.TranslationHelper.TranslateIfNecessary("Farmer/Client"))
        VsflexFarms.set_TextMatrixFixed(0, grdColumns.colLicenseExpiry, ElriDor.TranslationHelper.TranslateIfNecessary("License Expiry"))
        VsflexFarms.set_ColDataType(grdColumns.colLicenseExpiry, GetType(DateTime))
        VsflexFarms.set_ColFormat(grdColumns.colLicenseExpiry, "d")

        ' EOF straight after Open means the query returned no farms, so group-join has nothing to
        ' act on.
        If mADOrs.EOF = True Then
            VsflexFarms.Rows = 1
            CmdJoinGroups.Enabled = False
        Else
            CmdJoinGroups.Enabled = True
            ' GetRows returns the fields in SELECT order, matching grdColumns.
            Call ElriDor.ClsGlobal.LoadArray(mADOrs.GetRows(), VsflexFarms)
        End If

        ' More than one row means at least one farm below the header. Row 1 becomes the first
        ' farm, and edit and delete are only enabled when such a row exists.
        If VsflexFarms.Rows > 1 Then
            VsflexFarms.Row = 1
            CmdEdit.Enabled = True
            CmdDelete.Enabled = True
        Else
            CmdEdit.Enabled = False
            CmdDelete.Enabled = False
        End If
        ' The join only fills the grid. The recordset is reopened on the plain Farm table with
        ' batch optimistic locking so AfterEdit can find and update farm names.
        mADOrs.Close()
        mADOrs.Open("Farm", UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockBatchOptimistic, ADODB.CommandTypeEnum.adCmdTable)

        Me.Cursor = System.Windows.Forms.Cursors.Default

SProc_Exit:
		Me.Cursor = lnCursor
		Exit Sub
		
ERR_RefreshGrid: 
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		GoTo SProc_Exit

    End Sub
    Private Sub TranslateText()
        ' Each caption is passed through TranslateIfNecessary and written back.
        CmdEdit.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdEdit.Text)
        CmdNew.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdNew.Text)
        CmdDelete.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdDelete.Text)
        CmdJoinGroups.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdJoinGroups.Text)
        CmdOK.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdOK.Text)
        Me.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.Text)
    End Sub
End Class
