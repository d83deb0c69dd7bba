Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports ADODB
Imports ElriDor.clsGlobal
Imports ElriDor
Partial Public Class PasswordGrid
	Inherits System.Windows.Forms.UserControl

  '------------------------------------------------------------------------------------
  '         Name: DisplayYears
  'Date Created  : 20 October 1998
  '  Description : This module returns or sets the number of years to display on the form
  '    Parameters: A number, denoting how many years of data to display
  '       Return : A number, denoting how many years of data will be displayed on the form
  '------------------------------------------------------------------------------------

  <System.ComponentModel.Browsable(True)>
  Public Property DisplayYears() As Integer
    Get
      DisplayYears = mlDisplayYears
    End Get
    Set(ByVal Value As Integer)
      On Error GoTo PROC_ERR
      _RefreshingGrid = True
      mbInColumnsEditable = True
      mlDisplayYears = Value
      With Me.VSFlexGrid1
        ' Redraw stays off while columns change, so the grid repaints once at the end instead of
        ' per column.
        .Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDNone
        ' The first 19 columns (0 to 18) are fixed information columns, and each year gets one
        ' column from 19 onwards. For example, 3 years gives 22 columns, with years in 19, 20 and
        ' 21. Lowering the value drops the rightmost year columns.
        .Cols = 19 + Value
        Dim i As Integer
        For i = 19 To .Cols - 1
          VSFlexGrid1.set_ColFormat(i, "")
        Next i
        .Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDDirect
      End With
' The editable flag is cleared here, so it resets on both the normal and the error path.
PROC_EXIT:
      mbInColumnsEditable = False
      Exit Property
PROC_ERR:
      Cursor.Current = Cursors.Default
      RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), vbCritical)
      Resume PROC_EXIT
    End Set
  End Property
  '------------------------------------------------------------------------------------
  '         Name: FarmID
  'Date Created  : 20 October 1998
  '  Description : This module returns or sets the farm ID
  '    Parameters: None
  '       Return : The farmID
  '------------------------------------------------------------------------------------

  <System.ComponentModel.Browsable(True)>
  Public Property FarmID() As Integer
    Get
      FarmID = mlFarmID
    End Get
    Set(ByVal Value As Integer)
      mlFarmID = Value
    End Set
  End Property
  '------------------------------------------------------------------------------------
  '         Name: FarmName
  'Date Created  : 20 October 1998
  '  Description : This module returns or sets the farm name
  '    Parameters: None
  '       Return : The farm name
  '------------------------------------------------------------------------------------

  <System.ComponentModel.Browsable(True)>
  Public Property FarmName() As String
    Get
      FarmName = msFarmName
    End Get
    Set(ByVal Value As String)
      msFarmName = Value
    End Set
  End Property
  '------------------------------------------------------------------------------------
  '         Name: Finished
  'Date Created  : 2/07/99
  '  Description : This module returns or sets the ChkFinished.checked
  '    Parameters: True/False
  '       Return : None
  '------------------------------------------------------------------------------------

  <System.ComponentModel.Browsable(True)>
  Public Property Finished_Renamed() As Boolean
    Get
      Finished_Renamed = ChkFinished.CheckState = System.Windows.Forms.CheckState.Checked
    End Get
    Set(ByVal Value As Boolean)
      Me.ChkFinished.Checked = Value
    End Set
  End Property
  '------------------------------------------------------------------------------------
  '         Name: Grid
  'Date Created  : 20 October 1998
  '  Description : This returns a reference to the grid object
  '    Parameters: None
  '       Return : The Vsflexgrid control
  '------------------------------------------------------------------------------------

  <System.ComponentModel.Browsable(False)>
  Public ReadOnly Property Grid() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Get
      On Error GoTo PROC_ERR
      Grid = Me.VSFlexGrid1
PROC_EXIT:
      Exit Property
