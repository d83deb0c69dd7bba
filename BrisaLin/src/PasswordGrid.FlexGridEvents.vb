' Handles the user events of the C1 flex grid inside the PasswordGrid control: resizing, starting
' an edit, moving between cells while editing, filtering keystrokes, the right-click menu,
' entering a cell and tooltips. It also sets up the grid's colours and named styles at start-up.
' The handlers share the flags mbLocked, mbLicenseExpired and mbMonthly, the grid mode, and
' msBeforeEdit. In stock-rec mode, StartEdit and RowColChange hand off to the VsFlexStockRec
' handlers. Several handlers treat a cell as editable only when its back colour is
' SystemColors.Window. Most handlers report errors through ClsGlobal.RecordError and reset the
' cursor.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports CalroMex
Imports ElriDor
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic


Partial Public Class PasswordGrid
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"


#End Region

#Region "VSFlexGrid1 Events"


    ''' <summary>
    ''' Handles both column and row resizes. Resizing column 18, or any resize in stock-rec mode,
    ''' only refits row heights to that one column. Resizing any column past 18 gives every column
    ''' from 19 on the same width, then refits rows over columns 18 to the last. For example, if
    ''' column 21 is dragged to 90 pixels, columns 19, 20, 22 and up also become 90. Resizes of
    ''' columns below 18 change nothing here.
    ''' </summary>
    Private Sub VSFlexGrid1_AfterUserResize(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles VSFlexGrid1.AfterResizeColumn, VSFlexGrid1.AfterResizeRow
        On Error GoTo vsFlexGrid1_AfterUserResizeErr

        Dim i As Integer
        'fix first column width if resized
        If eventArgs.Col = 18 Or GridMode = EnumPasswordGridMode.gmDisplayStockRecBtns Then
            VSFlexGrid1.AutoSizeMode = AutoSizeSettings.flexAutoSizeRowHeight
            VSFlexGrid1.AutoSize(eventArgs.Col)
        ElseIf eventArgs.Col > 18 Then
            For i = 19 To VSFlexGrid1.Cols - 1
                If i <> eventArgs.Col Then
                    VSFlexGrid1.ColWidth(i) = VSFlexGrid1.ColWidth(eventArgs.Col)
                End If
            Next
            VSFlexGrid1.AutoSizeMode = AutoSizeSettings.flexAutoSizeRowHeight
            VSFlexGrid1.AutoSize(18, VSFlexGrid1.Cols - 1)
        End If
        ' Every path that does not fail raises the event, even when no resizing was done above.
        RaiseEvent AfterUserResize(Me, New AfterUserResizeEventArgs(eventArgs.Row, eventArgs.Col))

vsFlexGrid1_AfterUserResizeExit:

        Exit Sub

' The error path jumps to the exit label, so AfterUserResize is not raised after a failure.
vsFlexGrid1_AfterUserResizeErr:
        Cursor.Current = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume vsFlexGrid1_AfterUserResizeExit

    End Sub

    ''' <summary>
    ''' Decides whether a cell may enter edit mode. Checks run in order and the first one that fails
    ''' cancels the edit. After that, it turns bracketed negative text into a plain minus sign so
    ''' the editor shows a value it can parse.
    ''' </summary>
    Private Sub VSFlexGrid1_StartEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles VSFlexGrid1.StartEdit
        On Error GoTo VSFlexGrid1_StartEditerr

        If GridMode = EnumPasswordGridMode.gmDisplayStockRecBtns Then
            VsFlexStockRec_StartEdit(eventSender, eventArgs)
            Exit Sub
        End If

        ' No edit may start while the shared InCalculations flag is set.
        If ElriDorclsGlobal_definst.InCalculations Then
            eventArgs.Cancel = True
            Exit Sub
        End If


        ' Column 3 of the row must hold exactly the text "False". Any other text, including an
        ' empty cell, blocks editing, as do the locked and licence-expired flags.
        If mbLocked Or mbLicenseExpired Or VSFlexGrid1.TextMatrix(eventArgs.Row, 3) <> "False" Then
            eventArgs.Cancel = True
            Exit Sub
        End If
        ' In monthly layout any cell with the Window back colour can be edited. In the other
        ' layouts only column 19 can.
        If mbMonthly Then
            eventArgs.Cancel = (CType(VSFlexGrid1.Cell(CellPropertySettings.flexcpBackColor, eventArgs.Row, eventArgs.Col), System.Drawing.Color) <> System.Drawing.SystemColors.Window)
            If eventArgs.Cancel Then Exit Sub
        ElseIf eventArgs.Col <> 19 Then
            eventArgs.Cancel = True
            Exit Sub
        End If

        ' msBeforeEdit keeps the text as it is after the conversion below, not as it was
        ' displayed. For example, " (12.50)" becomes "-12.50" and "($ 7)" becomes "-7", and that
        ' text is written back into the cell.
        msBeforeEdit = VSFlexGrid1.TextMatrix(eventArgs.Row, eventArgs.Col)
        If (msBeforeEdit.StartsWith(" (") And msBeforeEdit.EndsWith(")")) Then
            'remove '(' and ')'
            msBeforeEdit = msBeforeEdit.Replace(" (", "-").Replace(")", "")
            VSFlexGrid1.set_TextMatrixFixed(eventArgs.Row, eventArgs.Col, msBeforeEdit)
        ElseIf (msBeforeEdit.StartsWith("($ ") And msBeforeEdit.EndsWith(")")) Then
            'remove '($' and ')'
            msBeforeEdit = msBeforeEdit.Replace("($ ", "-").Replace(")", "")
            VSFlexGrid1.set_TextMatrixFixed(eventArgs.Row, eventArgs.Col, msBeforeEdit)
        End If

