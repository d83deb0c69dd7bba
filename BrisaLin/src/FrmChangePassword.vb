Option Strict Off
Option Explicit On
Imports ElriDor
Imports ElriDor.TranslationHelper
''' <summary>
''' Enter a new password twice. Set Password before showing; after the dialog, OK tells whether
''' the new Password was confirmed.
''' </summary>
Friend Class FrmChangePassword
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' False after Load and after Cancel; True only once both boxes match and OK is clicked.
	''' </summary>
	Public OK As Boolean
	''' <summary>
	''' Holds the caller's value until a confirmed entry replaces it, so a cancelled dialog hands
	''' back the old password unchanged.
	''' </summary>
	Private msPassword As String = ""

	Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
		Dispose(True)
	End Sub

	Public Property Password() As String
		Get
			Return msPassword
		End Get
		Set(ByVal Value As String)
			' Load resets OK but leaves the boxes alone, so clearing them here keeps earlier
			' typing from showing when the same instance is reused.
			msPassword = Value
			TxtPassword.Text = ""
			TxtConfirm.Text = ""
		End Set
	End Property

	Private Sub FrmChangePassword_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		OK = False
		CmdOK.Text = TranslateIfNecessary(CmdOK.Text)
		CmdCancel.Text = TranslateIfNecessary(CmdCancel.Text)
		_lblLabels_0.Text = TranslateIfNecessary(_lblLabels_0.Text)
		_lblLabels_1.Text = TranslateIfNecessary(_lblLabels_1.Text)
		Me.Text = TranslateIfNecessary(Me.Text)
	End Sub

	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
		OK = False
	End Sub

	Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
		On Error GoTo ErrHandler
		' The two boxes are compared as they stand, so two empty boxes count as a match and give
		' an empty password.
		If TxtPassword.Text <> TxtConfirm.Text Then
			MessageBox.Show(TranslateIfNecessary("The passwords do not match, please enter them again."), TranslateIfNecessary("Change Password"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			' Only the confirmation is cleared; selecting the first box lets the user's next
			' keystrokes overwrite it.
			TxtConfirm.Text = ""
			TxtPassword.Focus()
			TxtPassword.SelectAll()
			Exit Sub
		End If
		msPassword = TxtPassword.Text
		OK = True
		' Setting DialogResult closes the modal dialog and tells the caller it was accepted.
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
		Exit Sub
ErrHandler:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
	End Sub
End Class
