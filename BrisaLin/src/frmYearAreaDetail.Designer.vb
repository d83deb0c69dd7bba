<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmYearAreaDetail
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        isInitializingComponent = True
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        isInitializingComponent = False
        InitializeLblOther()
        InitializeChkOtherProductType1()
        InitializeTxtTotals()
        InitializeTxtField()
        InitializeXlabels()
        InitializeChkFarmType()
        InitializeLine1()
        InitializeLine2()
        InitializeLblOther2()
        InitializeChkOtherProductType2()
    End Sub
    'Form overrides dispose to clean up the component list.
    Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        Dispose(True)
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents CmdCancel As System.Windows.Forms.Button
    Public WithEvents CmdOK As System.Windows.Forms.Button
    Private WithEvents _chkFarmType_2 As System.Windows.Forms.CheckBox
    Private WithEvents _chkFarmType_6 As System.Windows.Forms.CheckBox
    Public WithEvents CboOtherType As System.Windows.Forms.ComboBox
    Private WithEvents _chkFarmType_4 As System.Windows.Forms.CheckBox
    Public Line1(4) As System.Windows.Forms.Label
    Public Line2(10) As System.Windows.Forms.Label
    Public ChkFarmType(14) As System.Windows.Forms.CheckBox
    Public ChkOtherProductType1(3) As System.Windows.Forms.CheckBox
    Public ChkOtherProductType2(3) As System.Windows.Forms.CheckBox
    Public LblOther(10) As System.Windows.Forms.Label
    Public LblOther2(30) As System.Windows.Forms.Label
    Public TxtField(17) As System.Windows.Forms.TextBox
    Public TxtTotals(13) As System.Windows.Forms.TextBox
    Public Xlabels(31) As System.Windows.Forms.Label
#End Region

    Private msLocaleID As String = ""
    Private Const CSQL_OTHER As String = "SELECT Picklist.GroupingID, Picklist.PicklistEntry FROM PicklistHeader LEFT JOIN Picklist ON PicklistHeader.ID = Picklist.PicklistID Where PicklistHeader.PicklistName = 'OTHERFARMTYPE' and GroupingID <> 5  and GroupingID <> 8 ORDER BY Picklist.PicklistOrder; "
    Private Const CSQL_OTHER2 As String = "SELECT Picklist.GroupingID, Picklist.PicklistEntry FROM PicklistHeader LEFT JOIN Picklist ON PicklistHeader.ID = Picklist.PicklistID Where PicklistHeader.PicklistName = 'OTHERFARMTYPE' ORDER BY Picklist.PicklistOrder; "
    Public YearID As Integer
    Private _year As Integer
    Private Const C_FORMAT_STR As String = "{0:0.0}"
    Private mADOrs As ADODB.Recordset
    Private mpcMousePointer As System.Windows.Forms.Cursor
    Private Const C_DAIRY As Integer = 1
    Private Const C_SHEEPBeef As Integer = 14
    Private Const C_SHEEP As Integer = 2
    Private Const C__BEEF As Integer = 3
    Private Const C_OTHER As Integer = 4
    Private Const C_Other2 As Integer = 6
    Private Const C_CROP As Integer = 7
    Private Const C_MEAT As Integer = 1
    Private Const C_MILK As Integer = 2
    Private Const C_FIBRE As Integer = 3
    Private mbCancelled As Boolean = True
    Private mbLoading As Boolean
    Private mbEditable As Boolean
    Private mbDataChanged As Boolean
    Private mbDairy As Boolean
    Private mbSheep As Boolean
    Private mbbBeef As Boolean
    Private mbSheepBeef As Boolean
    Private mbOther As Boolean
    Private mbOther2 As Boolean
    Private mbCrop As Boolean
    Private mdAreaTotalFM As Double
    Private mdAreaDairyEF As Double
    Private mdAreaDairyYG As Double
    Private mdAreaDairyYGAdj As Double
    Private mdAreaDairyTE As Double
    Private mdAreaDairyNE As Double
    Private mdAreaSheepEF As Double
    Private mdAreaSheepNE As Double
    Private mdAreaSheepBeefEF As Double
    Private mdAreaSheepBeefNE As Double
    Private mdAreaSheepBeefPercentEF As Double
    Private mdAreaSheepBeefPercentNE As Double
    Private mdAreaBeef_EF As Double
    Private mdAreaBeef_NE As Double
    Private mdAreaOtherEF As Double
    Private mdAreaOtherNE As Double
    Private miAreaOtherID As Integer
    Private msOtherName As String = ""
    Private msOther2Name As String = ""
    Private mdAreaOther2EF As Double
    Private mdAreaOther2NE As Double
    Private miAreaOther2ID As Integer
    Private mdAreaCropEF As Double
    Private mdAreaCropNE As Double
    Private miAreaCropID As Integer
    Private mbAreaOtherProd1Meat As Boolean
    Private mbAreaOtherProd1Fibr As Boolean
    Private mbAreaOtherProd1Milk As Boolean
    Private mbAreaOtherProd2Meat As Boolean
    Private mbAreaOtherProd2Fibr As Boolean
    Private mbAreaOtherProd2Milk As Boolean
    Private mdAreaEffective As Double
    Private _properClose As Boolean
    Private _initialStockTypes As String = ""
    Private _AutoSaveRunAllCalcs As Boolean
    Private _areaEditMode As editMode = editMode.year
    Private mbDontTriggerTextFldChange As Boolean
    Private isInitializingComponent As Boolean
End Class
