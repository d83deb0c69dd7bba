' Part of the YearControl user control: it declares the control's event signatures and the private
' indexes for its combo, text and checkbox fields. It also copies calculated values into the
' current Year row's area columns and lays out the help text and password panel when the control
' resizes. It validates the currency conversion rate box when the user leaves it or presses Enter;
' an accepted change sets the change flags and raises AfterEdit so the host can react.
Option Strict Off
Imports System.Windows.Forms
Imports System.Data.SqlDbType
Imports ADODB
Imports ElriDor
Imports ElriDor.ClsGlobal
Imports ElriDor.clsGlobalCode
Imports ElriDor.VB6Helpers
Imports ElriDor.Constants.Missing
Imports ADOX
Imports VB = Microsoft.VisualBasic
Imports System

Partial Public Class YearControl
	Inherits System.Windows.Forms.UserControl
	
	'The ADO recordset containing the Year records
	
	Public Delegate Sub AfterEditEventHandler(ByVal Sender As Object, ByVal e As EventArgs)
	''' <summary>
	''' Event signatures for the control; AfterEdit is raised by CheckCurrencyRateText once a new
	''' rate has been accepted.
	''' </summary>
	Public Delegate Sub ChangePasswordEventHandler(ByVal Sender As Object, ByVal e As EventArgs)
	Public Delegate Sub NeedSaveAndRunAllCalcsEventHandler(ByVal Sender As Object, ByVal e As EventArgs)
	Public Delegate Sub PasswordEnteredEventHandler(ByVal Sender As Object, ByVal e As EventArgs)
	Public Delegate Sub RolloverDoneEventHandler(ByVal Sender As Object, ByVal e As EventArgs)
	
	Private Enum eComboFields
		eCt = 0
		eFm = 1
	End Enum
	''' <summary>
	''' Members take the default values 0 to 6 in declaration order.
	''' </summary>
	Private Enum eTextFields
		efldYrName
		efldYrYear
		efldFranch
		efldCnsult
		efldDescpt
		efldFALeft
		efldOpCost
	End Enum
	Private Enum eCheckboxFields
		efldHasCombined4YearMarket
		efldAlreadyCalculated
		efldModifiedSinceCalc
		efldMakeAreasEditable
		efldLicenseAnnualReport
		efldLicensePhysicalUpgrade
		efldLicenseUpgradeToFull
		efldLicenseFull
		efldUseStockreconciliation
	End Enum
	
	''' <summary>
	''' Numbering starts at 1, so the enum has no zero member.
	''' </summary>
	Enum areaDetailLocation
		eAreaLocFarm = 1
		eAreaLocYear = 2
	End Enum
	
	Private Function setYearFieldsFromCopiedDynFlds() As Boolean
		On Error GoTo setYearFieldsFromCopiedDynFlds_err
		
		' The update runs inside a transaction on the shared global connection, so the error path
		' below can roll it back.
		ElriDorclsGlobal_definst.ADOGlobalConn.BeginTrans()
		
		' The calculation object needs YearID and LocaleID set before any dynamic field value is
		' read from it.
		Dim clsc As New clsCalculation
		clsc.YEARid = Me.YearID
		clsc.localeID = Me.LocaleID
		
		marrdata(16) = clsc.DynamicFieldValueAsDouble(314, True)
		marrdata(1) = clsc.DynamicFieldValueAsDouble(317, True)
		marrdata(39) = clsc.DynamicFieldValueAsDouble(313, True)
		marrdata(2) = clsc.DynamicFieldValueAsDouble(329, True)
		marrdata(3) = clsc.DynamicFieldValueAsDouble(304, True)
		marrdata(4) = clsc.DynamicFieldValueAsDouble(318, True)
		marrdata(5) = clsc.DynamicFieldValueAsDouble(320, True)
		marrdata(6) = clsc.DynamicFieldValueAsDouble(321, True)
		marrdata(7) = clsc.DynamicFieldValueAsDouble(323, True)
		marrdata(8) = clsc.DynamicFieldValueAsDouble(324, True)
		marrdata(18) = clsc.DynamicFieldValueAsDouble(100323, True)
		marrdata(19) = clsc.DynamicFieldValueAsDouble(100324, True)
		marrdata(21) = clsc.DynamicFieldValueAsDouble(200323, True)
		marrdata(22) = clsc.DynamicFieldValueAsDouble(200324, True)
		marrdata(11) = clsc.DynamicFieldValueAsDouble(327, True)
		
		Dim cmdUpdate As New ADODB.Command
		cmdUpdate.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
		cmdUpdate.CommandType = CommandTypeEnum.adCmdText
		cmdUpdate.CommandText = "Update [Year] " & _
							  "Set AreaDairy              = ?, " & _
							  "AreaDairyYoung         = ?, " & _
							  "AreaDairyNonEffective  = ?, " & _
							  "AreaSheep              = ?, " & _
							  "AreaSheepNonEffective  = ?, " & _
							  "AreaBeef               = ?, " & _
							  "AreaBeefNonEffective   = ?, " & _
							  "AreaOther              = ?, " & _
							  "AreaOtherNonEffective  = ?, " & _
							  "AreaOther2             = ?, " & _
							  "AreaOther2NOnEffective = ?, " & _
							  "AreaCrop               = ?, " & _
							  "AreaCropNonEffective   = ?, " & _
							  "AreaTotal              = ? " & _
							  "Where [Id]= ?"
		' ADO binds the positional ? markers in the order parameters are appended, so this order
		' must match the Set list: marrdata(16) goes to AreaDairy, marrdata(39) to AreaDairyYoung,
		' and so on until marrdata(11) goes to AreaTotal, 14 values in all.
		Dim areaValues() As Double = {marrdata(16), marrdata(39), marrdata(2), marrdata(3), marrdata(4), marrdata(5), marrdata(6), marrdata(7), marrdata(8), marrdata(18), marrdata(19), marrdata(21), marrdata(22), marrdata(11)}
		For Each areaValue As Double In areaValues
			cmdUpdate.Parameters.Append(cmdUpdate.CreateParameter(, DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, , areaValue))
		Next
		' Appended last because the Where [Id] marker comes after all 14 Set markers.
		cmdUpdate.Parameters.Append(cmdUpdate.CreateParameter(, DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, , YearID))
		cmdUpdate.Execute()
		
		clsc = Nothing
		ElriDorclsGlobal_definst.ADOGlobalConn.CommitTrans()
		' The control's recordset is reopened with the same keyset cursor and batch-optimistic
		' locking so it picks up the columns just written.
		mADOrs.Close()
		mADOrs.Open(Me(mlYearID), ElriDorclsGlobal_definst.ADOGlobalConn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockBatchOptimistic, CommandTypeEnum.adCmdText)
		
		Exit Function
		
