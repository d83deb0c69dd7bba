Option Strict Off
Option Explicit On
Imports ElriDor.TranslationHelper
''' <summary>
''' Help > About: the program's title, version, company and the date of the program file.
''' </summary>
Friend Class FrmAbout
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The window title joins the translated word "About" to the assembly title, while the company
	''' and version labels come from the assembly's own information.
	''' </summary>
	Private Sub FrmAbout_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim sExeInfo As String = ""

		Me.Text = TranslateIfNecessary("About") & " " & My.Application.Info.Title
		LblTitle.Text = My.Application.Info.Title
		LblVersion.Text = TranslateIfNecessary("Version") & " " & My.Application.Info.Version.ToString()
		LblCompany.Text = My.Application.Info.CompanyName
		' sExeInfo starts empty and is handed to ExeDateTime; whatever text it holds after that
		' call becomes the label.
		BasStartup.ExeDateTime(sExeInfo)
		LblExeInfo.Text = sExeInfo
		' The button caption set in the designer is itself the text that gets translated.
		CmdOK.Text = TranslateIfNecessary(CmdOK.Text)
	End Sub

	Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
		Me.Close()
	End Sub
End Class
