Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' Lists the groups from table Group_ in a grid and opens FrmGroup modally to add, edit or delete
''' one. Before edit or delete it shows a login dialog for the selected group unless that group's
''' remember flag is set or it has no password. After each dialog closes, the grid reloads and the
''' previously selected ID is chosen again.
''' </summary>
Friend Class FrmGroups
	Inherits System.Windows.Forms.Form
	
	Private mGrid As ElriDor.ClsGrid
	Private mADOrs As ADODB.Recordset
	Private WithEvents mobjGroup As FrmGroup
	''' <summary>
	''' ID of the selected group. It is set from column 0 by RowColChange and getRecordDetails, and
	''' used to reselect the row after a refresh or a sort.
	''' </summary>
	Private mId As Integer
    ''' <summary>
    ''' Password, username and remember flag are copied from hidden columns 2, 1 and 3 of the
    ''' current row by getRecordDetails. When mbRemember is True, Edit and Delete skip the login
    ''' dialog.
    ''' </summary>
    Private msPassword As String = ""
    Private msUsername As String = ""
    Private mbRemember As Boolean
    ''' <summary>
    ''' FrmMain is set as MDI parent and shown before initialization. Form_Initialize_Renamed runs
    ''' before Me.Show, so the form is still hidden and its saved settings are applied.
    ''' </summary>
    Sub New()
        MyBase.new()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.MdiParent = FrmMain
        FrmMain.Show()

        Call Form_Initialize_Renamed()
        Me.Show()
    End Sub

	''' <summary>
	''' Reads the current row, asks for a login unless one is remembered, then opens FrmGroup in
	''' delete mode. Unlike Edit, it neither sets GroupsLogin nor stores a remember choice.
	''' </summary>
	Private Sub CmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDelete.Click
		On Error GoTo Error_Renamed
		Dim i As Integer
		Dim oldCursor As System.Windows.Forms.Cursor
		
		oldCursor = Me.Cursor
		
		Call getRecordDetails()
		
		If mbRemember = False Then
			Dim frm As New ElriDor.FrmLogin
			frm.Password = msPassword
			frm.UserName(msUsername)
			frm.ShowDialog()
			' If the login is cancelled or fails, the handler leaves without opening the dialog or
			' refreshing the grid.
			If Not frm.OK Then
				frm.Close()
				Exit Sub
			End If
			frm.Close()
			frm = Nothing
		End If
		
		
		mobjGroup = New FrmGroup
		With mobjGroup
			.Mode = ElriDor.ClsGlobal.EmEditMode.emDelete
			Call .LoadRecord((mId))
			.ShowDialog()
		End With
		' The ID is saved before RefreshGrid moves the current row to 1, then handed to
		' mGrid.ChooseRow to reselect the group.
		i = mId
		RefreshGrid()
		mGrid.ChooseRow((CStr(i)))
		
Exit_Renamed:
		Me.Cursor = oldCursor
		Exit Sub
Error_Renamed: 
		Me.Cursor = Cursors.Default
		ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		GoTo Exit_Renamed
		Resume Next
    End Sub

    ''' <summary>
    ''' Works like Delete, but the login runs with GroupsLogin set and can make the group's login
    ''' remembered from now on.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdEdit.Click
		On Error GoTo Error_Renamed
		Dim i As Integer
		Dim oldCursor As System.Windows.Forms.Cursor
		
		oldCursor = Me.Cursor
		
		Call getRecordDetails()
		
		If mbRemember = False Then
			Dim frm As New ElriDor.FrmLogin
			frm.Password = msPassword
			frm.UserName(msUsername)
			frm.GroupsLogin = True
			frm.ShowDialog()
            If frm.OK Then
                ' When the user asks to be remembered, the flag is set in memory and hidden column
                ' 3 of the row becomes "-1", which CBool reads as True. The database row whose
                ' Fullname matches the group is then updated.
                If frm.Remember() Then
                    mbRemember = frm.Remember()
                    VsflexGroups.set_TextMatrixFixed(VsflexGroups.Row, 3, "-1")
                    'groups remember the login after the first entry to the group;
                    'changing this could affect security
                    Dim cmd As New ADODB.Command
                    cmd.ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
                    cmd.CommandText = "UPDATE Group_ Set Remember=True Where Fullname = ?"
                    ' The parameter size is the name's length, but at least 1. For example,
                    ' "Sales" gives 5 and an empty name gives 1.
                    cmd.Parameters.Append(cmd.CreateParameter("Fullname", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(msUsername)), msUsername))
                    cmd.Execute()
                    System.Windows.Forms.Application.DoEvents()
                    ' Re-reading the row picks up the "-1" just written to column 3, so mbRemember
                    ' stays True for later clicks.
                    Call getRecordDetails()
                End If
            Else
                frm.Close()
                Exit Sub
            End If
            frm.Close()
			frm = Nothing
		End If
		
		mobjGroup = New FrmGroup
		With mobjGroup
			.Mode = ElriDor.ClsGlobal.EmEditMode.emEdit
			Call .LoadRecord((mId))
			.ShowDialog()
		End With
		i = mId
		RefreshGrid()
		mGrid.ChooseRow((CStr(i)))
		' Focus goes back to the grid, so keyboard navigation continues from the reselected row.
		mGrid.Grid.Focus()
		
