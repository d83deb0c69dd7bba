Option Strict Off
Option Explicit On
Imports stdole
Imports ElriDor.ClsGlobal
Imports ElriDor.Utils.Path

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Runtime.InteropServices.ProgId("YearControl_NET.YearControl")> _
Partial Public Class YearControl
    Inherits System.Windows.Forms.UserControl

#Region "Windows Form Designer generated code "
	'UserControl overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' userControl_Terminate runs before the component container is disposed, so it can still
		' reach the child controls. It runs only on an explicit Dispose, not during finalization.
		If Disposing Then
            userControl_Terminate()
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' This call is outside the If so that the base control is released on both the Dispose and
		' the finalizer path.
		MyBase.Dispose(Disposing)
    End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents _chkCheckboxes_4 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkCheckboxes_5 As System.Windows.Forms.CheckBox
    Friend WithEvents Picture2 As System.Windows.Forms.PictureBox
    Friend WithEvents _chkCheckboxes_6 As System.Windows.Forms.CheckBox
    Friend WithEvents _chkCheckboxes_7 As System.Windows.Forms.CheckBox
    Friend WithEvents FraLicense As System.Windows.Forms.GroupBox
    Friend WithEvents _cmdArea_0 As System.Windows.Forms.Button
    Friend WithEvents CmdChangePassword As System.Windows.Forms.Button
    Friend WithEvents CmdLock As System.Windows.Forms.Button
    Friend WithEvents TxtPassword As System.Windows.Forms.TextBox
    Friend WithEvents ImgLocked As System.Windows.Forms.PictureBox
    Friend WithEvents ImgUnlocked As System.Windows.Forms.PictureBox
    Friend WithEvents LblPassword As System.Windows.Forms.Label
