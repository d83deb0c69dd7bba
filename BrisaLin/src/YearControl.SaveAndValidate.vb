' Validates and saves the year shown in this control for the new, edit, copy, rollover and delete
' values of Mode. SaveRoutine calls Validate_Renamed first, which confirms with the user, checks
' the fields and settles whether the year is actual or budget. It then runs copyYear or
' RolloverYear, or prepares a new row, and calls saveRecord, which writes through the shared
' recordset mADOrs and several stored procedures. Afterwards SaveRoutine reruns the calculations
' that depend on the year. State passes between these methods through module fields:
' mbSaveRecordFailed reports saveRecord errors, mbAdjustActual and mbConvertThisToActual carry a
' deferred actual or budget choice from validation into saveRecord, and
' mbCurrencyConversionRateChanged links the save to the spot-rate calculation.
Option Strict Off
Option Explicit On
Imports ElriDor
Imports ElriDor.ClsGlobal
Imports BrisaLin.BasDynamicField
Imports adodb

Partial Public Class YearControl
	Inherits System.Windows.Forms.UserControl
	
	
	''' <summary>
	''' The function's default value is False, so every jump to CopyEnd before the assignment below
	''' returns False. That covers failed validation, a failed copyYear or RolloverYear, a
	''' saveRecord error and a raised error.
	''' </summary>
	Public Function SaveRoutine() As Boolean
		'saves record, returns success status
		
		On Error GoTo ErrRoutine
		
		Dim CurCursor As System.Windows.Forms.Cursor
		' The cursor is kept so CopyEnd can restore it on every exit, including the path through
		' the error handler.
		CurCursor = System.Windows.Forms.Cursor.Current
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		' Saves, then reruns the dependent calculations. Returns True only if validation passed
		' and the save went through.
		If Validate_Renamed() Then 
			
			If Mode = EmEditMode.emCopy Then 
				' Copy and rollover do their main work here, before saveRecord. saveRecord's
				' Select Case has no branch for these modes, so for them it only updates the
				' free-area count and applies any deferred actual or budget change.
				If copyYear(mlYearID, "Copy") Then 
					scalarFunction("Copy")
				Else
					GoTo CopyEnd
				End If
			ElseIf Mode = EmEditMode.emRollover Then 
				If RolloverYear(mlYearID) Then 
					scalarFunction("Rollover")
				Else
					GoTo CopyEnd
				End If
			ElseIf Mode = EmEditMode.emDelete Then 
				' Delete and new can take a while, so the frames are swapped for the progress
				' animation and DoEvents lets the form repaint before the blocking database work
				' starts.
				FraFrames(5).Visible = False
				FraLicense.Visible = False
				LblProgress.Text = TranslationHelper.TranslateIfNecessary("Deleting...")

				FraAnimation.Visible = True
				Animation1.Image = System.Drawing.Image.FromFile(IO.Path.Combine(My.Application.Info.DirectoryPath, "Images", "cogs.gif"))
				Application.DoEvents()
			ElseIf Mode = EmEditMode.emNew Then 
				FraFrames(5).Visible = False
				FraLicense.Visible = False
				LblProgress.Text = TranslationHelper.TranslateIfNecessary("Creating New Year...")

				FraAnimation.Visible = True
				Animation1.Image = System.Drawing.Image.FromFile(IO.Path.Combine(My.Application.Info.DirectoryPath, "Images", "cogs.gif"))
				Application.DoEvents()
				
				' AddNew gives saveRecord a blank row to fill and commit with UpdateBatch. Edit
				' mode instead reopens the existing row inside saveRecord.
				mADOrs.AddNew()
			End If
			
			saveRecord()
			' A save that failed returns False, with the change flag kept and no recalculation.
			If mbSaveRecordFailed Then GoTo CopyEnd
			' After a successful save in any mode except delete, calculation 317 reruns.
			' Calculation 22 reruns only when the conversion rate changed.
			If Mode <> EmEditMode.emDelete Then 
				Dim Calc As New ClsCalculation
				Calc.CalculationIDs.Add(317, EmCalculationType.emStandard, "look up by year from calculationdynamicfield[]")
				Calc.YearID = YearID
				Calc.Year = CInt(Me.UpYear.Value)
				Calc.LocaleID = LocaleID
				
				Calc.DoCalculation(False, Nothing, False, 0)
				' saveRecord has already used this flag to call saveCurrencyConversionRate, so it
				' is cleared only here, after the spot-rate calculation.
				If mbCurrencyConversionRateChanged Then 
					Calc = New ClsCalculation
					Calc.CalculationIDs.Add(22, EmCalculationType.emStandard, "")
					'Calculate spot rate
					Calc.YearID = YearID
					Calc.Year = CInt(Me.UpYear.Value)
					Calc.LocaleID = LocaleID
					
					Calc.DoCalculation(False, Nothing, False, 0)
					mbCurrencyConversionRateChanged = False
				End If
			End If
			' Cleared only on success, so a cancelled or failed save leaves the control marked as
			' changed.
			mbChangeFlag = False
			
			SaveRoutine = True
		Else
			SaveRoutine = False
		End If
		
CopyEnd: 
		System.Windows.Forms.Cursor.Current = CurCursor
		
		Exit Function
		
ErrRoutine: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbNewLine & "Source: SaveRoutine " & Err.Source, MsgBoxStyle.Critical)
		' After logging, the save stops and returns False.
		Resume CopyEnd
	End Function
	
	''' <summary>
	''' saveRecord clears mbInSaveRecord at its ErrorHandler label on both its normal and error
	''' exits, so the wait loop below ends either way.
	''' </summary>
	Public Sub saveRecordThreadStarter()
		'saveRecord reads the form's controls, so it runs on this (the UI) thread.
		
		mbInSaveRecord = True
		
		saveRecord()
		
		'and then wait for it to finish.
		While mbInSaveRecord
			' The loop ends only when saveRecord clears mbInSaveRecord.
			Application.DoEvents()
		End While
	End Sub
	
	
	''' <summary>
	''' Returns True when the save may go ahead. Delete, copy and rollover end at a Yes/No
	''' confirmation and skip the field checks. New and edit go through the field checks, and each
	''' failing check shows a message, focuses the control and returns False.
	''' </summary>
	Private Function Validate_Renamed() As Boolean
		
		On Error GoTo ErrRoutine
		
		Dim sMsg As String
		Dim sAns As System.Windows.Forms.DialogResult
		
		Dim cValidate As ClsValidate
		
		Dim oldCursor As System.Windows.Forms.Cursor
		
		Dim sOtherActualsText As String
		Dim sActualYearName As String
		Dim lExcludeYearID As Integer
		
		sMsg = ""
		' The old cursor is restored at AllDone.
		oldCursor = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		sOtherActualsText = ""
		'if actual is checked then check if another year is already actual for this farm
		If OptActual(0).Checked And (Mode = EmEditMode.emEdit Or Mode = EmEditMode.emNew Or Mode = EmEditMode.emCopy Or Mode = EmEditMode.emRollover) Then 
			lExcludeYearID = 0
			' lExcludeYearID is passed ByRef as 0, so otherActualsExist chooses the year ID to
			' exclude.
			If otherActualsExist(sActualYearName, lExcludeYearID) Then 
				sOtherActualsText = TranslationHelper.TranslateIfNecessary("You already have another Year for this Farm in this database designated as the Actual Year for this Farm." & ChrW(160) & " The Year Name of this other Year is ""{0}""." & ChrW(160) & " If you want this new Year to be designated as the one Actual Year for this Farm then select OK and Year ""{1}"" will be converted into a Budget." & ChrW(160) & " If you select Cancel then this new Year will be created as a Budget." & ChrW(160) & " You should check all Years for this Farm to ensure they are designated correctly as Actual or Budget and then synchronise any changes so the central database is correct.")
				' Both placeholders receive the other year's name. The dialog title adds one to
				' the year in rollover mode: a YearYear of 2020 shows 2021.
				sOtherActualsText = String.Format(sOtherActualsText, sActualYearName, sActualYearName)
				If MessageBox.Show(sOtherActualsText, String.Format(TranslationHelper.TranslateIfNecessary("Years for {0}"), CDbl(YearYear) + If(Mode = EmEditMode.emRollover, 1, 0)), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.OK Then 
					'convert existing years for this farm to budget
					'make sure this new year is actual
					If Mode = EmEditMode.emEdit Or Mode = EmEditMode.emNew Then 
						convertAllYearsToBudget()
					Else
						mbAdjustActual = True
						mbConvertThisToActual = True
					End If
				Else
					' On Cancel, new and edit switch the option to OptActual(1), so saveRecord
					' writes False to the Actual field. Copy and rollover defer a conversion of
					' this year to budget.
					If Mode = EmEditMode.emEdit Or Mode = EmEditMode.emNew Then 
						'make sure this new year is not actual
						OptActual(0).Checked = False
						OptActual(1).Checked = True
					Else
						mbAdjustActual = True
						mbConvertThisToActual = False
					End If
				End If
			End If
		End If
		
		' Delete returns the user's answer directly, and no field checks apply.
		If Mode = EmEditMode.emDelete Then 
			'check with user if year should be deleted
			Validate_Renamed = MessageBox.Show(TranslationHelper.TranslateIfNecessary("Delete this year and all its related information ?"), TranslationHelper.TranslateIfNecessary("Delete"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes
			
			Exit Function
		ElseIf Mode = EmEditMode.emCopy Then 
			'when copying then give the license message
			If (ChkCheckboxes(5).CheckState = System.Windows.Forms.CheckState.Checked Or ChkCheckboxes(4).CheckState = System.Windows.Forms.CheckState.Checked) And ChkCheckboxes(6).CheckState = System.Windows.Forms.CheckState.Unchecked And ChkCheckboxes(7).CheckState = System.Windows.Forms.CheckState.Unchecked Then 
				sMsg = sMsg & vbNewLine & TranslationHelper.TranslateIfNecessary("When you synchronise a Copy of this year, you will be charged for another Annual Report License.") & vbNewLine & vbNewLine & TranslationHelper.TranslateIfNecessary("You should consider upgrading to a Full License, as this will give you access to unlimited copies and rollovers of the defined Farm Area for 10 months as well as 3 Editable Area Years.") & vbNewLine & vbNewLine
			End If
			
			If ChkCheckboxes(4).CheckState = System.Windows.Forms.CheckState.Checked And ChkCheckboxes(6).CheckState = System.Windows.Forms.CheckState.Unchecked And ChkCheckboxes(7).CheckState = System.Windows.Forms.CheckState.Unchecked Then 
				'If this year was a farm creation year then current date will be > 10 months
				If System.DateTime.Compare(Date.Now, mdLicenseExpiryDate.AddMonths(10)) > 0 Then 
					MessageBox.Show(TranslationHelper.TranslateIfNecessary("This year has been unlicensed for over 10 months - you must buy the full license, not the upgrade."), TranslationHelper.TranslateIfNecessary("License Expired"), MessageBoxButtons.OK, MessageBoxIcon.Information)
				End If
			End If
		ElseIf Mode = EmEditMode.emRollover Then 
			'when rolling over then give the license message
			If (ChkCheckboxes(5).CheckState = System.Windows.Forms.CheckState.Checked Or ChkCheckboxes(4).CheckState = System.Windows.Forms.CheckState.Checked) And ChkCheckboxes(6).CheckState = System.Windows.Forms.CheckState.Unchecked And ChkCheckboxes(7).CheckState = System.Windows.Forms.CheckState.Unchecked Then 
				sMsg = sMsg & vbNewLine & TranslationHelper.TranslateIfNecessary("You should consider upgrading to a Full License, as this will give you access to unlimited copies and rollovers of the defined Farm Area for 10 months as well as 3 Editable Area Years.") & vbNewLine & vbNewLine
			End If
		End If
		
		' The confirmation names the new year "Copy of " plus the current name, and the user's
		' answer becomes the result.
		If Mode = EmEditMode.emCopy Then 
			'finally, ask if the user really wants to make a copy
			sMsg = sMsg & TranslationHelper.TranslateIfNecessary("This will create a copy of the year shown, with the name ") & "'Copy of " & TxtFields(0).Text & "'." & vbNewLine & vbNewLine & TranslationHelper.TranslateIfNecessary("Are you sure ?")
			
			Validate_Renamed = MessageBox.Show(sMsg, TranslationHelper.TranslateIfNecessary("Copy"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes
			
			Exit Function
		ElseIf Mode = EmEditMode.emRollover Then 
			'finally, ask if the user really wants to make a rollover
			sMsg = sMsg & TranslationHelper.TranslateIfNecessary("This will create a Rollover of the year shown, with the name ") & "'Rollover of " & TxtFields(0).Text & "'." & vbNewLine & vbNewLine & TranslationHelper.TranslateIfNecessary("Are you sure ?")
			
			Validate_Renamed = MessageBox.Show(sMsg, TranslationHelper.TranslateIfNecessary("Rollover"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes
			
			Exit Function
		End If
		
		'not delete, copy or rollover
		Validate_Renamed = False
		
		' The result was set to False just above, so every jump to AllDone from here on returns
		' False. Only reaching the end of the checks sets True.
		cValidate = New ClsValidate
		With cValidate
			.Title = "Edit Year"
			.YearID = mlYearID
			.ValidateType = ClsValidate.EnumValidateType.evtCannotBeBlank
			Dim ControlCount As Integer
			Dim I As Integer
			' Every combo box must be non-blank. Validated stops validation at the first control
			' that fails.
			ControlCount = CboFields.Length - 1
			For I = 0 To ControlCount
				.Control = CboFields(I)
				If Not .Validated(mlYearID) Then 
					GoTo AllDone
				End If
			Next I
			
			ControlCount = TxtFields.Length - 1
			For I = 0 To ControlCount
				' Text boxes 1 to 4 are skipped, so they may be left empty. All other text boxes
				' get the same non-blank check.
				If I = 1 Then 
					'Operator status
				ElseIf I = 2 Then 
					'franchise
				ElseIf I = 3 Then 
					'consultant
				ElseIf I = 4 Then 
					'Description
					
				Else
					.Control = TxtFields(I)
					If Not .Validated(mlYearID) Then 
						GoTo AllDone
					End If
				End If
			Next I
		End With
		
		' The range is inclusive: 1940 and 2050 pass and 1939 fails. A year from 1940 to 1994
		' passes only if the user confirms it below.
		If UpYear.Value < 1940 Or UpYear.Value > 2050 Then 
			MessageBox.Show(TranslationHelper.TranslateIfNecessary("Year is outside valid range (1940 - 2050)!"), TranslationHelper.TranslateIfNecessary("Year Details"), MessageBoxButtons.OK, MessageBoxIcon.Error)
			UpYear.Focus()
			GoTo AllDone
		End If
		
		If UpYear.Value < 1995 Then 
			
			sAns = MessageBox.Show(TranslationHelper.TranslateIfNecessary("Year is prior to 1995. Is this Correct?"), TranslationHelper.TranslateIfNecessary("Year Details"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
			
			If sAns <> System.Windows.Forms.DialogResult.Yes Then 
				UpYear.Focus()
				GoTo AllDone
			End If
			
		End If
		
		' A zero or negative farm area is rejected, and focus goes to the area button CmdArea(1)
		' rather than to a text box.
		If TxtArea(11).TextValueFixed() <= 0 Then 
			MessageBox.Show(TranslationHelper.TranslateIfNecessary("Farm area cannot be zero!"), TranslationHelper.TranslateIfNecessary("Edit Farm Details"), MessageBoxButtons.OK, MessageBoxIcon.Error)
			CmdArea(1).Focus()
			GoTo AllDone
		End If
		
		If TxtFields(0).Text.IndexOf("*"c) >= 0 Then 
			MessageBox.Show(TranslationHelper.TranslateIfNecessary("Year Name cannot contain the * character."), TranslationHelper.TranslateIfNecessary("Year Details"), MessageBoxButtons.OK, MessageBoxIcon.Error)
			TxtFields(0).Focus()
			GoTo AllDone
		End If
		
		' The test is >=, so a name exactly MAX_TEXT_FIELD_LENGTH characters long is rejected too.
		' The longest name accepted is one character shorter.
		If Len(TxtFields(0).Text) >= MAX_TEXT_FIELD_LENGTH Then 
			MessageBox.Show(String.Format(TranslationHelper.TranslateIfNecessary("Year Name can only be {0} characters long."), MAX_TEXT_FIELD_LENGTH), TranslationHelper.TranslateIfNecessary("Year Details"), MessageBoxButtons.OK, MessageBoxIcon.Error)
			TxtFields(0).Focus()
			GoTo AllDone
		End If
		
		cValidate = Nothing
		'OK, we're validated...  tidy up and continue
		Validate_Renamed = True
		
AllDone: 
		System.Windows.Forms.Cursor.Current = oldCursor
		
		Exit Function
		
ErrRoutine: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbNewLine & "Source: Validate " & Err.Source, MsgBoxStyle.Critical)
		Resume Next
	End Function
	
	''' <summary>
	''' Passes the farm ID and the year number to the stored procedure, adding one in rollover mode
	''' as otherActualsExist does. Errors are logged and not raised, so callers carry on.
	''' </summary>
	Private Sub convertAllYearsToBudget()
		
		On Error GoTo ErrRoutine
		
		Dim sSQL As String
		
		sSQL = "Year_SetActualFlagByFarm_And_YearNumber"
		
		Dim oCommand As New adodb.CommandClass
		
		oCommand.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
		oCommand.CommandType = adodb.CommandTypeEnum.adCmdStoredProc
		oCommand.CommandText = sSQL
		
		oCommand.Execute(, New Object() {mlFarmID, CDbl(YearYear) + If(Mode = EmEditMode.emRollover, 1, 0)})

ExitRoutine: 
		Exit Sub

ErrRoutine: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbNewLine & "Source: ConvertAllYearsToBudget " & Err.Source, MsgBoxStyle.Critical)
		Resume ExitRoutine
	End Sub
	
	''' <summary>
	''' Follows the same pattern as convertAllYearsToBudget but works on a single year ID. A failure
	''' is only logged.
	''' </summary>
	Private Sub convertYearToActual(ByVal iYearId As Integer)
		
		On Error GoTo ErrRoutine
		
		Dim sSQL As String
		
		sSQL = "Year_SetActualFlagBy_YearID"
		
		Dim oCommand As New adodb.CommandClass
		
		oCommand.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
		oCommand.CommandType = adodb.CommandTypeEnum.adCmdStoredProc
		oCommand.CommandText = sSQL
		
		oCommand.Execute(, New Object() {iYearId})

ExitRoutine: 
		Exit Sub

ErrRoutine: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbNewLine & "Source: ConvertYearToActual " & Err.Source, MsgBoxStyle.Critical)
		Resume ExitRoutine
	End Sub
	
	''' <summary>
	''' Mirror of convertYearToActual that calls the budget procedure for a single year ID.
	''' </summary>
	Private Sub convertYearToBudget(ByVal iYearId As Integer)
		
		On Error GoTo ErrRoutine
		
		Dim sSQL As String
		
		sSQL = "Year_SetBudgetFlagBy_YearID"
		
		Dim oCommand As New adodb.CommandClass
		
		oCommand.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
		oCommand.CommandType = adodb.CommandTypeEnum.adCmdStoredProc
		oCommand.CommandText = sSQL
		
		oCommand.Execute(, New Object() {iYearId})

ExitRoutine: 
		Exit Sub

ErrRoutine: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbNewLine & "Source: ConvertYearToBudget " & Err.Source, MsgBoxStyle.Critical)
		Resume ExitRoutine
	End Sub
	
	''' <summary>
	''' Returns True when the stored procedure returns any row for this farm and year number, adding
	''' one for rollover. On any error the result stays at its default of False.
	''' </summary>
	Private Function otherActualsExist(ByRef sActualYearName As String, Optional ByRef iExcludeYearId As Integer = 0) As Boolean
		
		On Error GoTo ErrRoutine
		
		Dim sSQL As String
		
		Dim oCommand As adodb.Command
		Dim rst As New adodb.Recordset
		
		sSQL = "Year_GetByFarm_And_ActualFlag"
		
		oCommand = New adodb.Command
		
		With oCommand
			.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
			.CommandType = adodb.CommandTypeEnum.adCmdStoredProc
			.CommandText = sSQL
			' The third argument is the year ID to exclude: -1 outside edit mode, and otherwise
			' the given ID or mlYearID when it is 0. Because the parameter is ByRef, the chosen ID
			' is also written back to the caller.
			If Mode <> EmEditMode.emEdit Then 
				iExcludeYearId = - 1
			ElseIf iExcludeYearId = 0 Then 
				iExcludeYearId = mlYearID
			End If
			
			rst = .Execute(, New Object() {mlFarmID, CDbl(YearYear) + If(Mode = EmEditMode.emRollover, 1, 0), iExcludeYearId})
		End With
		
		With rst
			If .EOF Then 
				otherActualsExist = False
			Else
				otherActualsExist = True
				' The name is taken from the first row and set only when a row exists.
				sActualYearName = .Fields("Name").Value
			End If
		End With
		
		rst = Nothing

ExitRoutine: 
		Exit Function
		
ErrRoutine: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbNewLine & "Source: OtherActualsExist " & Err.Source, MsgBoxStyle.Critical)
		Resume ExitRoutine
		Resume Next
	End Function
	
	''' <summary>
	''' Runs on the UI thread from SaveRoutine or from saveRecordThreadStarter.
	''' Errors are logged, set mbSaveRecordFailed, and the routine always ends at ErrorHandler.
	''' </summary>
	Private Sub saveRecord()
		
		On Error GoTo ErrRoutine
		' Reset on every entry so SaveRoutine sees only this call's outcome.
		mbSaveRecordFailed = False
		
		Dim lCursor As System.Windows.Forms.Cursor
		Dim oCommand As adodb.Command
		
		Dim lNumEditableYears As Integer
		
		lCursor = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		Select Case Mode
			Case EmEditMode.emDelete
				oCommand = New adodb.Command
				oCommand.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
				oCommand.CommandText = "Delete * From [Year] Where ID = " & CStr(mlYearID)
				oCommand.Execute()
				oCommand = Nothing
				ElriDorclsGlobal_definst.LoadDynamicFieldYearValues(mlYearID)
				
			Case EmEditMode.emNew, EmEditMode.emEdit
				'Mode, year, farm ID etc already set up by calling form
				With mADOrs
					If Mode = EmEditMode.emEdit Then 
						' Edit mode first commits pending changes, then reopens the row with a
						' keyset cursor and batch optimistic locking. The writes below go to the
						' reopened row and are committed by the second UpdateBatch.
						mADOrs.UpdateBatch() 'to fire the validation events
						mADOrs.Close()
						mADOrs.Open(YearSQL(mlYearID), ElriDorclsGlobal_definst.ADOGlobalConn, adodb.CursorTypeEnum.adOpenKeyset, adodb.LockTypeEnum.adLockBatchOptimistic, adodb.CommandTypeEnum.adCmdText)
					End If
					.Fields("Modified").Value = ElriDorclsGlobal_definst.GetServerTime
					.Fields("Name").Value = TxtFields(0).Text & vbNullString
					.Fields("Year").Value = CInt(UpYear.Value)
					.Fields("FarmID").Value = mlFarmID
					' Franchise and Consultant are written only when non-empty, so blanking them
					' in edit mode leaves the stored value unchanged.
					If TxtFields(2).Text > "" Then 
						.Fields("Franchise").Value = TxtFields(2).Text
					End If
					If TxtFields(3).Text > "" Then 
						.Fields("Consultant").Value = TxtFields(3).Text
					End If
					
					.Fields("Description").Value = TxtFields(4).Text
					
					FillFarmOrYearFieldsWithArray(mADOrs, marrdata)
					' When no operator is selected (index -1), 0 is stored.
					If CboOperator.SelectedIndex = - 1 Then 
						.Fields("OperatorStatus").Value = 0
					Else
						.Fields("OperatorStatus").Value = CType(CboOperator.SelectedItem, ElriDor.ClsListItem).Id
					End If
					.Fields("Actual").Value = OptActual(0).Checked
					.Fields("LongAccountsFlag").Value = OptPhysFinancial(0).Checked
					.Fields("Calculate").Value = 0
					' The CheckState is negated: Checked (1) stores -1 and Unchecked (0) stores 0.
					.Fields("IsFreeArea").Value = -CInt(ChkCheckboxes(3).CheckState)
					.Fields("UseStockreconciliation").Value = -CInt(ChkCheckboxes(8).CheckState)
					
					.UpdateBatch() 'to fire the validation events
					If Mode = EmEditMode.emNew Then 
						.Close()
						' The new row's ID is read back as the highest ID in [Year] and kept in
						' mlYearID, which the later saves and calculations use.
						.Open("Select * From [Year] where id = (Select Max(ID) From [Year] )")
						mlYearID = .Fields("ID").Value
					End If
					If Mode = EmEditMode.emNew Then 
						'the year is new so everything to do with it is changed
						'This could be done with a modify all sub but it works just this little bit better for the undo
						saveFarmDetails()
						mbAreasmbChangeFlag = False
					End If
					If Mode = EmEditMode.emEdit Then 
						' Farm details are saved only when the areas changed, or when the year is
						' synchronised and anything changed. Area allowance is saved on every
						' edit.
						If mbAreasmbChangeFlag Or (Synchronised And mbChangeFlag) Then 
							mlYearID = .Fields("ID").Value
							saveFarmDetails()
							mbAreasmbChangeFlag = False
						End If
						
						'Save area allowance
						saveAreaAllowance()
					End If
				End With 'mADOrs
				
				saveLicenseType()
				saveHasCombined4YearMarket()
				
				If mbCurrencyConversionRateChanged Then 
					saveCurrencyConversionRate()
				End If
				
				'Save the DF Financial Year start Month because it is a {Year} dynamic field dependency
				Dim Calc As New ClsCalculation
				Calc.LocaleID = msLocaleID
				Calc.YearID = mlYearID
				' The month is stored one-based: SelectedIndex 0 saves 1 and 11 saves 12, while no
				' selection (-1) saves 0.
				Calc.SaveDynamicFieldData(11187, CboCFYearStart.SelectedIndex + 1, False)
				' The year field follows the year row, also for a copied or rolled-over year.
				Calc.SaveDynamicFieldData(309, mADOrs.Fields("Year").Value & "", False)
				Calc = Nothing
				
				
		End Select
		
		' This runs for every mode, delete included. The farm's free-area year count is read (0
		' when no row comes back) and written back with FarmFreeAreaUsed_Update.
		If Synchronised = False Then 
			
			Dim cmd As New ADODB.Command
			Dim rs As ADODB.Recordset
			cmd.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
			cmd.CommandText = "YearsFreeAreaYears"
			rs = cmd.Execute(, New Object() {mlFarmID})
			If Not rs.EOF Then 
				lNumEditableYears = rs.Fields(0).Value
			End If
			rs.Close()
			rs = Nothing
			cmd = Nothing
			
			cmd = New ADODB.Command
			cmd.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
			cmd.CommandText = "FarmFreeAreaUsed_Update"
			cmd.Execute(, New Object() {mlFarmID, lNumEditableYears}, ADODB.ExecuteOptionEnum.adExecuteNoRecords)
			cmd = Nothing
			
		End If
		
		' In the shown code only Validate_Renamed sets these flags, in copy and rollover mode. The
		' farm-wide conversion to budget runs before convertYearToActual, so the last write to
		' this year's flag makes it actual.
		If mbAdjustActual Then 
			If mbConvertThisToActual Then 
				'convert others to budget
				convertAllYearsToBudget()
				'make this year actual
				convertYearToActual(mlYearID)
			Else
				'make this year budget
				convertYearToBudget(mlYearID)
			End If
		End If
		
ErrorHandler: 
		mbInSaveRecord = False
		'clear the hour glass
		System.Windows.Forms.Cursor.Current = lCursor
		Exit Sub
		
' On any error the failure flag is set and control resumes at ErrorHandler, which clears
' mbInSaveRecord and restores the saved cursor. SaveRoutine then skips the recalculation.
ErrRoutine: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbNewLine & "Source: Saverecord " & Err.Source & vbNewLine & Err.Description & Erl(), MsgBoxStyle.Critical)
		mbSaveRecordFailed = True
		Resume ErrorHandler
		Resume Next
	End Sub
End Class