vsFlexGrid1_StartEditExit:

        Exit Sub

VSFlexGrid1_StartEditerr:
        Cursor.Current = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume vsFlexGrid1_StartEditExit
        Resume Next


    End Sub

    ''' <summary>
    ''' Moves the cursor while editing. Arrow keys are first remapped to Tab, Shift+Tab or Enter by
    ''' calling this handler again with made-up key arguments. The loop then steps from cell to cell
    ''' until it reaches a visible cell with the Window colour that lies outside the starting merged
    ''' range.
    ''' </summary>
    Private Sub VSFlexGrid1_KeyDownEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles VSFlexGrid1.KeyDownEdit
        On Error GoTo VSFlexGrid1_KeyDownErr

        Dim sngStart1 As Integer
        Dim sngEnd1 As Integer
        Dim sngStart2 As Integer
        Dim sngEnd2 As Integer
        Dim sngStart3 As Integer
        Dim sngEnd3 As Integer
        Dim sngStart4 As Integer
        Dim sngEnd4 As Integer

        ' The horizontal layout, used in monthly or stock-rec mode, moves across columns. The
        ' vertical layout moves down rows.
        Dim blnHorizontal As Boolean = (mbMonthly Or meGridMode = EnumPasswordGridMode.gmDisplayStockRecBtns)

        If blnHorizontal Then
            'fix tab for horizontal data - tab right.
            'use tab backwards for left tab
            'use Enter fr down, and use Alt-Up for up
            Select Case eventArgs.KeyCode
                Case Keys.Right
                    VSFlexGrid1_KeyDownEdit(VSFlexGrid1, New C1.Win.C1FlexGrid.KeyEditEventArgs(eventArgs.Row, eventArgs.Col, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Tab)))
                    eventArgs.Handled = True
                    Exit Sub
                Case Keys.Left
                    ' Xor joins Tab and the Shift modifier here because they are separate bits, so
                    ' in the inner call eventArgs.Shift is True.
                    VSFlexGrid1_KeyDownEdit(VSFlexGrid1, New C1.Win.C1FlexGrid.KeyEditEventArgs(eventArgs.Row, eventArgs.Col, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Tab Xor System.Windows.Forms.Keys.Shift)))
                    eventArgs.Handled = True
                    Exit Sub
                Case Keys.Down
                    VSFlexGrid1_KeyDownEdit(VSFlexGrid1, New C1.Win.C1FlexGrid.KeyEditEventArgs(eventArgs.Row, eventArgs.Col, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Enter)))
                    eventArgs.Handled = True
                    Exit Sub
            End Select
        Else
            'fix tab for vertical think.  use tab backwards for up tab use Alt-Up for tabbing away on columns outer edge
            Select Case eventArgs.KeyCode
                ' In vertical layout, Up becomes Shift+Tab and Down becomes Tab. Any other key,
                ' including Up in horizontal layout, reaches the loop unchanged.
                Case Keys.Up
                    VSFlexGrid1_KeyDownEdit(VSFlexGrid1, New C1.Win.C1FlexGrid.KeyEditEventArgs(eventArgs.Row, eventArgs.Col, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Tab Xor System.Windows.Forms.Keys.Shift)))
                    eventArgs.Handled = True
                    Exit Sub
                Case Keys.Down
                    VSFlexGrid1_KeyDownEdit(VSFlexGrid1, New C1.Win.C1FlexGrid.KeyEditEventArgs(eventArgs.Row, eventArgs.Col, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Tab)))
                    eventArgs.Handled = True
                    Exit Sub
            End Select

        End If

        With VSFlexGrid1
            Dim lStartRow As Integer = .Row
            Dim lStartCol As Integer = .Col
            Dim bSkipRow As Boolean

            ' The merged range of the starting cell is saved so the loop can step past the other
            ' cells of the same merged block.
            .GetMergedRange(eventArgs.Row, eventArgs.Col, sngStart1, sngEnd1, sngStart2, sngEnd2)

            Do
                If blnHorizontal And eventArgs.KeyCode = Keys.Tab Then
                    If eventArgs.Shift Then
                        'go left then just one up.
                        If .Col = 20 Then
                            .Col = .Cols - 1
                            If .Row = 0 Then
                                .Row = .Rows - 1
                            Else
                                .Row -= 1
                            End If
                        Else
                            .Col -= 1
                        End If
                    Else
                        'fix tab for horizontal tabbing.
                        If .Col = .Cols - 1 Then
                            .Col = 20
                            If .Row = .Rows - 1 Then
                                .Row = 1
                            Else
                                .Row += 1
                            End If
                        Else
                            .Col += 1
                        End If
                    End If
                    eventArgs.Handled = True
                End If

                If ((Not blnHorizontal) And (eventArgs.KeyCode = Keys.Tab) And (eventArgs.Shift)) Or (blnHorizontal And eventArgs.KeyCode = Keys.Up) Then
                    If .Row = 0 Then
                        .Row = .Rows - 1
                    Else
                        .Row -= 1
                    End If
                    eventArgs.Handled = True
                End If

                ' Enter, or Tab in vertical layout, moves down one row and wraps from the last row
                ' to row 1. If setting Row leaves it unchanged, the code tries two rows further
                ' on.
                If eventArgs.KeyCode = Keys.Enter Or ((Not blnHorizontal) And eventArgs.KeyCode = Keys.Tab And (Not eventArgs.Shift)) Then
                    'fix down tab in normal and Enter in normal mode to go down one.
                    'if at end of screen make go to Y coord 1 instead of the percentage row
                    If .Row = .Rows - 1 Then
                        .Row = 1
                    Else
                        Dim iCurrentRow As Integer = .Row
                        .Row += 1
                        If .Row = iCurrentRow Then
                            .Row += 2
                        End If
                    End If
                    eventArgs.Handled = True
                End If

                .GetMergedRange(.Row, .Col, sngStart3, sngEnd3, sngStart4, sngEnd4)


                ' The loop stops on a visible cell in a different merged range that has the Window
                ' back colour. It also stops when it gets back to the start cell, which ends the
                ' loop after one pass for keys that move nothing. It also stops it after a full
                ' wrap when no cell qualifies.
                bSkipRow = (Not ((sngStart1 = sngStart3) And (sngEnd1 = sngEnd3) And (sngStart2 = sngStart4) And (sngEnd2 = sngEnd4))) And (Not .RowHidden(.Row))
            Loop Until (bSkipRow And CType(.Cell(CellPropertySettings.flexcpBackColor, .Row, .Col), System.Drawing.Color) = System.Drawing.SystemColors.Window) Or ((lStartRow = .Row) And (lStartCol = .Col))
        End With

