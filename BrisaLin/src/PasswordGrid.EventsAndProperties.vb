' Defines the public surface of the PasswordGrid user control: the events it offers its host,
' methods that load individually named designer controls into indexed control arrays, and the
' properties a host sets to configure the control. Most properties only read or write a private
' backing field. A few act directly on child controls: TextMatrix passes cell text through to
' VSFlexGrid1, SectionID sets the password section, the notes length limit and which inputs are
' enabled, Monthly switches the grid's cell merging, and Notes reads and writes RichTextBox1.
' Setters with side effects trap any runtime error, reset the cursor, log the message and source
' through RecordError, and return normally. The Initialize methods must run before any code reads
' the control arrays by index.
Imports C1.Win.C1FlexGrid.Classic
Imports Microsoft.Office.Interop
Imports ElriDor.ClsGlobal
Imports BrisaLinSheep7
Imports PelreNor
Imports CalroMex
Imports ElriDor


Partial Public Class PasswordGrid
    Inherits System.Windows.Forms.UserControl

    ' Notes:
    ' Any new feature to be added to all grids must be added
    ' too all grids.
    ' Please keep code in alphabetical order as best as possible
    ' so new functions and variable declarations can quickly be
    ' located.
    ' All variables must be declared at the top of the program.
    Public Event AfterUserResize As AfterUserResizeEventHandler
    Public Event PasswordEntered As PasswordEnteredEventHandler
    Public Event NotesEntered As NotesEnteredEventHandler
    Public Event CloseButton As CloseButtonEventHandler
    Public Event Finished As FinishedEventHandler
    Public Event ChangePassword As ChangePasswordEventHandler
    Public Event AfterEdit As AfterEditEventHandler
    Public Event BeforeEdit As BeforeEditEventHandler
    Public Event ComparisonYearsChanged As ComparisonYearsChangedEventHandler
    Public Event YearStartChange As YearStartChangeEventHandler

    ''' <summary>
    ''' WithEvents lets methods of this class attach to these controls' events with Handles clauses,
    ''' and assigning a new instance moves those handlers to it.
    ''' </summary>
    Friend WithEvents CmdPrintAll As System.Windows.Forms.Button
    Friend WithEvents C1PrintPreviewControl1 As C1.Win.C1Preview.C1PrintPreviewControl
    Friend WithEvents redDot As RedDotReportCreator.CreateReport

    ''' <summary>
    ''' Each Initialize method puts the designer control whose name ends in a number into the array
    ''' slot with that number, so other code can loop over the controls by index.
    ''' </summary>
    Public Sub InitializeFrame6()
        Me.Frame6(0) = _Frame6_0
    End Sub
    ''' <summary>
    ''' Twelve GST month check boxes fill indices 0 to 11. The order of the lines does not matter
    ''' because each slot is written by its explicit index. The array must already hold index 11, or
    ''' the assignment raises an out-of-range error.
    ''' </summary>
    Public Sub InitializeChkFinalReturnMonthGST()
        Me.ChkFinalReturnMonthGST(0) = _chkFinalReturnMonthGST_0
        Me.ChkFinalReturnMonthGST(11) = _chkFinalReturnMonthGST_11
        Me.ChkFinalReturnMonthGST(10) = _chkFinalReturnMonthGST_10
        Me.ChkFinalReturnMonthGST(9) = _chkFinalReturnMonthGST_9
        Me.ChkFinalReturnMonthGST(8) = _chkFinalReturnMonthGST_8
        Me.ChkFinalReturnMonthGST(7) = _chkFinalReturnMonthGST_7
        Me.ChkFinalReturnMonthGST(6) = _chkFinalReturnMonthGST_6
        Me.ChkFinalReturnMonthGST(5) = _chkFinalReturnMonthGST_5
        Me.ChkFinalReturnMonthGST(4) = _chkFinalReturnMonthGST_4
        Me.ChkFinalReturnMonthGST(3) = _chkFinalReturnMonthGST_3
        Me.ChkFinalReturnMonthGST(2) = _chkFinalReturnMonthGST_2
        Me.ChkFinalReturnMonthGST(1) = _chkFinalReturnMonthGST_1
    End Sub
    Public Sub InitializeLabel11()
        Me.Label11(0) = _Label11_0
        Me.Label11(1) = _Label11_1
    End Sub
    ''' <summary>
    ''' This method assigns the array without Me, which names the same member. Five buttons fill
    ''' indices 0 to 4.
    ''' </summary>
    Public Sub InitializeCmdStockReconcil()
        CmdStockReconcil(0) = _cmdStockReconcil_0
        CmdStockReconcil(1) = _cmdStockReconcil_1
        CmdStockReconcil(2) = _cmdStockReconcil_2
        CmdStockReconcil(3) = _cmdStockReconcil_3
        CmdStockReconcil(4) = _cmdStockReconcil_4
    End Sub
    Public Sub InitializeLabel13()
        Me.Label13(0) = _Label13_0
        Me.Label13(2) = _Label13_2
        Me.Label13(1) = _Label13_1
    End Sub
    Public Sub InitializeOptFundsReceived()
        Me.OptFundsReceived(0) = _optFundsReceived_0
        Me.OptFundsReceived(1) = _optFundsReceived_1
        Me.OptFundsReceived(2) = _optFundsReceived_2
    End Sub
    Public Sub InitializeFraTax()
        Me.FraTax(0) = _fraTax_0
        Me.FraTax(1) = _fraTax_1
    End Sub
    Public Sub InitializeFrame4()
        Me.Frame4(0) = _Frame4_0
        Me.Frame4(1) = _Frame4_1
    End Sub
    ''' <summary>
    ''' The TAX check boxes run from 0 to 12, thirteen slots, one more than the GST set. A loop
    ''' bounded for the GST array therefore skips index 12 here.
    ''' </summary>
    Public Sub InitializeChkFinalReturnMonthTAX()
        Me.ChkFinalReturnMonthTAX(0) = _chkFinalReturnMonthTAX_0
        Me.ChkFinalReturnMonthTAX(2) = _chkFinalReturnMonthTAX_2
        Me.ChkFinalReturnMonthTAX(3) = _chkFinalReturnMonthTAX_3
        Me.ChkFinalReturnMonthTAX(4) = _chkFinalReturnMonthTAX_4
        Me.ChkFinalReturnMonthTAX(5) = _chkFinalReturnMonthTAX_5
        Me.ChkFinalReturnMonthTAX(6) = _chkFinalReturnMonthTAX_6
        Me.ChkFinalReturnMonthTAX(7) = _chkFinalReturnMonthTAX_7
        Me.ChkFinalReturnMonthTAX(8) = _chkFinalReturnMonthTAX_8
        Me.ChkFinalReturnMonthTAX(9) = _chkFinalReturnMonthTAX_9
        Me.ChkFinalReturnMonthTAX(10) = _chkFinalReturnMonthTAX_10
        Me.ChkFinalReturnMonthTAX(11) = _chkFinalReturnMonthTAX_11
        Me.ChkFinalReturnMonthTAX(12) = _chkFinalReturnMonthTAX_12
        Me.ChkFinalReturnMonthTAX(1) = _chkFinalReturnMonthTAX_1
    End Sub
    Public Sub InitializeLabel14()
        Me.Label14(0) = _Label14_0
    End Sub
    Public Sub InitializeTxtOpeningBalance()
        Me.TxtOpeningBalance(0) = _txtOpeningBalance_0
        Me.TxtOpeningBalance(1) = _txtOpeningBalance_1
    End Sub
    Public Sub InitializeLabel15()
        Me.Label15(0) = _Label15_0
    End Sub
    ''' <summary>
    ''' These twelve labels use indices 0 to 11, the same range as the GST check boxes.
    ''' </summary>
    Public Sub InitializeLblFinalReturnMonth()
        Me.LblFinalReturnMonth(11) = _lblFinalReturnMonth_11
        Me.LblFinalReturnMonth(10) = _lblFinalReturnMonth_10
        Me.LblFinalReturnMonth(9) = _lblFinalReturnMonth_9
        Me.LblFinalReturnMonth(8) = _lblFinalReturnMonth_8
        Me.LblFinalReturnMonth(7) = _lblFinalReturnMonth_7
        Me.LblFinalReturnMonth(6) = _lblFinalReturnMonth_6
        Me.LblFinalReturnMonth(5) = _lblFinalReturnMonth_5
        Me.LblFinalReturnMonth(4) = _lblFinalReturnMonth_4
        Me.LblFinalReturnMonth(3) = _lblFinalReturnMonth_3
        Me.LblFinalReturnMonth(2) = _lblFinalReturnMonth_2
        Me.LblFinalReturnMonth(1) = _lblFinalReturnMonth_1
        Me.LblFinalReturnMonth(0) = _lblFinalReturnMonth_0
    End Sub
    ''' <summary>
    ''' There are thirteen percentage boxes, indices 0 to 12, the same range as the TAX check boxes.
    ''' </summary>
    Public Sub InitializeTxtPaymentPercentage()
        Me.TxtPaymentPercentage(12) = _txtPaymentPercentage_12
        Me.TxtPaymentPercentage(11) = _txtPaymentPercentage_11
        Me.TxtPaymentPercentage(10) = _txtPaymentPercentage_10
        Me.TxtPaymentPercentage(9) = _txtPaymentPercentage_9
        Me.TxtPaymentPercentage(8) = _txtPaymentPercentage_8
        Me.TxtPaymentPercentage(7) = _txtPaymentPercentage_7
        Me.TxtPaymentPercentage(6) = _txtPaymentPercentage_6
        Me.TxtPaymentPercentage(5) = _txtPaymentPercentage_5
        Me.TxtPaymentPercentage(4) = _txtPaymentPercentage_4
        Me.TxtPaymentPercentage(3) = _txtPaymentPercentage_3
        Me.TxtPaymentPercentage(1) = _txtPaymentPercentage_1
        Me.TxtPaymentPercentage(2) = _txtPaymentPercentage_2
        Me.TxtPaymentPercentage(0) = _txtPaymentPercentage_0
    End Sub
    Public Sub InitializeOptPaymentsMade()
        Me.OptPaymentsMade(0) = _optPaymentsMade_0
        Me.OptPaymentsMade(1) = _optPaymentsMade_1
        Me.OptPaymentsMade(2) = _optPaymentsMade_2
    End Sub
    ''' <summary>
    ''' These labels use indices 0 to 12, matching ChkFinalReturnMonthTAX slot for slot.
    ''' </summary>
    Public Sub InitializeLblFinalReturnMonthTAX()
        Me.LblFinalReturnMonthTAX(0) = _lblFinalReturnMonthTAX_0
        Me.LblFinalReturnMonthTAX(1) = _lblFinalReturnMonthTAX_1
        Me.LblFinalReturnMonthTAX(2) = _lblFinalReturnMonthTAX_2
        Me.LblFinalReturnMonthTAX(3) = _lblFinalReturnMonthTAX_3
        Me.LblFinalReturnMonthTAX(4) = _lblFinalReturnMonthTAX_4
        Me.LblFinalReturnMonthTAX(5) = _lblFinalReturnMonthTAX_5
        Me.LblFinalReturnMonthTAX(6) = _lblFinalReturnMonthTAX_6
        Me.LblFinalReturnMonthTAX(7) = _lblFinalReturnMonthTAX_7
        Me.LblFinalReturnMonthTAX(8) = _lblFinalReturnMonthTAX_8
        Me.LblFinalReturnMonthTAX(9) = _lblFinalReturnMonthTAX_9
        Me.LblFinalReturnMonthTAX(10) = _lblFinalReturnMonthTAX_10
        Me.LblFinalReturnMonthTAX(11) = _lblFinalReturnMonthTAX_11
        Me.LblFinalReturnMonthTAX(12) = _lblFinalReturnMonthTAX_12
    End Sub
    Public Sub InitializeLabel12()
        Me.Label12(0) = _Label12_0
        Me.Label12(1) = _Label12_1
    End Sub
    Public Sub InitializeFrame5()
        Me.Frame5(0) = _Frame5_0
    End Sub
    Public Sub InitializeFraStockReconcil()
        Me.FraStockReconcil(0) = _fraStockReconcil_0
    End Sub

