' Declares the designer-side fields, the constructor and the disposal of a year form shown as a
' child window of FrmMain. The constructor builds the designer controls, then fills the
' password-grid and tab-strip arrays, attaches the form to its MDI parent, runs
' Form_Initialize_Renamed and shows itself. Creating an instance is therefore enough to display
' it. The remaining fields hold the recordsets, identifiers, tab history and styling state that
' the rest of the class reads and writes.
Imports ADODB

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class FrmYear
	Inherits System.Windows.Forms.Form

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	''' <summary>
	''' tprYear is the outer tab control; the numbered _TabStripTop_n and _TabStripSide_n controls
	''' below are the second and third tab levels.
	''' </summary>
	Friend WithEvents tprYear As System.Windows.Forms.TabControl
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents cmdRunall As System.Windows.Forms.Button
	Friend WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
	Friend WithEvents _TabStripTop_0 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
	Friend WithEvents _TabStripSide_0 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage14 As System.Windows.Forms.TabPage
	Friend WithEvents _TabStripSide_1 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage15 As System.Windows.Forms.TabPage
	Friend WithEvents _TabStripTop_1 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
	Friend WithEvents _TabStripSide_2 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage16 As System.Windows.Forms.TabPage
	Friend WithEvents _TabStripTop_2 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
	Friend WithEvents _TabStripSide_3 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage17 As System.Windows.Forms.TabPage
	Friend WithEvents _TabStripTop_3 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage11 As System.Windows.Forms.TabPage
	Friend WithEvents _TabStripSide_4 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage18 As System.Windows.Forms.TabPage
	Friend WithEvents _TabStripTop_4 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage12 As System.Windows.Forms.TabPage
	Friend WithEvents _TabStripSide_5 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage19 As System.Windows.Forms.TabPage
	Friend WithEvents _TabStripTop_5 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage13 As System.Windows.Forms.TabPage

    ''' <summary>
    ''' Each array declared with upper bound 5 has six slots, indices 0 to 5, matching the six
    ''' numbered _UcPasswordGrid, _TabStripSide and _TabStripTop controls.
    ''' </summary>
    Public UcPasswordGrid(5) As PasswordGrid
    Public TabStripSide(5) As TabControl
    Public TabStripTop(5) As System.Windows.Forms.TabControl
    Friend WithEvents ucYearControl As YearControl
    Friend WithEvents _UcPasswordGrid_0 As PasswordGrid
    Friend WithEvents _UcPasswordGrid_1 As PasswordGrid
    Friend WithEvents _UcPasswordGrid_2 As PasswordGrid
    Friend WithEvents _UcPasswordGrid_3 As PasswordGrid
    Friend WithEvents _UcPasswordGrid_4 As PasswordGrid
    Friend WithEvents _UcPasswordGrid_5 As PasswordGrid
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' These are layout sizes in pixels for positioning tab controls.
    ''' </summary>
    Private Const LEFT_MARGIN As Integer = 150
    Private Const TABCONTROL_HEIGHT As Integer = 600
    ''' <summary>
    ''' Fixed category, subcategory and dynamic-field identifiers. Changing one changes which stored
    ''' settings the form addresses.
    ''' </summary>
    Private Const TAX_SETTINGS_CATEGORY As Integer = 67
    Private Const GST_SETTINGS_SUBCATEGORY As Integer = 276
    Private Const TAX_SETTINGS_SUBCATEGORY As Integer = 277
    Private Const OP_PROFIT_STOCK_CATEGORY As Integer = 62
    Private Const OP_PROFIT_STOCK_SUBCAT As Integer = 278
    Private Const OPENING_BALANCE_DYN_FLD_ID As Integer = 11189
    Private Const FUNDS_RECEIVED_DYNFLD_ID As Integer = 11191
    Private Const PAYMENTS_MADE_DYNFLD_ID As Integer = 11192
    Private Const START_FIN_YEAR_DYN_FLD_ID As Integer = 11187
    Private Const OPENING_BAL_GST_CF_DYN_FLD_ID As Integer = 6962
    Private Const GST_MONTH_RETURN_DYNFLD_ID As Integer = 11190
    Private Const TAX_MONTH_RETURN_DYNFLD_ID As Integer = 11197
    Private Const TAX_MONTH_PERCENT_DYNFLD_ID As Integer = 11198
    ' Month 13 has no tax return: the 13th slot is saved blank (0), as the GST months do.
    Private Const TAX_BLANK_VAL As Double = 0.0#

    Private Const GENERAL_FRAME As Integer = 5
    ''' <summary>
    ''' These hold the current grid recordset and the tab and grid index the user last resized.
    ''' </summary>
    Private mrsGridData As ADODB.Recordset
    Private mnUserResizedGrid_Index As Integer
    Private mlUserResizedTabNumber As Integer
    Private msGridName As String = ""
    Private mrsReportName As ADOR.Recordset
    Private mADOrs As Recordset
    Private mbInCancel_Click As Boolean
    Private mlFarmID As Integer
    Private mlYearID As Integer
    Private mlSubCategoryID As Integer
    Private mlCategoryID As Integer
    Private mlTabStripSide(,) As Integer
    Private mbPasswordGridFailed As Integer
    Private msLocaleID As String = ""
    Private mbYearTabsShowIcons As Boolean
    Private mbResizeFlag As Boolean
    Private miTPRTabIndex As Integer

    ''' <summary>
    ''' isInitializingComponent is True only while InitializeComponent runs, so code reacting to
    ''' control events can tell designer setup apart from user actions.
    ''' </summary>
    Private isInitializingComponent As Boolean
    Private settingSubCaptions As Boolean

    ''' <summary>
    ''' A starting value of -1 matches no real tab index, so the first selection on each level
    ''' always counts as a change from the previous tab.
    ''' </summary>
    Private oldTprYearTab As Integer = -1
    Private oldTopTab As Integer = -1
    Private oldSideTab As Integer = -1
    Private htTabID As Hashtable
    ''' <summary>
    ''' These colours, fonts and images store separate active and normal tab styles for each of the
    ''' three tab levels.
    ''' </summary>
    Private tprYearColorActive, tprYearColorNormal As Color
    Private topColorActive, topColorNormal As Color
    Private sideColorActive, sideColorNormal As Color

    Private tprYearFontActive, tprYearFontNormal, topFontActive, topFontNormal, sideFontActive, sideFontNormal As Font
    Private tprYearFontColor, topFontColor, sideFontColor As Color
    Private tprYearImageList, topImageList As ImageList
    Private sideCheckmrk As Bitmap

	Private _firstPasswordGridSetup As PasswordGrid

    ''' <summary>
    ''' This public flag lets other code see that the form is shutting down.
    ''' </summary>
    Public isClosing As Boolean

    Public Event Saved As SavedEventHandler

	Public Sub New()
		MyBase.New()
		' The flag is set before InitializeComponent and cleared right after it, so it covers
		' exactly the designer's control creation.
		isInitializingComponent = True
		InitializeComponent()
		isInitializingComponent = False
		' These calls come after InitializeComponent because the arrays they fill refer to
		' controls that InitializeComponent creates.
		InitializeUcPasswordGrid()
		InitializeTabStripSide()
		InitializeTabStripTop()
		' The form becomes an MDI child of FrmMain's default instance before Show, so it opens
		' inside the main window.
		MdiParent = My.Forms.FrmMain
		Form_Initialize_Renamed()
		MyBase.Show()
	End Sub

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' Try/Finally makes the base Dispose run even if disposing the component container throws.
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub
End Class