setYearFieldsFromCopiedDynFlds_err: 
		' The error path restores the cursor and records the error; Resume Next keeps a failing
		' rollback from raising a further error.
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		RecordError((Err.Description & vbCrLf & "Source: " & Err.Source & vbCrLf & "Module: Startup"), VB.MsgBoxStyle.Critical, True)
		On Error Resume Next
		ElriDorclsGlobal_definst.ADOGlobalConn.RollbackTrans()
	End Function
	
	Private Sub YearControl_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
		' Skipped while the control is still initializing, before its child controls are ready to
		' be sized.
		If isInitializing Then Exit Sub
		' When the area buttons show, the help text is shortened by the password panel's height so
		' the panel fits below it. For example, a frame height of 400, text top of 20 and panel
		' height of 60 give a text height of 309 and a panel top of 330. Math.Abs keeps sizes
		' non-negative when the frame is smaller than the offsets.
		If Me.CmdArea(0).Visible Then
			Me.TxtHelpText.Width = System.Math.Abs(Me.FraFrames(5).Width - 20)
			Me.TxtHelpText.Height = System.Math.Abs(Me.FraFrames(5).Height - Me.TxtHelpText.Top - Me.PicPasswordContainer.Height - 11)
			Me.PicPasswordContainer.Top = (Me.TxtHelpText.Top + Me.TxtHelpText.Height) + 1
		Else
			Me.TxtHelpText.Width = System.Math.Abs(Me.FraFrames(5).Width - 20)
			Me.TxtHelpText.Height = System.Math.Abs(Me.FraFrames(5).Height - Me.TxtHelpText.Top - 11)
			Me.PicPasswordContainer.Top = (Me.TxtHelpText.Top + Me.TxtHelpText.Height) + 10
		End If
	End Sub
	
	Private Sub txtbCurrencyRate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbCurrencyRate.Leave
		CheckCurrencyRateText()
	End Sub
	
	Private Sub txtbCurrencyRate_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtbCurrencyRate.KeyUp
		' In WinForms, Keys.Enter and Keys.Return are the same key code. A later Leave runs the
		' check again, but it then sees an unchanged rate and does not prompt.
		If eventArgs.KeyCode = Keys.Enter OrElse eventArgs.KeyCode = Keys.Return Then
			CheckCurrencyRateText()
		End If
	End Sub
	
	Private Sub CheckCurrencyRateText()
		' No validation happens while data is being loaded into the control.
		If mbLoading Then Exit Sub
		Dim strValuePostConversion As String
		Dim culture As System.Globalization.CultureInfo = ConstFormatProviderForDisplay
		
		strValuePostConversion = txtbCurrencyRate.TextValueFixed
		
		' An empty converted value resets the box to the current rate and reports it as not a
		' number.
		If String.IsNullOrEmpty(strValuePostConversion) Then
			txtbCurrencyRate.Text = Me.CurrencyConversionRate.ToString("0.0000", culture)
			MessageBox.Show(TranslationHelper.TranslateIfNecessary("Value entered for currency conversion was not a number"), TranslationHelper.TranslateIfNecessary("New Currency Conversion Rate"), MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If
		strValuePostConversion = strValuePostConversion.Trim
		
		Dim illegal As Boolean
		Dim newDecimalValue As Decimal
		
		' Decimal.TryParse uses the current culture, while display uses
		' ConstFormatProviderForDisplay.
		illegal = Not Decimal.TryParse(strValuePostConversion, newDecimalValue)
		If illegal Then MessageBox.Show(TranslationHelper.TranslateIfNecessary("Value entered for currency conversion was not a number"), TranslationHelper.TranslateIfNecessary("New Currency Conversion Rate"), MessageBoxButtons.OK, MessageBoxIcon.Error)
		
		' A zero or negative value only produces a message. Like an illegal value, it leaves the
		' rate unchanged, and the last line restores the box.
		If Not illegal AndAlso newDecimalValue <= Decimal.Zero Then MessageBox.Show(TranslationHelper.TranslateIfNecessary("Value entered for currency conversion needs to be a positive, non-zero number"), TranslationHelper.TranslateIfNecessary("New Currency Conversion Rate"), MessageBoxButtons.OK, MessageBoxIcon.Error)
		
		'only if the value has been changed
		If Not illegal AndAlso newDecimalValue <> Me.CurrencyConversionRate AndAlso newDecimalValue > 0 Then
			' Any accepted rate other than 1 needs confirmation; on Cancel the old rate stays. For
			' example, entering 0.85 with a current rate of 1 prompts once, and OK stores 0.85.
			If newDecimalValue <> 1 Then
				If MessageBox.Show(TranslationHelper.TranslateIfNecessary("Entering any number other than 1.0000 will result in all reported financial results being adjusted to the new currency value.  Please confirm you do wish to make this change."), TranslationHelper.TranslateIfNecessary("New Currency Conversion Rate"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
					Me.CurrencyConversionRate = newDecimalValue
					mbCurrencyConversionRateChanged = True
					mbChangeFlag = True
					RaiseEvent AfterEdit(Me, Nothing)
				End If
			Else
				'no need to keep asking them, when they enter 1.0000
				Me.CurrencyConversionRate = newDecimalValue
				mbCurrencyConversionRateChanged = True
				mbChangeFlag = True
				RaiseEvent AfterEdit(Me, Nothing)
			End If
		End If
		
		' This runs on every path past the empty check, so the box always shows the stored rate to
		' four places, for example 0.8500.
		txtbCurrencyRate.Text = Me.CurrencyConversionRate.ToString("0.0000", culture)
	End Sub
End Class
