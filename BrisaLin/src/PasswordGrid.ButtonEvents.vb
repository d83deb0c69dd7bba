' Handles the buttons, check boxes and helper routines of the password-locked grid control.
' calculateRows gathers dynamic-field formulas from grid rows into a ClsCalculationIDS batch, runs
' one ClsCalculation for the current year and locale, then requeries mrsGridData. evenSplitRow
' writes a yearly total as twelve equal monthly values, saves them, then runs the recalculate menu
' handlers. Several buttons only raise events to the host, while mbLocked drives columnsEditable,
' which enables or disables the tax frames, check boxes, text box and grid editing. Most routines
' trap errors, reset the cursor and report through RecordError.
Imports C1.Win.C1FlexGrid.Classic
Imports VB = Microsoft.VisualBasic
Imports ElriDor.ClsGlobal

Partial Public Class PasswordGrid
	Inherits System.Windows.Forms.UserControl
	
	''' <summary>
	''' Maps a locale name to a short region code. All the listed European countries share the code
	''' "Europe", and any locale not listed gets an empty result.
	''' </summary>
	Private Function GetRedDotLocaleString(ByVal localeID As String) As String
		
		Dim s As String
		
		s = ""
		
		Select Case localeID
			Case "Australia"
				s = "AUS"
			Case "New Zealand"
				s = "NZ"
			Case "South Africa"
				s = "RSA"
			Case "Argentina"
				s = "ARG"
			Case "Uruguay"
				s = "URU"
			Case "Austria", "Belgium", "Bulgaria", "Denmark", "Estonia", "Finland", "France", "Germany", "Greece", "Ireland", "Italy", "Latvia", "Lithuania", "Luxembourg", "Netherlands", "Portugal", "Slovakia", "Slovenia", "Spain", "United Kingdom"
				s = "Europe"
			Case Else
				s = ""
		End Select
		
		GetRedDotLocaleString = s
		
	End Function
	
	
	''' <summary>
	''' For each row from lrow1 to lrow2, the row data is read as a dynamic field ID. The column 9
	''' formula is queued as a standard calculation and, when mbMonthly is set, columns 10, 11 and
	''' 12 are queued as month, month-12 and month-13 calculations. Nothing ever assigns the return
	''' value, so it is always False.
	''' </summary>
	Private Function calculateRows(ByRef lrow1 As Integer, ByRef lrow2 As Integer) As Boolean

		Dim iLoop As Integer
		Dim oCalc As ClsCalculation
		Dim iID As Integer
		Dim oDynIDs As ClsCalculationIDS
		Dim sCalcStr As String = ""
		Dim iStart As Integer
		
		On Error GoTo ErrHandler
		
		Cursor.Current = Cursors.WaitCursor
		oDynIDs = New ClsCalculationIDS
		With VSFlexGrid1
			For iLoop = lrow1 To lrow2
				iID = .get_RowData(iLoop)
				' A row without a positive ID jumps straight to ExitHere, so no calculation runs
				' for any row in the range, not even the rows already queued.
				If iID <= 0 Then GoTo ExitHere
				sCalcStr = .get_TextMatrix(iLoop, 9)
				' Formulas containing "Immed:" are left out of the batch.
				If InStr(sCalcStr, "Immed:") = 0 Then
					oDynIDs.Add(iID, BasDynamicField.EmCalculationType.emStandard, sCalcStr)
				End If
				If mbMonthly Then
					If InStr(.get_TextMatrix(iLoop, 10), "Immed:") = 0 Then
						oDynIDs.Add(iID, BasDynamicField.EmCalculationType.emMonths, .get_TextMatrix(iLoop, 10))
					End If
					If InStr(.get_TextMatrix(iLoop, 11), "Immed:") = 0 Then
						oDynIDs.Add(iID, BasDynamicField.EmCalculationType.emMonth12, .get_TextMatrix(iLoop, 11))
					End If
					If InStr(.get_TextMatrix(iLoop, 12), "Immed:") = 0 Then
						oDynIDs.Add(iID, BasDynamicField.EmCalculationType.emMonth13, .get_TextMatrix(iLoop, 12))
					End If
				End If
			Next iLoop
		End With
		
		oCalc = New ClsCalculation
		With oCalc
			.YearID = mlYearID
			.LocaleID = msLocaleID
			.CalculationIDs = oDynIDs
			' All queued IDs are calculated in one DoCalculation call rather than one call per
			' row.
			.DoCalculation(False, Me, True, 0)
		End With
		Cursor.Current = Cursors.WaitCursor
		FrmMain.SbStatusBar.Items(0).Text = ElriDor.TranslationHelper.TranslateIfNecessary("Loading grid data into memory...")
		FrmMain.SbStatusBar.Refresh()
		' iStart is an Integer, so the time of day is rounded to whole seconds here. The elapsed
		' figure shown below is therefore only approximate.
		iStart = System.DateTime.Now.TimeOfDay.TotalSeconds
		mrsGridData.Requery()
		FrmMain.SbStatusBar.Items(0).Text = String.Format(ElriDor.TranslationHelper.TranslateIfNecessary("Time to load grid data: {0}"), (System.DateTime.Now.TimeOfDay.TotalSeconds - iStart))
		FrmMain.SbStatusBar.Refresh()
		oDynIDs = Nothing
		oCalc = Nothing
		
