' Handles the grid control's menu commands, the saving and loading of its layout, and the setup of
' single rows and year headers. Columns 0 to 18 are fixed info columns. Column 18 shows the row
' label, column 19 holds the year value, and columns 20 onward hold the per-period values.
' SetFirstHeading must run first, since it clears the grid back to one header row. After that,
' SetCategoryField styles each row and SetYearFieldValue names each year column. The module flags
' mbLocked, mbLicenseExpired, mbMonthly and GridMode decide what can be edited and what is shown.
' Every method sends runtime errors to ClsGlobal.RecordError and puts the cursor back to the
' default.
Imports ADODB
Imports System.Drawing
Imports System.Runtime.InteropServices.Marshal
Imports ElriDor
Imports System.Math
Imports C1.Win.C1FlexGrid.Util
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Partial Public Class PasswordGrid
	Inherits System.Windows.Forms.UserControl

#Region "Constants"

#End Region

#Region "Class Level Variables"

#End Region

#Region "Copy, Paste and text based custom functionality"

	''' <summary>
	''' When the rich text box is visible, the clipboard text replaces its selection. Otherwise the
	''' text goes into the grid's current selection, and AfterEdit is called for the selection's
	''' top-left cell, so pasted values get the same follow-up processing as typed ones. Nothing is
	''' pasted while the sheet is locked or the licence has expired, or, in the grid case, when
	''' column 0 of the current row reads "True".
	''' </summary>
	Public Sub MnuPaste_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuPaste.Click
		Dim lrow As Integer
		Dim lcol As EnumPasswordGridInfoColumns
		Dim lrow2 As Integer
		Dim lcol2 As Integer

		If RichTextBox1.Visible = True Then
			If mbLocked Or mbLicenseExpired Then
			Else
				RichTextBox1.SelectedText = My.Computer.Clipboard.GetText
			End If
		Else
			If mbLocked Or mbLicenseExpired Or VSFlexGrid1.TextMatrix(VSFlexGrid1.Row, 0) = "True" Then
			Else
				VSFlexGrid1.Clip = My.Computer.Clipboard.GetText
				VSFlexGrid1.GetSelection(lrow, lcol, lrow2, lcol2)
				Call VSFlexGrid1_AfterEdit(VSFlexGrid1, New C1.Win.C1FlexGrid.RowColEventArgs(lrow, lcol))
			End If
		End If
	End Sub

	''' <summary>
	''' Walks every data row from 1 to Rows - 1 and checks column 19 of each. A row counts as
	''' editable only when that cell's back colour is SystemColors.Window. For each editable row,
	''' msBeforeEdit is set to "-999999" and AfterEdit is run, so the before-edit value AfterEdit
	''' sees is that sentinel rather than whatever an earlier edit left behind. Afterwards the sheet
	''' is marked dirty and a full calculation runs.
	''' </summary>
	Public Sub MnuSetAllFieldsEdited_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuSetAllFieldsEdited.Click
		On Error GoTo ErrorHandler

		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

		With VSFlexGrid1
			UpgradeSupport.ElriDorclsGlobal_definst.StatusBar.Items.Item(1).Text = TranslationHelper.TranslateIfNecessary("Saving all editable fields as they had been manually entered...")

			Dim lrow As Integer
			For lrow = 1 To .Rows - 1
				' Selecting the cell is what makes CellBackColor read column 19 of this row.
				.Select(lrow, 19)
				If .CellBackColor.Equals(SystemColors.Window) Then
					msBeforeEdit = "-999999"
					Call VSFlexGrid1_AfterEdit(VSFlexGrid1, New C1.Win.C1FlexGrid.RowColEventArgs(lrow, 19))
				End If
			Next lrow

			Dirty = True

			UpgradeSupport.ElriDorclsGlobal_definst.StatusBar.Items.Item(1).Text = TranslationHelper.TranslateIfNecessary("Done")

		End With

		Call CmdCalculate_Click(CmdCalculate, New System.EventArgs())

ProcExit:
		System.Windows.Forms.Cursor.Current = Cursors.Default
		Exit Sub
ErrorHandler:
		System.Windows.Forms.Cursor.Current = Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ProcExit
		Resume Next
	End Sub

#End Region

#Region "Calculations/Recalculation on the app level"

	''' <summary>
	''' Recalculates only the rows covered by the current selection. For example, a selection from
	''' row 5 to row 8 gives calculateRows(5, 8); the selected columns are ignored.
	''' </summary>
	Public Sub MnuRecalculate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuRecalculate.Click
		On Error GoTo ErrorHandler

		Dim lCol1 As Integer
		Dim lCol2 As Integer
		Dim lRow1 As Integer
		Dim lRow2 As Integer

		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

		VSFlexGrid1.GetSelection(lRow1, lCol1, lRow2, lCol2)
		Call calculateRows(lRow1, lRow2)