#Region "Grid Properties"
    ''' <summary>
    ''' Browsable(True) shows the property in the designer's property grid. The value is stored as
    ''' given, with no validation.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> Public Property OtherName() As String
        Get
            Return msOtherName
        End Get
        Set(ByVal value As String)
            msOtherName = value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)> Public Property Other2Name() As String
        Get
            Return msOther2Name
        End Get
        Set(ByVal value As String)
            msOther2Name = value
        End Set
    End Property

    ''' <summary>
    ''' These properties return child controls typed only as Control, so the host can position, show
    ''' or hide them without their concrete types. Browsable(False) keeps them out of the designer.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public ReadOnly Property PasswordContainer() As Control
        Get
            Return PicPasswordContainer
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> Public ReadOnly Property LockButton() As Control
        Get
            Return CmdLock
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> Public ReadOnly Property ChangePassButton() As Control
        Get
            Return CmdChangePassword
        End Get
    End Property
    ''' <summary>
    ''' As the Default property, TextMatrix lets a host write grid(row, col) on this control to read
    ''' or write a VSFlexGrid1 cell.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> Default Public Property TextMatrix(ByVal row As Integer, ByVal col As Integer) As String
        Get
            On Error GoTo ErrorTrap

            ' The result is preset to empty. If the grid read raises an error, for example for a
            ' row past the last one, the handler resumes at ExitPoint and the caller gets ""
            ' instead of an exception.
            TextMatrix = String.Empty
            TextMatrix = VSFlexGrid1.TextMatrix(row, col)

ExitPoint:
            Exit Property
ErrorTrap:
            Dim lsError As String
            ' The cursor is reset before logging, so a wait cursor does not stay on screen while
            ' the error is reported.
            Windows.Forms.Cursor.Current = Cursors.Default
            ' The logged text is the error description, a new line, then "Source: " and the
            ' component that raised the error, recorded with Critical style.
            lsError = Err.Description & vbNewLine & "Source: " & Err.Source
            RecordError(lsError, MsgBoxStyle.Critical)
            Resume ExitPoint

        End Get
        Set(ByVal value As String)
            On Error GoTo ErrorTrap
            ' The value goes through TranslationHelper.TranslateIfNecessary first. It is then
            ' written with the set_TextMatrixFixed extension instead of the grid's own TextMatrix
            ' setter. Any error is logged and swallowed.
            ExtensionMethods.set_TextMatrixFixed(VSFlexGrid1, row, col, TranslationHelper.TranslateIfNecessary(value))
ExitPoint:
            Exit Property
ErrorTrap:
            Dim lsError As String
            Windows.Forms.Cursor.Current = Cursors.Default
            lsError = Err.Description & vbNewLine & "Source: " & Err.Source
            RecordError(lsError, MsgBoxStyle.Critical)
            Resume ExitPoint

        End Set
    End Property
    ''' <summary>
    ''' YearID, TriggerFinished and the species flags below are plain stored values, with no effect
    ''' on the controls at the moment they are set.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> Public Property YearID() As Integer
        Get
            Return mlYearID
        End Get
        Set(ByVal value As Integer)
            mlYearID = value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)> Public Property TriggerFinished() As Boolean
        Get
            Return mbTriggerFinished
        End Get
        Set(ByVal value As Boolean)
            mbTriggerFinished = value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)> Public Property SheepPresent() As Boolean
        Get
            Return mbSheepPresent
        End Get
        Set(ByVal value As Boolean)
            mbSheepPresent = value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)> Public Property SheepBeefPresent() As Boolean
        Get
            Return mbSheepBeefPresent
        End Get
        Set(ByVal value As Boolean)
            mbSheepBeefPresent = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> Public Property ShowHelpTips() As Boolean
        Get
            Return mbShowHelpTips
        End Get
        Set(ByVal value As Boolean)
            mbShowHelpTips = value
        End Set
    End Property
    ''' <summary>
    ''' This property is write-only. The host can set it, but nothing outside the class can read it
    ''' back.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public WriteOnly Property BeefPresent() As Boolean
        Set(ByVal value As Boolean)
            mbBeefPresent = value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)> Public Property SectionID() As Integer
        Get
            Return mlSectionID
        End Get
        Set(ByVal value As Integer)
            On Error GoTo ErrorTrap
            ' The field is stored first, so the getter returns the new value even if a later step
            ' in this setter fails.
            mlSectionID = value

            ' For example, 0 or 1 (and any negative value) selects psGeneralFinanical, while 2 and
            ' above select psOther.
            If mlSectionID < 2 Then
                Me.PasswordSection = EnumPasswordSection.psGeneralFinanical
            Else
                Me.PasswordSection = EnumPasswordSection.psOther
            End If

            ' Prevent loosing of data if not licensed
            If mlSectionID > 5 Then
                CmdLock.Enabled = False
                ChkFinished.Enabled = False
                TxtPassword.Enabled = False
                CmdChangePassword.Enabled = False
                CmdCalculate.Enabled = False
                RichTextBox1.MaxLength = 1
            ElseIf mlSectionID = 5 Then
                RichTextBox1.MaxLength = 50
            Else
                RichTextBox1.MaxLength = 1315
            End If
            ' The expired-licence check runs after the tiering and also disables RichTextBox1.
            ' Nothing in this setter enables controls again, so a control disabled by an earlier
            ' call stays disabled if SectionID is later set to a lower value.
            If mbLicenseExpired Then
                CmdLock.Enabled = False
                ChkFinished.Enabled = False
                TxtPassword.Enabled = False
                CmdChangePassword.Enabled = False
                CmdCalculate.Enabled = False
                RichTextBox1.Enabled = False
            End If

ExitPoint:
            Exit Property
ErrorTrap:
            Dim lsError As String
            Windows.Forms.Cursor.Current = Cursors.Default
            lsError = Err.Description & vbNewLine & "Source: " & Err.Source
            RecordError(lsError, MsgBoxStyle.Critical)
            Resume ExitPoint

        End Set
    End Property
    <System.ComponentModel.Browsable(True)> Public Property ReportName() As String
        Get
            Return msReportName
        End Get
        Set(ByVal value As String)
            msReportName = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> Public WriteOnly Property Resizeable() As Boolean
        Set(ByVal value As Boolean)
            mbResizeFlag = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> Public Property Monthly() As Boolean
        Get
            Return mbMonthly
        End Get
        Set(ByVal value As Boolean)
            On Error GoTo ErrorTrap
            ' The flag is stored before the grid is changed, so the getter reflects the request
            ' even if a grid call fails.
            mbMonthly = value
            ' True enables free merging of adjacent equal cells, marks column 18 as mergeable, and
            ' then calls columnsEditable. False switches merging off for the whole grid.
            If value Then
                Me.VSFlexGrid1.MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeFree
                Me.VSFlexGrid1.MergeCol(18) = True
                columnsEditable()
            Else
                Me.VSFlexGrid1.MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeNever
                Me.VSFlexGrid1.MergeCol(19) = False
            End If

ExitPoint:
            Exit Property
ErrorTrap:
            Dim lsError As String
            Windows.Forms.Cursor.Current = Cursors.Default
            lsError = Err.Description & vbNewLine & "Source: " & Err.Source
            RecordError(lsError, MsgBoxStyle.Critical)
            Resume ExitPoint

        End Set
    End Property
    <System.ComponentModel.Browsable(True)> Public Property Notes() As String
        Get
            ' Notes has no backing field. The getter returns the box's current text, including any
            ' edits the user has typed.
            Return RichTextBox1.Text
        End Get

        Set(ByVal value As String)
            On Error GoTo ErrorTrap
            ' mbLoading is True only while the text is replaced, so code that checks it during
            ' that window can tell the change came from this property.
            mbLoading = True
            RichTextBox1.Text = value
            mbLoading = False
ExitPoint:
            Exit Property
ErrorTrap:
            Dim lsError As String
            Windows.Forms.Cursor.Current = Cursors.Default
            lsError = Err.Description & vbNewLine & "Source: " & Err.Source
            RecordError(lsError, MsgBoxStyle.Critical)
            Resume ExitPoint

        End Set
    End Property
    <System.ComponentModel.Browsable(False)> Public WriteOnly Property OtherPresent() As Boolean
        Set(ByVal value As Boolean)
            mbOtherPresent = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> Public WriteOnly Property CropPresent() As Boolean
        Set(ByVal value As Boolean)
            mbCropPresent = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> Public WriteOnly Property Other2Present() As Boolean
        Set(ByVal value As Boolean)
            mbOther2Present = value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)> Public Property OwnerName() As String
        Get
            Return msOwnerName
        End Get
        Set(ByVal value As String)
            msOwnerName = value
        End Set
    End Property
    ''' <summary>
    ''' Password is held as a plain string. Setting it does not change PasswordOK, which is a
    ''' separate flag the host sets on its own.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> Public Property Password() As String
        Get
            Return msPassword
        End Get
        Set(ByVal value As String)
            msPassword = value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)> Public Property PasswordOK() As Boolean
        Get
            Return mbPasswordOK
        End Get
        Set(ByVal value As Boolean)
            mbPasswordOK = value
        End Set
    End Property
    ''' <summary>
    ''' LocaleID is kept as a string and is not parsed or checked here.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> Public Property LocaleID() As String
        Get
            Return msLocaleID
        End Get
        Set(ByVal value As String)
            msLocaleID = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> Public WriteOnly Property DairyPresent() As Boolean
        Set(ByVal value As Boolean)
            mbDairyPresent = value
        End Set
    End Property


    ''' <summary>
    ''' Dirty changes only through this setter or through direct writes to mbDirty, so it stays
    ''' unchanged until something assigns it.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> Public Property Dirty() As Boolean
        Get
            Return mbDirty
        End Get
        Set(ByVal value As Boolean)
            mbDirty = value
        End Set
    End Property
#End Region
End Class
