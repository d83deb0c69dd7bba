Option Strict Off
Option Explicit On
Imports ElriDor.TranslationHelper
''' <summary>
''' The licence agreement shown before a new Farmer/Client is created (FrmUser). GbCancelLicense
''' stays True unless the user chooses "I Agree"; FrmUser then refuses to create the Farmer/Client.
''' </summary>
Friend Class FrmLicenseAgree
	Inherits System.Windows.Forms.Form

	Private Sub FrmLicenseAgree_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		GbCancelLicense = True
		Me.Text = TranslateIfNecessary(Me.Text)
		TxtLicense.Text = TranslateIfNecessary(TxtLicense.Text)
		CmdAgree.Text = TranslateIfNecessary(CmdAgree.Text)
		CmdDisagree.Text = TranslateIfNecessary(CmdDisagree.Text)
	End Sub

	Private Sub FrmLicenseAgree_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		' Shown again from the same instance for the next new Farmer/Client: nothing is agreed yet.
		GbCancelLicense = True
	End Sub

	Private Sub CmdAgree_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAgree.Click
		GbCancelLicense = False
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub CmdDisagree_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDisagree.Click
		GbCancelLicense = True
	End Sub
End Class
