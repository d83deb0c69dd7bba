' Handles user input on the password grid control: loading help text, opening stock reconciliation
' forms, relabelling return months when the financial year start changes, filtering and formatting
' the opening-balance and percentage boxes, password and lock handling and, above all, saving grid
' edits. Most handlers check mbLoading so that values set while loading neither mark the control
' Dirty nor raise events. Grid edits in VSFlexGrid1_AfterEdit run inside one transaction on the
' global ADO connection. They save through a ClsCalculation, copy values to paired Sheep/Beef and
' four-year fields, and queue changed field IDs in mcolDynFieldIDsToCalc for later recalculation.
' Errors are logged through ClsGlobal.RecordError and execution resumes instead of throwing.
Option Strict Off
Option Explicit On

Imports ADODB
Imports ElriDor
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid

Partial Public Class PasswordGrid
	Inherits System.Windows.Forms.UserControl
	''' <summary>
	''' Fills TxtHelpText from the section's help text, or from the subcategory's when
	''' mlSubCategoryID is non-zero; nothing is read when ShowHelpTips is off, and an empty result
	''' set leaves the existing text in place.
	''' </summary>
	Private Function loadHelpTips() As Boolean
		' Load secondary help tips, if enabled.
		On Error GoTo ErrHandler
		' The caller's cursor is saved so that ResumeHere can put it back on both the normal and
		' the error path.
		Dim lCursor As System.Windows.Forms.Cursor
		lCursor = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		If ShowHelpTips Then
			Dim rsHelpText As Recordset
			If mlSubCategoryID = 0 Then
				Dim cmdHelpText As New Command
				cmdHelpText.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
				cmdHelpText.CommandText = "Select Helptext From DynamicFieldSection Where ID = " & mlSectionID
				rsHelpText = cmdHelpText.Execute
				If Not rsHelpText.EOF Then
					' Appending "" turns a null field into an empty string before it is
					' translated.
					TxtHelpText.Text = TranslationHelper.TranslateIfNecessary(rsHelpText.Fields(0).Value & "")
				End If
				rsHelpText.Close()
				rsHelpText = Nothing
			Else
				Dim cmdHelpText As New Command
				cmdHelpText.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
				cmdHelpText.CommandText = "Select Helptext From DynamicFieldSubCategory Where ID = " & mlSubCategoryID
				rsHelpText = cmdHelpText.Execute
				If Not rsHelpText.EOF Then
					TxtHelpText.Text = TranslationHelper.TranslateIfNecessary(rsHelpText.Fields(0).Value & "")
				End If
				rsHelpText.Close()
				rsHelpText = Nothing
			End If
		End If
		
ResumeHere: 
		System.Windows.Forms.Cursor.Current = lCursor
		
		Exit Function
' The cursor is set to Default here, but Resume ResumeHere then puts the saved cursor back anyway.
ErrHandler: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Call ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ResumeHere
		
	End Function
	
	''' <summary>
	''' Each of the five buttons owns the reconciliation form at the same index in mfrmStkRec; that
	''' form is reused unless it is Nothing or already disposed, and it receives this control's
	''' species flags, year, lock state and locale before it is shown.
	''' </summary>
	Private Sub CmdStockReconcil_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _CmdStockReconcil_0.Click, _CmdStockReconcil_1.Click, _CmdStockReconcil_2.Click, _CmdStockReconcil_3.Click, _CmdStockReconcil_4.Click
		Dim Index As Integer = Array.IndexOf(CmdStockReconcil, eventSender)
		If mfrmStkRec(Index) Is Nothing Then
			mfrmStkRec(Index) = New FrmStockReconcil
		ElseIf mfrmStkRec(Index).IsDisposed Then 
			mfrmStkRec(Index) = New FrmStockReconcil
		End If
		With mfrmStkRec(Index)
			.BeefPresent = mbBeefPresent
			.SheepPresent = mbSheepPresent
			.DairyPresent = mbDairyPresent
			.OtherPresent = mbOtherPresent
			.Other2Present = mbOther2Present
			.CropPresent = mbCropPresent
			.YearID = mlYearID
			.Locked = mbLocked
			.LocaleID = LocaleID
			.Other2Name = msOther2Name
			.OtherName = msOtherName
			' For subcategory 2360 only buttons 0 to 3 map to modes, so button 4 leaves its form's
			' Mode as it was.
			If mlSubCategoryID = 2360 Then
				Select Case Index
					Case 0
						.Mode = FrmStockReconcil.EnumMode.eModFertNutBalance
					Case 1
						.Mode = FrmStockReconcil.EnumMode.eModFertApplied
					Case 2
						.Mode = FrmStockReconcil.EnumMode.eModFertImportedFeed
					Case 3
						.Mode = FrmStockReconcil.EnumMode.eModFertExportedFeed
				End Select
			Else
				Select Case Index
					Case 0
						.Mode = FrmStockReconcil.EnumMode.emodStockRec
					Case 1
						.Mode = FrmStockReconcil.EnumMode.emodSales
					Case 2
						.Mode = FrmStockReconcil.EnumMode.emodPurchases
					Case 3
						.Mode = FrmStockReconcil.EnumMode.eModReprodAndDeaths
					Case 4
						.Mode = FrmStockReconcil.EnumMode.emodWoolFibre
				End Select
			End If
			.SubCategoryID = mlSubCategoryID
			.Show()
			.Focus()
		End With
	End Sub
	
	
	Private Sub CboCFYearStart_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCFYearStart.SelectedIndexChanged
		' Dirty is assigned rather than only set, so a change made while loading clears it.
		Dirty = Not mbLoading
		
		' SelectedIndex is zero based while months run 1 to 12, so index 6 gives month 7; the
		' labels are refreshed before YearStartChange is raised so listeners see them already
		' updated.
		miStartFinancialYear = CboCFYearStart.SelectedIndex + 1
		TxtStartOfFinancialYear.Text = CboCFYearStart.Text
		updateFinalReturnMonths()
		RaiseEvent YearStartChange(Me, New YearStartChangeEventArgs(miStartFinancialYear))
		
	End Sub
	
	''' <summary>
	''' Relabels the twelve return-period columns so that the first column is the start month of the
	''' financial year.
	''' </summary>
	Private Sub updateFinalReturnMonths()
        Dim iMonth As Integer
        Dim iCount As Integer
        ' Refresh the final return periods.
        On Error GoTo ErrHandler

        For iCount = 1 To 12
            ' Wraps the month round the year: with a start month of 7, iCount 1 gives 7, iCount 6
            ' gives 12 Mod 12 = 0, which becomes 12, and iCount 12 gives 18 Mod 12 = 6.
            iMonth = ((miStartFinancialYear + iCount) - 1) Mod 12
            If iMonth = 0 Then iMonth = 12

            ' Uses the current culture's month name cut to at most three characters; Math.Min
            ' keeps Substring from failing on a shorter name. Both label arrays get the same text.
            LblFinalReturnMonthTAX(iCount - 1).Text = TranslationHelper.TranslateIfNecessary(System.Globalization.DateTimeFormatInfo.CurrentInfo.GetMonthName(iMonth).Substring(0, Math.Min(System.Globalization.DateTimeFormatInfo.CurrentInfo.GetMonthName(iMonth).Length(), 3)))

            LblFinalReturnMonth(iCount - 1).Text = TranslationHelper.TranslateIfNecessary(System.Globalization.DateTimeFormatInfo.CurrentInfo.GetMonthName(iMonth).Substring(0, Math.Min(System.Globalization.DateTimeFormatInfo.CurrentInfo.GetMonthName(iMonth).Length(), 3)))
        Next iCount
        ' The tax labels have a thirteenth entry, index 12, which is labelled "Next Year" instead
        ' of a month.
        LblFinalReturnMonthTAX(12).Text = "Next Year"

        Exit Sub

