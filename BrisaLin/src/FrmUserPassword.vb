Option Strict Off
Option Explicit On
Imports ElriDor
Imports ElriDor.TranslationHelper
''' <summary>
''' File > Retrieve Farmer/Client (and Retrieve... on the Farmer/Client list): brings a
''' Farmer/Client that is on the server, with their farms and years, to this computer. The login
''' name and password are checked by the server through the synchronisation.
''' </summary>
Friend Class FrmUserPassword
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Checks that a login name was typed, asks the synchronisation to bring that Farmer/Client
	''' from the server into the local database, then reports the result. DialogResult is set to OK
	''' only on success, which closes the modal dialog. Every other result leaves it open so the
	''' user can try again.
	''' </summary>
	Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
		On Error GoTo ErrHandler
		Dim VBOldCursor As System.Windows.Forms.Cursor = Me.Cursor
		Dim objValidate As New ClsValidate
		Dim objSynchronise As PelreNor.ClsSynchronise
		Dim eResult As ClsGlobal.ErResult

		With objValidate
			.Title = "Retrieve Farmer/Client"
			.ValidateType = ClsValidate.EnumValidateType.evtCannotBeBlank
			.Control = TxtUserName
			' A blank login name ends the handler here, before the cursor changes or the server is
			' contacted.
			If Not .Validated() Then Exit Sub
		End With

		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		objSynchronise = New PelreNor.ClsSynchronise(UpgradeSupport.ElriDorclsGlobal_definst)
		objSynchronise.ParentForm(FrmMain)
		' The login name is trimmed but the password is passed exactly as typed, so leading or
		' trailing spaces in it count.
		eResult = objSynchronise.RetrieveUser(UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.ConnectionString, TxtUserName.Text.Trim, TxtPassword.Text, My.Application.Info.DirectoryPath, My.Application.Info.Title, UpgradeSupport.ElriDorclsGlobal_definst.StatusBar, UpgradeSupport.ElriDorclsGlobal_definst.ProgressBar)
		objSynchronise = Nothing
		' The cursor is restored before any message box appears. On the error path the cursor is
		' set to Default instead of the saved one.
		Me.Cursor = VBOldCursor

		Select Case eResult
			Case ClsGlobal.ErResult.erOK
				MessageBox.Show(String.Format(TranslateIfNecessary("Farmer/Client '{0}' has been retrieved."), TxtUserName.Text.Trim), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
				' The password box is cleared so the password is not left in it if this form
				' instance is shown again.
				TxtPassword.Text = ""
				Me.DialogResult = System.Windows.Forms.DialogResult.OK
			' A cancelled retrieval shows no message and leaves the dialog open.
			Case ClsGlobal.ErResult.erFAIL_CANCELLED
			Case ClsGlobal.ErResult.erFAIL_USER_EXISTS_LOCALLY
				MessageBox.Show(TranslateIfNecessary("This Farmer/Client is already on this computer."), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Case ClsGlobal.ErResult.erFAIL_USER_DOESNT_EXIST
				MessageBox.Show(TranslateIfNecessary("There is no Farmer/Client with this Login Name on the server."), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				TxtUserName.Focus()
			Case ClsGlobal.ErResult.erFAIL_PWD_INCORRECT
				MessageBox.Show(TranslateIfNecessary("Invalid Password, try again!"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				TxtPassword.Focus()
				TxtPassword.SelectAll()
			' Any result not listed above, including ones added later to ErResult, gets this
			' generic message.
			Case Else
				MessageBox.Show(TranslateIfNecessary("The Farmer/Client could not be retrieved. Please try again later."), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End Select
		Exit Sub
' Errors are logged and the dialog stays open.
ErrHandler:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
	End Sub
End Class