PROC_ERR:
      Cursor.Current = Cursors.Default
      RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), vbCritical)
      Resume PROC_EXIT
    End Get
  End Property
  '------------------------------------------------------------------------------------
  '         Name: GridMode
  'Date Created  : 1/07/99
  '  Description : This Sets whether the grid is needs to become a graph
  '    Parameters: The display mode of the grid
  '------------------------------------------------------------------------------------

  <System.ComponentModel.Browsable(True)>
  Public Property GridMode() As PasswordGrid.EnumPasswordGridMode
    Get
      GridMode = meGridMode
    End Get
    Set(ByVal Value As PasswordGrid.EnumPasswordGridMode)
      On Error GoTo PROC_ERR
      Dim objSaveCursor As System.Windows.Forms.Cursor
      Dim bDisplayingCharts As Boolean
      objSaveCursor = System.Windows.Forms.Cursor.Current
      System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

      ' This is True only when the mode being set equals the current one. It is used below so that
      ' setting the same chart mode twice does not rebuild the charts.
      If meGridMode = Value Then bDisplayingCharts = True Else bDisplayingCharts = False

      meGridMode = Value

      If mbShowHelpTips = True Then
        With Me.TxtHelpText
          .Visible = True
          .Enabled = True
          .ReadOnly = True
        End With
      Else
        Me.TxtHelpText.Visible = False
      End If

      Me.RichTextBox1.Visible = (meGridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayNotes)
      ' The preview control may be Nothing, so every toolbar access below is guarded by this check
      ' or sits in a branch that needs the preview.
      If Not C1PrintPreviewControl1 Is Nothing Then
        Me.C1PrintPreviewControl1.Visible = (meGridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayChart) Or (meGridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayDotReport)
        DirectCast(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsRegion").Visible = (meGridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayDotReport)
        DirectCast(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsYear").Visible = (meGridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayDotReport)
        DirectCast(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsBenchmark").Visible = (meGridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayDotReport)
      End If
      Me.FraTax(0).Visible = meGridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayGst
      Me.FraTax(1).Visible = meGridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayIncomeTax
      ' The grid shows in both plain grid mode and stock reconciliation mode. Every other mode
      ' hides it in favour of its own panel.
      Me.VSFlexGrid1.Visible = meGridMode = PasswordGrid.EnumPasswordGridMode.gmGrid Or meGridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayStockRecBtns
      If meGridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayGst Or meGridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayIncomeTax Then
        With Me.CboCFYearStart
          mbLoading = True
          ' The month list is filled only once. The saved start month (1 to 12) selects index
          ' month - 1; for example, 7 selects index 6.
          If .Items.Count < 1 Then
            Dim iCount As Integer
            For iCount = 1 To 12
              ' Month names come from the current culture.
              .Items.Add(System.Globalization.DateTimeFormatInfo.CurrentInfo.GetMonthName(iCount))
              If miStartFinancialYear = iCount Then
                .SelectedIndex = iCount - 1
              End If
            Next iCount
          End If
        End With
      Else
        If meGridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayDotReport Then
          If redDot Is Nothing Then redDot = New RedDotReportCreator.CreateReport
          Me.C1PrintPreviewControl1.Document = Nothing

          DirectCast(DirectCast(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsRegion"), ToolStripComboBox).Items.Clear()
          DirectCast(DirectCast(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsYear"), ToolStripComboBox).Items.Clear()
          DirectCast(DirectCast(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsBenchmark"), ToolStripComboBox).Items.Clear()

          Dim sFile As String
          ' If the DotReports folder under the startup path does not exist, GetFiles throws and
          ' the whole mode change ends in PROC_ERR.
          For Each sFile In System.IO.Directory.GetFiles(System.Windows.Forms.Application.StartupPath & "\DotReports\", "*.rdr")
            sFile = sFile.Substring(sFile.LastIndexOfAny("\/".ToCharArray) + 1)
            ' Strips the four characters of ".rdr". The search pattern above guarantees the
            ' extension is there.
            sFile = sFile.Remove(sFile.Length - 4)
            ' This matches the whole ID text followed by its "-" separator.
            If sFile.StartsWith(Me.mlSubCategoryID.ToString & "-") Then
              ' File names must look like "<subcategory ID>-<region> <anything>.rdr". For example,
              ' "12-Canterbury 2015" gives the region "Canterbury": the text between the first "-"
              ' and the first space. If there is no space after a "-", Substring throws and the
              ' error handler takes over.
              Dim sRegion As String = sFile.Substring(sFile.IndexOf("-") + 1, sFile.IndexOf(" ") - sFile.IndexOf("-") - 1)
              If Not DirectCast(DirectCast(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsRegion"), ToolStripComboBox).Items.Contains(sRegion) Then _
                DirectCast(DirectCast(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsRegion"), ToolStripComboBox).Items.Add(sRegion)
            End If
          Next
          ' The parent form must be a FrmYear; otherwise DirectCast throws.
          Dim sLocal As String = GetRedDotLocaleString(DirectCast(Me.ParentForm, FrmYear).ucYearControl.LocaleID)
          If DirectCast(DirectCast(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsRegion"), ToolStripComboBox).Items.Contains(sLocal) Then
            DirectCast(DirectCast(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsRegion"), ToolStripComboBox).SelectedItem = sLocal
          Else
            ' If no report file matched, the region list is empty, so this throws and the error
            ' handler runs.
            DirectCast(DirectCast(Me.C1PrintPreviewControl1.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).ToolStrip.Items("cboDotReportsRegion"), ToolStripComboBox).SelectedIndex = 0
          End If
          redDot.CompanyName = msFarmName
          redDot.CompanyLogoLocation = UpgradeSupport.ElriDorclsGlobal_definst.Settings.LogoPath
        ElseIf Not C1PrintPreviewControl1 Is Nothing Then
          ' Charts are only rebuilt when the preview is showing and the mode actually changed.
          If Me.C1PrintPreviewControl1.Visible And Not bDisplayingCharts Then
            showCharts()
          End If
        End If
      End If

      ' Runs the password box's change logic again against the new mode, as if the text had just
      ' changed.
      TxtPassword_TextChanged(TxtPassword, New System.EventArgs())
      ' This flag is set only in the tax branch above, but it is cleared for every mode.
      mbLoading = False
PROC_EXIT:
      ' Restores whatever cursor was showing before. On error, PROC_ERR sets the default cursor
      ' first and then resumes here, so the saved cursor wins.
      System.Windows.Forms.Cursor.Current = objSaveCursor
      Exit Property
PROC_ERR:
      Cursor.Current = Cursors.Default
      RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), vbCritical)
      Resume PROC_EXIT
      Resume Next

    End Set
  End Property
  '------------------------------------------------------------------------------------
  '         Name: Locked
  'Date Created  : 1/07/99
  '  Description : Sets whether the grid is locked
  '    Parameters: True - Password protected or False - password disabled
  '------------------------------------------------------------------------------------

  <System.ComponentModel.Browsable(False)>
  Public WriteOnly Property Locked() As Boolean
    Set(ByVal Value As Boolean)
      On Error GoTo PROC_ERR
      mbLocked = Value

      ImgLocked.Visible = mbLocked
      ImgUnlocked.Visible = Not mbLocked
      Me.RichTextBox1.ReadOnly = mbLocked
      If mbLocked = True Then
        Me.CmdLock.Text = TranslationHelper.TranslateIfNecessary("Un&lock...")
      Else
        Me.CmdLock.Text = TranslationHelper.TranslateIfNecessary("&Lock...")
      End If
      ' The grid is only rebuilt and editability reapplied when the lock is being toggled.
      ' Otherwise only the images, button text and read-only states change.
      If _TogglingLocked Then
        SubCategoryID(mlSubCategoryID, mlCategoryID, True)
        columnsEditable()
      End If
      ' While locked, the finished flag cannot be changed.
      Me.ChkFinished.Enabled = Not mbLocked
PROC_EXIT:
      Exit Property
PROC_ERR:
      Cursor.Current = Cursors.Default
      RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), vbCritical)
      Resume PROC_EXIT
    End Set
  End Property
  '------------------------------------------------------------------------------------
  '         Name: Controls
  'Date Created  : 13/05/2000
  '  Description : This property exposes the controls collection of the form as
  '                a read only property (to assist in translation)
  '    Parameters: None
  '       Return : The control collection of the form
  '------------------------------------------------------------------------------------

  <System.ComponentModel.Browsable(False)>
  Public ReadOnly Property TheControls() As System.Windows.Forms.Control.ControlCollection
    Get
      TheControls = Me.Controls
    End Get
  End Property
  '------------------------------------------------------------------------------------
  '         Name: OpeningBalance
  'Date Created  : 1/07/99
  '  Description : Gets/Sets the Opening Balance value on the form
  '    Parameters: A decimal, denoting the opening balance
  '       Return : A decimal, denoting the opening balance
  '------------------------------------------------------------------------------------

  <System.ComponentModel.Browsable(True)>
  Public Property OpeningBalance() As Decimal
    Get
      OpeningBalance = mdOpeningBalance
    End Get
    Set(ByVal Value As Decimal)
      mbLoading = True
      mdOpeningBalance = Value
      ' Both opening balance boxes always show the same formatted value. The loading flag stops
      ' their change handlers reacting to this assignment.
      Me.TxtOpeningBalance(0).Text = UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedData(Value, "Dollars")
      Me.TxtOpeningBalance(1).Text = UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedData(Value, "Dollars")
      mbLoading = False
    End Set
  End Property
  '------------------------------------------------------------------------------------
  '         Name: FinalReturnMonth
  'Date Created  : 6/11/2000
  '  Description : Gets/Sets the final return month values on the form
  '    Parameters: A double, denoting whether the month is checked
  '       Return : A double denoting the month of entry
  '------------------------------------------------------------------------------------

  Public Property FinalReturnMonthGST(ByVal index As Integer) As Double
    Get
      ' VB converts True to -1, so this returns -1.0 when the month is checked and 0.0 when it is
      ' not. Callers testing for 1 will never match a checked box.
      Return CDbl(ChkFinalReturnMonthGST(index - 1).CheckState = CheckState.Checked)
    End Get
    Set(ByVal Value As Double)
      mbLoading = True
      ' Any nonzero value maps to Checked: CBool gives True, CInt(True) is -1, and Abs turns that
      ' into 1 (Checked). So the -1 the getter returns round-trips. Zero gives Unchecked. The
      ' index is 1-based, while the checkbox array is 0-based.
      Me.ChkFinalReturnMonthGST(index - 1).CheckState = CType(System.Math.Abs(CInt(CBool(Value))), System.Windows.Forms.CheckState)
      mbLoading = False
    End Set
  End Property

  Public Property FinalReturnMonthTAX(ByVal index As Integer) As Double
    Get
      ' Same rule as the GST getter: a checked box returns -1.0 and an unchecked box returns 0.0.
      Return CDbl(Me.ChkFinalReturnMonthTAX(index - 1).CheckState = CheckState.Checked)
    End Get
    Set(ByVal Value As Double)
      mbLoading = True
      Me.ChkFinalReturnMonthTAX(index - 1).CheckState = CType(System.Math.Abs(CInt(CBool(Value))), System.Windows.Forms.CheckState)
      mbLoading = False
    End Set
  End Property
  '------------------------------------------------------------------------------------
  '         Name: PaymentPercentage
  'Date Created  : 06/11/2000
  '  Description : Gets/Sets the payment percentage value on the form
  '    Parameters: A Double, denoting the percentage of tax
  '       Return : A double, denoting the percentage of tax calculated
  '------------------------------------------------------------------------------------

  Public Property PaymentPercentage(ByVal index As Integer) As Double
    Get
      ' The index is 1-based, while the text box array is 0-based.
      PaymentPercentage = CDbl(Me.TxtPaymentPercentage(index - 1).TextValueFixed)
    End Get
    Set(ByVal Value As Double)
      mbLoading = True
      ' The value is written with the current culture's number format.
      Me.TxtPaymentPercentage(index - 1).Text = Value.ToString.Trim
      mbLoading = False
    End Set
  End Property
  '------------------------------------------------------------------------------------
  '         Name: FundsReceived
  'Date Created  : 06/11/2000
  '  Description : Gets/Sets the funds received value on the form
  '    Parameters: A number, denoting the option button selected
  '       Return : A number denoting the option button selected
  '------------------------------------------------------------------------------------

  <System.ComponentModel.Browsable(True)>
  Public Property FundsReceived() As Integer
    Get
      Dim lReturn As Integer
      lReturn = 0
      ' The first checked option wins. The getter returns 0 if none is checked.
      Select Case True
        Case Me.OptFundsReceived(0).Checked
          lReturn = 1
        Case Me.OptFundsReceived(1).Checked
          lReturn = 2
        Case Me.OptFundsReceived(2).Checked
          lReturn = 3
      End Select
      FundsReceived = lReturn
    End Get
    Set(ByVal Value As Integer)
      mbLoading = True
      ' Values outside 1 to 3 select the first option, so the getter never returns 0 after a set.
      If Value < 1 Or Value > 3 Then
        Me.OptFundsReceived(0).Checked = True
      Else
        Me.OptFundsReceived(Value - 1).Checked = True
      End If
      mbLoading = False
    End Set
  End Property
  '------------------------------------------------------------------------------------
  '         Name: PaymentsMade
  'Date Created  : 06/11/2000
  '  Description : Gets/Sets the payments made value on the form
  '    Parameters: A number, denoting the option button selected
  '       Return : A number denoting the option button selected
  '------------------------------------------------------------------------------------

  <System.ComponentModel.Browsable(True)>
  Public Property PaymentsMade() As Integer
    Get
      Dim lReturn As Integer
      lReturn = 0
      Select Case True
        Case Me.OptPaymentsMade(0).Checked
          lReturn = 1
        Case Me.OptPaymentsMade(1).Checked
          lReturn = 2
        Case Me.OptPaymentsMade(2).Checked
          lReturn = 3
      End Select
      PaymentsMade = lReturn
    End Get
    Set(ByVal Value As Integer)
      mbLoading = True
      ' Values outside 1 to 3 select the first option, as with FundsReceived.
      If Value < 1 Or Value > 3 Then
        Me.OptPaymentsMade(0).Checked = True
      Else
        Me.OptPaymentsMade(Value - 1).Checked = True
      End If
      mbLoading = False
    End Set
  End Property
  '------------------------------------------------------------------------------------
  '         Name: StartFinancialYear
  'Date Created  : 17/09/2002
  '  Description : This sets or returns the starting month for the financial year (from the combobox)
  '    Parameters: A value, representing the index of the combobox
  '       Return : An integer representing the starting month
  '------------------------------------------------------------------------------------

  <System.ComponentModel.Browsable(True)>
  Public Property StartFinancialYear() As Integer
    Get
      Dim iNewMonth As Integer
      iNewMonth = 0
      ' Text of two characters or fewer, including an empty combo, returns 1. Longer text returns
      ' the month whose English abbreviation matches its first three letters, uppercased; failing
      ' that, the selected list position plus one, which is 0 when nothing is selected.
      If Len(Me.CboCFYearStart.Text) > 2 Then
        Select Case Me.CboCFYearStart.Text.Substring(0, Math.Min(Me.CboCFYearStart.Text.Length, 3)).ToUpper
          Case "JAN"
            iNewMonth = 1
          Case "FEB"
            iNewMonth = 2
          Case "MAR"
            iNewMonth = 3
          Case "APR"
            iNewMonth = 4
          Case "MAY"
            iNewMonth = 5
          Case "JUN"
            iNewMonth = 6
          Case "JUL"
            iNewMonth = 7
          Case "AUG"
            iNewMonth = 8
          Case "SEP"
            iNewMonth = 9
          Case "OCT"
            iNewMonth = 10
          Case "NOV"
            iNewMonth = 11
          Case "DEC"
            iNewMonth = 12
        End Select
        If iNewMonth = 0 Then iNewMonth = Me.CboCFYearStart.SelectedIndex + 1
        StartFinancialYear = iNewMonth
      Else
        StartFinancialYear = 1
      End If
    End Get
    Set(ByVal Value As Integer)
      ' Zero is stored as 1, and other values are kept unchecked. The stored month only selects a
      ' combo entry when the month list is first filled in GridMode. Setting it later does not
      ' move the combo.
      If Value = 0 Then Value = 1
      miStartFinancialYear = Value
    End Set
  End Property
  '------------------------------------------------------------------------------------
  '         Name: LicenseExpired
  'Date Created  : 10/08/2001
  '  Description : This property sets the variable which stores whether the year
  '                in this grid has expired
  '    Parameters: True - Expired
  '------------------------------------------------------------------------------------

  <System.ComponentModel.Browsable(False)>
  Public WriteOnly Property LicenseExpired() As Boolean
    Set(ByVal Value As Boolean)
      mbLicenseExpired = Value
    End Set
  End Property
  '------------------------------------------------------------------------------------
  '         Name: PasswordSection
  'Date Created  : 02/02/2001
  '  Description : Returns or sets which section of the grid this form contains
  '                (i.e. general or stock)
  '    Parameters: An enumerated section
  '       Return : An enumerated section
  '------------------------------------------------------------------------------------

  <System.ComponentModel.Browsable(True)>
  Public Property PasswordSection() As PasswordGrid.EnumPasswordSection
    Get
      PasswordSection = mPasswordSection
    End Get
    Set(ByVal Value As PasswordGrid.EnumPasswordSection)
      mPasswordSection = Value
      ' Only the general financial section is labelled "Password 1". Every other section gets
      ' "Password 2".
      If mPasswordSection = PasswordGrid.EnumPasswordSection.psGeneralFinanical Then
        Me.LblPassword.Text = TranslationHelper.TranslateIfNecessary("Password 1:")
      Else
        Me.LblPassword.Text = TranslationHelper.TranslateIfNecessary("Password 2:")
      End If
    End Set
  End Property
  '------------------------------------------------------------------------------------
  '         Name: FinancialOnly
  'Date Created  : 05/11/2000
  '  Description : This sets or returns whether the entry of an entire section or years
  '                can be deemed finished, in the one categories.
  '    Parameters: A Boolean (True = Financial Only, False = Stock only)
  '       Return : A boolean (True = Financial Only, False = Stock only)
  '------------------------------------------------------------------------------------

  <System.ComponentModel.Browsable(True)>
  Public Property FinancialOnly() As Boolean
    Get
      FinancialOnly = mbFinancialOnly
    End Get
    Set(ByVal Value As Boolean)
      mbFinancialOnly = Value
    End Set
  End Property
  '------------------------------------------------------------------------------------
  '         Name: Hide2ndStocktype
  'Date Created  : 19/04/2002
  '  Description : This sets or returns whether the second row of stock types
  '                should be hidden
  '    Parameters: A Boolean
  '       Return : A boolean
  '------------------------------------------------------------------------------------

  <System.ComponentModel.Browsable(True)>
  Public Property Hide2ndStocktype() As Boolean
    Get
      Hide2ndStocktype = mbHide2ndStocktype
    End Get
    Set(ByVal Value As Boolean)
      mbHide2ndStocktype = Value
    End Set
  End Property
  '------------------------------------------------------------------------------------
  '         Name: StockRec
  'Date Created  : 02/02/2001
  '  Description : This sets or returns whether the Stock received tab should be used
  '    Parameters: A Boolean (True = Tab is used, False = Tab is not used)
  '       Return : A boolean (True = Tab is used, False = Tab is not used)
  '------------------------------------------------------------------------------------

  <System.ComponentModel.Browsable(True)>
  Public Property StockRec() As Boolean
    Get
      StockRec = mbStockRec
    End Get
    Set(ByVal Value As Boolean)
      mbStockRec = Value
    End Set
  End Property
  '------------------------------------------------------------------------------------
  '         Name: HasCombined4YearMarket
  'Date Created  : 23/04/2002
  '  Description : This sets or returns whether the yearenddata has combined 4 year market data
  '    Parameters: A Boolean (True = Has, False = Doesn't have)
  '       Return : A boolean (True = Has, False = Doean't have)
  '------------------------------------------------------------------------------------

  <System.ComponentModel.Browsable(True)>
  Public Property HasCombined4YearMarket() As Boolean
    Get
      HasCombined4YearMarket = mbHasCombined4YearMarket
    End Get
    Set(ByVal Value As Boolean)
      mbHasCombined4YearMarket = Value
    End Set
  End Property

  '------------------------------------------------------------------------------------
  '         Name: HasSheepBeef
  'Date Created  : 26/10/2007
  '  Description : This sets or returns whether this year has sheep and beef data.
  '    Parameters: A Boolean (True = Has, False = Doesn't have)
  '------------------------------------------------------------------------------------
  <System.ComponentModel.Browsable(True)>
  Public Property HasSheepBeef() As Boolean
    Get
      Return mbHasSheepBeef
    End Get
    Set(ByVal value As Boolean)
      mbHasSheepBeef = value
    End Set
  End Property

  '------------------------------------------------------------------------------------
  '         Name: SheepBeefPercent
  'Date Created  : 23/04/2002
  '  Description : This sets or returns the percentage of the farm which is sheep and beef
  '    Parameters: A Double
  '       Return : A Double
  '------------------------------------------------------------------------------------

  <System.ComponentModel.Browsable(True)>
  Public Property SheepBeefPercent() As Double
    Get
      Return mdSheepBeefPercent
    End Get
    Set(ByVal Value As Double)
      mdSheepBeefPercent = Value
    End Set
  End Property

  '------------------------------------------------------------------------------------
  '         Name: YearName
  'Date Created  : 29/01/2007
  '  Description : This sets or returns the year to be displayed on the form
  '    Parameters: An String
  '       Return : An String
  '------------------------------------------------------------------------------------
  <System.ComponentModel.Browsable(True)>
  Public Property YearName() As String
    Get
      Return msYearName
    End Get
    Set(ByVal value As String)
      msYearName = value
    End Set
  End Property


  '------------------------------------------------------------------------------------
  '         Name: RsGridData
  'Date Created  : 22/01/03
  '  Description : Associates the data set with the recordset
  '    Parameters: An ADO recorset
  '------------------------------------------------------------------------------------
  <System.ComponentModel.Browsable(True)>
  Public Property RsGridData() As ADODB.Recordset
    Set(ByVal value As ADODB.Recordset)
      mrsGridData = value
    End Set
    Get
      Return mrsGridData
    End Get
  End Property
#Region "CrystalReports"
  Public Sub ShowReport()
    ' Behaves exactly as if the user had clicked Print.
    Me.CmdPrint_Click(Me.CmdPrint, New System.EventArgs)
  End Sub
#End Region
#Region "Grid"

  '------------------------------------------------------------------------------------
  '         Name: Validate()
  'Date Created  : ?/?/??
  '  Description : Commits the grid changes to the table and requeries the data into the grid
  '    Parameters:
  '       Return : True = success
  '                False = failure
  '------------------------------------------------------------------------------------
  Public Overloads Function Validate(Optional ByRef bgridupdate As Boolean = True) As Boolean
    On Error GoTo PROC_ERR

    Dim objValidate As ClsValidate
    Dim lCount As Integer
    Dim bSuccess As Boolean
    Dim objCalc As ClsCalculation

    bSuccess = True                                                         ' Determines whether the change was a success

    ' In stock reconciliation mode, no recalculation happens. Moving the row to the first row and
    ' then to the last makes the grid commit any cell still being edited, and the function returns
    ' True.
    If Me.meGridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayStockRecBtns Then
      ' Commit any changes in the dynamic field
      Me.VSFlexGrid1.Row = 1
      Me.VSFlexGrid1.Row = Me.VSFlexGrid1.Rows - 1
    ElseIf Me.mbDirty Then

      Cursor.Current = Cursors.WaitCursor

      'check for recalculation

      If Not mcolDynFieldIDsToCalc Is Nothing Then
        If mcolDynFieldIDsToCalc.Count > 0 Then

          'Do the recalculations

          objCalc = New ClsCalculation

          With objCalc
            .YearID = Me.mlYearID
            .LocaleID = msLocaleID
            .CalculationIDs = mcolDynFieldIDsToCalc

            Dim coliDynFieldIDsToCalc As ClsCalculationIDS
            ' Holds a reference to the pending calculation list. After a failed validation and
            ' grid reload, the list is rebuilt from it, and .CalculationIDs is replaced below for
            ' the dairy pricing pass.
            coliDynFieldIDsToCalc = Me.mcolDynFieldIDsToCalc

            'Do the calculations
            If mlCategoryID = C_ACCOUNTS_CATEGORY Then
              ' For the accounts category, blank month rows are deleted and the month recordset is
              ' requeried before calculating, so the calculation reads the cleaned data.
              UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.Execute("qryDeleteBlankDFYMonths")
              UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldMonth.Requery()
            End If

            ' The final flag is True when the caller asked for a grid update or a validation is
            ' still pending.
            .DoCalculation(False, Me, bgridupdate Or Me.mbNeedsValidating)

            'Total Dairy production and kg milksolids production are affected by
            'By the dairy production pricing grid and must be updated on that form
            If Me.mlSubCategoryID = DAIRY_PROD_PRICING_SUBCATID Then
              .CalculationIDs = New ClsCalculationIDS
              .CalculationIDs.Add(483, BasDynamicField.EmCalculationType.emStandard, .CalculationString(483, BasDynamicField.EmCalculationType.emStandard))
              .DoCalculation(True, Me, True)
            End If

            'Do the validation here instead of in the grid because date validation needs to
            'Be done against the current grid and not the current datasource
            If mbNeedsValidating = True Then
              objValidate = New ClsValidate
              'Loop through, checking the validation setting
              For lCount = 1 To Me.VSFlexGrid1.Rows - 1
                With objValidate
                  .ValidateType = Val(CStr(Me.VSFlexGrid1.get_TextMatrix(lCount, PasswordGrid.EnumPasswordGridInfoColumns.colValidationTypeID) & vbNullString))
                  .YearID = Me.mlYearID
                  ' Only validation types 1 to 99 are checked. A blank cell reads as 0 through Val
                  ' and is skipped, as is any value of 100 or more.
                  If CInt(.ValidateType) > 0 And CInt(.ValidateType) < 100 Then   'Sample registered grid therefore that all dates are okay
                    .Title = "Edit Year"
                    ' The validator reads the dynamic field ID of the row being checked from the
                    ' grid's Tag.
                    Me.VSFlexGrid1.Tag = Me.VSFlexGrid1.get_TextMatrix(lCount, PasswordGrid.EnumPasswordGridInfoColumns.colDynamicFieldID)

                    .Control = Me.VSFlexGrid1
                    ' A row that passes still forces a requery and a grid reload before the loop
                    ' moves on. So each passing row costs one full reload.
                    If .Validated(lCount) = True Then
                      'Rebind the grid to the data
                      Me.mrsGridData.Requery()
                      SubCategoryID(Me.mlSubCategoryID, Me.mlCategoryID, True)
                    Else
                      Me.VSFlexGrid1.TopRow = 1
                      ' Highlights the failing row from the dynamic field ID column across to the
                      ' first entry column. Validation then stops at this first failure and
                      ' Validate returns False.
                      Me.VSFlexGrid1.Select(lCount, PasswordGrid.EnumPasswordGridInfoColumns.colDynamicFieldID, lCount, PasswordGrid.EnumPasswordGridInfoColumns.coleditable)

                      Me.mrsGridData.Requery()
                      SubCategoryID(Me.mlSubCategoryID, Me.mlCategoryID, True)

                      ' This restores the same pending IDs after the reload. They stay queued, and
                      ' the next Validate recalculates them. On failure, the list is not cleared
                      ' further down, because PROC_EXIT is reached directly.
                      mcolDynFieldIDsToCalc = New ClsCalculationIDS
                      Dim ii As Integer
                      For ii = 1 To coliDynFieldIDsToCalc.Count
                        mcolDynFieldIDsToCalc.Add(coliDynFieldIDsToCalc.Item(ii).DynamicFieldID, coliDynFieldIDsToCalc.Item(ii).CalcType, coliDynFieldIDsToCalc.Item(ii).Calculation)
                      Next
                      bSuccess = False
                      Exit For
                    End If
                  End If
                End With
              Next lCount
            End If

          End With 'objCalc

          ' On a failed validation, the status bar requery is skipped and the pending list is
          ' kept.
          If Not bSuccess Then
            GoTo PROC_EXIT
          End If

          'STEP 2: Requery the grid data

          Cursor.Current = Cursors.WaitCursor
          FrmMain.SbStatusBar.Items.Item(0).Text = TranslationHelper.TranslateIfNecessary("Loading grid data into memory...")
          FrmMain.SbStatusBar.Refresh()

          'Requery the grid data recordset
          Dim lTimer As Integer
          ' Start time is seconds since midnight, rounded to a whole number by CInt. For example,
          ' a start at 100.6 s is stored as 101, and a finish at 102.3 s is shown as 1.3.
          lTimer = CInt(System.DateTime.Now.TimeOfDay.TotalSeconds)
          Me.mrsGridData.Requery()
          FrmMain.SbStatusBar.Items.Item(0).Text = String.Format(TranslationHelper.TranslateIfNecessary("Time to load grid data: {0}"), System.DateTime.Now.TimeOfDay.TotalSeconds - lTimer)
          FrmMain.SbStatusBar.Refresh()

        End If
        ' Reached only on success. It clears the pending list even when it held no IDs.
        mcolDynFieldIDsToCalc = Nothing
      End If

    End If

    objCalc = Nothing
PROC_EXIT:
    Cursor.Current = Cursors.Default
    Validate = bSuccess

    Exit Function

PROC_ERR:
    Cursor.Current = Cursors.Default
    RecordError((Err.Description & vbCrLf & "Source: " & Err.Source), vbCritical)
    bSuccess = False
    On Error Resume Next
    ' The rollback runs under On Error Resume Next, so any error it raises is ignored before
    ' exiting.
    UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.RollbackTrans()
    GoTo PROC_EXIT
    Resume Next
  End Function

  '------------------------------------------------------------------------------------
  '         Name: MnuCopy_Click()
  'Date Created  : 7/7/99
  '  Description : Copies the selected data to the clipboard
  '    Parameters: None
  '       Return : None
  '------------------------------------------------------------------------------------
  Public Sub MnuCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuCopy.Click
    ' The clipboard is cleared first, so copying an empty selection leaves it empty. The grid
    ' takes precedence over the notes when it is visible.
    My.Computer.Clipboard.Clear()
    If Me.VSFlexGrid1.Visible Then
      If Me.VSFlexGrid1.Clip <> "" Then My.Computer.Clipboard.SetText(Me.VSFlexGrid1.Clip)
    ElseIf Me.RichTextBox1.Visible Then
      If Me.RichTextBox1.SelectedText <> "" Then My.Computer.Clipboard.SetText(Me.RichTextBox1.SelectedText)
    End If
  End Sub

  Public Sub MnuCut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuCut.Click
    Dim lLeft As Integer
    Dim PasswordGridInfoColumns As PasswordGrid.EnumPasswordGridInfoColumns
    Dim lTop As Integer
    Dim lBottom As Integer
    If Me.VSFlexGrid1.Visible Then
      ' Cut does nothing when the grid is locked, the licence has expired, or the current row's
      ' heading column (0) reads "True", as Paste does.
      If Not (Me.mbLocked Or Me.mbLicenseExpired Or Me.VSFlexGrid1.get_TextMatrix(Me.VSFlexGrid1.Row, PasswordGrid.EnumPasswordGridInfoColumns.colHeading) = "True") Then
        If Me.VSFlexGrid1.Clip <> "" Then My.Computer.Clipboard.SetText(Me.VSFlexGrid1.Clip)
        ' Only the cursor cell is emptied, even when the clipboard received a wider selection.
        Me.VSFlexGrid1.set_Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, Me.VSFlexGrid1.Row, Me.VSFlexGrid1.Col, "")
        ' The second output receives the selection's left column, despite the variable's name.
        Me.VSFlexGrid1.GetSelection(lTop, PasswordGridInfoColumns, lBottom, lLeft)
        ' Runs the after-edit logic for the selection's top-left cell, as though the user had
        ' typed the blank value.
        VSFlexGrid1_AfterEdit(Me.VSFlexGrid1, New C1.Win.C1FlexGrid.RowColEventArgs(lTop, CInt(PasswordGridInfoColumns)))
      End If
    ElseIf Me.RichTextBox1.Visible And Not Me.mbLocked And Not Me.mbLicenseExpired Then
      If Me.RichTextBox1.SelectedText <> "" Then My.Computer.Clipboard.SetText(Me.RichTextBox1.SelectedText)
      ' Text is removed only after it has been copied, and only when the notes are unlocked and
      ' the licence is current.
      Me.RichTextBox1.SelectedText = ""
    End If
  End Sub
  '------------------------------------------------------------------------------------
  '         Name: MnuEvenSplitAll_Click()
  'Date Created  : 1/07/99
  '  Description : Splits the remaining money on the grid into the remaining blank cells
  '                and  returns any excess to the bank balance cell
  '    Parameters: None
  '       Return : None
  '------------------------------------------------------------------------------------
  Public Sub MnuEvenSplitAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuEvenSplitAll.Click
    evenSplitRow(3, Me.VSFlexGrid1.Rows - 1)
  End Sub
  '------------------------------------------------------------------------------------
  '         Name: MnuEvenSplitThisRow_Click()
  'Date Created  : 1/07/99
  '  Description : Splits the remaining money on the grid into the remaining blank cells
  '                and  returns any excess to the bank balance cell for the selected
  '                row only
  '    Parameters: None
  '       Return : None
  '------------------------------------------------------------------------------------
  Public Sub MnuEvenSplitThisRow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuEvenSplitThisRow.Click
    With Me.VSFlexGrid1
      ' Splits only the row under the cursor; the menu item above passes row 3 and the last row
      ' instead.
      evenSplitRow(.Row, 0)
    End With
  End Sub
#End Region
End Class
