Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid
Imports ElriDor

''' <summary>
''' Lists the local Farmer/Client users in a grid. It opens FrmUser to add, edit or delete a user,
''' and FrmUserPassword to retrieve one. After each action it reloads its own grid and every open
''' FrmFarms and FrmYears list. Edit and delete first ask for the user's password through FrmLogin.
''' The prompt is skipped when the row is marked Remember or has no password.
''' </summary>
Friend Class FrmUsers

	Private mGrid As ClsGrid
	''' <summary>
	''' A new recordset is made in each RefreshGrid and closed once its rows are copied into the
	''' grid, so it holds no data between refreshes.
	''' </summary>
	Private mADOrs As Recordset
	
	
	''' <summary>
	''' msPassword, msUsername, mbRemember and mId are copied from the selected grid row by
	''' getRecordDetails. mId is also the row that ChooseRow tries to select again after a refresh
	''' or sort.
	''' </summary>
	Private msPassword As String = ""
	Private msUsername As String = ""
	''' <summary>
	''' True when the row's Remember column is set or its password is empty. In either case the
	''' login prompt is skipped.
	''' </summary>
	Private mbRemember As Boolean
	Private mId As Integer
	''' <summary>
	''' Holds the FrmUser only while it is shown modally, and is cleared once it closes.
	''' </summary>
	Private WithEvents mobjUser As FrmUser
	
	
	Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
		Dispose(True)
	End Sub
	
	Private Sub CmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDelete.Click
		On Error GoTo ErrorHandler
		
		Dim objLogin As FrmLogin
		
		Dim ePrevious As System.Windows.Forms.Cursor
		Dim frm As System.Windows.Forms.Form
		
		ePrevious = System.Windows.Forms.Cursor.Current
		' The selected row's id, name, password and remember flag must be read before the check
		' below uses them.
		getRecordDetails()
		If Not mbRemember Then
			objLogin = New FrmLogin
			objLogin.UserName(msUsername)
			objLogin.Password = msPassword
			' Delete passes UserLogin False, where Edit passes True.
			objLogin.UserLogin = False
			objLogin.ShowDialog()
			' If the login is cancelled or fails, the user is left unchanged and nothing is
			' refreshed.
			If Not objLogin.OK Then
				objLogin.Close()
				Exit Sub
			End If
			objLogin.Close()
			objLogin = Nothing
		End If
		mobjUser = New FrmUser
		With mobjUser
			' FrmUser in delete mode loads the record by mId and shows its own dialog for the
			' deletion.
			.Mode = ClsGlobal.EmEditMode.EmDelete
			.LoadRecord(mId)
			.ShowDialog()
		End With
		mobjUser = Nothing
		
		RefreshGrid()
		' Farms and years belong to users, so the open farm and year lists are refreshed as well.
		' Forms are matched by their Name string, so a form with a different Name is not
		' refreshed.
		For Each frm In System.Windows.Forms.Application.OpenForms
			If frm.Name = "FrmFarms" Then
				CType(frm, FrmFarms).RefreshGrid()
            ElseIf frm.Name = "FrmYears" Then
                CType(frm, FrmYears).RefreshGrid(False)
			End If
		Next frm
		
		frm = Nothing
		
		mGrid.ChooseRow((CStr(mId)))
		' Focus is set only when the grid is visible.
		If mGrid.Grid.Visible = True Then
			mGrid.Grid.Focus()
		End If
		
ExitHandler: 
		System.Windows.Forms.Cursor.Current = ePrevious
		Exit Sub
		