ErrHandler:
        ClsGlobal.RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "UpdateFinalReturnMonths" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        ' Resume Next logs the failure and carries on with the following label, so one bad label
        ' does not stop the rest.
        Resume Next

    End Sub
	
	Private Sub OptFundsReceived_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OptFundsReceived_2.CheckedChanged, _OptFundsReceived_1.CheckedChanged, _OptFundsReceived_0.CheckedChanged
		' CheckedChanged fires for the button being cleared as well as for the one being set; only
		' the newly checked one marks the control dirty. eventSender is late bound under Option
		' Strict Off.
		If eventSender.Checked Then
			'Basically, when they click on a different radio button enable the save changes bit
			Dirty = True
		End If
	End Sub
	
	Private Sub OptPaymentsMade_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OptPaymentsMade_2.CheckedChanged, _OptPaymentsMade_1.CheckedChanged, _OptPaymentsMade_0.CheckedChanged
		If eventSender.Checked Then
			'Basically, when the click on a different radio button enable the save changes bit
			Dirty = True
		End If
	End Sub
	
	''' <summary>
	''' Clicking in the notes box hides the grid's recalculation and split menu items; nothing here
	''' makes them available again.
	''' </summary>
	Private Sub RichTextBox1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles RichTextBox1.MouseDown
		On Error GoTo ErrHandler
		Me.MnuRecalculateAll.Available = False
        Me.MnuRecalculate.Available = False
		Me.MnuSetAllFieldsEdited.Available = False
		Me.MnuEvenSplitAll.Available = False
		Me.MnuEvenSplitThisRow.Available = False
		Exit Sub
		