ProcExit:
		System.Windows.Forms.Cursor.Current = Cursors.Default
		Exit Sub
ErrorHandler:
		System.Windows.Forms.Cursor.Current = Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ProcExit
	End Sub

	''' <summary>
	''' Row 0 is the header, so the range starts at 1. With 30 rows this calls calculateRows(1, 29).
	''' </summary>
	Public Sub MnuRecalculateAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuRecalculateAll.Click
		On Error GoTo ErrorHandler

		Dim lrows As Integer

		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

		lrows = VSFlexGrid1.Rows
		Call calculateRows(1, lrows - 1)

ProcExit:
		System.Windows.Forms.Cursor.Current = Cursors.Default
		Exit Sub
ErrorHandler:
		System.Windows.Forms.Cursor.Current = Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ProcExit
	End Sub

#End Region

#Region "Save and Load"

	''' <summary>
	''' Dir returns an empty string when the file does not exist. In that case, columns 18 and 19
	''' get default widths, except in stock-rec button mode. Outside that mode, every column from 20
	''' onward is then given column 19's width, whether or not a file was loaded, so the period
	''' columns line up with the year column.
	''' </summary>
	Public Sub LoadGrid(ByVal filename As String)

		' Standardised code to load a C1FlexGrid grid

		On Error GoTo ErrorHandler

		If Dir(filename) > "" Then
			Call ElriDor.ClsGlobal.LoadGrid(VSFlexGrid1, "", filename)
		Else
			If GridMode <> EnumPasswordGridMode.gmDisplayStockRecBtns Then
				VSFlexGrid1.ColWidth(18) = 300
				VSFlexGrid1.ColWidth(19) = 100
			End If
		End If

		If GridMode = EnumPasswordGridMode.gmDisplayStockRecBtns Then
		Else
			Dim icol As Integer
			For icol = 20 To VSFlexGrid1.Cols - 1
				If VSFlexGrid1.ColWidth(icol) <> VSFlexGrid1.ColWidth(19) Then
					VSFlexGrid1.ColWidth(icol) = VSFlexGrid1.ColWidth(19)
				End If
			Next icol
		End If
	ProcExit:
		Exit Sub
	ErrorHandler:
		System.Windows.Forms.Cursor.Current = Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ProcExit
	End Sub

	''' <summary>
	''' Angle brackets are removed from the name before it is handed to ElriDor.ClsGlobal.SaveGrid.
	''' </summary>
	Public Sub SaveGrid(ByVal filename As String)
		' Standardised code to save a C1FlexGrid grid
		On Error GoTo ErrorHandler

		filename = filename.Replace("<", "")
		filename = filename.Replace(">", "")
		Call ElriDor.ClsGlobal.SaveGrid(VSFlexGrid1, "", filename)

	ProcExit:
		Exit Sub
	ErrorHandler:
		System.Windows.Forms.Cursor.Current = Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ProcExit
		Resume Next
	End Sub

#End Region