ErrorHandler: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Call ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ExitHandler
	End Sub
	
	''' <summary>
	''' Like delete, but when the user ticks Remember in FrmLogin, the flag is stored in the User_
	''' table and in grid column 4. Later edits and deletes of that user then skip the prompt.
	''' </summary>
	Private Sub CmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdEdit.Click
        On Error GoTo ErrorHandler

        Dim objLogin As FrmLogin
        Dim ePrevious As System.Windows.Forms.Cursor
        Dim cmdRemember As ADODB.Command

        ePrevious = System.Windows.Forms.Cursor.Current
        getRecordDetails()
        If Not mbRemember Then
            objLogin = New FrmLogin
            objLogin.UserName(msUsername)
            objLogin.Password = msPassword
            objLogin.UserLogin = True
            objLogin.ShowDialog()
            If objLogin.OK = False Then
                Exit Sub
            Else
                If objLogin.Remember = True Then
                    mbRemember = objLogin.Remember()
                    ' -1 is the VB value of True, which getRecordDetails converts back to a
                    ' Boolean when it reads column 4.
                    VsflexUsers.TextMatrix(VsflexUsers.Row, 4) = -1
                    cmdRemember = New ADODB.Command
                    cmdRemember.ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
                    ' The ? placeholder is bound to msUsername by the parameter below, so a name
                    ' containing quotes needs no escaping.
                    cmdRemember.CommandText = "UPDATE User_ Set Remember=True Where UserName = ?"
                    cmdRemember.Parameters.Append(cmdRemember.CreateParameter("UserName", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, msUsername))
                    cmdRemember.Execute()
                    ' The row is read again so the fields reflect the new Remember value before
                    ' FrmUser opens.
                    getRecordDetails()
                End If
            End If
            objLogin.Close()
            objLogin = Nothing
        End If
        mobjUser = New FrmUser
        With mobjUser
            .Mode = ClsGlobal.EmEditMode.EmEdit
            .LoadRecord(mId)
            .ShowDialog()
        End With
        mobjUser = Nothing

        RefreshGrid()
        Dim frm As System.Windows.Forms.Form
        For Each frm In System.Windows.Forms.Application.OpenForms
            If frm.Name = "FrmFarms" Then
                CType(frm, FrmFarms).RefreshGrid()
            ElseIf frm.Name = "FrmYears" Then
                CType(frm, FrmYears).RefreshGrid(False)
            End If
        Next frm

        frm = Nothing

        mGrid.ChooseRow((CStr(mId)))
        mGrid.Grid.Focus()

ExitHandler:
        System.Windows.Forms.Cursor.Current = ePrevious
        Exit Sub

ErrorHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Call ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHandler

    End Sub

    ''' <summary>
    ''' Opens FrmUser in new mode with no record loaded. mId is not set to the new user's id, so
    ''' ChooseRow afterwards uses the id last read by getRecordDetails.
    ''' </summary>
    Private Sub CmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdNew.Click
        On Error GoTo ErrorHandler

        Dim ePrevious As System.Windows.Forms.Cursor

        ePrevious = System.Windows.Forms.Cursor.Current
        mobjUser = New FrmUser
        With mobjUser
            .Mode = ClsGlobal.EmEditMode.EmNew
            .ShowDialog()
        End With
        mobjUser = Nothing
        RefreshGrid()
        mGrid.ChooseRow(CStr(mId))
        mGrid.Grid.Focus()

ExitHandler:
        System.Windows.Forms.Cursor.Current = ePrevious
        Exit Sub

ErrorHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Call ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHandler

    End Sub

    ''' <summary>
    ''' Closing raises FormClosing, which saves the window settings.
    ''' </summary>
    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the default FrmUserPassword instance after translating its captions. Each call
    ''' translates the texts currently on that instance. The main menu buttons and the lists are
    ''' refreshed whatever the dialog's result.
    ''' </summary>
    Public Sub CmdRetrieve_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdRetrieve.Click
        On Error GoTo ErrorHandler

        Dim ePrevious As System.Windows.Forms.Cursor
        Dim frm As System.Windows.Forms.Form

        ePrevious = System.Windows.Forms.Cursor.Current
        With FrmUserPassword
            .CmdOK.Text = TranslationHelper.TranslateIfNecessary(.CmdOK.Text)
            .CmdCancel.Text = TranslationHelper.TranslateIfNecessary(.CmdCancel.Text)
            .LblLabels(0).Text = TranslationHelper.TranslateIfNecessary(.LblLabels(0).Text)
            .LblLabels(1).Text = TranslationHelper.TranslateIfNecessary(.LblLabels(1).Text)
            .Text = TranslationHelper.TranslateIfNecessary(.Text)
            .ShowDialog()
        End With
        FrmMainMenu.EnableButtons()
        RefreshGrid()
        For Each frm In System.Windows.Forms.Application.OpenForms
            If frm.Name = "FrmFarms" Then
                CType(frm, FrmFarms).RefreshGrid()
            ElseIf frm.Name = "FrmYears" Then
                CType(frm, FrmYears).RefreshGrid(False)
            End If
        Next frm

        mGrid.ChooseRow(CStr(mId))
        mGrid.Grid.Focus()