#End Region

	'UPGRADE_NOTE: Arrays of controls in YearControl were transferred into UserControl1Controls. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="9E08E49B-FAC6-4478-811C-01EA98834485"'
	
	Friend Line1(1) As System.Windows.Forms.Label
    ''' <summary>
    ''' VB array bounds give the upper index, so CboFields(1) holds two slots, 0 and 1. Likewise
    ''' ChkCheckboxes(9) has ten slots, LblLabels(20) has 21 and TxtArea(21) has 22.
    ''' </summary>
    Friend CboFields(1) As ComboBox
	Friend ChkCheckboxes(9) As System.Windows.Forms.CheckBox
	Friend CmdArea(1) As System.Windows.Forms.Button
    ''' <summary>
    ''' FmeCover(3) holds four panels, indices 0 to 3, and FraFrames(5) holds six group boxes,
    ''' indices 0 to 5.
    ''' </summary>
    Friend FmeCover(3) As Panel
	Friend FraFrames(5) As System.Windows.Forms.GroupBox
	Friend LblLabels(20) As System.Windows.Forms.Label
	''' <summary>
	''' OptActual and OptPhysFinancial each hold two radio buttons, indices 0 and 1.
	''' </summary>
	Friend OptActual(1) As System.Windows.Forms.RadioButton
	Friend OptPhysFinancial(1) As System.Windows.Forms.RadioButton
	Friend TxtArea(21) As System.Windows.Forms.TextBox
	Friend TxtFields(6) As System.Windows.Forms.TextBox
    Friend WithEvents txtbCurrencyRate As System.Windows.Forms.TextBox
    Friend WithEvents _lblLabels_21 As System.Windows.Forms.Label

    ''' <summary>
    ''' The LEFT JOIN means a header with no entries still returns one row, with Null GroupingID and
    ''' PicklistEntry, so readers of this result must allow for Nulls. Rows come back in
    ''' PicklistOrder, not alphabetical order.
    ''' </summary>
    Private Const CSQL As String = "SELECT Picklist.GroupingID, Picklist.PicklistEntry " & _
                                   "FROM PicklistHeader LEFT JOIN Picklist ON PicklistHeader.ID = Picklist.PicklistID " & _
                                   "Where PicklistHeader.PicklistName = 'OPERATORSTATUS' ORDER BY Picklist.PicklistOrder; "

	Private Const LEFT_MARGIN As Integer = 10
	Private Const GENERAL_FRAME As Integer = 5
	Private Const MAX_TEXT_FIELD_LENGTH As Integer = 50
	
	Private mbLocked As Boolean
	
	'------------- UPDATE AND EDIT MODE WILL BE OBSOLETE SOON ----------------
	
	Private Const FINANCIAL_ONLY As Integer = 1
	''' <summary>
	''' FINANCIAL_ONLY is 1 and PHYSICAL_FINANCIAL is 0. Code that compares against these depends on
	''' these exact values.
	''' </summary>
	Private Const PHYSICAL_FINANCIAL As Integer = 0
	'------------- UPDATE AND EDIT MODE WILL BE OBSOLETE SOON ----------------
	
    Private mbConvertThisToActual As Boolean 'set if we are converting this property to actual (new eligible etc)
    Private mbAdjustActual As Boolean 'set if we are converting PREVIOUS yrs year_id to actual (expired etc)
    Private msLicenseType As String = ""
	Private msOrigLicenseType As String = ""
	Private mbHasSheepBeef As Boolean
	Private mdSheepBeefPercent As Double
	Private mbHasCombined4YearMarket As Boolean
	Private mbEdited4YearMarket As Boolean
	''' <summary>
	''' The rate starts at 1 rather than 0, and the changed flag below starts False. A control that
	''' never loads a rate therefore reports an unchanged rate of 1.
	''' </summary>
	Private mdCurrencyConversionRate As Decimal = 1
	Private mbCurrencyConversionRateChanged As Boolean = False
	
	'String to store licensetype field name
	Private Const C_RSFldLicenseType As String = "LicenseType"
	'rowNum for the HasCombined4YearMarket field on the YearType screen
	Private Const C_RSFldHasCombined4YearMarket As String = "HasCombined4YearMarket"
	
	'number of days before licence expiry date that upgrade (paper to physical) can occur
	Private Const clngDAYS_PER_UPGRADETOPHYSICAL_LICENSE As Integer = 63
	
	'number of months that license can be upgraded for after license has expired
	Private Const clngMONTHS_THAT_UPGRADE_ALLOWED As Integer = 10
	
	Private mADOrs As ADODB.Recordset
	Private mbChangeFlag As Boolean 'some changes have been made to at least one record during edit mode, save before existing / changing title
	Private msLocaleID As String = ""
	Private mbRegisteredFlag As Boolean
	'UPGRADE_NOTE: Mode was upgraded to mEditMode. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
    Private mEditMode As ElriDor.ClsGlobal.EmEditMode
	Private mlYearID As Integer
	Private mlOldYearID As Integer
	Private mlFarmID As Integer
	Private mbAreasmbChangeFlag As Boolean
	Private mbLoading As Boolean
	Private mbIgnoreCheckboxClickEvents As Boolean
	Private mbAreasEditable As Boolean
	''' <summary>
	''' It is declared without bounds, so it is Nothing until it is ReDim'd. Any use before that
	''' throws.
	''' </summary>
	Private marrdata() As Double
	Private mbAlreadyChecked As Boolean
	Private mlEditableAreaAllowance As Integer
	Private mlEditableAreasLeft As Integer
	'this is the expiry date stored in the database
	'and will be retrieved from Property table using the selected year_id and farmid
	
	Private mbValidExpiry As Boolean
	''' <summary>
	''' Until it is assigned, this holds Date.MinValue, and mbValidExpiry starts False.
	''' </summary>
	Private mdLicenseExpiryDate As Date
	
	''' <summary>
	''' This is Shared and ReadOnly, so one fixed value serves every instance and can be read
	''' without creating a control.
	''' </summary>
	Public Shared ReadOnly initialLicenseExpiryDate As Date = New Date(2002, 1, 1)
	'this is the expiry date used each time a new year is being added and the
	'yearCombo has reset to an empty string
	
	'Passwords - user can change these
	Private msPassword As String = ""
	Private mbInSaveRecord As Boolean = False
	Private mbSaveRecordFailed As Boolean
	
	
	''' <summary>
	''' True only while the constructor builds the designer controls and control arrays. It is
	''' cleared before userControl_Initialize runs.
	''' </summary>
	Private isInitializing As Boolean = True
	Public Event PasswordEntered As PasswordEnteredEventHandler
	'============================================================================
	'2004-04. Added ChangePassword event catching
	Public Event ChangePassword As ChangePasswordEventHandler
	'End
	'============================================================================
	
	Public Event AfterEdit As AfterEditEventHandler
	Public Event RolloverDone As RolloverDoneEventHandler
	Public Event NeedSaveAndRunAllCalcs As NeedSaveAndRunAllCalcsEventHandler
	Public Synchronised As Boolean
	
	Dim msOtherName As String = ""
	Dim msOther2Name As String = ""
#Region "Assembly code"
	''' <summary>
	''' InitializeComponent must come first: the field controls stay Nothing until it creates them,
	''' and the Initialize* routines below copy them into the control arrays.
	''' </summary>
	Public Sub New()
		' This call is required by the Windows Form Designer.
		InitializeComponent()
		' The code runs after InitializeComponent.
		InitializeCmdArea()
		InitializeCboFields()
		InitializeTxtFields()
		InitializeLblLabels()
		InitializeChkCheckboxes()
		InitializeTxtArea()
		InitializeOptActual()
		InitializeFmeCover()
		InitializeLine1()
		InitializeOptPhysFinancial()
		InitializeFraFrames()
		' The flag is cleared before userControl_Initialize. Handlers fired from inside that
		' routine therefore see initialization as finished, while those fired by the designer code
		' above see it as still running.
		isInitializing = False
		userControl_Initialize()
	End Sub
#End Region
End Class
