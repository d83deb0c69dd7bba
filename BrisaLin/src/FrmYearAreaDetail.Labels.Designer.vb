Partial Class FrmYearAreaDetail
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Private WithEvents _xlabels_4 As System.Windows.Forms.Label
    Private WithEvents _xlabels_2 As System.Windows.Forms.Label
    Private WithEvents _xlabels_1 As System.Windows.Forms.Label
    Private WithEvents _xlabels_0 As System.Windows.Forms.Label
    Private WithEvents _xlabels_26 As System.Windows.Forms.Label
    Private WithEvents _Line1_3 As System.Windows.Forms.Label
    Private WithEvents _xlabels_23 As System.Windows.Forms.Label
    Private WithEvents _Line2_1 As System.Windows.Forms.Label
    Private WithEvents _Line2_3 As System.Windows.Forms.Label
    Private WithEvents _Line2_9 As System.Windows.Forms.Label
    Private WithEvents _Line2_10 As System.Windows.Forms.Label
    Private WithEvents _xlabels_25 As System.Windows.Forms.Label
    Private WithEvents _xlabels_24 As System.Windows.Forms.Label
    Private WithEvents _xlabels_6 As System.Windows.Forms.Label
    Private WithEvents _xlabels_29 As System.Windows.Forms.Label
    Private WithEvents _xlabels_21 As System.Windows.Forms.Label
    Private WithEvents _lblOther_10 As System.Windows.Forms.Label
    Private WithEvents _lblOther2_30 As System.Windows.Forms.Label
    Private WithEvents _xlabels_8 As System.Windows.Forms.Label
    Private WithEvents _xlabels_3 As System.Windows.Forms.Label
    Private WithEvents _xlabels_10 As System.Windows.Forms.Label
    Private WithEvents _xlabels_22 As System.Windows.Forms.Label
    Private WithEvents _Line1_4 As System.Windows.Forms.Label
    Private WithEvents _Line2_5 As System.Windows.Forms.Label
    Private WithEvents _xlabels_19 As System.Windows.Forms.Label
    Private WithEvents _xlabels_18 As System.Windows.Forms.Label
    Private WithEvents _xlabels_17 As System.Windows.Forms.Label
    Private WithEvents _Line2_7 As System.Windows.Forms.Label
    Private WithEvents _Line2_4 As System.Windows.Forms.Label
    Private WithEvents _xlabels_20 As System.Windows.Forms.Label
    Private WithEvents _xlabels_16 As System.Windows.Forms.Label
    Private WithEvents _xlabels_15 As System.Windows.Forms.Label
    Private WithEvents _xlabels_14 As System.Windows.Forms.Label
    Private WithEvents _Line2_6 As System.Windows.Forms.Label
    Private WithEvents _xlabels_5 As System.Windows.Forms.Label
    Private WithEvents _xlabels_27 As System.Windows.Forms.Label
    Private WithEvents _xlabels_28 As System.Windows.Forms.Label
    Private WithEvents _xlabels_30 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
#End Region
End Class
