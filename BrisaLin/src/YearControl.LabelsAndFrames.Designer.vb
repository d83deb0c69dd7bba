Partial Class YearControl
	Inherits System.Windows.Forms.UserControl
#Region "Windows Form Designer generated code "
	Friend WithEvents _lblLabels_1 As System.Windows.Forms.Label
	Friend WithEvents _lblLabels_2 As System.Windows.Forms.Label
	Friend WithEvents _lblLabels_7 As System.Windows.Forms.Label
	Friend WithEvents _lblLabels_5 As System.Windows.Forms.Label
	Friend WithEvents _lblLabels_4 As System.Windows.Forms.Label
	Friend WithEvents _lblLabels_3 As System.Windows.Forms.Label
	Friend WithEvents _Line1_0 As System.Windows.Forms.Label
	Friend WithEvents Line2 As System.Windows.Forms.Label
	Friend WithEvents _fraFrames_5 As System.Windows.Forms.GroupBox
	Friend WithEvents _fmeCover_3 As System.Windows.Forms.Panel
	Friend WithEvents _fmeCover_2 As System.Windows.Forms.Panel
	Friend WithEvents _fmeCover_1 As System.Windows.Forms.Panel
	Friend WithEvents _fmeCover_0 As System.Windows.Forms.Panel
	Friend WithEvents Animation1 As System.Windows.Forms.PictureBox
	Friend WithEvents LblProgress As System.Windows.Forms.Label
	Friend WithEvents FraAnimation As System.Windows.Forms.GroupBox
#End Region
End Class
