Partial Friend Class FrmYearAreaDetail
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Private WithEvents _txtField_1 As System.Windows.Forms.TextBox
    Private WithEvents _xlabels_31 As System.Windows.Forms.Label
    Private WithEvents _txtField_2 As System.Windows.Forms.TextBox
    Private WithEvents txtEffectiveYoung As System.Windows.Forms.TextBox
    Private WithEvents txtEffectiveMilking As System.Windows.Forms.TextBox
    Sub InitializeLblOther()
        ' Only slot 10 is filled, so the array must have at least 11 slots.
        Me.LblOther(10) = _lblOther_10
    End Sub
    Sub InitializeChkOtherProductType1()
        Me.ChkOtherProductType1(1) = _chkOtherProductType1_1
        Me.ChkOtherProductType1(2) = _chkOtherProductType1_2
        Me.ChkOtherProductType1(3) = _chkOtherProductType1_3
    End Sub
    Sub InitializeTxtTotals()
        ' Slot 0 holds no control. Code walking TxtTotals must start at 1 or skip Nothing.
        Me.TxtTotals(0) = Nothing
        Me.TxtTotals(1) = _txtTotals_1
        Me.TxtTotals(2) = _txtTotals_2
        Me.TxtTotals(3) = _txtTotals_3
        Me.TxtTotals(4) = _txtTotals_4
        Me.TxtTotals(5) = _txtTotals_5
        Me.TxtTotals(6) = _txtTotals_6
        Me.TxtTotals(7) = _txtTotals_7
        Me.TxtTotals(8) = _txtTotals_8
        Me.TxtTotals(9) = _txtTotals_9
        Me.TxtTotals(10) = _txtTotals_10
        Me.TxtTotals(11) = _txtTotals_11
        Me.TxtTotals(12) = _txtTotals_12
        Me.TxtTotals(13) = _txtTotals_13
    End Sub
    Sub InitializeTxtField()
        ' Slot layout as Load fills it: 0 mdAreaTotalFM, 1 mdAreaDairyYGAdj, 2 mdAreaDairyTE, 3
        ' mdAreaDairyNE. Then EF/NE pairs follow: sheep 4/5, beef 6/7, first other type 8/9,
        ' second other type 10/11, crop 12/13, sheep-beef 14/15. Slots 16/17 hold the sheep-beef
        ' percentages. Dairy EF and YG use txtEffectiveMilking and txtEffectiveYoung instead.
        Me.TxtField(0) = _txtField_0
        Me.TxtField(1) = _txtField_1
        Me.TxtField(2) = _txtField_2
        Me.TxtField(3) = _txtField_3
        Me.TxtField(4) = _txtField_4
        Me.TxtField(5) = _txtField_5
        Me.TxtField(6) = _txtField_6
        Me.TxtField(7) = _txtField_7
        Me.TxtField(8) = _txtField_8
        Me.TxtField(9) = _txtField_9
        Me.TxtField(10) = _txtField_10
        Me.TxtField(11) = _txtField_11
        Me.TxtField(12) = _txtField_12
        Me.TxtField(13) = _txtField_13
        ' Uses the same index as ChkFarmType(C_SHEEPBeef), so the check box and its area box share
        ' one code.
        Me.TxtField(C_SHEEPBeef) = _txtField_14
        Me.TxtField(15) = _txtField_15
        Me.TxtField(16) = _txtField_16
        Me.TxtField(17) = _txtField_17
    End Sub
    Sub InitializeXlabels()
        Me.Xlabels(0) = _xlabels_0
        Me.Xlabels(1) = _xlabels_1
        Me.Xlabels(2) = _xlabels_2
        Me.Xlabels(3) = _xlabels_3
        Me.Xlabels(4) = _xlabels_4
        Me.Xlabels(5) = _xlabels_5
        Me.Xlabels(6) = _xlabels_6
        Me.Xlabels(7) = _xlabels_7
        Me.Xlabels(8) = _xlabels_8
        Me.Xlabels(9) = _xlabels_9
        Me.Xlabels(10) = _xlabels_10
        Me.Xlabels(11) = _xlabels_11
        Me.Xlabels(12) = _xlabels_12
        Me.Xlabels(13) = _xlabels_13
        Me.Xlabels(C_SHEEPBeef) = _xlabels_14
        Me.Xlabels(15) = _xlabels_15
        Me.Xlabels(16) = _xlabels_16
        Me.Xlabels(17) = _xlabels_17
        Me.Xlabels(18) = _xlabels_18
        Me.Xlabels(19) = _xlabels_19
        Me.Xlabels(20) = _xlabels_20
        Me.Xlabels(21) = _xlabels_21
        Me.Xlabels(22) = _xlabels_22
        Me.Xlabels(23) = _xlabels_23
        Me.Xlabels(24) = _xlabels_24
        Me.Xlabels(25) = _xlabels_25
        Me.Xlabels(26) = _xlabels_26
        Me.Xlabels(27) = _xlabels_27
        Me.Xlabels(28) = _xlabels_28
        Me.Xlabels(29) = _xlabels_29
        Me.Xlabels(30) = _xlabels_30
        Me.Xlabels(31) = _xlabels_31
    End Sub
    Sub InitializeChkFarmType()
        ' Indices are enterprise codes, not positions: 1 dairy, 2 sheep, 3 beef, 4 first other
        ' type, 6 second other type, 7 crop, 14 sheep-beef. These match the digits in
        ' _initialStockTypes. Slots 0, 5 and 8 to 13 stay Nothing, so loops over this array must
        ' skip empty slots.
        Me.ChkFarmType(1) = _chkFarmType_1
        Me.ChkFarmType(2) = _chkFarmType_2
        Me.ChkFarmType(3) = _chkFarmType_3
        Me.ChkFarmType(4) = _chkFarmType_4
        Me.ChkFarmType(6) = _chkFarmType_6
        Me.ChkFarmType(7) = _chkFarmType_7
        Me.ChkFarmType(C_SHEEPBeef) = _chkFarmType_14
    End Sub
    Sub InitializeLine1()
        Me.Line1(0) = _Line1_0
        Me.Line1(1) = _Line1_1
        Me.Line1(2) = _Line1_2
        Me.Line1(3) = _Line1_3
        Me.Line1(4) = _Line1_4
    End Sub
    Sub InitializeLine2()
        Me.Line2(0) = _Line2_0
        Me.Line2(1) = _Line2_1
        Me.Line2(2) = _Line2_2
        Me.Line2(3) = _Line2_3
        Me.Line2(4) = _Line2_4
        Me.Line2(5) = _Line2_5
        Me.Line2(6) = _Line2_6
        Me.Line2(7) = _Line2_7
        ' Slot 8 holds no control.
        Me.Line2(9) = _Line2_9
        Me.Line2(10) = _Line2_10
    End Sub
    Sub InitializeLblOther2()
        ' Only slot 30 is filled, so the array must have at least 31 slots.
        Me.LblOther2(30) = _lblOther2_30
    End Sub
    Sub InitializeChkOtherProductType2()
        Me.ChkOtherProductType2(1) = _chkOtherProductType2_1
        Me.ChkOtherProductType2(2) = _chkOtherProductType2_2
        Me.ChkOtherProductType2(3) = _chkOtherProductType2_3
    End Sub