Exit_Renamed:
		Me.Cursor = oldCursor
		Exit Sub
Error_Renamed: 
		Me.Cursor = Cursors.Default
		ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		GoTo Exit_Renamed
		Resume Next
    End Sub

    ''' <summary>
    ''' No login is needed to create a group. The grid is reloaded but no row is reselected, so the
    ''' first row stays current.
    ''' </summary>
    Private Sub CmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdNew.Click
		On Error GoTo Error_Renamed
		
		Dim oldCursor As System.Windows.Forms.Cursor
		
		oldCursor = Me.Cursor
		
		mobjGroup = New FrmGroup
		With mobjGroup
			.Mode = ElriDor.ClsGlobal.EmEditMode.emNew
			.ShowDialog()
		End With        
        RefreshGrid()
		
Exit_Renamed:
		Me.Cursor = oldCursor
		Exit Sub
Error_Renamed: 
		Me.Cursor = Cursors.Default
		ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		GoTo Exit_Renamed
		Resume Next
    End Sub

    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
        Me.Close()
    End Sub

	''' <summary>
	''' Creates the recordset and loads the saved size and position, defaulting to 12000 by 8000,
	''' only while the form is hidden. It then binds the ClsGrid helper to the grid and fills it.
	''' </summary>
	Private Sub Form_Initialize_Renamed()
		On Error GoTo Error_Renamed
		Dim version As String
		Dim oldCursor As System.Windows.Forms.Cursor
		
		oldCursor = Me.Cursor
		
		mADOrs = New ADODB.Recordset
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		If Not Me.Visible Then
			version = My.Application.Info.Title
			Call ElriDor.ClsSettings.LoadFormSettings(version, Me, 0, 0, 12000, 8000)
		End If
		mGrid = New ElriDor.ClsGrid
		mGrid.Grid = (VsflexGroups)
		Call RefreshGrid()
		Me.Cursor = System.Windows.Forms.Cursors.Default
		
Exit_Renamed:
		Me.Cursor = oldCursor
		Exit Sub