ErrHandler: 
		Call ClsGlobal.RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & " RichTextBox1_MouseDown" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
		Resume Next
		
	End Sub
	
	Private Sub TxtOpeningBalance_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TxtOpeningBalance_1.TextChanged, _TxtOpeningBalance_0.TextChanged
        ' Only box 0 takes edits, and box 1 mirrors the amount formatted as dollars. Writing box 1
        ' re-enters this handler with Index 1, which does nothing, so the mirroring cannot loop.
        Dim Index As Integer = Array.IndexOf(TxtOpeningBalance, eventSender)
        On Error GoTo ErrHandler
        If mbLoading Then Exit Sub

        If Index = 0 Then
            Dirty = True
            ' mdOpeningBalance keeps the parsed amount, and the calculation ID collection is
            ' created if needed so that later recalculation has somewhere to record field IDs.
            mdOpeningBalance = ExtensionMethods.TextValueFixed(TxtOpeningBalance(0))
            TxtOpeningBalance(1).Text = ElriDorclsGlobal_definst.GetFormattedData(mdOpeningBalance, "Dollars")
            If mcolDynFieldIDsToCalc Is Nothing Then mcolDynFieldIDsToCalc = New ClsCalculationIDS
        End If

        Exit Sub

ErrHandler:
        ClsGlobal.RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & " txtOpeningBalance_Change" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Resume Next

    End Sub
	
	''' <summary>
	''' On click the box shows the bare number rounded to a whole value and selects all of it for
	''' overtyping; for example 1234.56 is shown as "1235".
	''' </summary>
	Private Sub TxtOpeningBalance_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TxtOpeningBalance_1.Click, _TxtOpeningBalance_0.Click
        Dim Index As Integer = Array.IndexOf(TxtOpeningBalance, eventSender)
		Dim FormatProvider As System.Globalization.CultureInfo = ElriDor.ClsGlobal.ConstFormatProviderForDisplay
		On Error GoTo ErrHandler
		With TxtOpeningBalance(Index)
            .Text = String.Format(FormatProvider, "{0:0}", ExtensionMethods.TextValueFixed(TxtOpeningBalance(Index)))
			.SelectionStart = 0
            .SelectionLength = VB.Len(.Text)
			
		End With
		
		Exit Sub
		
