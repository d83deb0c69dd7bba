Partial Class PasswordGrid
    Inherits System.Windows.Forms.UserControl
#Region "Windows Form Designer generated code "

    Friend WithEvents _chkFinalReturnMonthGST_6 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthGST_5 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthGST_4 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthGST_3 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthGST_2 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthGST_1 As System.Windows.Forms.CheckBox
    Friend WithEvents _lblFinalReturnMonth_11 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonth_10 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonth_9 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonth_8 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonth_7 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonth_6 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonth_5 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonth_4 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonth_3 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonth_2 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonth_1 As System.Windows.Forms.Label
    Friend WithEvents _lblFinalReturnMonth_0 As System.Windows.Forms.Label
    Friend WithEvents _Label15_0 As System.Windows.Forms.Label
    Friend WithEvents _Label14_0 As System.Windows.Forms.Label
    Friend WithEvents _Label13_0 As System.Windows.Forms.Label
    Friend WithEvents _Frame4_0 As System.Windows.Forms.GroupBox
    Friend WithEvents CboCFYearStart As System.Windows.Forms.ComboBox
    Friend WithEvents _Label12_0 As System.Windows.Forms.Label
    Friend WithEvents _Label11_0 As System.Windows.Forms.Label
    Friend WithEvents _fraTax_0 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtStartOfFinancialYear As System.Windows.Forms.TextBox
    Friend WithEvents _txtOpeningBalance_1 As System.Windows.Forms.TextBox
    Friend WithEvents _txtPaymentPercentage_12 As System.Windows.Forms.TextBox
    Friend WithEvents _txtPaymentPercentage_11 As System.Windows.Forms.TextBox
    Friend WithEvents _txtPaymentPercentage_10 As System.Windows.Forms.TextBox
    Friend WithEvents _txtPaymentPercentage_9 As System.Windows.Forms.TextBox
    Friend WithEvents _txtPaymentPercentage_8 As System.Windows.Forms.TextBox
    Friend WithEvents _txtPaymentPercentage_7 As System.Windows.Forms.TextBox
    Friend WithEvents _txtPaymentPercentage_6 As System.Windows.Forms.TextBox
    Friend WithEvents _txtPaymentPercentage_5 As System.Windows.Forms.TextBox
    Friend WithEvents _txtPaymentPercentage_4 As System.Windows.Forms.TextBox
    Friend WithEvents _txtPaymentPercentage_3 As System.Windows.Forms.TextBox
    Friend WithEvents _txtPaymentPercentage_1 As System.Windows.Forms.TextBox
    Friend WithEvents _txtPaymentPercentage_2 As System.Windows.Forms.TextBox
    Friend WithEvents _txtPaymentPercentage_0 As System.Windows.Forms.TextBox
    Friend WithEvents _chkFinalReturnMonthTAX_0 As System.Windows.Forms.CheckBox
#End Region
End Class
