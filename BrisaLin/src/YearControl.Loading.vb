Imports ElriDor
Imports ElriDor.ClsGlobal

Partial Public Class YearControl
	Inherits System.Windows.Forms.UserControl

	'**********************************************************
	'Method: LoadRecord
	'
	'Created: ? once upon a time
	'
	'Description:	Load data into the controls on the form.

	'
	'Modified: 10.8.04 adjust for Farm rather than User area details. Use
	'           ConstFormatProviderForDisplay for all date displays, and
	'           ConstFormatProviderForYear for the Year combo
	'           Add period to 'Currency Rate'
	'**********************************************************
	Public Function LoadRecord(ByVal iYearId As Integer) As Boolean

		' Any failure jumps to ErrHand, which logs it, restores the cursor and returns False.
		' LoadRecord returns True only when the end is reached.
		On Error GoTo ErrHand
		Dim sUser, sSQL As String
		Dim rsUser As ADODB.Recordset
		Dim x As Integer
		Dim sCulture As System.Globalization.CultureInfo
		Dim calcYearStart As Integer
		Dim decCurrencyConversionRate As Decimal
		Dim Cursor As System.Windows.Forms.Cursor
		Dim i As Integer
		Dim cCalculator As ClsCalculation
		Dim objListItem As ClsListItem

		Cursor = System.Windows.Forms.Cursor.Current
		'UPGRADE_WARNING: Screen property System.Windows.Forms.Cursor.Current has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		' Box 6 starts disabled. Only checkOriginalLicenseType can enable it again.
		Me.ChkCheckboxes(6).Enabled = False

		LoadRecord = False

		rsUser = New ADODB.Recordset
		calcYearStart = 7 'Default July 7

		With mADOrs
			If Mode <> EmEditMode.emNew Then
				If Not .EOF Then
					TxtFields(0).Text = TranslationHelper.TranslateIfNecessary(.Fields("Name").Value & "")
					' The string is converted to Decimal. A year outside the spinner's Minimum and
					' Maximum throws and ends the load through ErrHand.
					UpYear.Value = .Fields("Year").Value & ""
					TxtFields(2).Text = TranslationHelper.TranslateIfNecessary(.Fields("Franchise").Value & "")
					TxtFields(3).Text = TranslationHelper.TranslateIfNecessary(.Fields("Consultant").Value & "")
					TxtFields(4).Text = TranslationHelper.TranslateIfNecessary(.Fields("Description").Value & "")
					OptActual(0).Checked = .Fields("Actual").Value
					OptActual(1).Checked = Not .Fields("Actual").Value
					OptPhysFinancial(0).Checked = .Fields("LongAccountsFlag").Value
					' Derived from the first option so exactly one of the pair is checked.
					OptPhysFinancial(1).Checked = Not OptPhysFinancial(0).Checked
					ChkCheckboxes(1).Checked = .Fields("Calculated").Value
					ChkCheckboxes(3).Checked = .Fields("IsFreeArea").Value
					ChkCheckboxes(8).Checked = .Fields("UseStockreconciliation").Value
					msLicenseType = .Fields(C_RSFldLicenseType).Value & ""

					' Raised while the licence type drives the checkboxes, and lowered again once
					' the currency rate is shown.
					mbIgnoreCheckboxClickEvents = True
					Select Case msLicenseType
						Case Const_AnnualReportText
							'UPGRADE_WARNING: Couldn't resolve default property of object ChkCheckboxes().CheckState. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
							Me.ChkCheckboxes(4).CheckState = System.Windows.Forms.CheckState.Checked
							Me.ChkCheckboxes(7).Enabled = False
							' The handler is called explicitly after each state change so its side
							' effects run for the chosen box.
							ChkCheckboxes_CheckStateChanged(Me.ChkCheckboxes(4), New System.EventArgs)
							Me.ChkCheckboxes(3).Enabled = Not Synchronised
						Case Const_UpgradeToPhysicalText
							'UPGRADE_WARNING: Couldn't resolve default property of object ChkCheckboxes().CheckState. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
							Me.ChkCheckboxes(4).CheckState = System.Windows.Forms.CheckState.Checked
							'UPGRADE_WARNING: Couldn't resolve default property of object ChkCheckboxes().CheckState. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
							Me.ChkCheckboxes(5).CheckState = System.Windows.Forms.CheckState.Checked
							Me.ChkCheckboxes(7).Enabled = False
							ChkCheckboxes_CheckStateChanged(Me.ChkCheckboxes(5), New System.EventArgs)
							Me.ChkCheckboxes(3).Enabled = Not Synchronised
						Case Const_UpgradeToFullText
							'UPGRADE_WARNING: Couldn't resolve default property of object ChkCheckboxes().CheckState. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
							Me.ChkCheckboxes(6).CheckState = System.Windows.Forms.CheckState.Checked
							ChkCheckboxes_CheckStateChanged(Me.ChkCheckboxes(6), New System.EventArgs)
							Me.ChkCheckboxes(7).Enabled = False
							'UPGRADE_WARNING: Couldn't resolve default property of object ChkCheckboxes().CheckState. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
							Me.ChkCheckboxes(7).CheckState = System.Windows.Forms.CheckState.Checked
						Case Else
							'UPGRADE_WARNING: Couldn't resolve default property of object ChkCheckboxes().CheckState. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
							Me.ChkCheckboxes(7).CheckState = System.Windows.Forms.CheckState.Checked
							ChkCheckboxes_CheckStateChanged(Me.ChkCheckboxes(7), New System.EventArgs)
					End Select

					msOrigLicenseType = .Fields("OriginalLicenseType").Value & ""

					'Is the All Area Combined option available (is this a fully upgraded year)

					'UPGRADE_WARNING: Use of Null/IsNull() detected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
					If IsDBNull(.Fields(C_RSFldHasCombined4YearMarket).Value) Then
						'UPGRADE_WARNING: Couldn't resolve default property of object HasCombined4YearMarket(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
						HasCombined4YearMarket = False
					Else
						'UPGRADE_WARNING: Couldn't resolve default property of object HasCombined4YearMarket(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
						HasCombined4YearMarket = .Fields(C_RSFldHasCombined4YearMarket).Value
					End If
					' In VB, CInt(True) is -1, so Abs gives 1 (Checked). CInt(False) gives 0
					' (Unchecked).
					Me.ChkCheckboxes(0).CheckState = System.Math.Abs(CInt(HasCombined4YearMarket))

					'display currency conversion rate details if present
					'UPGRADE_WARNING: Use of Null/IsNull() detected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
					If IsDBNull(.Fields("CurrencyConversionRate").Value) Then
						'UPGRADE_WARNING: Couldn't resolve default property of object CurrencyConversionRate. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
						CurrencyConversionRate = 1
					Else
						'UPGRADE_WARNING: Couldn't resolve default property of object decCurrencyConversionRate. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
						If Decimal.TryParse(CStr(.Fields("CurrencyConversionRate").Value), Globalization.NumberStyles.Number, ConstFormatProviderForSaving, decCurrencyConversionRate) Then
							'UPGRADE_WARNING: Couldn't resolve default property of object CurrencyConversionRate. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
							'UPGRADE_WARNING: Couldn't resolve default property of object decCurrencyConversionRate. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
							CurrencyConversionRate = decCurrencyConversionRate

						Else
							'UPGRADE_WARNING: Couldn't resolve default property of object CurrencyConversionRate. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
							CurrencyConversionRate = 1
						End If
					End If

					'added 19.09.02 - currency rate display
					sCulture = ConstFormatProviderForDisplay
					'UPGRADE_WARNING: Couldn't resolve default property of object CurrencyConversionRate. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
					txtbCurrencyRate.Text = CDec(CurrencyConversionRate).ToString("0.0000", sCulture)
					mbIgnoreCheckboxClickEvents = False

					' The field is turned into a string and then back to a Boolean. A Null gives
					' "", which cannot convert and routes to ErrHand.
					Synchronised = .Fields("Calculated").Value & ""

					'Because the Free Area will be locked once the Synchronisation is done, the settings of option based on Free Area license should also be locked.
					'WARNING! If the Area Create Date is changed after the synchronisation with Annual Report, the option buttons related to the physcial or financial section will re-enabled,
					'but the disadvantage only happens on this scenario and such scenario won't happen in the real world.


					If Not Synchronised And Me.ChkCheckboxes(3).CheckState = System.Windows.Forms.CheckState.Checked And Not mADOrs.Fields("LockedS1").Value Then
						'UPGRADE_ISSUE: Button property CmdArea.Caption was not upgraded. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="E9E157F7-EF0C-4016-87B7-7C217DDC3F73"'
						Me.CmdArea(0).Text = TranslationHelper.TranslateIfNecessary("Edit Area Details")
						'UPGRADE_ISSUE: Button property CmdArea.Caption was not upgraded. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="E9E157F7-EF0C-4016-87B7-7C217DDC3F73"'
						Me.CmdArea(1).Text = TranslationHelper.TranslateIfNecessary("Edit Area Details")
						Me.CboOperator.Enabled = True
						mbAreasEditable = True
					Else
						'need to change to edit=false and leave enabled so can show frmAreaHistoryHire
						'UPGRADE_ISSUE: Button property CmdArea.Caption was not upgraded. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="E9E157F7-EF0C-4016-87B7-7C217DDC3F73"'
						Me.CmdArea(0).Text = TranslationHelper.TranslateIfNecessary("View Area Details")
						'UPGRADE_ISSUE: Button property CmdArea.Caption was not upgraded. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="E9E157F7-EF0C-4016-87B7-7C217DDC3F73"'
						Me.CmdArea(1).Text = TranslationHelper.TranslateIfNecessary("View Area Details")
						Me.CboOperator.Enabled = False
						mbAreasEditable = False
					End If

					' CLng keeps the concatenated id numeric. A Null FarmID throws here.
					sSQL = "Select * From Farm Where Farm.ID = " & CLng(.Fields("FarmID").Value)
					rsUser.Open(sSQL, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly, ADODB.CommandTypeEnum.adCmdText)

					sUser = rsUser.Fields("UserId").Value & ""
					msLocaleID = rsUser.Fields("LocaleID").Value & ""

					' doLicenseSettings must run first. It sets mdLicenseExpiryDate and the box 4
					' to 7 enabling that checkOriginalLicenseType then reads and overrides.
					doLicenseSettings(rsUser)
					Call checkOriginalLicenseType()

					' This block only runs when Mode is not AddYear, so whichAreaDetails always
					' returns the year location here and the year recordset is used.
					If Me.whichAreaDetails = areaDetailLocation.eAreaLocFarm Then
						getFarmDetails(rsUser)
					Else
						getFarmDetails(mADOrs)
					End If

					' Closed here so the same recordset can be reopened for the user list below.
					rsUser.Close()

					'UPGRADE_ISSUE: Textbox property TxtArea.Text was not upgraded. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="E9E157F7-EF0C-4016-87B7-7C217DDC3F73"'
					Me.TxtArea(16).Text = CStr(String.Format(sCulture, "{0:#,##0.0}", marrdata(16)))
					'UPGRADE_ISSUE: Textbox property TxtArea.Text was not upgraded. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="E9E157F7-EF0C-4016-87B7-7C217DDC3F73"'
					Me.TxtArea(3).Text = CStr(String.Format(sCulture, "{0:#,##0.0}", marrdata(3)))
					'UPGRADE_ISSUE: Textbox property TxtArea.Text was not upgraded. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="E9E157F7-EF0C-4016-87B7-7C217DDC3F73"'
					Me.TxtArea(5).Text = CStr(String.Format(sCulture, "{0:#,##0.0}", marrdata(5)))
					'UPGRADE_ISSUE: Textbox property TxtArea.Text was not upgraded. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="E9E157F7-EF0C-4016-87B7-7C217DDC3F73"'
					Me.TxtArea(7).Text = CStr(String.Format(sCulture, "{0:#,##0.0}", marrdata(7)))
					'UPGRADE_ISSUE: Textbox property TxtArea.Text was not upgraded. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="E9E157F7-EF0C-4016-87B7-7C217DDC3F73"'
					Me.TxtArea(18).Text = CStr(String.Format(sCulture, "{0:#,##0.0}", marrdata(18)))
					'UPGRADE_ISSUE: Textbox property TxtArea.Text was not upgraded. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="E9E157F7-EF0C-4016-87B7-7C217DDC3F73"'
					Me.TxtArea(21).Text = CStr(String.Format(sCulture, "{0:#,##0.0}", marrdata(21)))
					'UPGRADE_ISSUE: Textbox property TxtArea.Text was not upgraded. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="E9E157F7-EF0C-4016-87B7-7C217DDC3F73"'
					Me.TxtArea(10).Text = CStr(String.Format(sCulture, "{0:#,##0.0}", marrdata(10)))
					'UPGRADE_ISSUE: Textbox property TxtArea.Text was not upgraded. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="E9E157F7-EF0C-4016-87B7-7C217DDC3F73"'
					Me.TxtArea(11).Text = CStr(String.Format(sCulture, "{0:#,##0.0}", marrdata(11)))

					' If no operator Id matches, the existing selection is left as it was.
					For i = 0 To (Me.CboOperator.Items.Count - 1)
						'UPGRADE_WARNING: Couldn't resolve default property of object Me.CboOperator().ItemData. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
						objListItem = Me.CboOperator.Items.Item(i)
						If objListItem.Id = marrdata(17) Then
							'UPGRADE_WARNING: Couldn't resolve default property of object Me.CboOperator().ListIndex. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
							Me.CboOperator.SelectedIndex = i
							Exit For
						End If
					Next

					cCalculator = New ClsCalculation
					cCalculator.LocaleID = msLocaleID
					cCalculator.YearID = iYearId
					' The Double is narrowed to Integer. A stored 0 becomes 1 (January). In
					' AddYear mode, or when the recordset is at EOF, the default of 7 stays.
					calcYearStart = cCalculator.DynamicFieldValueAsDouble(11187, False)
					If calcYearStart = 0 Then
						calcYearStart = 1
					End If
					cCalculator = Nothing
				End If
			End If
		End With

		With CboCFYearStart
			' The month names are filled only on the first load. On later loads only the selection
			' changes.
			If .Items.Count < 1 Then
				Dim monthNum As Integer
				Dim bWasLoading As Boolean
				For monthNum = 1 To 12
					.Items.Add(TranslationHelper.TranslateIfNecessary(Globalization.DateTimeFormatInfo.CurrentInfo.GetMonthName(monthNum)))

					If calcYearStart = monthNum Then
						' mbLoading is forced True around the selection and then restored to its
						' previous value, so nested loads keep their own state.
						bWasLoading = mbLoading
						mbLoading = True
						' When the list is first filled, a start month outside 1 to 12 leaves
						' nothing selected.
						.SelectedIndex = monthNum - 1
						mbLoading = bWasLoading
					End If
				Next
			Else
				'UPGRADE_WARNING: Couldn't resolve default property of object CboCFYearStart.ListIndex. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
				.SelectedIndex = calcYearStart - 1 'ListIndex is zero based
			End If
		End With

		' Lists each user who owns at least one farm once, ordered by full name.
		sSQL = "Select Distinct [User_].ID,  [User_].Fullname From [User_] Inner Join Farm On  [User_].Id = Farm.UserID Order By Fullname"

		rsUser.Open(sSQL, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly, ADODB.CommandTypeEnum.adCmdText)
		' In AddYear mode sUser is never set, so Val gives 0.
		FillListbox(CboFields(0), rsUser, Val(sUser), False, "")
		rsUser.Close()

		YearID = iYearId
		showHelpTips()
		' Cleared after all the programmatic changes above, so loading is not counted as an edit.
		mbChangeFlag = False

		' A synchronised year, or a registered licence that has not expired, fixes the farm,
		' free-area and licence choices.
		If Me.Synchronised Or (mbRegisteredFlag And Not licenseExpired(LicenseExpiryDate)) Then
			'UPGRADE_WARNING: Couldn't resolve default property of object CboFields().Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
			CboFields(0).Enabled = False
			'UPGRADE_WARNING: Couldn't resolve default property of object CboFields().Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
			CboFields(1).Enabled = False
			Me.ChkCheckboxes(3).Enabled = False

			'added 26.01.03 - don't change the Actual/Diary switch once synchronised with the archive data (or there is a Diary archive)
			For x = 4 To 7
				'UPGRADE_WARNING: Couldn't resolve default property of object ChkCheckboxes().Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
				Me.ChkCheckboxes(x).Enabled = False
			Next
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object CboFields().Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
			CboFields(0).Enabled = True
			'UPGRADE_WARNING: Couldn't resolve default property of object CboFields().Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
			CboFields(1).Enabled = True

			Select Case msLicenseType
				Case Const_AnnualReportText
					Me.ChkCheckboxes(3).Enabled = Not Synchronised
					Me.OptPhysFinancial(0).Enabled = False
				Case Const_UpgradeToPhysicalText
					Me.ChkCheckboxes(3).Enabled = Not Synchronised
				Case Const_UpgradeToFullText
					'UPGRADE_WARNING: Couldn't resolve default property of object ChkCheckboxes().Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
					Me.ChkCheckboxes(3).Enabled = False
				Case Else
					'UPGRADE_WARNING: Couldn't resolve default property of object ChkCheckboxes().Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
					Me.ChkCheckboxes(3).Enabled = True
			End Select
		End If

		' This applies after the branch above in every case. Annual and physical-upgrade licences
		' can never switch between physical and financial.
		Select Case msLicenseType
			Case Const_AnnualReportText, Const_UpgradeToPhysicalText
				Me.OptPhysFinancial(0).Enabled = False
				Me.OptPhysFinancial(1).Enabled = False
				Me.UpYear.Enabled = Not Synchronised
			Case Else
				Me.UpYear.Enabled = True
		End Select

		' A registered but expired licence freezes both option pairs.
		If mbRegisteredFlag And licenseExpired(LicenseExpiryDate) Then
			Me.OptPhysFinancial(1).Enabled = False
			Me.OptPhysFinancial(0).Enabled = False
			Me.OptActual(0).Enabled = False
			Me.OptActual(1).Enabled = False
		End If

		If Not mADOrs Is Nothing Then
			If Not mADOrs.EOF Then
				toggleLocked(mADOrs.Fields("LockedS1").Value)
			End If
		End If

		' Reapplies the password handler to whatever text is already present.
		TxtPassword_TextChanged(TxtPassword, New System.EventArgs)

		'do any module specific processing
		'mark calculations for reprocessing
		'UPGRADE_WARNING: Couldn't resolve default property of object marrdata(12). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		If (Mode = EmEditMode.EditYearBFinancial Or Mode = EmEditMode.EditYearBPhysical) And marrdata(12) Then
			' State 0 is adStateClosed, so the year values are loaded only when the recordset is
			' not already open.
			If UpgradeSupport.ElriDorclsGlobal_definst.RSDynamicFieldYear.State = 0 Then
				UpgradeSupport.ElriDorclsGlobal_definst.LoadDynamicFieldYearValues((YearID))
			End If
			' Reruns only dynamic field 13800, then removes duplicate year rows and reloads the
			' values so the recalculated figures are current.
			Call RunAllCalculations(YearID, LocaleID, True, False, False, False, False, False, False, False, False, "Select ID, calculation From DynamicField WHERE ID = 13800")
			UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.Execute("qryDeleteDuplicatesInDFY")
			UpgradeSupport.ElriDorclsGlobal_definst.LoadDynamicFieldYearValues((YearID))
		End If

		' Runs last, so it overrides every earlier lock on the free-area box.
		If UpgradeSupport.ElriDorclsGlobal_definst.GodMode Then
			Me.ChkCheckboxes(3).Enabled = True
		End If

		LoadRecord = True

' Restores the cursor saved on entry. The error path also ends here.
ErrExit:
		'UPGRADE_WARNING: Screen property System.Windows.Forms.Cursor.Current has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		System.Windows.Forms.Cursor.Current = Cursor

		Exit Function

ErrHand:
		'UPGRADE_WARNING: Screen property System.Windows.Forms.Cursor.Current has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbNewLine & "Source: YearControl - LoadRecord " & Err.Source, MsgBoxStyle.Critical)
		If Not rsUser Is Nothing AndAlso (rsUser.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then rsUser.Close()
		Resume ErrExit
		Resume Next

	End Function

	''' <summary>
	''' Decides which licence boxes stay locked. When bValidLicense holds, the original licence type
	''' is ignored.
	''' </summary>
	Private Function checkOriginalLicenseType() As Boolean
		Dim bValidLicense As Boolean
		Dim sLicenseType As String

		sLicenseType = ""

		' True only when box 4 is checked, boxes 6 and 7 are unchecked, the expiry is later than
		' the initial expiry, and at least ten months have passed since it. For example, an expiry
		' on the 15th of a month qualifies from the 15th ten months later. Box 5 is not
		' considered.
		bValidLicense = ((Me.ChkCheckboxes(4).CheckState = System.Windows.Forms.CheckState.Checked) And (Me.ChkCheckboxes(6).CheckState = System.Windows.Forms.CheckState.Unchecked) And (Me.ChkCheckboxes(7).CheckState = System.Windows.Forms.CheckState.Unchecked) AndAlso mdLicenseExpiryDate > initialLicenseExpiryDate AndAlso Now > mdLicenseExpiryDate.AddMonths(10))

		If bValidLicense Then
			sLicenseType = ""
		Else
			sLicenseType = msOrigLicenseType
		End If

		Select Case sLicenseType
			Case Const_AnnualReportText
				Me.ChkCheckboxes(4).Enabled = False
				Me.ChkCheckboxes(4).CheckState = System.Windows.Forms.CheckState.Checked
				' Box 6 is offered when box 5 is locked or unchecked.
				Me.ChkCheckboxes(6).Enabled = Not Me.ChkCheckboxes(5).Enabled Or (Me.ChkCheckboxes(5).CheckState = System.Windows.Forms.CheckState.Unchecked)
			Case Const_UpgradeToPhysicalText
				Me.ChkCheckboxes(5).Enabled = False
				Me.ChkCheckboxes(4).Enabled = False
				Me.ChkCheckboxes(4).CheckState = System.Windows.Forms.CheckState.Checked
				Me.ChkCheckboxes(5).CheckState = System.Windows.Forms.CheckState.Checked
				Me.ChkCheckboxes(6).Enabled = True
			Case Const_UpgradeToFullText
				Me.ChkCheckboxes(6).Enabled = False
				Me.ChkCheckboxes(5).Enabled = False
				Me.ChkCheckboxes(4).Enabled = False
				Me.ChkCheckboxes(6).Enabled = False
			Case Else
				Me.ChkCheckboxes(6).Enabled = False
				' Box 5 can be chosen only while box 7 is unchecked.
				Me.ChkCheckboxes(5).Enabled = (Me.ChkCheckboxes(7).CheckState = System.Windows.Forms.CheckState.Unchecked)
				' Box 4 is offered for a valid licence, or when box 7 is locked and boxes 5 and 7
				' are both unchecked.
				Me.ChkCheckboxes(4).Enabled = (bValidLicense Or (Not Me.ChkCheckboxes(7).Enabled And (Me.ChkCheckboxes(5).CheckState = System.Windows.Forms.CheckState.Unchecked And Me.ChkCheckboxes(7).CheckState = System.Windows.Forms.CheckState.Unchecked)))
		End Select

	End Function

	''' <summary>
	''' Reads the farm's licence fields and sets the registration flags, the expiry date and label,
	''' and the box 4 to 7 enabling.
	''' </summary>
	Private Sub doLicenseSettings(ByRef adors As ADODB.Recordset)
		On Error GoTo ErrHand

		' Both flags are reset first, so every path that does not set them leaves the farm
		' unregistered.
		mbValidExpiry = False
		mbRegisteredFlag = False

		'UPGRADE_WARNING: Use of Null/IsNull() detected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		If IsDBNull(adors.Fields("LicenseExpiry").Value) Then
			mbRegisteredFlag = False
			'We only want to have a license expiry date if it's a proper date
			'Weird things occur when this is not the case
			'use of picky here means that msgbox error will be displayed if not a valid date is found
		ElseIf adors.Fields("LicenseExpiry").Value < (#1/2/2002#) Then
			'Weird things occur -> for internal use; will handle errors in date for user.
			'this is not the case
			mbRegisteredFlag = False
		Else
			' Registration needs a calculated year or a new year, plus an allowance at least equal
			' to the years used. For example, an allowance of 3 with 3 used is registered, but
			' with 4 used it is not.
			If Me.ChkCheckboxes(1).CheckState = System.Windows.Forms.CheckState.Checked Or Mode = EmEditMode.emNew Then
				mbValidExpiry = True
				mbRegisteredFlag = adors.Fields("FreeAreaAllowance").Value >= adors.Fields("FreeAreaYearsUsed").Value
			End If
		End If

		'UPGRADE_WARNING: Couldn't resolve default property of object adors!LicenseExpiry. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		'UPGRADE_ISSUE: Label property LblLicenseExpiry.Caption was not upgraded. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="E9E157F7-EF0C-4016-87B7-7C217DDC3F73"'
		Me.LblLicenseExpiry.Text = TranslationHelper.TranslateIfNecessary(adors.Fields("LicenseExpiry").Value & "")

		'UPGRADE_WARNING: Use of Null/IsNull() detected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		If IsDBNull(adors.Fields("LicenseExpiry").Value) Then
			mdLicenseExpiryDate = initialLicenseExpiryDate
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object adors!LicenseExpiry. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
			mdLicenseExpiryDate = adors.Fields("LicenseExpiry").Value & ""
		End If

		' An expiry more than 63 days (nine weeks) after today locks boxes 4 to 7. Nearer or past
		' expiries leave them as they are.
		If mdLicenseExpiryDate <= Today.AddDays(63) Then
		Else
			Dim i As Integer
			For i = 4 To 7
				'UPGRADE_WARNING: Couldn't resolve default property of object ChkCheckboxes().Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
				Me.ChkCheckboxes(i).Enabled = False
			Next i
		End If

ErrExit:
		Exit Sub

ErrHand:
		RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "DoLicenseSettings" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
		' After logging, execution continues with the next statement, so the remaining settings
		' are still applied.
		Resume Next

	End Sub

	''' <summary>
	''' AddYear reads area details from the farm. Every other mode reads them from the year.
	''' </summary>
	Private Function whichAreaDetails() As areaDetailLocation

		On Error GoTo ErrHand
		If Mode = EmEditMode.emNew Then
			whichAreaDetails = areaDetailLocation.eAreaLocFarm
		Else
			whichAreaDetails = areaDetailLocation.eAreaLocYear
		End If

ErrExit:
		Exit Function

ErrHand:
		'UPGRADE_WARNING: Screen property System.Windows.Forms.Cursor.Current has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbNewLine & "Source: WhichAreaDetails " & Err.Source, MsgBoxStyle.Critical)
		Resume ErrExit

	End Function

End Class
