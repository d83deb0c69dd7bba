Imports System.Globalization
Imports ElriDor

Partial Friend Class FrmYear
	Inherits System.Windows.Forms.Form
	
	Private Enum eTopmostTabs
		eGeneral = 0
		eFinancial = 1
		eLivestock = 2
		eFeed = 3
		eLandAndAdjustments = 4
		eCashflow = 5
		eReports = 6
		eFirstSectionTab = 1
		eLastSectionTab = 6
	End Enum

    'The unique identifiers for fields in the dynamic_field dbtable -

    Public Delegate Sub SavedEventHandler(ByVal liyear As Integer)

	'the path to the grids folder in the users area.
	Default Public ReadOnly Property GridTempSettingsPath(ByVal mlSubCategoryID As Integer) As String
		Get
			Dim lsSource As String
			'UPGRADE_WARNING: Couldn't resolve default property of object lsSource. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            lsSource = String.Empty
            On Error GoTo GridTempSettingsPathVB6_PROC_ERR

            ' Only the file name loses its "/": the data folder's own path may hold them (not Windows).
            lsSource = ClsGlobal.GetAppDataPath() & ("Grids\" & "Grid_Year_" & mlSubCategoryID.ToString & ".xml").Replace("/"c, "_"c)

            ''UPGRADE_WARNING: Couldn't resolve default property of object GridTempSettingsPath. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            GridTempSettingsPath = lsSource
GridTempSettingsPathVB6_PROC_EXIT:
            Exit Property

GridTempSettingsPathVB6_PROC_ERR:
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: GridtempSettingsPath " & Err.Source, MsgBoxStyle.Critical)
            Resume GridTempSettingsPathVB6_PROC_EXIT

        End Get
	End Property
	
	Public Property YearID() As Integer
		Get
			'UPGRADE_WARNING: Couldn't resolve default property of object YearID. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			YearID = mlYearID
		End Get
		Set(ByVal Value As Integer)
			mlYearID = Value
		End Set
	End Property
	
	
	Public ReadOnly Property Password(ByVal liindex As Integer) As String
		Get
			Dim lsPassword As String
            lsPassword = String.Empty
            On Error GoTo PasswordVB6_PROC_ERR

            lsPassword = UcPasswordGrid(liindex).Password
            Password = lsPassword
PasswordVB6_PROC_EXIT:
            Exit Property

PasswordVB6_PROC_ERR:
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: [Password] - " & Err.Source, MsgBoxStyle.Critical)
            Resume PasswordVB6_PROC_EXIT

        End Get
	End Property
	
	Public Property FirstPasswordGridSetup() As PasswordGrid
		Get
			'UPGRADE_WARNING: Couldn't resolve default property of object FirstPasswordGridSetup. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			FirstPasswordGridSetup = _firstPasswordGridSetup
		End Get
		Set(ByVal Value As PasswordGrid)
			_firstPasswordGridSetup = Value
		End Set
    End Property


    '************************************Framework Code*************************************************

#Region " Windows Form Designer generated code "
#End Region
	
	
	Private Function LoadComparisonYears(ByVal index As Integer) As Boolean
        'UPGRADE_NOTE: oRS was upgraded to oRS_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
        Dim oRS_Renamed As New ADODB.Recordset
        Dim oCMD As New ADODB.Command
        Dim x As Integer
        Dim iSelectionYear As Integer
        Dim pobjRS As ADODB.Recordset
        Dim lSubCategory As Integer
        On Error GoTo pErr1
        With oCMD
            .ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
            .CommandText = "ComparisonYears_Get"
        End With
        pobjRS = oCMD.Execute(, New Object() {mlYearID})
        'UPGRADE_WARNING: Couldn't resolve default property of object UcPasswordGrid(index).DisplayYears. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        UcPasswordGrid(index).DisplayYears = 10
        '10 is the max of rows that some one can select
        'UPGRADE_WARNING: Couldn't resolve default property of object UcPasswordGrid(index).SetYearFieldValue. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        With pobjRS
            x = 1
            UcPasswordGrid(index).SetYearFieldValue(0, x, ucYearControl.YearName, mlYearID)
            While Not .EOF
                x = x + 1
                iSelectionYear = pobjRS.Fields("SelectionYearID").Value
                If UcPasswordGrid(index).DisplayYears < x Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object UcPasswordGrid(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    UcPasswordGrid(index).DisplayYears = x
                End If
                'UPGRADE_WARNING: Couldn't resolve default property of object UcPasswordGrid().SetYearFieldValue. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                UcPasswordGrid(index).SetYearFieldValue(0, x, pobjRS.Fields("Name").Value, iSelectionYear)

                .MoveNext()
            End While

            .Close()
        End With
        'UPGRADE_NOTE: Object pobjRS may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
        pobjRS = Nothing
        'UPGRADE_WARNING: Couldn't resolve default property of object UcPasswordGrid().DisplayYears. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        UcPasswordGrid(index).DisplayYears = x
        Exit Function
pErr1:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: LoadComparisonYears " & Err.Source, MsgBoxStyle.Critical)
        Exit Function
    End Function
	
	
	Private Function LoadMonths(ByVal index As Integer) As Boolean
		
		Dim lyear As Integer
		Dim lmonth As Integer
		Dim t As Integer
        Dim oCalc As ClsCalculation
		
		On Error GoTo PErr1
        With UcPasswordGrid(index)
            'set the number of years for this locale to 15
            'UPGRADE_WARNING: Couldn't resolve default property of object UcPasswordGrid().DisplayYears. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            .DisplayYears = 14
            'first append the "Total" column to the front
            'UPGRADE_WARNING: Couldn't resolve default property of object UcPasswordGrid().SetYearFieldValue. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            .SetYearFieldValue(0, 1, "Total", 0)
            'get the yearStart from the calculation object - note this month is 1 to 12
            'Months go in columns two onwards (ie index 1 of names or 1 in the recordset)
            oCalc = New ClsCalculation
            With oCalc
                .YearID = Me.YearID
                .LocaleID = msLocaleID
                lyear = .YearStart
                For t = 1 To 12
                    'account for the start month of the year
                    lmonth = ((lyear + t) - 1) Mod 12
                    'make the month 12 instead of 0 to get the actual month name!
                    If lmonth = 0 Then
                        lmonth = 12
                    End If
                    'UPGRADE_WARNING: Couldn't resolve default property of object UcPasswordGrid().SetYearFieldValue. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    UcPasswordGrid(index).SetYearFieldValue(0, t + 1, DateTimeFormatInfo.CurrentInfo.GetAbbreviatedMonthName(lmonth), 0)
                Next t
            End With
            'now append the "Next Year" Column right at the back !
            'UPGRADE_WARNING: Couldn't resolve default property of object UcPasswordGrid().SetYearFieldValue. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            .SetYearFieldValue(0, 14, "Next Year", 0)
        End With
        Exit Function
PErr1:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: LoadMonths " & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Function
	
	Private Function FinishedStatus(ByVal index As Integer, ByVal bfinished As Boolean, ByVal iTabIndex As Integer) As Boolean
		On Error GoTo PErr1
		If bfinished Then
			'UPGRADE_WARNING: Couldn't resolve default property of object TabStripSide.ToolTipText. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			TabStripSide(index).TabPages.Item(iTabIndex).ToolTipText = "Finished"
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object TabStripSide.ToolTipText. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			TabStripSide(index).TabPages.Item(iTabIndex).ToolTipText = ""
		End If
		Exit Function
PErr1: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: FinishedStatus " & Err.Source, MsgBoxStyle.Critical)
		Resume Next
	End Function
	
	Private Function FinishedStatusForTopTabs(ByVal index As Integer, ByVal bFinished As Boolean, ByVal iTabIndex As Integer) As Boolean
        Dim liCount As Integer, iTabPageCount As Integer, i As Integer
		On Error GoTo PErr1
		If bFinished Then
			'UPGRADE_WARNING: Couldn't resolve default property of object TabStripTop.ToolTipText. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			TabStripTop(index).TabPages.Item(iTabIndex).ToolTipText = "Finished"
			'check if all subtabs of the tabstrip at index are finished
            liCount = 0
            iTabPageCount = TabStripTop(index).TabPages.Count
            For i = 0 To iTabPageCount - 1
                If TabStripTop(index).TabPages(i).ToolTipText = "Finished" Then
                    liCount = liCount + 1
                End If
            Next i
			If index < 4 Then
				If liCount = iTabPageCount - 1 Then
					'UPGRADE_WARNING: Couldn't resolve default property of object TabStripTop.ToolTipText. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					tprYear.TabPages.Item(index + 1).ToolTipText = "Finished"
				End If
            Else
                If liCount = iTabPageCount Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object TabStripTop.ToolTipText. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    tprYear.TabPages(index + 1).ToolTipText = "Finished"
                End If
				
			End If
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object TabStripTop.ToolTipText. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			TabStripTop(index).TabPages.Item(iTabIndex).ToolTipText = ""
			'UPGRADE_WARNING: Couldn't resolve default property of object TabStripTop.ToolTipText. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			tprYear.TabPages(index + 1).ToolTipText = ""
		End If
        Exit Function
PErr1:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: FinishedStatusForTopTabs " & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Function


    Private Function saveCashflowTaxSettings(ByVal index As Integer) As Boolean
        Dim oCalc As ClsCalculation, lMonth As Integer, dMonthArray As Double(), bConvertVal As Boolean

        On Error GoTo PErr

        ElriDorclsGlobal_definst.ADOGlobalConn.BeginTrans()

        dMonthArray = New Double(12) {}
        bConvertVal = False

        If mlSubCategoryID = GST_SETTINGS_SUBCATEGORY Then

            oCalc = New ClsCalculation

            With oCalc
                .LocaleID = msLocaleID
                .YearID = mlYearID

                'save the start financial year
                .SaveDynamicFieldData(START_FIN_YEAR_DYN_FLD_ID, UcPasswordGrid(index).StartFinancialYear)

                'Set Opening Balance
                .SaveDynamicFieldData(OPENING_BALANCE_DYN_FLD_ID, UcPasswordGrid(index).OpeningBalance, bConvertVal)

                'Attempt to default the Opening Bal GST CF to be the same as the Opening Bal.
                .SaveDynamicFieldData(OPENING_BAL_GST_CF_DYN_FLD_ID, UcPasswordGrid(index).OpeningBalance, bConvertVal)

                'Funds Received
                .SaveDynamicFieldData(FUNDS_RECEIVED_DYNFLD_ID, UcPasswordGrid(index).FundsReceived)

                'Payments Made
                .SaveDynamicFieldData(PAYMENTS_MADE_DYNFLD_ID, UcPasswordGrid(index).PaymentsMade)

                'Now save the moth data before performing the calcs
                For lMonth = 1 To 12
                    dMonthArray(lMonth - 1) = UcPasswordGrid(index).FinalReturnMonthGST(lMonth)
                Next lMonth

                'For month 13 change will save the opening balance
                dMonthArray(12) = 0.0#
                .SaveDynamicFieldMonthData(GST_MONTH_RETURN_DYNFLD_ID, dMonthArray, bConvertVal)
                .SaveDynamicFieldSingleMonth(GST_MONTH_RETURN_DYNFLD_ID, 12, dMonthArray(11), False)
                .SaveDynamicFieldSingleMonth(GST_MONTH_RETURN_DYNFLD_ID, 13, dMonthArray(12), False)

                'Now perform the GST calcs
                .UpdateAll()

                'As the opening balance value sets the value of the monthly change cells on the grid
                'we have to run the the opening balance category before the monthly change category
                'The opening balances calculations are labelled on the Dynamic_fields table as Calculation1 which equals 6960
                .CalculationIDs.Add(6960, BasDynamicField.EmCalculationType.emStandard, BasDynamicField.xDynoFields(BasDynamicField.xMap(6960)).Calculation(1))
                .CalculationIDs.Add(6960, BasDynamicField.EmCalculationType.emMonths, BasDynamicField.xDynoFields(BasDynamicField.xMap(6960)).Calculation(2))
                .CalculationIDs.Add(6960, BasDynamicField.EmCalculationType.emMonth12, BasDynamicField.xDynoFields(BasDynamicField.xMap(6960)).Calculation(3))
                .CalculationIDs.Add(6960, BasDynamicField.EmCalculationType.emMonth13, BasDynamicField.xDynoFields(BasDynamicField.xMap(6960)).Calculation(4))
                .DoCalculation(False, UcPasswordGrid(index), False, 0)
            End With

        ElseIf mlSubCategoryID = TAX_SETTINGS_SUBCATEGORY Then

            oCalc = New ClsCalculation

            With oCalc
                .LocaleID = msLocaleID
                .YearID = mlYearID

                'TAXATION !
                'Set Opening Balance (no need to do this for taxation - just save the monthly details)
                'Save the tax return months
                For lMonth = 1 To 12
                    dMonthArray(lMonth - 1) = UcPasswordGrid(index).FinalReturnMonthTAX(lMonth)
                Next lMonth
                dMonthArray(12) = TAX_BLANK_VAL
                .SaveDynamicFieldMonthData(TAX_MONTH_RETURN_DYNFLD_ID, dMonthArray)
                .SaveDynamicFieldSingleMonth(TAX_MONTH_RETURN_DYNFLD_ID, 12, dMonthArray(11))
                .SaveDynamicFieldSingleMonth(TAX_MONTH_RETURN_DYNFLD_ID, 13, dMonthArray(12))

                'Now save the % of total tax values for those months
                For lMonth = 1 To 13
                    dMonthArray(lMonth - 1) = UcPasswordGrid(index).PaymentPercentage(lMonth)
                Next lMonth
                .SaveDynamicFieldMonthData(TAX_MONTH_PERCENT_DYNFLD_ID, dMonthArray)
                .SaveDynamicFieldSingleMonth(TAX_MONTH_PERCENT_DYNFLD_ID, 12, dMonthArray(11))
                .SaveDynamicFieldSingleMonth(TAX_MONTH_PERCENT_DYNFLD_ID, 13, dMonthArray(12))
            End With

            With oCalc
                .UpdateAll()
                .CalculationIDs.Add(6871, BasDynamicField.EmCalculationType.emMonths, BasDynamicField.xDynoFields(BasDynamicField.xMap(6871)).Calculation(2))
                .CalculationIDs.Add(6871, BasDynamicField.EmCalculationType.emMonth12, BasDynamicField.xDynoFields(BasDynamicField.xMap(6871)).Calculation(3))
                .CalculationIDs.Add(6871, BasDynamicField.EmCalculationType.emMonth13, BasDynamicField.xDynoFields(BasDynamicField.xMap(6871)).Calculation(4))
                .DoCalculation(False, UcPasswordGrid(index))
            End With

        End If

        If Not oCalc Is Nothing Then
            oCalc = Nothing
        End If

        ElriDorclsGlobal_definst.ADOGlobalConn.CommitTrans()
        UcPasswordGrid(index - 1).RsGridData.Requery()
        Exit Function

PErr:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: [SaveCashFlowSettings] - " & Err.Source, MsgBoxStyle.Critical)
        ElriDorclsGlobal_definst.ADOGlobalConn.RollbackTrans()
        On Error GoTo 0

    End Function

    Private Sub ucYearControl_ChangePassword(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ucYearControl.ChangePassword

        '//Changes the password for section 1
        Dim lobjFrmChangePassword As FrmChangePassword
        On Error GoTo ErrorTrap

        lobjFrmChangePassword = New FrmChangePassword
        'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs.Fields().Value. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        lobjFrmChangePassword.Password = mADOrs.Fields("PasswordS1").Value
        lobjFrmChangePassword.Text = "Change General-Financial Section Password"
        lobjFrmChangePassword.ShowDialog()
        If lobjFrmChangePassword.OK Then
            'UPGRADE_WARNING: Couldn't resolve default property of object UcPasswordGrid().Password. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            UcPasswordGrid(0).Password = lobjFrmChangePassword.Password
            mADOrs.Fields("PasswordS1").Value = lobjFrmChangePassword.Password
            mADOrs.UpdateBatch(ADODB.AffectEnum.adAffectAll)
        End If
        'UPGRADE_NOTE: Object lobjFrmChangePassword may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
        lobjFrmChangePassword = Nothing
        Exit Sub
ErrorTrap:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: ucPasswordGrid_ChangePassword " & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Sub

    Private Sub ucYearControl_NeedSaveAndRunAllCalcs(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ucYearControl.NeedSaveAndRunAllCalcs
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ElriDorclsGlobal_definst.LoadDynamicFieldYearValues(mlYearID)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Call CmdOK_Click(Me, New System.EventArgs())
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Call CmdRunall_Click(Me, New System.EventArgs())
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub ucYearControl_PasswordEntered(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ucYearControl.PasswordEntered
        'unlocks the grid for editing - the variable is used in the grid control
        '  so that it can set up the properties appropriately
        On Error GoTo ErrorTrap
        'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs.Fields().Value. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        'UPGRADE_WARNING: Couldn't resolve default property of object UcPasswordGrid().PasswordOK. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        UcPasswordGrid(0).PasswordOK = (ucYearControl.Password = mADOrs.Fields("PasswordS1").Value)
        Exit Sub
ErrorTrap:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: ucPasswordGrid_PasswordEntered " & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Sub

    Public Shared ReadOnly Property YearSQL(ByVal lyearid As Integer) As String
        Get
            Return "Select * From Year_WithLicenseType where [Year].ID =" & lyearid
        End Get

    End Property


End Class