Error_Renamed: 
		Me.Cursor = Cursors.Default
		ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		GoTo Exit_Renamed
		Resume Next
    End Sub

    ''' <summary>
    ''' Sorting moves rows, so the group in mId is chosen again.
    ''' </summary>
    Private Sub VsflexGroups_AfterSort(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.SortColEventArgs) Handles VsflexGroups.AfterSort
		On Error GoTo Error_Renamed
		Dim oldCursor As System.Windows.Forms.Cursor
		
		oldCursor = Me.Cursor
		
		mGrid.ChooseRow(CStr(mId))
		
Exit_Renamed:
		Me.Cursor = oldCursor
		Exit Sub
Error_Renamed: 
		Me.Cursor = Cursors.Default
		ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		GoTo Exit_Renamed
		Resume Next
    End Sub

    ''' <summary>
    ''' Saves the grid layout after the user resizes a column or a row; RefreshGrid reloads it with
    ''' LoadGrid.
    ''' </summary>
    Private Sub VsflexGroups_AfterUserResize(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles VsflexGroups.AfterResizeColumn, VsflexGroups.AfterResizeRow
		On Error GoTo Error_Renamed
		Dim oldCursor As System.Windows.Forms.Cursor
		
		oldCursor = Me.Cursor
		
		Call ElriDor.ClsGlobal.SaveGrid(VsflexGroups, "", "")
		
Exit_Renamed:
		Me.Cursor = oldCursor
		Exit Sub
Error_Renamed: 
		Me.Cursor = Cursors.Default
		ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		GoTo Exit_Renamed
		Resume Next
    End Sub

    Private Sub VsflexGroups_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VsflexGroups.DoubleClick
		On Error GoTo Error_Renamed
		
		' MouseRow below 1 means the fixed header row or no row, so double-clicks there are
		' ignored.
		If VsflexGroups.MouseRow < 1 Then Exit Sub
		
		Dim oldCursor As System.Windows.Forms.Cursor
		oldCursor = Me.Cursor
		
		Call CmdEdit_Click(CmdEdit, New System.EventArgs())
		
Exit_Renamed:
		Me.Cursor = oldCursor
		Exit Sub
Error_Renamed: 
		Me.Cursor = Cursors.Default
		ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		GoTo Exit_Renamed
		Resume Next
    End Sub
	
	Private Sub VsflexGroups_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VsflexGroups.RowColChange
		On Error GoTo Error_Renamed
		Dim oldCursor As System.Windows.Forms.Cursor
		
		oldCursor = Me.Cursor
		
		If VsflexGroups.Rows > 0 Then
			' Val turns non-numeric text into 0, so a row without a numeric ID leaves mId at 0
			' instead of raising an error.
			mId = CInt(Val(VsflexGroups.TextMatrix(VsflexGroups.Row, 0)))
		End If
		
Exit_Renamed:
		Me.Cursor = oldCursor
		Exit Sub
Error_Renamed: 
		Me.Cursor = Cursors.Default
		ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "vsflexGroups_RowColChange-Source: " & Err.Source), MsgBoxStyle.Critical)
		GoTo Exit_Renamed
		Resume Next
    End Sub

    ''' <summary>
    ''' Drops the references held by the form; ReleaseResources also handles Closed and disposes the
    ''' form.
    ''' </summary>
    Private Sub frmGroups_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
		mGrid = Nothing
		mADOrs = Nothing
		mobjGroup = Nothing
	End Sub

    Private Sub frmGroups_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		On Error GoTo Error_Renamed
		Dim oldCursor As System.Windows.Forms.Cursor
		
		oldCursor = Me.Cursor
		
		' Saves size and position under the application title, the same key LoadFormSettings reads
		' in Form_Initialize_Renamed.
		Call ElriDor.ClsSettings.SaveFormSettings(My.Application.Info.Title, Me)
		
Exit_Renamed:
		mADOrs = Nothing
		Me.Cursor = oldCursor
		Exit Sub
Error_Renamed: 
		Me.Cursor = Cursors.Default
		ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		GoTo Exit_Renamed
		Resume Next
    End Sub

	
	''' <summary>
	''' Columns are 0 ID, 1 Fullname, 2 Password and 3 Remember, matching the SELECT in RefreshGrid.
	''' It must run before the login check in Edit and Delete, because it sets the credentials and
	''' the flag.
	''' </summary>
	Private Sub getRecordDetails()
		On Error GoTo Error_Renamed
		Dim oldCursor As System.Windows.Forms.Cursor
		
		oldCursor = Me.Cursor
		With VsflexGroups
			mId = CInt(.get_ValueMatrixFixed(VsflexGroups.Row, 0))
			msUsername = CStr(.TextMatrix(VsflexGroups.Row, 1))
			msPassword = CStr(.TextMatrix(VsflexGroups.Row, 2))
			' A group with no password counts as remembered. For example, Remember "False" with
			' password "" gives True, so no login is asked.
			mbRemember = CBool(.TextMatrix(VsflexGroups.Row, 3)) Or msPassword = ""
		End With
		
