' Declares the state of a Windows Forms user control that is marked as designer-generated and is
' exposed to COM under the ProgID PasswordGrid_NET.PasswordGrid. This partial declaration holds
' only integer constants and fields, so it adds no behaviour of its own. All the fields are
' private except OperatingMode. The imports bring in the classic C1FlexGrid API and the Excel
' interop types for the class.
#Region "Imports"

Imports C1.Win.C1FlexGrid.Classic
Imports Microsoft.Office.Interop.Excel

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Runtime.InteropServices.ProgId("PasswordGrid_NET.PasswordGrid")> _
Partial Public Class PasswordGrid
    Inherits System.Windows.Forms.UserControl


#Region "constants"

    Private Const SHEEP_STOCK_REC_SUBCATID As Integer = 2310
    Private Const OTHER_STOCK_REC_SUBCATID As Integer = 2340
    Private Const OTHER2_STOCK_REC_SUBCATID As Integer = 2350
    Private Const FarmClass_DYN_FLD_ID As Integer = 12669
    Private Const CROP_SUBCATID As Integer = 2330
    Private Const SHEEP_SPECIAL_REPORTS_SUBCATID As Integer = 320
    Private Const BEEF_SPECIAL_REPORTS_SUBCATID As Integer = 321
    Private Const DAIRY_PROD_PRICING_SUBCATID As Integer = 103
    ''' <summary>
    ''' This shares the value 320 with SHEEP_SPECIAL_REPORTS_SUBCATID, and the next line shares 321
    ''' with BEEF_SPECIAL_REPORTS_SUBCATID, so a test against either name in a pair matches the same
    ''' subcategory ID.
    ''' </summary>
    Private Const SHEEP_DETAILS_SUBCATID As Integer = 320
    Private Const BEEF_DETAILS_SUBCATID As Integer = 321
    Private Const WOOL_DETAILS_SUBCATID As Integer = 322
    Private Const ECOMONIC_ANALYSIS_SUBCATID As Integer = 323
    Private Const PERFORMANCE_ANALYSIS_SUBCATID As Integer = 324
    Private Const C_CHART_CATEGORY As Integer = 60
    Private Const C_ACCOUNTS_CATEGORY As Integer = 26

#End Region

#Region "properties"

    ''' <summary>
    ''' Typed as a classic COM ADODB Recordset rather than an ADO.NET type, so it follows COM object
    ''' lifetime.
    ''' </summary>
    Private mrsGridData As ADODB.Recordset
    Private mbInColumnsEditable As Boolean
    Private mbHasSheepBeef As Boolean
    Private mdSheepBeefPercent As Double
    Private mbHasCombined4YearMarket As Boolean
    Private meGridMode As EnumPasswordGridMode
    Private mPasswordSection As EnumPasswordSection
    Private mdOpeningBalance As Double
    Private miStartFinancialYear As Integer
    Private mlHeadingBackColour As System.Drawing.Color
    Private mlDisplayYears As Integer
    Private mlCategoryID As Integer
    Private mlSubCategoryID As Integer
    Private mlYearID As Integer
    Private mlFarmID As Integer
    Private mbLocked As Boolean
    Private mbFinancialOnly As Boolean
    Private mbHide2ndStocktype As Boolean
    Private mbStockRec As Boolean
    Private mbLicenseExpired As Boolean
    Private mbTriggerFinished As Boolean
    Private mbDirty As Boolean
    Private mbDairyPresent As Boolean
    Private mbSheepPresent As Boolean
    Private mbSheepBeefPresent As Boolean
    Private mbBeefPresent As Boolean
    Private mbOtherPresent As Boolean
    Private mbOther2Present As Boolean
    Private mbCropPresent As Boolean
    Private mbResizeFlag As Boolean
    Private mbLoading As Boolean
    Private mbMonthly As Boolean
    Private mbNeedsValidating As Boolean
    Private mcolDynFieldIDsToCalc As ClsCalculationIDS
    Private mbPasswordOK As Boolean
    Private mlSectionID As Integer
    Private mbShowHelpTips As Boolean
    Private _TogglingLocked As Boolean
    Private _mergingRight As Boolean
    Private _mergingRightStart As Integer

#End Region

#Region "Inherits"

    Private moCalc As ClsCalculation

#End Region

#Region "combo"

    Private mbInCombo As Boolean

#End Region '/combo

#Region "Operating Mode"

    Private meMode As PasswordGrid.EnumMode
    ''' <summary>
    ''' Unlike every other field here, this one is Public, so any code holding the control can
    ''' change it directly, with no setter to react. It also uses a different enum type from meMode.
    ''' </summary>
    Public OperatingMode As EnumOperatingMode

#End Region 'Operating Mode

#Region "sections"

    ''' <summary>
    ''' These five Boolean flags, one edit flag plus recalculation flags for sections 2 to 5, all
    ''' start as False when the control is created.
    ''' </summary>
    Private _sectionEdited As Boolean
    Private _section2ReCalc As Boolean
    Private _section3ReCalc As Boolean
    Private _section4ReCalc As Boolean
    Private _section5ReCalc As Boolean

#End Region

End Class