#End Region 
	
	''' <summary>
	''' Text changes made while the components are being set up are ignored. The
	''' SelectedIndexChanged handler below has no such guard.
	''' </summary>
	Private Sub CboOtherType_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboOtherType.TextChanged
		If Not isInitializingComponent Then
			mbDataChanged = True
		End If
	End Sub
	'UPGRADE_WARNING: Event CboOtherType.SelectedIndexChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub CboOtherType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboOtherType.SelectedIndexChanged
		' Also fires while FillListbox fills the list during Load. Load clears the flag at the
		' end.
		mbDataChanged = True
	End Sub
	
	Private Sub CboOther2Type_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboOther2Type.TextChanged
		If Not isInitializingComponent Then
			mbDataChanged = True
		End If
	End Sub
	'UPGRADE_WARNING: Event CboOther2Type.SelectedIndexChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub CboOther2Type_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboOther2Type.SelectedIndexChanged
		
		mbDataChanged = True
	End Sub
	
	''' <summary>
	''' Any tick or untick marks the form changed, including the ticks Load sets from the stored
	''' flags.
	''' </summary>
	Private Sub ChkOtherProductType1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkOtherProductType1_1.CheckStateChanged, _chkOtherProductType1_2.CheckStateChanged, _chkOtherProductType1_3.CheckStateChanged
		mbDataChanged = True
	End Sub
	
	Private Sub ChkOtherProductType2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkOtherProductType2_1.CheckStateChanged, _chkOtherProductType2_2.CheckStateChanged, _chkOtherProductType2_3.CheckStateChanged
		mbDataChanged = True
	End Sub

	'UPGRADE_WARNING: Event frmYearAreaDetail.Load may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub frmYearAreaDetail_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Any failure jumps to EventErr, which logs it and resumes at EventExit. Every step still
		' pending is then skipped, including clearing mbLoading and mbDataChanged, the title
		' suffix and TranslateFormText.
		On Error GoTo EventErr
		
        ' Saved first so both the normal exit and the error exit can restore it.
        mpcMousePointer = Me.Cursor
		Dim formatProvider As System.Globalization.CultureInfo

		' Builds one digit per enterprise present when the form opens, always in this order:
		' dairy, sheep, beef, crop, other, other 2. Sheep-beef adds no digit. For example, dairy,
		' sheep and crop give "127", and dairy, crop and other give "174". The field is appended
		' to, never reset.
		If mbDairy Then
			_initialStockTypes &= (1).ToString()
		End If
		If mbSheep Then
			_initialStockTypes &= (2).ToString()
		End If
		If mbbBeef Then
			_initialStockTypes &= (3).ToString()
		End If
		If mbCrop Then
			_initialStockTypes &= (7).ToString()
		End If
		If mbOther Then
			_initialStockTypes &= (4).ToString()
		End If
		If mbOther2 Then
			_initialStockTypes &= (6).ToString()
		End If
		
		' One recordset serves both lists, opened static and read-only. It is closed after each
		' fill because an open ADO Recordset cannot be opened again.
		mADOrs = New ADODB.Recordset
		mADOrs.Open(CSQL_OTHER, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly, ADODB.CommandTypeEnum.adCmdText)
		BasStartup.FillListbox(CboOtherType, mADOrs, miAreaOtherID, False, "")
		mADOrs.Close()
		
		mADOrs.Open(CSQL_OTHER2, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly, ADODB.CommandTypeEnum.adCmdText)
		mADOrs.Requery()
		BasStartup.FillListbox(CboOther2Type, mADOrs, miAreaOther2ID, False, "")
		mADOrs.Close()
		
		' Set only after both lists are filled, so list events raised during filling see mbLoading
		' as False. It stays True until every box and check state below has been set.
		mbLoading = True
		
		formatProvider = ElriDor.ClsGlobal.ConstFormatProviderForDisplay
		With TxtField(0)
			'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			.Text = String.Format(formatProvider, C_FORMAT_STR, mdAreaTotalFM)
		End With
		With txtEffectiveMilking
			'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			.Text = String.Format(formatProvider, C_FORMAT_STR, mdAreaDairyEF)
		End With
		With txtEffectiveYoung
			'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			.Text = String.Format(formatProvider, C_FORMAT_STR, mdAreaDairyYG)
		End With
		With TxtField(1)
			'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			.Text = String.Format(formatProvider, C_FORMAT_STR, mdAreaDairyYGAdj)
		End With
		With TxtField(2)
			'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			.Text = String.Format(formatProvider, C_FORMAT_STR, mdAreaDairyTE)
		End With
		With TxtField(3)
			'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			.Text = String.Format(formatProvider, C_FORMAT_STR, mdAreaDairyNE)
		End With
		With TxtField(C_SHEEPBeef)
			.Text = String.Format(formatProvider, C_FORMAT_STR, mdAreaSheepBeefEF)
		End With
		With TxtField(15)
			.Text = String.Format(formatProvider, C_FORMAT_STR, mdAreaSheepBeefNE)
		End With
        ' Percentages show two decimals instead of one. For example, 0.456 shows as 0.46.
        With TxtField(16)
            .Text = String.Format(formatProvider, "{0:0.00}", mdAreaSheepBeefPercentEF)
        End With
        With TxtField(17)
            .Text = String.Format(formatProvider, "{0:0.00}", mdAreaSheepBeefPercentNE)
        End With
		With TxtField(4)
			'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			.Text = String.Format(formatProvider, C_FORMAT_STR, mdAreaSheepEF)
		End With
		With TxtField(5)
			'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			.Text = String.Format(formatProvider, C_FORMAT_STR, mdAreaSheepNE)
		End With
		With TxtField(6)
			'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			.Text = String.Format(formatProvider, C_FORMAT_STR, mdAreaBeef_EF)
		End With
		With TxtField(7)
			'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			.Text = String.Format(formatProvider, C_FORMAT_STR, mdAreaBeef_NE)
		End With
		With TxtField(8)
			'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			.Text = String.Format(formatProvider, C_FORMAT_STR, mdAreaOtherEF)
		End With
		With TxtField(9)
			'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			.Text = String.Format(formatProvider, C_FORMAT_STR, mdAreaOtherNE)
		End With
		With TxtField(10)
			'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			.Text = String.Format(formatProvider, C_FORMAT_STR, mdAreaOther2EF)
		End With
		With TxtField(11)
			'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			.Text = String.Format(formatProvider, C_FORMAT_STR, mdAreaOther2NE)
		End With
		
		With TxtField(12)
			'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			.Text = String.Format(formatProvider, C_FORMAT_STR, mdAreaCropEF)
		End With
		With TxtField(13)
			'UPGRADE_WARNING: Format has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			.Text = String.Format(formatProvider, C_FORMAT_STR, mdAreaCropNE)
		End With
		' Editable mode: each check box follows its stored flag, and a type's fields are unlocked
		' only when its box is ticked.
		If mbEditable Then
			'Set crop types
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(1).CheckState. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(1).CheckState = If(mbDairy, CheckState.Checked, CheckState.Unchecked)
			' The CheckState value is passed directly here, while the other types use CInt. Both
			' pass 0 for unticked and 1 for ticked.
			enabledFields(1, ChkFarmType(1).CheckState, False)
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(C_SHEEPBeef).CheckState. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(C_SHEEPBeef).CheckState = If(mbSheepBeef, CheckState.Checked, CheckState.Unchecked)
			enabledFields(C_SHEEPBeef, CInt(ChkFarmType(C_SHEEPBeef).CheckState), False)
			' If SheepBeef is checked, disable Sheep and Beef
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkFarmType(C_SHEEPBeef).CheckState. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			If ChkFarmType(C_SHEEPBeef).CheckState = 1 Then
				ChkFarmType(2).Enabled = False
                ChkFarmType(3).Enabled = False
			End If
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(2).CheckState. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(2).CheckState = If(mbSheep, CheckState.Checked, CheckState.Unchecked)
			' don't uncheck it, just disable the fields, if SheepBeef is checked
			If mbSheepBeef And mbSheep Then
				' Passing 0 instead of the check state keeps the sheep fields locked while
				' sheep-beef is ticked, and leaves mbSheep and the tick as they were.
				enabledFields(2, 0, False)
			Else
				enabledFields(2, CInt(ChkFarmType(2).CheckState), False)
			End If
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(3).CheckState. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(3).CheckState = If(mbbBeef, CheckState.Checked, CheckState.Unchecked)
			' don't uncheck it, just disable the fields, if SheepBeef is checked
			If mbSheepBeef And mbbBeef Then
				' Same rule as for sheep: beef fields stay locked under sheep-beef, but the tick
				' and mbbBeef are kept.
				enabledFields(3, 0, False)
			Else
				enabledFields(3, CInt(ChkFarmType(3).CheckState), False)
			End If
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(4).CheckState. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(4).CheckState = If(mbOther, CheckState.Checked, CheckState.Unchecked)
			enabledFields(4, CInt(ChkFarmType(4).CheckState), False)
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(6).CheckState. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(6).CheckState = If(mbOther2, CheckState.Checked, CheckState.Unchecked)
			enabledFields(6, CInt(ChkFarmType(6).CheckState), False)
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(7).CheckState. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(7).CheckState = If(mbCrop, CheckState.Checked, CheckState.Unchecked)
			enabledFields(7, CInt(ChkFarmType(7).CheckState), False)
			
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkOtherProductType1(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkOtherProductType1(1).CheckState = If(mbAreaOtherProd1Meat, CheckState.Checked, CheckState.Unchecked)
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkOtherProductType1(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkOtherProductType1(2).CheckState = If(mbAreaOtherProd1Milk, CheckState.Checked, CheckState.Unchecked)
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkOtherProductType1(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkOtherProductType1(3).CheckState = If(mbAreaOtherProd1Fibr, CheckState.Checked, CheckState.Unchecked)
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkOtherProductType2(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkOtherProductType2(1).CheckState = If(mbAreaOtherProd2Meat, CheckState.Checked, CheckState.Unchecked)
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkOtherProductType2(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkOtherProductType2(2).CheckState = If(mbAreaOtherProd2Milk, CheckState.Checked, CheckState.Unchecked)
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkOtherProductType2(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkOtherProductType2(3).CheckState = If(mbAreaOtherProd2Fibr, CheckState.Checked, CheckState.Unchecked)
			
		Else
			' set crop types
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkFarmType(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(1).CheckState = If(mbDairy, CheckState.Checked, CheckState.Unchecked)
			' Read-only mode: the boxes still show the stored flags, but passing 0 keeps each
			' type's fields locked. Sheep-beef is the exception and gets its own check state.
			enabledFields(1, 0, False)
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(1). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(1).Enabled = False
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(C_SHEEPBeef).CheckState. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(C_SHEEPBeef).CheckState = If(mbSheepBeef, CheckState.Checked, CheckState.Unchecked)
			enabledFields(C_SHEEPBeef, CInt(ChkFarmType(C_SHEEPBeef).CheckState), False)
            ChkFarmType(C_SHEEPBeef).Enabled = True
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(2).CheckState = If(mbSheep, CheckState.Checked, CheckState.Unchecked)
			If mbSheepBeef And mbSheep Then
				enabledFields(2, 0, False)
			Else
				enabledFields(2, CInt(ChkFarmType(2).CheckState), False)
			End If
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(2). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(2).Enabled = ChkFarmType(2).CheckState = System.Windows.Forms.CheckState.Checked
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(3).CheckState = If(mbbBeef, CheckState.Checked, CheckState.Unchecked)
			If mbSheepBeef And mbbBeef Then
				enabledFields(3, 0, False)
			Else
				enabledFields(3, CInt(ChkFarmType(3).CheckState), False)
			End If
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(3). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(3).Enabled = ChkFarmType(3).CheckState = System.Windows.Forms.CheckState.Checked
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(4).CheckState = If(mbOther, CheckState.Checked, CheckState.Unchecked)
			enabledFields(4, 0, False)
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(4). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(4).Enabled = False
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(6). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(4).Enabled = False
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(7). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(4).Enabled = False
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(4). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(4).Enabled = False
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(6).CheckState = If(mbOther2, CheckState.Checked, CheckState.Unchecked)
			enabledFields(6, 0, False)
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(6). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(6).Enabled = False
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(7).CheckState = If(mbCrop, CheckState.Checked, CheckState.Unchecked)
			enabledFields(7, 0, False)
			'UPGRADE_WARNING: Couldn't resolve default property of object chkFarmType(7). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkFarmType(7).Enabled = False
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkOtherProductType1(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkOtherProductType1(1).CheckState = If(mbAreaOtherProd1Meat, CheckState.Checked, CheckState.Unchecked)
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkOtherProductType1(1). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkOtherProductType1(1).Enabled = False
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkOtherProductType1(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkOtherProductType1(2).CheckState = If(mbAreaOtherProd1Milk, CheckState.Checked, CheckState.Unchecked)
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkOtherProductType1(2). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkOtherProductType1(2).Enabled = False
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkOtherProductType1(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkOtherProductType1(3).CheckState = If(mbAreaOtherProd1Fibr, CheckState.Checked, CheckState.Unchecked)
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkOtherProductType1(3). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkOtherProductType1(3).Enabled = False
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkOtherProductType2(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkOtherProductType2(1).CheckState = If(mbAreaOtherProd2Meat, CheckState.Checked, CheckState.Unchecked)
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkOtherProductType2(1). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkOtherProductType2(1).Enabled = False
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkOtherProductType2(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkOtherProductType2(2).CheckState = If(mbAreaOtherProd2Milk, CheckState.Checked, CheckState.Unchecked)
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkOtherProductType2(2). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkOtherProductType2(2).Enabled = False
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkOtherProductType2(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkOtherProductType2(3).CheckState = If(mbAreaOtherProd2Fibr, CheckState.Checked, CheckState.Unchecked)
			'UPGRADE_WARNING: Couldn't resolve default property of object ChkOtherProductType2(3). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ChkOtherProductType2(3).Enabled = False
			
			setFieldFormat(TxtField(0), 0, False)
			' With Cancel hidden, OK is the only button left in read-only mode.
			CmdCancel.Visible = False
            CmdOK.Text = "OK"
		End If
		
		setHaAcCaptions()
		
		mbLoading = False
		' Setting list contents and check states above raises the change handlers.
		' SelectedIndexChanged and the product check boxes are not guarded, so the flag is cleared
		' here. Only edits made after Load count as changes.
		mbDataChanged = False
		UpgradeSupport.ElriDorclsGlobal_definst.SetHelpText(Me, ToolTip1, ElriDor.TranslationHelper.GetEnglishSpanishTranslations())
		' Frame1 must already be disabled before Load runs for the suffix to appear. The suffix is
		' added before TranslateFormText runs.
		If Frame1.Enabled = False Then
			Me.Text = Me.Text & " - Password Locked"
		End If
		
		TranslateFormText()
EventExit:
		' The error path sets the default cursor and then resumes here, so the cursor saved on
		' entry is what remains on both exits.
		Me.Cursor = mpcMousePointer
		Exit Sub
EventErr: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume EventExit
		Resume Next
	End Sub

End Class