#Region "Functions related to loading the grid up for a particular YEAR (and entitiy)"

    ''' <summary>
    ''' Fills row lrow and builds three numeric style keys by adding flag values: lstyle for column
    ''' 18, lcolOnly for column 19 and lcolAll for columns 20 and up. Each key is then looked up by
    ''' name in the source grid's Styles collection. Example: an editable, non-monthly,
    ''' right-aligned "Financial" row that is not a heading gives lstyle 8 + 256 = 264, lcolOnly 1 +
    ''' 4 + 256 = 261 and lcolAll 1 + 256 = 257. The Function's own result is never assigned, so it
    ''' stays False. Callers read the updated blocked and sdatastring through ByRef instead.
    ''' </summary>
    Function SetCategoryField(ByVal lrow As Integer, ByRef bheading As Boolean, ByRef blocked As Boolean, ByRef sdatatype As String, ByRef sdatastring As String, Optional ByRef block12thmonth As Boolean = False, Optional ByRef block13thmonth As Boolean = False, Optional ByRef ihideleftcols As Double = 0.0#, Optional ByRef ihiderightcols As Double = 0.0#) As Boolean
        Dim lstyle As Integer
        Dim lcolOnly As Integer
        Dim lcolAll As Integer
        Dim icol As Integer
        Dim cellRange As C1.Win.C1FlexGrid.CellRange
        Dim bFinancial As Boolean

        On Error GoTo ErrorHandler

        lstyle = 0
        lcolOnly = 0
        lcolAll = 0

        'translate if necessary
        sdatastring = TranslationHelper.TranslateDelimitedTextIfNecessary(sdatastring, vbTab)


        ' Only the control named "_UcPasswordGrid_0" uses its own styles. Every other instance
        ' borrows them from that control on its parent form, so its parent must be a FrmYear, or
        ' the DirectCast fails and the error handler runs.
        Dim lSourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        If Me.Name = "_UcPasswordGrid_0" Then
            lSourceGrid = VSFlexGrid1
        Else
            lSourceGrid = DirectCast(Me.ParentForm, FrmYear)._UcPasswordGrid_0.VSFlexGrid1
        End If

        With VSFlexGrid1

            'Set the styles for each cell, so that only the correct column shows the correct style and color
            cellRange = .GetCellRange(lrow, 0, lrow, .Cols - 1)
            ' Resetting the whole row to style "0" first stops styles left from an earlier use of
            ' the row from surviving into cells that get no new style.
            cellRange.Style = lSourceGrid.Styles("0")

            .Cell(CellPropertySettings.flexcpText, lrow, 0, lrow, .Cols - 1) = sdatastring 'put it in the cell

            ' For Boolean rows, a positive value in any period column shows as checked and zero or
            ' less as unchecked. The text is cleared so that only the checkbox is visible.
            If sdatatype.Contains("Boolean") Then
                For icol = 20 To .Cols - 1
                    If .get_ValueMatrixFixed(lrow, icol) > 0 Then
                        .Cell(CellPropertySettings.flexcpChecked, lrow, icol) = CellCheckedSettings.flexChecked
                        .Cell(CellPropertySettings.flexcpText, lrow, icol) = ""
                    Else
                        .Cell(CellPropertySettings.flexcpChecked, lrow, icol) = CellCheckedSettings.flexUnchecked
                        .Cell(CellPropertySettings.flexcpText, lrow, icol) = ""
                    End If
                Next icol
            End If

            If sdatatype.Contains("_4YrMrkt") Then
                ' Column 3 holds the row's lock flag as "True" or "False" text. Or-ing with the
                ' existing text means a row that was already locked stays locked, and each of
                ' these datatype checks can only add a lock, never remove one.
                .set_TextMatrixFixed(lrow, 3, HasCombined4YearMarket Or .TextMatrix(lrow, 3) <> "False")
                blocked = blocked Or HasCombined4YearMarket
            End If

            ' Right alignment adds 1 to the column-19 key and the period-column key, but not to
            ' the label's key.
            If UpgradeSupport.ElriDorclsGlobal_definst.DataTypeShouldBeRightAligned(sdatatype) Then
                lcolOnly = lcolOnly + 1
                lcolAll = lcolAll + 1
            End If

            If sdatatype.Contains("Physical") Then
                .set_TextMatrixFixed(lrow, 3, mbFinancialOnly Or .TextMatrix(lrow, 3) <> "False") 'sets column to locked , if the sheet is "financial only"
                blocked = blocked Or mbFinancialOnly
                bFinancial = True
            End If

            'if the field is stock related (and the calculations should not change), then we lock it
            If sdatatype.Contains("StockRec") Then
                .set_TextMatrixFixed(lrow, 3, mbStockRec Or .TextMatrix(lrow, 3) <> "False")
                blocked = blocked Or mbStockRec
            End If

            If sdatatype.Contains("_GreyIfSB") Then
                .set_TextMatrixFixed(lrow, 3, HasSheepBeef Or .TextMatrix(lrow, 3) <> "False")
                blocked = blocked Or HasSheepBeef
            End If

            ' A locked row gets only the Highlight value 2. An editable row adds 8 to the label
            ' key. It also adds 4 to the period columns in monthly mode, or to column 19 only
            ' otherwise, so only the columns that accept input get the editable style.
            If blocked = True Or mbLocked Or mbLicenseExpired Then
                If sdatatype.Contains("Highlight") Then
                    lstyle = lstyle + 2
                End If
            Else
                lstyle = lstyle + 8
                If mbMonthly = True Then
                    lcolAll = lcolAll + 4
                Else
                    lcolOnly = lcolOnly + 4
                End If
            End If

            If bheading = True Then
                lstyle = lstyle + 16
                lcolOnly = lcolOnly + 16
                lcolAll = lcolAll + 16
            End If

            ' Column 4 equal to 10 with a zero year value adds 64 to all three keys.
            If Val(.TextMatrix(lrow, 4)) = 10 Then
                If Val(.TextMatrix(lrow, 19)) = 0 Then
                    lstyle = lstyle + 64
                    lcolOnly = lcolOnly + 64
                    lcolAll = lcolAll + 64
                End If
            End If

            If sdatatype.Contains("Red") Then
                lstyle = lstyle + 64
                lcolOnly = lcolOnly + 64
                lcolAll = lcolAll + 64
            End If

            If sdatatype.Contains("Financial") Then
                lstyle = lstyle + 256
                lcolOnly = lcolOnly + 256
                lcolAll = lcolAll + 256
            End If

            If sdatatype.Contains("Blue") Then
                ' Blue rows normally add 128. When column 4 is 10, the year value is run through
                ' FixedFormat first, and a zero result adds 64 instead.
                If Val(.TextMatrix(lrow, 4)) = 10 Then
                    If Val(UpgradeSupport.ElriDorclsGlobal_definst.FixedFormat((.TextMatrix(lrow, 19)))) = 0 Then
                        lstyle = lstyle + 64
                        lcolOnly = lcolOnly + 64
                        lcolAll = lcolAll + 64
                    Else
                        lstyle = lstyle + 128
                        lcolOnly = lcolOnly + 128
                        lcolAll = lcolAll + 128
                    End If
                Else
                    lstyle = lstyle + 128
                    lcolOnly = lcolOnly + 128
                    lcolAll = lcolAll + 128
                End If
            End If

            If sdatatype.Contains("Underline") Then
                lstyle = lstyle + 32
                lcolOnly = lcolOnly + 32
                lcolAll = lcolAll + 32
            End If

            ' bFinancial is set only by the "Physical" check above, which is a different test from
            ' the "Financial" one.
            If bFinancial = True Then
                lstyle = lstyle + 512
                lcolOnly = lcolOnly + 512
                lcolAll = lcolAll + 512
            End If

            .SetCellStyle(lrow, 18, lSourceGrid.Styles(lstyle.ToString))
            .SetCellStyle(lrow, 19, lSourceGrid.Styles(lcolOnly.ToString))
            ' Period-column styles are applied only if columns past 20 exist, which keeps
            ' GetCellRange from being given an empty range.
            If .Cols > 20 Then
                cellRange = .GetCellRange(lrow, 20, lrow, .Cols - 1)
                cellRange.Style = lSourceGrid.Styles(lcolAll.ToString)
            End If

            If Not (blocked Or mbLocked Or mbLicenseExpired) Then

                'this will block the month columns, year save column and the total column with a gray color as long as mbmonthly = true
                If mbMonthly = True Then

                    ' lcolAll - 4 drops the editable bit. This only happens in monthly mode, where
                    ' 4 was added to lcolAll. ihideleftcols counts the year total (column 19) as the
                    ' first hidden column, so ihideleftcols = 3 greys columns 20 and 21.
                    If ihideleftcols > 1.0# Then
                        cellRange = .GetCellRange(lrow, 20, lrow, CInt(19 + ihideleftcols - 1))
                        cellRange.Style = lSourceGrid.Styles((lcolAll - 4).ToString)
                    End If

                    ' Greys the last ihiderightcols columns. For example, Cols = 34 and
                    ' ihiderightcols = 2 greys columns 32 and 33.
                    If ihiderightcols > 0.0# Then
                        cellRange = .GetCellRange(lrow, CInt(.Cols - ihiderightcols), lrow, .Cols - 1)
                        cellRange.Style = lSourceGrid.Styles((lcolAll - 4).ToString)
                    End If

                    ' These two flags grey only columns 31 and 32.
                    If block12thmonth Then
                        .SetCellStyle(lrow, 31, lSourceGrid.Styles((lcolAll - 4).ToString))
                    End If

                    If block13thmonth Then
                        .SetCellStyle(lrow, 32, lSourceGrid.Styles((lcolAll - 4).ToString))
                    End If

                End If

            End If

        End With

ProcExit:
        Exit Function
ErrorHandler:
        System.Windows.Forms.Cursor.Current = Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume ProcExit
        Resume Next
    End Function

	''' <summary>
	''' Clears all data and cuts the grid back to the header row, with columns 0 to 18 fixed.
	''' _refreshingGrid is True only while the clear and row reset run.
	''' </summary>
	Public Sub SetFirstHeading()
		'This sub clears the grid and resets the grid structure

		On Error GoTo ErrorHandler

		Dim i As Integer

		With VSFlexGrid1
			_refreshingGrid = True

			'First clear out the grid
			.Select(0, 0)
			If .Rows > 1 Then
				.Clear(ClearWhereSettings.flexClearScrollable, ClearWhatSettings.flexClearData)
			End If

			'Add a heading row
			.Rows = 1
			.FixedCols = 19


			_refreshingGrid = False

			' Stock-rec mode hides all info columns, including the label column 18. The normal
			' view hides 0 to 17 and leaves 18 visible. Debug mode fixes only 3 columns and shows
			' chosen info columns under short header names, with the month columns shown only when
			' monthly and the format, lock and stored columns shown only when not monthly.
			If GridMode = EnumPasswordGridMode.gmDisplayStockRecBtns Then
				For i = 0 To 18 'Hides all the info columns
					.ColHidden(i) = True
				Next i
			Else
				If UpgradeSupport.ElriDorclsGlobal_definst.Settings.DebugMode = False Then
					For i = 0 To 17
						.ColHidden(i) = True
					Next i
				Else
					.FixedCols = 3
					For i = 0 To 17
						.ColHidden(i) = True
					Next i
					.ColHidden(19) = False

					.ColWidth(9) = 150
					.ColHidden(9) = False
					.ColHidden(8) = True
					.ColWidth(10) = 80
					.ColHidden(10) = Not mbMonthly
					.ColWidth(11) = 80
					.ColHidden(11) = Not mbMonthly
					.ColWidth(12) = 80
					.ColHidden(12) = Not mbMonthly
					.ColWidth(6) = C_CHART_CATEGORY
					.ColHidden(6) = False
					.ColWidth(2) = 100
					.ColHidden(2) = mbMonthly
					.ColWidth(3) = 40
					.ColHidden(3) = mbMonthly
					.ColWidth(16) = 40
					.ColHidden(16) = mbMonthly
					.ColWidth(17) = 40
					.ColHidden(17) = False
					.ColWidth(7) = 40
					.ColHidden(7) = False

					.set_TextMatrixFixed(0, 9, "CALC STR")
					.set_TextMatrixFixed(0, 10, "MonthCalc")
					.set_TextMatrixFixed(0, 11, "Month12")
					.set_TextMatrixFixed(0, 12, "Month13")
					.set_TextMatrixFixed(0, 6, "DynFldID")
					.set_TextMatrixFixed(0, 2, "Formt")
					.set_TextMatrixFixed(0, 3, "Lockd")
					.set_TextMatrixFixed(0, 16, "Stord")
					.set_TextMatrixFixed(0, 17, "Entprs")
					.set_TextMatrixFixed(0, 7, "Ord")
				End If
			End If

			' The header styling covers column 18 and every column after it, whatever the debug
			' layout showed.
			.set_TextMatrixFixed(0, 18, "") 'show the added columns as empty strings
			.Cell(CellPropertySettings.flexcpFontBold, 0, 18, 0, .Cols - 1) = True
			.Cell(CellPropertySettings.flexcpAlignment, 0, 18, 0, .Cols - 1) = AlignmentSettings.flexAlignCenterCenter
			.Cell(CellPropertySettings.flexcpBackColor, 0, 18, 0, .Cols - 1) = System.Drawing.SystemColors.InactiveCaption
			.GridColor = System.Drawing.SystemColors.ControlDark
		End With

ProcExit:
		Exit Sub
ErrorHandler:
		System.Windows.Forms.Cursor.Current = Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ProcExit
	End Sub

	''' <summary>
	''' The target column is 18 + lyearcolindex, so lyearcolindex 1 writes column 19 and 2 writes
	''' column 20. The year id goes into that column's ColData only when it is positive, so 0 leaves
	''' any earlier id in place.
	''' </summary>
	Function SetYearFieldValue(ByVal lrow As Integer, ByRef lyearcolindex As Integer, ByVal stext As String, Optional ByRef lyearid As Integer = 0) As Boolean

		On Error GoTo ErrorHandler

		Dim lcol As Integer = 0

		VSFlexGrid1.set_TextMatrixFixed(lrow, 18 + lyearcolindex + lcol, TranslationHelper.TranslateIfNecessary(stext))

		If lyearid > 0 Then VSFlexGrid1.ColData(18 + lyearcolindex + lcol) = lyearid

ProcExit:
		Exit Function
ErrorHandler:
		System.Windows.Forms.Cursor.Current = Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ProcExit
	End Function

#End Region

#Region "Local Functions"

    ''' <summary>
    ''' Returns the control's window handle as an Integer. IntPtr.ToInt32 throws an
    ''' OverflowException if the handle's value does not fit in 32 bits.
    ''' </summary>
    Function HWnd() As Integer
        HWnd = Handle.ToInt32
    End Function
#End Region

End Class