ExitHandler:
        System.Windows.Forms.Cursor.Current = ePrevious
        Exit Sub

ErrorHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Call ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHandler

    End Sub

    ''' <summary>
    ''' mGrid must wrap VsflexUsers before any handler calls ChooseRow. RefreshGrid translates its
    ''' own column headers, so only the buttons and caption are left to TranslateTextIfNecessary.
    ''' </summary>
    Private Sub frmUsers_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler

        Dim ePrevious As System.Windows.Forms.Cursor
        ePrevious = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ClsSettings.LoadFormSettings(My.Application.Info.Title, Me, 0, 0, 12000, 8000)

        mGrid = New ClsGrid
        mGrid.Grid = VsflexUsers
        mADOrs = New Recordset

        RefreshGrid()
        TranslateTextIfNecessary()
ExitHandler:
        System.Windows.Forms.Cursor.Current = ePrevious
        Exit Sub

ErrorHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Call ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHandler
    End Sub

    ''' <summary>
    ''' Called once, from Load. A second call would run the translation on texts that are already
    ''' translated.
    ''' </summary>
    Private Sub TranslateTextIfNecessary()
        CmdOK.Text = TranslationHelper.TranslateIfNecessary(CmdOK.Text)
        CmdRetrieve.Text = TranslationHelper.TranslateIfNecessary(CmdRetrieve.Text)
        CmdDelete.Text = TranslationHelper.TranslateIfNecessary(CmdDelete.Text)
        CmdEdit.Text = TranslationHelper.TranslateIfNecessary(CmdEdit.Text)
        CmdNew.Text = TranslationHelper.TranslateIfNecessary(CmdNew.Text)

        Me.Text = TranslationHelper.TranslateIfNecessary(Me.Text)
    End Sub

    ''' <summary>
    ''' Closed is also handled by ReleaseResources, which disposes the form.
    ''' </summary>
    Private Sub frmUsers_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed

        mobjUser = Nothing
        mGrid = Nothing
        mADOrs = Nothing

    End Sub

    ''' <summary>
    ''' Sorting moves rows, so the row with the remembered id is selected again.
    ''' </summary>
    Private Sub VsflexUsers_AfterSort(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.SortColEventArgs) Handles VsflexUsers.AfterSort
        On Error GoTo ErrorHandler

        Dim ePrevious As System.Windows.Forms.Cursor
        ePrevious = System.Windows.Forms.Cursor.Current

        mGrid.ChooseRow((CStr(mId)))

ExitHandler:
        System.Windows.Forms.Cursor.Current = ePrevious
        Exit Sub

ErrorHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Call ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHandler
    End Sub

    ''' <summary>
    ''' Saves the grid layout after any column or row resize. RefreshGrid reads it back through
    ''' LoadGrid with the same two empty keys.
    ''' </summary>
    Private Sub VsflexUsers_AfterUserResize(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles VsflexUsers.AfterResizeColumn, VsflexUsers.AfterResizeRow
        On Error GoTo ErrorHandler

        Dim ePrevious As System.Windows.Forms.Cursor
        ePrevious = System.Windows.Forms.Cursor.Current

        ClsGlobal.SaveGrid(VsflexUsers, "", "")

ExitHandler:
        System.Windows.Forms.Cursor.Current = ePrevious
        Exit Sub

ErrorHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Call ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHandler
    End Sub

    Private Sub VsflexUsers_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VsflexUsers.DoubleClick
        On Error GoTo ErrorHandler

        Dim ePrevious As System.Windows.Forms.Cursor
        ' MouseRow is 0 on the header row and -1 outside any row. Only a data row, 1 or above,
        ' opens the editor.
        If VsflexUsers.MouseRow < 1 Then Exit Sub
        ePrevious = System.Windows.Forms.Cursor.Current

        CmdEdit_Click(CmdEdit, New System.EventArgs())

ExitHandler:
        System.Windows.Forms.Cursor.Current = ePrevious
        Exit Sub

ErrorHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Call ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHandler
    End Sub

    ''' <summary>
    ''' Reads the current grid row into the fields, following the column order of the SELECT in
    ''' RefreshGrid. For example, a Remember cell of False with an empty password gives mbRemember
    ''' True, so no login is asked for. A Remember cell that cannot convert to Boolean raises an
    ''' error, which is logged and leaves the fields read so far.
    ''' </summary>
    Private Sub getRecordDetails()

        On Error GoTo ErrorHandler
        Dim ePrevious As System.Windows.Forms.Cursor
        ePrevious = System.Windows.Forms.Cursor.Current
        With VsflexUsers
            ' Column 0 is a fixed column, so the fixed-cell accessor is used to read the ID.
            mId = .get_ValueMatrixFixed(.Row, 0)
            msUsername = .TextMatrix(.Row, 1)
            msPassword = .TextMatrix(.Row, 3)
            mbRemember = .TextMatrix(.Row, 4)
            mbRemember = mbRemember Or msPassword = ""
        End With

ExitHandler:
        System.Windows.Forms.Cursor.Current = ePrevious
        Exit Sub

ErrorHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Call ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHandler
    End Sub


    Private Sub frmUsers_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


        On Error GoTo ErrorHandler
        Dim ePrevious As System.Windows.Forms.Cursor
        ePrevious = System.Windows.Forms.Cursor.Current

        ClsSettings.SaveFormSettings(My.Application.Info.Title, Me)

ExitHandler:
        ' The recordset reference is dropped on both the normal and the error path.
        mADOrs = Nothing
        System.Windows.Forms.Cursor.Current = ePrevious
        Exit Sub

ErrorHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Call ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHandler
    End Sub

    ''' <summary>
    ''' Reloads all users ordered by login name. Columns follow the SELECT: 0 ID, 1 Login Name, 2
    ''' Full Name, 3 Password, 4 Remember. Columns 0, 3 and 4 are given zero width, so they are
    ''' hidden but still read by getRecordDetails.
    ''' </summary>
    Public Sub RefreshGrid()
        On Error GoTo ErrorHandler

        Dim sSQL As String = ""
        Dim ePrevious As System.Windows.Forms.Cursor

        ePrevious = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        mADOrs = Nothing
        mADOrs = New Recordset

        sSQL = "Select ID, Username as [Login Name], Fullname, Password, Remember from [User_]"
        sSQL = sSQL & " order by Username"
        With VsflexUsers
            .Cols = 5
            ClsGlobal.LoadGrid(VsflexUsers, "", "")
            ' The widths are set after LoadGrid, so a saved layout cannot make the hidden columns
            ' visible.
            .ColWidth(0) = 0
            .ColWidth(3) = 0
            .ColWidth(4) = 0
            mADOrs.ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
            mADOrs.Open(sSQL)
            ' Only the header row is kept, so no rows from the previous load remain before the new
            ' rows are added.
            .Rows = 1
            .set_TextMatrixFixed(0, 1, TranslationHelper.TranslateIfNecessary("Login Name"))
            .set_TextMatrixFixed(0, 2, TranslationHelper.TranslateIfNecessary("Full Name"))
            .set_TextMatrixFixed(0, 3, TranslationHelper.TranslateIfNecessary("Password"))
            .set_TextMatrixFixed(0, 4, TranslationHelper.TranslateIfNecessary("Remember"))

            ' An empty table leaves only the header row, which disables Edit and Delete below.
            If mADOrs.EOF Then
                .Rows = 1
            Else
                ClsGlobal.LoadArray(CType(mADOrs.GetRows, Object(,)), VsflexUsers)
            End If
            ' With at least one user, row 1 is selected so that getRecordDetails reads a real user
            ' rather than the header.
            If .Rows > 1 Then
                .Row = 1
                CmdEdit.Enabled = True
                CmdDelete.Enabled = True
            Else
                CmdEdit.Enabled = False
                CmdDelete.Enabled = False
            End If
        End With
        ' The grid now holds a copy of the rows, so the recordset can be closed.
        mADOrs.Close()

ExitHandler:
        System.Windows.Forms.Cursor.Current = ePrevious
        Exit Sub

ErrorHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Call ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHandler
    End Sub

    ''' <summary>
    ''' Sets the MDI parent and shows both the main form and this form, so constructing the form is
    ''' enough to display it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.MdiParent = FrmMain

        FrmMain.Show()
        Me.Show()
    End Sub


End Class