ErrHandler: 
		Call ClsGlobal.RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & " txtOpeningBalance_Click" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
		Resume Next
		
	End Sub
	
	Private Sub RichTextBox1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RichTextBox1.TextChanged
		If Not mbLoading Then
			RaiseEvent NotesEntered(Me, New NotesEnteredEventArgs(RichTextBox1.Text))
		End If
	End Sub
	
	''' <summary>
	''' _TogglingLocked is True only for the duration of the Locked assignment.
	''' </summary>
	Private Function toggleLocked() As Boolean
		On Error GoTo ErrHandler
		_TogglingLocked = True
		Locked = Not mbLocked
		_TogglingLocked = False
		
ResumeHere: 
		Exit Function
		
ErrHandler: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Call ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ResumeHere
		
	End Function
	
	Private Sub TxtOpeningBalance_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _TxtOpeningBalance_1.KeyDown, _TxtOpeningBalance_0.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		' Enter moves focus to the first GST return-month checkbox.
		If KeyCode = System.Windows.Forms.Keys.Return Then
			ChkFinalReturnMonthGST(0).Focus()
		End If
	End Sub
	
	Private Sub TxtOpeningBalance_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _TxtOpeningBalance_1.KeyPress, _TxtOpeningBalance_0.KeyPress
        ' ClsGlobal.NumericKey returns 0 to reject a key; a rejected key is marked handled, and
        ' otherwise the returned code replaces the typed character.
        Dim Key As Integer = Asc(eventArgs.KeyChar)
        Dim NumKey As Integer
        NumKey = ClsGlobal.NumericKey(Key)
        
        If NumKey = 0 Then
            eventArgs.Handled = True
        End If
        eventArgs.KeyChar = Convert.ToChar(NumKey)
	End Sub
	
	''' <summary>
	''' On leaving, the typed number is reformatted for display as dollars; this is skipped while
	''' loading.
	''' </summary>
	Private Sub TxtOpeningBalance_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TxtOpeningBalance_1.Leave, _TxtOpeningBalance_0.Leave
        Dim Index As Integer = Array.IndexOf(TxtOpeningBalance, eventSender)
        On Error GoTo ErrHandler

        If mbLoading Then Exit Sub

        TxtOpeningBalance(Index).Text = ElriDorclsGlobal_definst.GetFormattedDataFromDisplayNumber(TxtOpeningBalance(Index).Text, "Dollars")
        Exit Sub

ErrHandler:
        ElriDor.ClsGlobal.RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & " txtOpeningBalance_LostFocus" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Resume Next
    End Sub
	
	Private Sub TxtPassword_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPassword.TextChanged
		On Error GoTo ErrHandler
		' The lock button is enabled only when the typed text matches Password, the section ID is
		' 5 or lower and the licence has not expired; every change of the text evaluates this
		' again.
		CmdLock.Enabled = ((TxtPassword.Text = Password) And mlSectionID <= 5 And Not mbLicenseExpired)
		
ResumeHere: 
		Exit Sub
		
ErrHandler: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Call ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ResumeHere
		
	End Sub
	
	''' <summary>
	''' The typed password goes to listeners through passwordEntered, and the result is whatever
	''' mbPasswordOK holds once the handlers return, so the answer depends on it being updated
	''' during the event; an error gives False.
	''' </summary>
	Private Function validatePassword() As Boolean
		On Error GoTo ErrHandler
		validatePassword = False
		RaiseEvent passwordEntered(Me, New PasswordEnteredEventArgs(TxtPassword.Text))
		validatePassword = mbPasswordOK
		
ResumeHere: 
        Exit Function
ErrHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Call ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ResumeHere

    End Function
	
	''' <summary>
	''' Each percentage box shares its index, 0 to 12, with a tax return-month checkbox, and that
	''' checkbox's handler is called directly so that its logic runs again with the new percentage.
	''' </summary>
	Private Sub TxtPaymentPercentage_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TxtPaymentPercentage_11.TextChanged, _TxtPaymentPercentage_10.TextChanged, _TxtPaymentPercentage_9.TextChanged, _TxtPaymentPercentage_8.TextChanged, _TxtPaymentPercentage_7.TextChanged, _TxtPaymentPercentage_6.TextChanged, _TxtPaymentPercentage_5.TextChanged, _TxtPaymentPercentage_4.TextChanged, _TxtPaymentPercentage_3.TextChanged, _TxtPaymentPercentage_12.TextChanged, _TxtPaymentPercentage_2.TextChanged, _TxtPaymentPercentage_1.TextChanged, _TxtPaymentPercentage_0.TextChanged
		Dim Index As Integer = Array.IndexOf(TxtPaymentPercentage, eventSender)
		Dirty = Not mbLoading
		If Not mbLoading Then
			ChkFinalReturnMonthTAX_CheckStateChanged(ChkFinalReturnMonthTAX(Index), New System.EventArgs())
		End If
	End Sub
	
	''' <summary>
	''' The same key filtering as for the opening-balance boxes.
	''' </summary>
	Private Sub TxtPaymentPercentage_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _TxtPaymentPercentage_11.KeyPress, _TxtPaymentPercentage_10.KeyPress, _TxtPaymentPercentage_9.KeyPress, _TxtPaymentPercentage_8.KeyPress, _TxtPaymentPercentage_7.KeyPress, _TxtPaymentPercentage_6.KeyPress, _TxtPaymentPercentage_5.KeyPress, _TxtPaymentPercentage_4.KeyPress, _TxtPaymentPercentage_3.KeyPress, _TxtPaymentPercentage_12.KeyPress, _TxtPaymentPercentage_2.KeyPress, _TxtPaymentPercentage_1.KeyPress, _TxtPaymentPercentage_0.KeyPress
		Dim Key As Integer = Asc(eventArgs.KeyChar)
		Dim NumKey As Integer
		NumKey = ClsGlobal.NumericKey(Key)
		
		If NumKey = 0 Then
			eventArgs.Handled = True
		End If
		eventArgs.KeyChar = Convert.ToChar(NumKey)
	End Sub
	
	Private Sub TxtStartOfFinancialYear_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtStartOfFinancialYear.TextChanged
		' Because Dirty is assigned, text set while loading leaves it False.
		Dirty = Not mbLoading
	End Sub
	
	''' <summary>
	''' A null character is swallowed; every other key is written back unchanged.
	''' </summary>
	Private Sub PasswordGrid_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		Dim Key As Integer = Asc(eventArgs.KeyChar)
		If Key = 0 Then
			eventArgs.Handled = True
		End If
		eventArgs.KeyChar = Convert.ToChar(Key)
	End Sub
	
	''' <summary>
	''' Saves an edited grid cell: it cleans up the text, decides whether it is a formula, free text
	''' or a number, saves it and any paired fields, and queues field IDs for recalculation.
	''' </summary>
	Private Sub VSFlexGrid1_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles VSFlexGrid1.AfterEdit
        ' Nothing is saved when the form three parents up is a FrmYear that is closing.
        If TypeOf Parent.Parent.Parent Is FrmYear Then
            If CType(Parent.Parent.Parent, FrmYear).isClosing Then
                Exit Sub
            End If
        End If
        Dim Content As String
        Dim bInTrans As Boolean = False
        On Error GoTo ErrHandler
        ' In stock-reconciliation button mode the edit is passed to VsFlexStockRec_AfterEdit, and
        ' none of the code below runs.
        If GridMode = EnumPasswordGridMode.gmDisplayStockRecBtns Then
            VsFlexStockRec_AfterEdit(eventSender, eventArgs)
            Exit Sub
        End If
        Dim lVal As Double
        Dim bIsPercentage As Boolean
        Dim strCalculation As String
        Dim driver As String
        Dim newType As BasDynamicField.EmCalculationType ' New type of calculation, corresponding to new formula.
        Dim bPercent As Boolean


        Content = ""
        bIsPercentage = False
        strCalculation = ""
        driver = ""

        ' Edits are ignored while mbInColumnsEditable is set and in any column before 19.
        If mbInColumnsEditable Then Exit Sub
        If eventArgs.Col < 19 Then Exit Sub

        ' All saves below share one transaction on the global connection; bInTrans tells
        ' CleanAfterError whether a commit is still owed.
        ElriDorclsGlobal_definst.ADOGlobalConn.BeginTrans()
        bInTrans = True

        'Get rid of commas so that they don't confuse things.
        'RemoveExtraDecimals the only one not fixed. all others have been converted to fixed
        Content = ClsGlobal.RemoveExtraDecimals(VSFlexGrid1.TextMatrix(eventArgs.Row, eventArgs.Col))
        ' The text is brought into saving format and its grouping separators are removed;
        ' msBeforeEdit also loses its display grouping so that the comparison below is not thrown
        ' off by commas.
        Content = ElriDorclsGlobal_definst.FixedFormat(Content)
        'If the data entered has commas, remove them but format it to saving format
        'On grid things are as they were displayed with commas
        Content = Content.Replace(ClsGlobal.ConstGroupSeparatorForSaving, "")
        'get rid of display grouping on the preedit variable before checking if something actually changed.
        'This was causing some weird percent changes
        msBeforeEdit = msBeforeEdit.Replace(ClsGlobal.ConstGroupSeparatorForDisplay, "")

        ' A lone decimal separator or a lone minus sign is treated as 0, so partial input still
        ' saves a number.
        If Content Is Nothing Or Content = ClsGlobal.ConstDecimalSeparatorForDisplay Or Content = "-" Then
            ' Don't pretend that all empty cells are 0 !!
            Content = "0"
        End If
        ' If only format was edited then restore original value and format!
        If ElriDorclsGlobal_definst.FixedFormat(msBeforeEdit) = Content Then
            ExtensionMethods.set_TextMatrixFixed(VSFlexGrid1, eventArgs.Row, eventArgs.Col, msBeforeEdit)
            GoTo CleanAfterError
        End If

        ' Listeners are told of the edit before any value is saved.
        RaiseEvent AfterEdit(Me, New AfterEditEventArgs(eventArgs.Row, eventArgs.Col))


        Dim objCalc As New ClsCalculation
        With objCalc
            .YearID = mlYearID
            .LocaleID = msLocaleID
        End With

        ' If this is the first time Update has been pressed, then clear the collection for
        ' recording which dynamic fields get recalculated.
        If mcolDynFieldIDsToCalc Is Nothing Then mcolDynFieldIDsToCalc = New ClsCalculationIDs

        ' Test for a calculation instead of a value.  Assume calculations
        ' start with "="  sign.
        Dim formatProv As System.Globalization.CultureInfo = ElriDor.ClsGlobal.ConstFormatProviderForSaving

        ' A leading "=" marks a formula: the rest is evaluated and kept with two decimals in the
        ' saving culture, so an evaluated 2.5 becomes "2.50".
        If Content.Substring(0, Math.Min(Content.Length(), 1)) = "=" Then
            lVal = Val(objCalc.EvaluateCalculation(Content.Substring(1)))
            Content = String.Format(ElriDor.ClsGlobal.ConstFormatProviderForSaving, "{0:0.00}", lVal)
        ElseIf Content <> "" And Not Double.TryParse(Content.Trim, System.Globalization.NumberStyles.Number, formatProv, 0) Then
            mbDirty = mbDirty Or objCalc.SaveDynamicFieldData(VSFlexGrid1.RowData(eventArgs.Row), Content)
            Dim dTest As Double
            If Double.TryParse(Content.Trim.Substring(0, Math.Min(Content.Trim.Length(), 1)), System.Globalization.NumberStyles.Number, formatProv, dTest) Then 'If first character is a number than it it is possibly a negative number
                bPercent = True
            Else
                ExtensionMethods.set_TextMatrixFixed(VSFlexGrid1, eventArgs.Row, eventArgs.Col, msBeforeEdit)
                GoTo CleanAfterError
            End If
        Else
            ' Otherwise, for the sake of takeover/balance lines convert the value into
            ' a numeric value.
            lVal = Val(Content)
        End If

        If Me.HasSheepBeef Then
            Dim dTmp2 As Double

            ' In a "_SBPercSplit" row the amount is split with SheepBeefPercent: this row carries
            ' on with its share in lVal, and the partner field whose ID is in column 8 gets the
            ' remainder. For example, 1000 at 60 percent leaves 600 here and gives 400 to the
            ' partner.
            If VSFlexGrid1.TextMatrix(eventArgs.Row, 2).IndexOf("_SBPercSplit") >= 0 Then
                ' if new -2nd- Sheep/Beef field edited then update percent split field 1st as we have 1 link to update both other paired fields!
                Dim iID As Integer = CInt(ExtensionMethods.get_ValueMatrixFixed(VSFlexGrid1, eventArgs.Row, 8))
                lVal = Me.SheepBeefPercent * lVal / 100
                dTmp2 = ClsGlobal.DoubleParse(Content, 0) - lVal
                mbDirty = mbDirty Or objCalc.SaveDynamicFieldData(iID, dTmp2)
                UpdateOneEditableCell(CInt(ExtensionMethods.get_ValueMatrixFixed(VSFlexGrid1, eventArgs.Row, 8)), dTmp2.ToString(formatProv))
                mcolDynFieldIDsToCalc.Add(iID, BasDynamicField.EmCalculationType.emStandard, "")
            ElseIf VSFlexGrid1.TextMatrix(eventArgs.Row, 2).IndexOf("_SBEqual") >= 0 Then
                ' if new -1st- col of pairs then force update to related 2nd (equal and opposite) pair fields
                Dim iID As Integer = CInt(ExtensionMethods.get_ValueMatrixFixed(VSFlexGrid1, eventArgs.Row, 8))
                ' IndexOf returns -1 when the text is absent, so adding 1 gives 0 (False) only
                ' when "Perc" is missing; a "Perc" field saves the value divided by 100, so 15 is
                ' stored as 0.15.
                If VSFlexGrid1.TextMatrix(eventArgs.Row, 2).IndexOf("Perc") + 1 Then
                    mbDirty = mbDirty Or objCalc.SaveDynamicFieldData(CInt(ExtensionMethods.get_ValueMatrixFixed(VSFlexGrid1, eventArgs.Row, 8)), lVal / 100)
                Else
                    mbDirty = mbDirty Or objCalc.SaveDynamicFieldData(CInt(ExtensionMethods.get_ValueMatrixFixed(VSFlexGrid1, eventArgs.Row, 8)), lVal)
                End If
                UpdateOneEditableCell(CInt(ExtensionMethods.get_ValueMatrixFixed(VSFlexGrid1, eventArgs.Row, 8)), lVal.ToString(formatProv))
                mcolDynFieldIDsToCalc.Add(iID, BasDynamicField.EmCalculationType.emStandard, "")
            End If
        End If

        If Me.HasCombined4YearMarket Then
            Dim iID As Integer
            ' A "_To4Yr" row copies lVal to the paired field whose ID is in column 4 and queues
            ' that field.
            If VSFlexGrid1.TextMatrix(eventArgs.Row, 2).IndexOf("_To4Yr") >= 0 Then
                ' if one of pairs edited then update related other pair field
                iID = CInt(ExtensionMethods.get_ValueMatrixFixed(VSFlexGrid1, eventArgs.Row, 4))
                mbDirty = mbDirty Or objCalc.SaveDynamicFieldData(iID, lVal)
                UpdateOneEditableCell(iID, lVal.ToString(formatProv))
                mcolDynFieldIDsToCalc.Add(iID, BasDynamicField.EmCalculationType.emStandard, "")
            End If
        End If

        ' Fields whose type tag in column 2 starts with "Per" hold fractions: an entered 15
        ' becomes 0.15, and the cell is reformatted with that tag, which also cuts long
        ' percentages short.
        bIsPercentage = (VSFlexGrid1.TextMatrix(eventArgs.Row, 2).Substring(0, Math.Min(VSFlexGrid1.TextMatrix(eventArgs.Row, 2).Length(), 3)) = "Per")
        If bIsPercentage Then
            lVal = lVal / 100
            'truncate long percentages
            ExtensionMethods.set_TextMatrixFixed(VSFlexGrid1, eventArgs.Row, eventArgs.Col, ElriDorclsGlobal_definst.GetFormattedData(lVal, VSFlexGrid1.TextMatrix(eventArgs.Row, 2)))
        ElseIf Not bPercent Then
            ExtensionMethods.set_TextMatrixFixed(VSFlexGrid1, eventArgs.Row, eventArgs.Col, ElriDorclsGlobal_definst.GetFormattedData(lVal, VSFlexGrid1.TextMatrix(eventArgs.Row, 2)))
        End If

        ' Monthly grids hand the save to CashflowGridEdit. Otherwise column 9 goes to
        ' GetCalculationStrs together with strCalculation, and lVal is saved under the row's field
        ' ID unless the free-text path has already saved the cell.
        If mbMonthly Then
            CashflowGridEdit(eventArgs.Row, eventArgs.Col, objCalc, bIsPercentage, lVal, strCalculation, driver, newType)
        Else
            If Not bPercent Then
                BasDynamicField.GetCalculationStrs(VSFlexGrid1.TextMatrix(eventArgs.Row, 9), strCalculation)
                mbDirty = mbDirty Or objCalc.SaveDynamicFieldData(VSFlexGrid1.RowData(eventArgs.Row), lVal)
            End If
            driver = ""
            newType = BasDynamicField.EmCalculationType.emStandard
        End If


        ' Do the immediate calculations for the current year.
        If (strCalculation > "") Then
            objCalc.UpdateAll()
            If Not mcolDynFieldIDsToCalc Is Nothing And Not mbMonthly Then Validate(True) 'To force an update to ensure the tax report works

            Call BasDynamicField.DoImmediateCalcs(objCalc, strCalculation, newType, CInt(VSFlexGrid1.RowData(eventArgs.Row)), Me)

            ' Record that this dynamic field has been recalculated.
            If mcolDynFieldIDsToCalc Is Nothing Then mcolDynFieldIDsToCalc = New ClsCalculationIDs
            mcolDynFieldIDsToCalc.Add(VSFlexGrid1.RowData(eventArgs.Row), newType)

        Else
            ' Record if the current field needs to have the existing calculations re-evaluated.
            If newType <> BasDynamicField.EmCalculationType.emStandard Then
                ' A non-standard type is queued with its driver, in addition to the standard entry
                ' that carries the text of column 9.
                mcolDynFieldIDsToCalc.Add(VSFlexGrid1.RowData(eventArgs.Row), newType, driver)
            End If
            ' Record that this dynamic field has been recalculated.
            mcolDynFieldIDsToCalc.Add(VSFlexGrid1.RowData(eventArgs.Row), BasDynamicField.EmCalculationType.emStandard, VSFlexGrid1.TextMatrix(eventArgs.Row, 9))
        End If
        ' Writes out the changes still held by objCalc before the transaction is committed.
        objCalc.UpdateAll()
        objCalc = Nothing
' Reached on normal completion, from the no-change and rejected-text exits, and after an error;
' clearing bInTrans keeps the commit from running twice.
CleanAfterError:
        If bInTrans Then
            bInTrans = False
            ElriDorclsGlobal_definst.ADOGlobalConn.CommitTrans()
        End If
        Exit Sub
ErrHandler:

        ' In monthly mode the open transaction is rolled back before the error is logged, and
        ' bInTrans is cleared so CleanAfterError does not commit it.
        If mbMonthly And bInTrans Then
            bInTrans = False
            ElriDorclsGlobal_definst.ADOGlobalConn.RollbackTrans()
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Call ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume CleanAfterError
        Resume Next

    End Sub
End Class