Exit_Renamed:
		Me.Cursor = oldCursor
		Exit Sub
Error_Renamed: 
		Me.Cursor = Cursors.Default
		ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		GoTo Exit_Renamed
		Resume Next
    End Sub
	
	''' <summary>
	''' Resets the grid to the header row and four columns, applies the saved layout, and hides ID,
	''' Password and Remember so only the name shows. It then reads all groups ordered by FullName
	''' into the grid and enables Edit and Delete only when a group exists.
	''' </summary>
	Public Sub RefreshGrid()
		On Error GoTo Error_Renamed
		Dim oldCursor As System.Windows.Forms.Cursor
		Dim datarows(,) As Object
		
		oldCursor = Me.Cursor
		
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		
		With VsflexGroups
			.Rows = 1
			.Cols = 4
			
			Call ElriDor.ClsGlobal.LoadGrid(VsflexGroups, "", "")
			
			.ColWidth(0) = 0
			.ColWidth(2) = 0
			.ColWidth(3) = 0
			If mADOrs Is Nothing Then
				mADOrs = New ADODB.Recordset
			End If
			' The recordset is reused on every refresh, so it is closed first if a previous open
			' left it open.
			If mADOrs.State <> ADODB.ObjectStateEnum.adStateClosed Then
				mADOrs.Close()
			End If
			mADOrs.Open("Select ID, Fullname, Password, Remember FROM [Group_] order by FullName", UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockUnspecified, CInt(ADODB.CommandTypeEnum.adCmdText))
			
			.set_TextMatrixFixed(0, 1, ElriDor.TranslationHelper.TranslateIfNecessary("Group"))
			' GetRows is called only when at least one row came back; with none, the grid keeps
			' just its header row.
			If Not mADOrs.EOF Then
				datarows = mADOrs.GetRows
				Call ElriDor.ClsGlobal.LoadArray(datarows, VsflexGroups)
			End If
			' Rows includes the header, so a value above 1 means at least one group. Row 1 becomes
			' current.
			If .Rows > 1 Then
				.Row = 1
				CmdEdit.Enabled = True
				CmdDelete.Enabled = True
			Else
				CmdEdit.Enabled = False
				CmdDelete.Enabled = False
			End If
		End With
		
		' The layout is applied again once the data rows exist.
		Call ElriDor.ClsGlobal.LoadGrid(VsflexGroups, "", "")
		
		' The recordset is closed after each load; from then on the data lives only in the grid
		' cells.
		Call mADOrs.Close()
		
        TranslateTextIfNecessary()

		Me.Cursor = System.Windows.Forms.Cursors.Default
		
Exit_Renamed:
		Me.Cursor = oldCursor
		Exit Sub
Error_Renamed: 
		Me.Cursor = Cursors.Default
		ElriDor.ClsGlobal.RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), MsgBoxStyle.Critical)
		GoTo Exit_Renamed
		Resume Next
    End Sub

    ''' <summary>
    ''' Translates the button captions and the form title on every refresh.
    ''' </summary>
    Private Sub TranslateTextIfNecessary()
        CmdOK.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdOK.Text)
        CmdDelete.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdDelete.Text)
        CmdEdit.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdEdit.Text)
        CmdNew.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdNew.Text)

        Text = ElriDor.TranslationHelper.TranslateIfNecessary(Text)
    End Sub

    Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        Dispose(True)
    End Sub

End Class
