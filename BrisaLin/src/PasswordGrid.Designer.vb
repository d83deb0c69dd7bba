Partial Public Class PasswordGrid
    Inherits System.Windows.Forms.UserControl
#Region "Windows Form Designer generated code "
    Public Frame4(1) As System.Windows.Forms.GroupBox
    Public Frame5(0) As System.Windows.Forms.Panel
    Public Frame6(0) As System.Windows.Forms.Panel
    Public Label11(1) As System.Windows.Forms.Label
    Public Label12(1) As System.Windows.Forms.Label
    Public Label13(2) As System.Windows.Forms.Label
    Public Label14(0) As System.Windows.Forms.Label
    Public Label15(0) As System.Windows.Forms.Label
    Public ChkFinalReturnMonthGST(11) As System.Windows.Forms.CheckBox
    Public ChkFinalReturnMonthTAX(12) As System.Windows.Forms.CheckBox
    Public CmdStockReconcil(4) As System.Windows.Forms.Button
    Public FraStockReconcil(0) As System.Windows.Forms.Panel
    Public FraTax(1) As System.Windows.Forms.GroupBox
    Public LblFinalReturnMonth(11) As System.Windows.Forms.Label
    Public LblFinalReturnMonthTAX(12) As System.Windows.Forms.Label
    Public OptFundsReceived(2) As System.Windows.Forms.RadioButton
    Public OptPaymentsMade(2) As System.Windows.Forms.RadioButton
    Public TxtOpeningBalance(1) As System.Windows.Forms.TextBox
    Public TxtPaymentPercentage(12) As System.Windows.Forms.TextBox

    Dim mfrmStkRec(5) As FrmStockReconcil

    Dim msPassword As String = ""
    Dim msLocaleID As String = ""
    Dim msBeforeEdit As String = ""
    Dim msReportName As String = ""
    Dim msOwnerName As String = ""
    Dim msFarmName As String = ""
    Dim msYearName As String = ""
    Dim msOtherName As String = ""
    Dim msOther2Name As String = ""

    Dim mbPrintAllIsHappening As Boolean = False
    Dim msCombolist As String = ""
    '10/10/2006 Version 2.1.13 - Added ItemData functionality
    Protected comboMap As New System.Collections.Specialized.ListDictionary()
    '24/03/2007 Version 2.1.23 - Added functionality to tabmax
    Private _refreshingGrid As Boolean = True
    '25/03/2007 Version 2.1.23 - Added functionality to persist sections when the form loads.
    Private _currentSection As Integer = -1
    Private _section2Start As Integer = -1
    Private _section3Start As Integer = -1
    Private _section4Start As Integer = -1
    Private _section5Start As Integer = -1

	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
        InitializeComponent()
        InitializeFrame6()
        InitializeChkFinalReturnMonthGST()
        InitializeLabel11()
        InitializeCmdStockReconcil()
        InitializeLabel13()
        InitializeOptFundsReceived()
        InitializeFraTax()
        InitializeFrame4()
        InitializeChkFinalReturnMonthTAX()
        InitializeLabel14()
        InitializeTxtOpeningBalance()
        InitializeLabel15()
        InitializeLblFinalReturnMonth()
        InitializeTxtPaymentPercentage()
        InitializeOptPaymentsMade()
        InitializeLblFinalReturnMonthTAX()
        InitializeLabel12()
        InitializeFrame5()
        InitializeFraStockReconcil()
        'Add any initialization after the InitializeComponent() call
        userControl_Initialize()


        '15:11:2006 Version 2.1.16 If necessary, translate the form's text (if it still has hard-coded English
        'Added the TranslateTextIfNecessary and associated IsLanguageNotEnglish functions.
        Call TranslateTextIfNecessary()
	End Sub

	'UserControl overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
            userControl_Terminate()
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Friend WithEvents TxtPassword As System.Windows.Forms.TextBox
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CmdLock As System.Windows.Forms.Button
    Friend WithEvents CmdChangePassword As System.Windows.Forms.Button
    Friend WithEvents LblPassword As System.Windows.Forms.Label
    Friend WithEvents PicPasswordContainer As System.Windows.Forms.Panel
    Friend WithEvents CmdCompYears As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents CmdCalculate As System.Windows.Forms.Button
    Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents ChkFinished As System.Windows.Forms.CheckBox
    Friend WithEvents VSFlexGrid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents TxtHelpText As System.Windows.Forms.TextBox
    Friend WithEvents _cmdStockReconcil_0 As System.Windows.Forms.Button
    Friend WithEvents _cmdStockReconcil_1 As System.Windows.Forms.Button
    Friend WithEvents _cmdStockReconcil_2 As System.Windows.Forms.Button
    Friend WithEvents _cmdStockReconcil_3 As System.Windows.Forms.Button
    Friend WithEvents _cmdStockReconcil_4 As System.Windows.Forms.Button
    Friend WithEvents _fraStockReconcil_0 As System.Windows.Forms.Panel
    Friend WithEvents _txtOpeningBalance_0 As System.Windows.Forms.TextBox
    Friend WithEvents _chkFinalReturnMonthGST_0 As System.Windows.Forms.CheckBox
    Friend WithEvents _optPaymentsMade_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _optPaymentsMade_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _optPaymentsMade_2 As System.Windows.Forms.RadioButton
    Friend WithEvents _Frame6_0 As System.Windows.Forms.Panel
    Friend WithEvents _optFundsReceived_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _optFundsReceived_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _optFundsReceived_2 As System.Windows.Forms.RadioButton
    Friend WithEvents _Frame5_0 As System.Windows.Forms.Panel
    Friend WithEvents _chkFinalReturnMonthGST_11 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthGST_10 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthGST_9 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthGST_8 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkFinalReturnMonthGST_7 As System.Windows.Forms.CheckBox
#End Region 
End Class