ExitHere: 
		Cursor.Current = Cursors.Default
		Exit Function
		
ErrHandler: 
		Cursor.Current = Cursors.Default
		RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
		
	End Function
	
	''' <summary>
	''' Sets the grid's ComboList before a cell is edited. A list is offered only when the cell's
	''' back colour is the window colour and the column 2 type starts with "Comb". Every other cell
	''' gets an empty ComboList and is edited as plain text.
	''' </summary>
	Private Function checkForCombo(ByVal row As Integer, ByVal col As EnumPasswordGridInfoColumns) As Boolean
		
		On Error GoTo ErrHandler
		Dim sCombo As String = ""
		
		With VSFlexGrid1
			If CType(.get_Cell(CellPropertySettings.flexcpBackColor, row, col), Color) = SystemColors.Window And VB.Left(.get_TextMatrix(row, 2), 4) = "Comb" Then
				
				' The two-argument If turns a Nothing cell value into an empty string.
				sCombo = If(.get_TextMatrix(row, 5), "")
				
				' For locale-dependent types, column 5 names a constant, which FetchConstant
				' resolves for msLocaleID. For other types, column 5 holds the list itself.
				If InStr(.get_TextMatrix(row, 2), "Locale") Then
					
					If sCombo > "" Then
						.ComboList = UpgradeSupport.ElriDorclsGlobal_definst.FetchConstant(sCombo, msLocaleID)
						.Cursor = Cursors.Default
					End If
					
				Else
					
					' A literal value starting with "<" is not used, so the previous ComboList
					' stays in place.
					If VB.Left(sCombo, 1) <> "<" Then
						.ComboList = sCombo
					End If
					
				End If
			Else
				
				.ComboList = String.Empty
				
			End If
			
			.Refresh()
			
		End With
		
ExitHere: 
		Exit Function
		
ErrHandler: 
		Cursor.Current = Cursors.Default
		RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ExitHere
		
	End Function
	
	''' <summary>
	''' Spreads each target row's yearly total in column 19 evenly over the twelve month columns 20
	''' to 31 and saves the values through SaveDynamicFieldMonthData.
	''' </summary>
	Private Function evenSplitRow(ByRef iRow As Integer, Optional ByRef iRowTo As Integer = 0) As Boolean
		
		Dim dMonthsData(12) As Double
		Dim oCalc As ClsCalculation
		Dim iDynamicFieldID As Integer
		Dim dTotalYearValue As Double
		Dim iColLoop As Integer
		Dim iRowLoop As Integer
		Dim bRowToRecalculate As Boolean
		
		On Error GoTo ErrHandler
		
		Cursor.Current = Cursors.WaitCursor
		oCalc = New ClsCalculation
		With oCalc
			.YearID = mlYearID
			.LocaleID = msLocaleID
		End With
		' An even iRow is moved to the next odd row: for example, 4 becomes 5, while 7 stays 7.
		' Because iRow is ByRef, the caller sees the adjusted value.
		If (iRow + 1) Mod 2 = 1 Then iRow = iRow + 1
		' An iRowTo of 0 means a single row. The loop steps by 2, so it visits only the odd rows
		' from iRow onward.
		If iRowTo = 0 Then iRowTo = iRow
		' The column 13 flag is read once, from the first row, and applies to every row in the
		' range.
		If VSFlexGrid1.get_TextMatrix(iRow, 13) = "True" Then bRowToRecalculate = True
		For iRowLoop = iRow To iRowTo Step 2
			' Rows whose column 3 reads "True" are left unchanged.
			If VSFlexGrid1.get_TextMatrix(iRowLoop, 3) <> "True" Then
				iDynamicFieldID = Val(VSFlexGrid1.get_TextMatrix(iRowLoop, 6))
				dTotalYearValue = Val(UpgradeSupport.ElriDorclsGlobal_definst.FixedFormat(VSFlexGrid1.get_TextMatrix(iRowLoop, 19)))
				For iColLoop = 1 To 12
					' Each month gets a twelfth of the total: for example, 1200 gives 100 per
					' month. Only slots 0 to 11 of the 13-slot array are filled.
					dMonthsData(iColLoop - 1) = dTotalYearValue / 12
					VSFlexGrid1.set_TextMatrixFixed(iRowLoop, 19 + iColLoop, UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedData(dMonthsData(iColLoop - 1), VSFlexGrid1.get_TextMatrix(iRowLoop, 2)))
					If bRowToRecalculate Then
						If dTotalYearValue = 0 Then
							' When recalculation is flagged, the row above receives each month's
							' share as a percentage. For a total of 1200, 100 / 1200 gives about
							' 0.0833 per month, and a zero total writes 0 instead.
							VSFlexGrid1.set_TextMatrixFixed(iRowLoop - 1, 19 + iColLoop, UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedData(0, "Percent"))
						Else
							VSFlexGrid1.set_TextMatrixFixed(iRowLoop - 1, 19 + iColLoop, UpgradeSupport.ElriDorclsGlobal_definst.GetFormattedData(If(dTotalYearValue = 0, 0, dMonthsData(iColLoop - 1) / dTotalYearValue), "Percent"))
						End If
					End If
				Next iColLoop
				oCalc.SaveDynamicFieldMonthData(iDynamicFieldID, dMonthsData, False)
			End If
		Next iRowLoop
		
		' A single row is followed by MnuRecalculate and a range by MnuRecalculateAll, both
		' compared after iRow may have been adjusted.
		If iRowTo = iRow Then
			Call MnuRecalculate_Click(MnuRecalculate, New System.EventArgs())
		Else
			Call MnuRecalculateAll_Click(MnuRecalculateAll, New System.EventArgs())
		End If
		
ExitHere: 
		Cursor.Current = Cursors.Default
		Exit Function
		
ErrHandler: 
		RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "EvenSplitRow" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
		GoTo ExitHere
		Resume Next
		
	End Function
	
	Private Sub ChkFinalReturnMonthGST_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkFinalReturnMonthGST_0.CheckStateChanged, _chkFinalReturnMonthGST_11.CheckStateChanged, _chkFinalReturnMonthGST_10.CheckStateChanged, _chkFinalReturnMonthGST_9.CheckStateChanged, _chkFinalReturnMonthGST_8.CheckStateChanged, _chkFinalReturnMonthGST_7.CheckStateChanged, _chkFinalReturnMonthGST_6.CheckStateChanged, _chkFinalReturnMonthGST_5.CheckStateChanged, _chkFinalReturnMonthGST_4.CheckStateChanged, _chkFinalReturnMonthGST_3.CheckStateChanged, _chkFinalReturnMonthGST_2.CheckStateChanged, _chkFinalReturnMonthGST_1.CheckStateChanged
		' Any of the twelve GST month boxes only marks the control dirty.
		Dirty = True
	End Sub
	
	
	Private Sub ChkFinalReturnMonthTAX_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkFinalReturnMonthTAX_0.CheckStateChanged, _chkFinalReturnMonthTAX_2.CheckStateChanged, _chkFinalReturnMonthTAX_3.CheckStateChanged, _chkFinalReturnMonthTAX_4.CheckStateChanged, _chkFinalReturnMonthTAX_5.CheckStateChanged, _chkFinalReturnMonthTAX_6.CheckStateChanged, _chkFinalReturnMonthTAX_7.CheckStateChanged, _chkFinalReturnMonthTAX_8.CheckStateChanged, _chkFinalReturnMonthTAX_9.CheckStateChanged, _chkFinalReturnMonthTAX_10.CheckStateChanged, _chkFinalReturnMonthTAX_11.CheckStateChanged, _chkFinalReturnMonthTAX_12.CheckStateChanged, _chkFinalReturnMonthTAX_1.CheckStateChanged
		
		' IndexOf finds which array entry fired. A sender outside the array (-1) or the last entry
		' (12) is ignored.
		Dim iIndex As Integer = System.Array.IndexOf(ChkFinalReturnMonthTAX, eventSender)
		If iIndex = -1 Or iIndex = 12 Then Return
		
		On Error GoTo ErrHandler
		
		Dim dTotal As Double
		Dim iLoop As Integer
		Dim oCFD As System.Globalization.CultureInfo
		
		oCFD = ElriDor.ClsGlobal.ConstFormatProviderForDisplay
		
		Dirty = True
		
		If ChkFinalReturnMonthTAX(iIndex).Checked And iIndex < 12 Then
			
			' A newly checked month with an empty box gets "0", so the total below has a number to
			' parse.
			If TxtPaymentPercentage(iIndex).Text = "" Then TxtPaymentPercentage(iIndex).Text = "0"
			TxtPaymentPercentage(iIndex).BackColor = SystemColors.Window
			TxtPaymentPercentage(iIndex).Enabled = True
			
		Else
			
			TxtPaymentPercentage(iIndex).Text = ""
			TxtPaymentPercentage(iIndex).BackColor = SystemColors.Control
			TxtPaymentPercentage(iIndex).Enabled = False
			
		End If
		
		' Box 12 shows 100 minus the sum of the checked months' percentages. For example, checked
		' months of 30 and 20 leave 50.00, and the boxes of unchecked months are cleared along the
		' way.
		dTotal = 0
		For iLoop = 0 To 11
			If ChkFinalReturnMonthTAX(iLoop).Checked Then
				dTotal = dTotal + DoubleParse(TxtPaymentPercentage(iLoop).Text, oCFD, 0)
			Else
				TxtPaymentPercentage(iLoop).Text = ""
			End If
		Next 
		TxtPaymentPercentage(12).Text = (100 - dTotal).ToString("#,##0.00", oCFD)
		
ExitHere: 
		Cursor.Current = Cursors.Default
		Exit Sub
		
ErrHandler: 
		Cursor.Current = Cursors.Default
		RecordError(Err.Description & vbNewLine & "Procedure - chkFinalReturnMonthTAX_Click: " & Err.Source, MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
		
	End Sub
	
	'UPGRADE_WARNING: Event chkFinished.CheckStateChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub ChkFinished_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkFinished.CheckStateChanged
		
		On Error GoTo ErrHandler
		
		' While mbTriggerFinished is False, the change is ignored and Finished is not raised.
		If mbTriggerFinished = False Then Exit Sub
		
		RaiseEvent Finished(Me, New FinishedEventArgs(ChkFinished.Checked))
		
ExitHere: 
		Exit Sub
		
ErrHandler: 
		Cursor.Current = Cursors.Default
		RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ExitHere
		
	End Sub
	
	
	
	Private Sub CmdCalculate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCalculate.Click
		
		On Error GoTo ErrHandler
		Dim bDynamicFields As Boolean
		
		' In stock-reconciliation mode the grid is split into sections whose starts are in the
		' _sectionNStart fields. Each section's data rows are recalculated from column 20 to the
		' last column, with meMode switched before each reCalcCells call.
		If GridMode = EnumPasswordGridMode.gmDisplayStockRecBtns Then
			' Subcategory 2360 runs all four sections under eModFertApplied.
			If mlSubCategoryID = 2360 Then
				meMode = EnumMode.eModFertApplied
				reCalcCells(3, 20, _section2Start - 1, VSFlexGrid1.Cols - 1)
				
				meMode = EnumMode.eModFertApplied
				reCalcCells(_section2Start + 3, 20, _section3Start - 1, VSFlexGrid1.Cols - 1)
				
				meMode = EnumMode.eModFertApplied
				reCalcCells(_section3Start + 3, 20, _section4Start - 1, VSFlexGrid1.Cols - 1)
				
				meMode = EnumMode.eModFertApplied
				reCalcCells(_section4Start + 3, 20, VSFlexGrid1.Rows - 1, VSFlexGrid1.Cols - 1)
			Else
				meMode = EnumMode.emodStockRec
				reCalcCells(4, 20, _section2Start - 1, VSFlexGrid1.Cols - 1)
				
				meMode = EnumMode.emodSales
				reCalcCells(_section2Start + 3, 20, _section3Start - 1, VSFlexGrid1.Cols - 1)
				
				meMode = EnumMode.emodPurchases
				reCalcCells(_section3Start + 3, 20, _section4Start - 1, VSFlexGrid1.Cols - 1)
				' A _section5Start of -1 means there is no fifth section, so the fourth section
				' runs to the last row.
				If _section5Start = -1 Then
					meMode = EnumMode.emodReprodAndDeaths
					reCalcCells(_section4Start + 3, 20, VSFlexGrid1.Rows - 1, VSFlexGrid1.Cols - 1)
				Else
					meMode = EnumMode.emodReprodAndDeaths
					reCalcCells(_section4Start + 3, 20, _section5Start - 1, VSFlexGrid1.Cols - 1)
					
					meMode = EnumMode.emodWoolFibre
					reCalcCells(_section5Start + 3, 20, VSFlexGrid1.Rows - 1, VSFlexGrid1.Cols - 1)
				End If
			End If
			' After recalculating, the grid is tidied, the recordset is requeried and the
			' subcategory is reloaded with the same IDs.
			closeANDTidyup()
			mrsGridData.Requery()
			SubCategoryID(mlSubCategoryID, mlCategoryID, True)
			
		ElseIf Not mcolDynFieldIDsToCalc Is Nothing Then 
			'OA-350 Always also save DynamicFields
			bDynamicFields = True
			' When dynamic fields are queued, Validate is run. If it succeeds, the handler returns
			' at once; otherwise the control is marked dirty.
			If Me.Validate(bDynamicFields) Then
				Return
			End If
			Dirty = True
		End If
		
ExitHere: 
		Exit Sub
		
ErrHandler: 
		Cursor.Current = Cursors.Default
		RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ExitHere
		
	End Sub
	
	Private Sub CmdChangePassword_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdChangePassword.Click
		
		On Error GoTo ErrHandler
		
		RaiseEvent ChangePassword(Me, Nothing)
		
ExitHere: 
		Exit Sub
		
ErrHandler: 
		Cursor.Current = Cursors.Default
		RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ExitHere
		
	End Sub
	
	Private Sub CmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdClose.Click
		
		On Error GoTo ErrHandler
		
		RaiseEvent CloseButton(Me, Nothing)
		
ExitHere: 
		Exit Sub
		
ErrHandler: 
		Cursor.Current = Cursors.Default
		RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ExitHere
		
	End Sub
	
	Private Sub CmdCompYears_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCompYears.Click
		
		On Error GoTo ErrHandler
		
		Dim oForm As FrmYearCompYears = Nothing
		
		oForm = New FrmYearCompYears
		
		' The grid is calculated before the comparison-years dialog opens.
		CmdCalculate_Click(CmdCalculate, New System.EventArgs())
		
		oForm.YearID = mlYearID
		oForm.ShowDialog()
		Cursor.Current = Cursors.Default
		
		If oForm.Cancelled = False Then
			RaiseEvent ComparisonYearsChanged(Me, Nothing)
			' If the dialog is not cancelled, the host is notified, and the resize handler is run
			' for the last row and column 19.
			VSFlexGrid1_AfterUserResize(VSFlexGrid1, New C1.Win.C1FlexGrid.RowColEventArgs(VSFlexGrid1.Rows - 1, 19))
		End If
		
		oForm.Close()
		
ExitHere: 
		' Dispose sits in ExitHere, so the form is released after both a normal exit and an error.
		If Not oForm Is Nothing Then oForm.Dispose()
		Exit Sub
		
ErrHandler: 
		Cursor.Current = Cursors.Default
		RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ExitHere
		
	End Sub
	
	Private Sub CmdLock_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdLock.Click
		
		On Error GoTo ErrHandler
		
		' The button is disabled first and is not re-enabled in this handler.
		CmdLock.Enabled = False
		Cursor.Current = Cursors.WaitCursor
		
		' Only a valid password clears the box and toggles the lock. The text-changed handling
		' runs afterwards in either case.
		If validatePassword Then
			
			TxtPassword.Text = ""
			
			toggleLocked()
			
		End If
		
		TxtPassword_TextChanged(TxtPassword, New System.EventArgs())
		
ExitHere: 
		Cursor.Current = Cursors.Default
		Exit Sub
		
ErrHandler: 
		Cursor.Current = Cursors.Default
		RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ExitHere
		
	End Sub
	
	Private Sub columnsEditable()
		
		On Error GoTo ErrHandler
		
		' mbInColumnsEditable stays True while controls are being enabled. ExitHere clears it, so
		' it is reset on the error path too.
		mbInColumnsEditable = True
		
		Dim iLoop As Integer
		
		' Every enable setting below follows mbLocked, so the frames, month check boxes and text
		' box unlock together.
		FraTax(0).Enabled = Not mbLocked
		FraTax(1).Enabled = Not mbLocked
		FraStockReconcil(0).Enabled = Not mbLocked
		
		For iLoop = 0 To ChkFinalReturnMonthGST.Length - 1
			ChkFinalReturnMonthGST(iLoop).Enabled = Not mbLocked
		Next iLoop
		
		For iLoop = 0 To ChkFinalReturnMonthTAX.Length - 1
			ChkFinalReturnMonthTAX(iLoop).Enabled = Not mbLocked
		Next iLoop
		
		RichTextBox1.ReadOnly = mbLocked
		
		With VSFlexGrid1
			If .Rows > 1 Then
				' Force cells to paint with no selection (workaround for vsFlexGrid 
				' defect)
				.FillStyle = FillStyleSettings.flexFillRepeat
				.Select(1, 1)
				
				' Editing changes only when the grid has more than one row: none when locked,
				' keyboard and mouse when unlocked.
				If mbLocked Then
					.Editable = EditableSettings.flexEDNone
				Else
					.Editable = EditableSettings.flexEDKbdMouse
				End If
			End If
			' The grid takes focus only when it is both visible and enabled.
			If .Visible And .Enabled Then
				.Focus()
			End If
		End With
		
ExitHere: 
		mbInColumnsEditable = False
		Exit Sub
		
ErrHandler: 
		Cursor.Current = Cursors.Default
		RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ExitHere
		Resume Next
		
	End Sub
	
End Class
