''' <summary>
''' Shows a password prompt and reports whether the typed password was accepted. The caller sets
''' Password, can call UserName, and sets UserLogin or GroupsLogin to choose the layout before
''' showing the form. After the dialog closes, the caller reads OK and Remember. On OK, CmdOK_Click
''' compares the typed text with the stored password. When GlobalObj.GodMode is on, it also tries a
''' value read from the Settings table. Both buttons switch the layout flags off and clear the
''' checkbox. On load, the form fills in the user name and passes its captions through
''' TranslationHelper.
''' </summary>
Public Class FrmLogin
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Set to True only when CmdOK_Click accepts a password, and to False by Cancel.
	''' </summary>
	Public OK As Boolean
	''' <summary>
	''' Copied from the checkbox only on the normal password match, just before the checkbox is
	''' cleared.
	''' </summary>
	Public Property Remember As Boolean

	Private mbUserLogin As Boolean
	Private mbGroupsLogin As Boolean
	Private msUserName As String = ""
	Private msPassword As String = ""

	''' <summary>
	''' Puts the form back in its short layout with the box unchecked, then sets the Cancel result,
	''' which closes a modal dialog.
	''' </summary>
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
		
		On Error GoTo ErrorHandler
		
		Dim dCursor As System.Windows.Forms.Cursor

		dCursor = Me.Cursor
		OK = False
		ChkRemember.CheckState = CheckState.Unchecked
		Me.UserLogin = False
		Me.GroupsLogin = False
		Me.DialogResult = DialogResult.Cancel

ProgramExit:
		
		Me.Cursor = dCursor
		Exit Sub
		
' Any error is reported through RecordError, and execution resumes at ProgramExit so the saved
' cursor is still restored.
ErrorHandler: 
		
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description, MsgBoxStyle.Critical)
		Resume ProgramExit
		
	End Sub

	''' <summary>
	''' Tries the stored password first, then the Settings value when GlobalObj.GodMode is set. Any
	''' other entry shows an error and leaves the dialog open for another try.
	''' </summary>
	Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
		
		On Error GoTo ErrorHandler
		
		Dim dCursor As System.Windows.Forms.Cursor
		Dim rs As ADODB.Recordset

		dCursor = Me.Cursor
		
		Dim objSettings As New ClsSettings
		
		objSettings.Load()
		
		' msPassword starts as an empty string, so an empty entry matches when Password was never
		' assigned.
		If TxtPassword.Text = msPassword Then
			OK = True
			Remember = (ChkRemember.CheckState = CheckState.Checked)
			ChkRemember.CheckState = CheckState.Unchecked
			
			Me.UserLogin = False
			Me.GroupsLogin = False
			Me.DialogResult = DialogResult.OK
		Else
			' Only the first field of the Settings row is compared. If no row is found, rs.EOF is
			' True and control falls through to the error message.
			If GlobalObj.GodMode Then
				rs = New ADODB.Recordset
				rs.Open("Select Value From Settings Where Description ='Godmode'", GlobalObj.ADOGlobalConn)
				If rs.EOF = False Then
					If TxtPassword.Text = CStr(rs.Fields(0).Value) Then
						OK = True
						ChkRemember.CheckState = CheckState.Unchecked
						Me.UserLogin = False
						Me.GroupsLogin = False
						Me.DialogResult = DialogResult.OK
						' Jumps past the invalid-password message.
						GoTo ProgramExit
					End If
				End If
				rs = Nothing
			End If
			System.Windows.Forms.MessageBox.Show("Invalid Password, try again!", "Login")
			TxtPassword.Focus()
			' Selects the whole entry so the next typing replaces it.
			TxtPassword.SelectionStart = 0
			TxtPassword.SelectionLength = Len(TxtPassword.Text)
		End If
		
		objSettings = Nothing
ProgramExit:
		
		Me.Cursor = dCursor
		Exit Sub
		
ErrorHandler: 
		
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description, MsgBoxStyle.Critical)
		Resume ProgramExit
		
	End Sub

	Private Sub frmLogin_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo ErrorHandler
		
		Dim dCursor As System.Windows.Forms.Cursor

		dCursor = Me.Cursor
		
		' Shows any name that UserName stored before the form loaded.
		TxtUserName.Text = msUserName
		TranslateTextIfNecessary()
ProgramExit:
		
		Me.Cursor = dCursor
		Exit Sub
		
ErrorHandler: 
		
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description, MsgBoxStyle.Critical)
		Resume ProgramExit
		
	End Sub
	
	Private Sub TranslateTextIfNecessary()
		CmdOK.Text = TranslationHelper.TranslateIfNecessary(CmdOK.Text)
		CmdCancel.Text = TranslationHelper.TranslateIfNecessary(CmdCancel.Text)
		ChkRemember.Text = TranslationHelper.TranslateIfNecessary(ChkRemember.Text)
		_lblLabels_0.Text = TranslationHelper.TranslateIfNecessary(_lblLabels_0.Text)
		_lblLabels_1.Text = TranslationHelper.TranslateIfNecessary(_lblLabels_1.Text)
		Me.Text = TranslationHelper.TranslateIfNecessary(Me.Text)
	End Sub

	''' <summary>
	''' Assigning a new password also clears the textbox, so each prompt starts empty.
	''' </summary>
	Public Property Password() As String
		Get
			Return msPassword
		End Get
		Set (ByVal NewPassword As String )
			msPassword = NewPassword
			TxtPassword.Text = ""
		End Set
	End Property

	Public Sub UserName(ByVal value As String )
		msUserName = value
		TxtUserName.Text = msUserName
	End Sub

	''' <summary>
	''' Shares ChkRemember and the form height with GroupsLogin, so the property set last decides
	''' the layout. For example, UserLogin = True followed by GroupsLogin = False hides the checkbox
	''' and sets the height to 133. True gives height 160 with the buttons at 98, and False gives
	''' 133 with the buttons at 73.
	''' </summary>
	Public Property UserLogin() As Boolean
		Get
			Return mbUserLogin
		End Get
		Set (ByVal Value As Boolean)
			
			mbUserLogin = Value
			ChkRemember.Visible = mbUserLogin
			If mbUserLogin = True Then
				Me.Height = 160
				CmdOK.Top = 98
			Else
				Me.Height = 133
				CmdOK.Top = 73
			End If
			' Keeps Cancel on the same row as OK.
			CmdCancel.Top = CmdOK.Top
		End Set
	End Property

	''' <summary>
	''' Same layout rules as UserLogin, and it overrides that property when set after it.
	''' </summary>
	Public Property GroupsLogin() As Boolean
		Get
			Return mbGroupsLogin
		End Get
		Set (ByVal Value As Boolean)
			
			mbGroupsLogin = Value
			ChkRemember.Visible = mbGroupsLogin
			If mbGroupsLogin = True Then
				Me.Height = 160
				CmdOK.Top = 98
			Else
				Me.Height = 133
				CmdOK.Top = 73
			End If
			CmdCancel.Top = CmdOK.Top
		End Set
	End Property

	Private Sub ReleaseResources(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Closed
		Me.Dispose(True)
	End Sub
End Class