vsFlexGrid1_KeyDownExit:


        Exit Sub

VSFlexGrid1_KeyDownErr:
        Cursor.Current = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume vsFlexGrid1_KeyDownExit

    End Sub

    ''' <summary>
    ''' Editing text in a row whose column 2 contains "String" accepts any key. In other rows,
    ''' ClsGlobal.NumericKey judges the key against the current edit text, caret position and
    ''' selection. A rejected key is marked Handled so it is dropped.
    ''' </summary>
    Private Sub VSFlexGrid1_KeyPressEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles VSFlexGrid1.KeyPressEdit
        On Error GoTo VSFlexGrid1_KeyPressEditerr

        If VSFlexGrid1.TextMatrix(eventArgs.Row, 2).Contains("String") Then Exit Sub
        eventArgs.Handled = Not ClsGlobal.NumericKey(eventArgs.KeyChar, VSFlexGrid1.EditText, VSFlexGrid1.EditSelStart, VSFlexGrid1.EditSelText)

vsFlexGrid1_KeyPressEditExit:

        Exit Sub

VSFlexGrid1_KeyPressEditerr:
        Cursor.Current = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume vsFlexGrid1_KeyPressEditExit

    End Sub

    ''' <summary>
    ''' Turns Cut and Paste back on when focus leaves the grid, since MouseDown may have turned them
    ''' off.
    ''' </summary>
    Private Sub vSFlexGrid1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VSFlexGrid1.Leave

        MnuCut.Enabled = True
        MnuPaste.Enabled = True

    End Sub

    ''' <summary>
    ''' On a right click, sets which context-menu items are shown and enabled, then selects the
    ''' clicked cell. In stock-rec mode only Cut and Paste stay, and they depend on the cell's back
    ''' colour. In column 19, or any data column in monthly layout, recalculate, cut/paste and
    ''' even-split items follow the row's contents and the lock flags.
    ''' </summary>
    Private Sub VSFlexGrid1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles VSFlexGrid1.MouseDown
        On Error GoTo VSFlexGrid1_MouseDownErr

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then

            If meGridMode = EnumPasswordGridMode.gmDisplayStockRecBtns Then
                MnuCut.Enabled = (CType(VSFlexGrid1.Cell(CellPropertySettings.flexcpBackColor, VSFlexGrid1.Row, VSFlexGrid1.Col), System.Drawing.Color) = System.Drawing.SystemColors.Window)
                MnuPaste.Enabled = (CType(VSFlexGrid1.Cell(CellPropertySettings.flexcpBackColor, VSFlexGrid1.Row, VSFlexGrid1.Col), System.Drawing.Color) = System.Drawing.SystemColors.Window)
                MnuSetAllFieldsEdited.Enabled = False
                MnuRecalculateAll.Available = False
                MnuRecalculate.Available = False
                MnuSetAllFieldsEdited.Available = False
                MnuEvenSplitAll.Available = False
                MnuEvenSplitThisRow.Available = False
                MnuEvenSplitAll.Enabled = False
                Mnusep2.Available = False
                MnuEvenSplitThisRow.Enabled = False
            ElseIf VSFlexGrid1.MouseCol = 19 Or (mbMonthly And VSFlexGrid1.MouseCol >= 19) Then
                With VSFlexGrid1
                    If .MouseRow > 0 Then
                        ' Comparing with > "" is True for any non-empty text, so Recalculate needs
                        ' something in at least one of columns 9 to 12.
                        If (.TextMatrix(.MouseRow, 9) > "") Or (.TextMatrix(.MouseRow, 10) > "") Or (.TextMatrix(.MouseRow, 11) > "") Or (.TextMatrix(.MouseRow, 12) > "") Then
                            ' A locked grid still lets the user recalculate when mlSectionID is 6
                            ' or more. For example, locked with section 4 disables it, while
                            ' locked with section 7 keeps it on.
                            MnuRecalculate.Enabled = Not (mbLocked And mlSectionID < 6)
                            MnuRecalculateAll.Enabled = Not (mbLocked And mlSectionID < 6)
                        Else
                            MnuRecalculate.Enabled = False
                            MnuRecalculateAll.Enabled = Not (mbLocked And mlSectionID < 6)
                        End If


                        ' Math.Min stops Substring from failing on text shorter than four
                        ' characters. Cut and Paste are blocked for "Comb" rows, rows with text in
                        ' column 9, or rows that StartEdit would refuse.
                        If (.TextMatrix(.Row, 2).Substring(0, Math.Min(.TextMatrix(.Row, 2).Length, 4))) = "Comb" Or .TextMatrix(.Row, 9) > "" Or (mbLocked Or mbLicenseExpired Or .TextMatrix(.Row, 3) <> "False") Then
                            MnuCut.Enabled = False
                            MnuPaste.Enabled = False
                        Else
                            MnuCut.Enabled = True
                            MnuPaste.Enabled = True
                        End If
                    End If
                End With
                MnuSetAllFieldsEdited.Enabled = Not mbLocked
                MnuRecalculateAll.Available = True
                MnuRecalculate.Available = True
                MnuSetAllFieldsEdited.Available = True
                ' The even-split items and their separator appear only in monthly layout.
                MnuEvenSplitAll.Available = mbMonthly
                MnuEvenSplitThisRow.Available = mbMonthly
                MnuEvenSplitAll.Enabled = mbMonthly
                Mnusep2.Available = mbMonthly
                MnuEvenSplitThisRow.Enabled = mbMonthly
            End If

            ' This runs on every right click, even outside the handled columns, where the menu
            ' keeps the states it had before.
            VSFlexGrid1.Select(VSFlexGrid1.MouseRow, VSFlexGrid1.MouseCol)

        End If

vsFlexGrid1_MouseDownExit:


        Exit Sub

VSFlexGrid1_MouseDownErr:
        Cursor.Current = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume vsFlexGrid1_MouseDownExit

    End Sub

    ''' <summary>
    ''' When a data cell (column 19 or higher) is entered and its colour is neither the heading
    ''' colour nor the active second-row tab colour, checkForCombo runs and the editor opens
    ''' straight away. Other cells get an empty ComboList so no dropdown appears there. A row of 0
    ''' or below is moved to the last row first.
    ''' </summary>
    Private Sub VSFlexGrid1_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VSFlexGrid1.RowColChange
        On Error GoTo VSFlexGrid1_RowColChangeErr

        If GridMode = EnumPasswordGridMode.gmDisplayStockRecBtns Then
            VsFlexStockRec_RowColChange(eventSender, eventArgs)
            Exit Sub
        End If

        With VSFlexGrid1
            If .Rows > 0 Then

                If .Row <= 0 Then .Row = .Rows - 1
                .Select(.Row, .Col)

                If (CType(.Cell(CellPropertySettings.flexcpBackColor, .Row, .Col), System.Drawing.Color) <> mlHeadingBackColour) And (CType(.Cell(CellPropertySettings.flexcpBackColor, .Row, .Col), System.Drawing.Color) <> System.Drawing.ColorTranslator.FromOle(ElriDorclsGlobal_definst.Settings.SecondRowTabActiveColour)) And .Col >= 19 Then

                    checkForCombo(.Row, .Col)

                    .EditCell()

                Else
                    If .ComboList <> String.Empty Then .ComboList = String.Empty

                End If

            End If
        End With


vsFlexGrid1_RowColChangeExit:

        Exit Sub

' Unlike the other handlers, this error path carries on at the statement after the one that failed
' instead of leaving.
VSFlexGrid1_RowColChangeErr:
        Cursor.Current = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "VSFlexGrid1_RowColChange - Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume Next

    End Sub

    ''' <summary>
    ''' Updates the tooltip only when its text changes. Switching Active off and back on makes the
    ''' new text appear at once. There is no error handler here, so exceptions propagate.
    ''' </summary>
    Private Sub VSFlexGrid1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VSFlexGrid1.MouseMove
        Dim sNewToolTip As String
        If meGridMode = EnumPasswordGridMode.gmDisplayStockRecBtns Then
            If ElriDorclsGlobal_definst.Settings.DebugMode Then
                ' In stock-rec debug mode the tooltip shows the cell's dynamicFieldID and dataType
                ' on two lines.
                sNewToolTip = dynamicFieldID(VSFlexGrid1.MouseRow, VSFlexGrid1.MouseCol).ToString & Environment.NewLine & dataType(VSFlexGrid1.MouseRow, VSFlexGrid1.MouseCol)

                If ToolTip1.GetToolTip(VSFlexGrid1) <> sNewToolTip Then
                    ToolTip1.Active = False
                    ToolTip1.SetToolTip(VSFlexGrid1, sNewToolTip)
                    ToolTip1.Active = True
                End If
            End If
        ElseIf VSFlexGrid1.MouseRow = 0 Then
            sNewToolTip = ElriDorclsGlobal_definst.ColumnSizingToolTip
            If sNewToolTip <> ToolTip1.GetToolTip(VSFlexGrid1) Then
                ToolTip1.Active = False
                ToolTip1.SetToolTip(VSFlexGrid1, sNewToolTip)
                ToolTip1.Active = True
            End If
        ElseIf VSFlexGrid1.MouseCol = 18 Then
            ' Over column 18 the tooltip is the row's column 1 text, with tokens replaced using
            ' msOtherName and msOther2Name. Non-empty text is then translated and split. Empty
            ' text leaves the tooltip blank.
            sNewToolTip = ElriDorclsGlobal_definst.SubstituteTokens(VSFlexGrid1.TextMatrix(VSFlexGrid1.MouseRow, 1), msOtherName, msOther2Name)
            If sNewToolTip.Length > 0 Then sNewToolTip = ClsGlobal.SplitToolTip(ElriDor.TranslationHelper.TranslateIfNecessary(sNewToolTip))

            If sNewToolTip <> ToolTip1.GetToolTip(VSFlexGrid1) Then
                ToolTip1.Active = False
                ToolTip1.SetToolTip(VSFlexGrid1, sNewToolTip)
                ToolTip1.Active = True
            End If
        ElseIf ToolTip1.GetToolTip(VSFlexGrid1) <> "" Then
            ToolTip1.SetToolTip(VSFlexGrid1, "")

        End If
    End Sub

#End Region

    ''' <summary>
    ''' Resets the lock, licence and resize flags and makes sure the grid has at least 20 rows. It
    ''' sets the colours and makes Tab and Enter both move down by default, then registers the two
    ''' named stock-rec styles. mlHeadingBackColour set here is the colour that RowColChange treats
    ''' as a heading.
    ''' </summary>
    Private Sub userControl_Initialize()
        On Error GoTo UserControl_Initializeerr
        mlHeadingBackColour = System.Drawing.ColorTranslator.FromOle(RGB(230, 230, 230))
        mbResizeFlag = False
        mbLocked = False
        mbLicenseExpired = False

        With VSFlexGrid1
            If .Rows <= 0 Then .Rows = 20
        End With

        TxtHelpText.BackColor = System.Drawing.ColorTranslator.FromOle(ElriDorclsGlobal_definst.Settings.SideRowTabActiveColour)
        VSFlexGrid1.BackColorBkg = System.Drawing.SystemColors.Info 'fix appearance

        VSFlexGrid1.KeyActionTab = KeyActionEnum.MoveDown
        VSFlexGrid1.KeyActionEnter = KeyActionEnum.MoveDown

        ' Both styles start as copies of the Normal style. The gray style gives text and
        ' background the same colour, so its cell text is not visible.
        Dim style As CellStyle = VSFlexGrid1.Styles.Add("StockRecGray", VSFlexGrid1.Styles(CellStyleEnum.Normal))
        style.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(200, 200, 200))
        style.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(200, 200, 200))


        style = VSFlexGrid1.Styles.Add("StockRecHeading", VSFlexGrid1.Styles(CellStyleEnum.Normal))
        style.BackColor = System.Drawing.ColorTranslator.FromOle(ElriDorclsGlobal_definst.Settings.TopmostTabInActiveColour)
        style.ForeColor = System.Drawing.Color.White
        ' A new Font is built to switch to bold while keeping the family and point size of the
        ' Normal style.
        style.Font = New System.Drawing.Font(style.Font.FontFamily, style.Font.SizeInPoints, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        style.TextAlign = TextAlignEnum.LeftCenter


userControl_InitializeExit:

        Exit Sub

UserControl_Initializeerr:
        Cursor.Current = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume userControl_InitializeExit
        Resume Next

    End Sub


End Class
