Option Strict Off
Option Explicit On
''' <summary>
''' The window shown while BrisaLin connects to its database and loads its static data
''' (Settings.ShowSplash). BasStartup.Main shows and hides it.
''' </summary>
Friend Class FrmSplash
	Inherits System.Windows.Forms.Form

	Private Sub FrmSplash_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		LblProductName.Text = My.Application.Info.Title
		LblVersion.Text = ElriDor.TranslationHelper.TranslateIfNecessaryFallback("Version") & " " & My.Application.Info.Version.ToString()
		LblLoading.Text = ElriDor.TranslationHelper.TranslateIfNecessaryFallback(LblLoading.Text)
	End Sub
End Class
