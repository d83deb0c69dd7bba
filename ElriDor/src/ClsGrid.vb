' Wraps a C1FlexGridClassic so that selected rows can be locked with a highlight colour, unlocked
' again, and moved to another wrapped grid. The caller must assign Grid before using any other
' member, because every method works on mGrid. SetBackColour and MoveRows both start by calling
' persistSelected, which copies the grid's current selection into SelRows; later steps then read
' that saved copy rather than the live selection. Most members trap errors with On Error, restore
' the default cursor, report through ClsGlobal.RecordError, and then Resume Next, so a failing
' statement is skipped and the method carries on.
Imports System.Drawing.Color
Imports System.Text
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ProgId("ClsGrid_NET.ClsGrid")>
    Public Class ClsGrid


        Private mGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        ''' <summary>
        ''' Colour painted on locked rows. It is also written into RowData as a marker, so that
        ''' FindRow can later find those rows again.
        ''' </summary>
        Private mlBackColourLocked As Drawing.Color
        ''' <summary>
        ''' One saved selected row: its index at snapshot time, and the integer from column 0 used
        ''' to find it after other rows have shifted.
        ''' </summary>
        Private Structure udtSelRows
            Dim lSelRow As Integer
            Dim lSelRowID As Integer

        End Structure
        ''' <summary>
        ''' Filled by persistSelected. The constructor sizes it to one empty entry so that
        ''' GetUpperBound(0) works before any selection is saved.
        ''' </summary>
        Dim SelRows() As udtSelRows
        ''' <summary>
        ''' Selects the first data row whose column 0 matches id; row 0 is skipped as the header.
        ''' Numeric input compares Val of the cell text and only moves Row. Other text is compared
        ''' after trimming both sides, and that row is also marked selected.
        ''' </summary>
        Public Sub ChooseRow(ByVal id As String)
            Dim selectedId As Double
            Dim flexGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
            Dim lRow As Integer
            Dim lCursor As System.Windows.Forms.Cursor

            On Error GoTo Err_ChooseRow
            lCursor = System.Windows.Forms.Cursor.Current

            flexGrid = mGrid

            If Double.TryParse(id, Globalization.NumberStyles.Number _
                                 , Globalization.CultureInfo.CurrentCulture.NumberFormat _
                                 , selectedId) Then


                For lRow = 1 To flexGrid.Rows - 1
                    If Val(flexGrid.TextMatrix(lRow, 0)) = id Then
                        flexGrid.Row = lRow
                        Exit For
                    End If
                Next
            Else
                id = id.Trim
                For lRow = 1 To flexGrid.Rows - 1
                    If Trim(flexGrid.TextMatrix(lRow, 0)) = id Then
                        flexGrid.Row = lRow
                        flexGrid.IsSelected(lRow) = True
                        Exit For
                    End If
                Next
            End If

            flexGrid = Nothing
Exit_ChooseRow:
            System.Windows.Forms.Cursor.Current = lCursor
            Exit Sub

Err_ChooseRow:
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ClsGlobal.RecordError("clsGrid: ChooseRow " & vbNewLine & Err.Source & vbNewLine & Err.Description, MsgBoxStyle.Critical)
            Resume Next

        End Sub
        Public Property Grid() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

            Get
                Dim lCursor As System.Windows.Forms.Cursor
                Dim result As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = Nothing
                On Error GoTo Err_Grid
                lCursor = System.Windows.Forms.Cursor.Current

                result = mGrid

Exit_Grid:
                System.Windows.Forms.Cursor.Current = lCursor
                Return result

Err_Grid:
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                ClsGlobal.RecordError("clsGrid: Grid (Get) " & vbNewLine & Err.Source & vbNewLine & Err.Description, MsgBoxStyle.Critical)
                Resume Next
                Return result

            End Get
            Set(ByVal value As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
                Dim lCursor As System.Windows.Forms.Cursor

                On Error GoTo Err_Grid
                lCursor = System.Windows.Forms.Cursor.Current

                mGrid = value

Exit_Grid:
                System.Windows.Forms.Cursor.Current = lCursor
                Exit Property

Err_Grid:
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                ClsGlobal.RecordError("clsGrid: Grid Set " & vbNewLine & Err.Source & vbNewLine & Err.Description, MsgBoxStyle.Critical)
                Resume Next

            End Set
        End Property
        Public Property BackColourLocked() As System.Drawing.Color

            Get
                Dim value As Drawing.Color
                Dim lCursor As System.Windows.Forms.Cursor

                On Error GoTo Err_BackColourLocked
                lCursor = System.Windows.Forms.Cursor.Current

                value = mlBackColourLocked

Exit_BackColourLocked:
                System.Windows.Forms.Cursor.Current = lCursor
                Return value

Err_BackColourLocked:
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                ClsGlobal.RecordError("clsGrid: BackColorLocked (Get) " & vbNewLine & Err.Source & vbNewLine & Err.Description, MsgBoxStyle.Critical)
                Resume Next
                Return value

            End Get
            Set(ByVal Value As System.Drawing.Color)
                Dim lCursor As System.Windows.Forms.Cursor

                On Error GoTo Err_BackColourLocked
                lCursor = System.Windows.Forms.Cursor.Current

                mlBackColourLocked = Value

Exit_BackColourLocked:
                System.Windows.Forms.Cursor.Current = lCursor
                Exit Property

Err_BackColourLocked:
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                ClsGlobal.RecordError("clsGrid: BackColorLocked (let) " & vbNewLine & Err.Source & vbNewLine & Err.Description, MsgBoxStyle.Critical)
                Resume Next

            End Set
        End Property
        ''' <summary>
        ''' Returns the first row index at or after start whose RowData equals value by
        ''' Object.Equals, or -1 if none does. For example, with markers on rows 3 and 5, FindRow(c,
        ''' 1) gives 3 and FindRow(c, 4) gives 5.
        ''' </summary>
        Public Function FindRow(ByVal value As Object, ByVal start As Integer) As Integer
            Dim lRow As Integer

            FindRow = -1

            For lRow = start To mGrid.Rows - 1
                If Object.Equals(mGrid.RowData(lRow), value) Then
                    FindRow = lRow: Exit For
                End If
            Next

        End Function
        ''' <summary>
        ''' With both flags False, SetBackColour changes nothing, because neither branch runs.
        ''' </summary>
        Public Sub SetBackColour()
            SetBackColour(False, False)
        End Sub
        ''' <summary>
        ''' Locked mode paints the selected rows and disables the grid. Edit mode clears the markers
        ''' on those rows, reselects them and re-enables the grid.
        ''' </summary>
        Public Sub SetBackColour(ByVal lockedMode As Boolean, ByVal editMode As Boolean)
            Dim lCursor As System.Windows.Forms.Cursor
            Dim x As Integer, lRow As Integer
            Dim flexGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

            On Error GoTo Err_SetBackColour
            lCursor = System.Windows.Forms.Cursor.Current

            flexGrid = mGrid

            If lockedMode Then
                ' The selection must be saved before the Select call below replaces it with the
                ' whole body of the grid.
                persistSelected()

                If flexGrid.Rows > 1 Then
                    flexGrid.Select(1, 0, flexGrid.Rows - 1, flexGrid.Cols - 1)
                    ' Repeat fill makes the next CellBackColor apply to the whole selected range,
                    ' not just one cell, so every data row goes white first.
                    flexGrid.FillStyle = C1.Win.C1FlexGrid.Classic.FillStyleSettings.flexFillRepeat
                    flexGrid.CellBackColor = White
                End If

                For x = 0 To SelRows.GetUpperBound(0)
                    ' Column 0 is left out of the painted range.
                    flexGrid.Select(SelRows(x).lSelRow, 1, SelRows(x).lSelRow, flexGrid.Cols - 1)
                    flexGrid.CellBackColor = mlBackColourLocked
                    flexGrid.RowData(SelRows(x).lSelRow) = mlBackColourLocked
                Next
                ' Returns to single-cell fill, so later CellBackColor assignments affect only one
                ' cell.
                flexGrid.FillStyle = C1.Win.C1FlexGrid.Classic.FillStyleSettings.flexFillSingle
                flexGrid.Enabled = False
                flexGrid.TopRow = 1
            ElseIf editMode Then
                ' Each pass searches from the row after the last match. Because RowData is reset
                ' to 0, a row that has been handled no longer matches the marker.
                lRow = FindRow(mlBackColourLocked, 1)
                Do While lRow > -1
                    flexGrid.RowData(lRow) = 0
                    flexGrid.IsSelected(lRow) = True
                    lRow = FindRow(mlBackColourLocked, lRow + 1)
                Loop
                flexGrid.Enabled = True
                flexGrid.Focus()
            End If

            flexGrid = Nothing
Exit_SetBackColour:
            System.Windows.Forms.Cursor.Current = lCursor
            Exit Sub

Err_SetBackColour:
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ClsGlobal.RecordError("clsGrid: SetBackColor " & vbNewLine & Err.Source & vbNewLine & Err.Description, MsgBoxStyle.Critical)
            Resume Next
        End Sub
        ''' <summary>
        ''' Moves only the selected rows; the Boolean overload with all = True moves every data row.
        ''' </summary>
        Public Sub MoveRows(ByRef toGrid As ClsGrid)

            MoveRows(toGrid, False)

        End Sub
        Public Sub MoveRows(ByRef toGrid As ClsGrid, ByVal all As Boolean)
            Dim sb As New StringBuilder
            Dim lItem As Integer
            Dim lCol As Integer
            Dim lRow As Integer
            Dim lCursor As System.Windows.Forms.Cursor
            Dim flexGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

            On Error GoTo Err_MoveRows
            lCursor = System.Windows.Forms.Cursor.Current

            ' Only the header row is present, so there is nothing to move.
            If mGrid.Rows < 2 Then
                Exit Sub
            End If

            flexGrid = mGrid

            If all Then
                ' Selecting rows 1 to Rows-1 makes persistSelected save every data row.
                flexGrid.Select(1, 0, flexGrid.Rows - 1, 0, False)
            End If
            persistSelected()


            Dim lRowAfter As Integer
            For lItem = 0 To SelRows.GetUpperBound(0)

                ' Skips the zero-row entry left by the constructor, so the header is never copied.
                If SelRows(lItem).lSelRow > 0 Then

                    sb = New StringBuilder()
                    With flexGrid
                        ' Collect selection and make string.
                        sb.Append(.TextMatrix(SelRows(lItem).lSelRow, 0))

                        For lCol = 1 To .Cols - 1
                            ' Builds a tab-separated line in the form AddItem expects. For
                            ' example, cells 12, Smith and A become "12<tab>Smith<tab>A".
                            sb.Append(vbTab & .TextMatrix(SelRows(lItem).lSelRow, lCol))
                        Next lCol
                    End With


                    toGrid.Grid.AddItem(sb.ToString())
                End If

            Next lItem

            lRowAfter = 1

            ' Rows are removed by matching their saved column-0 value, not their saved index. Each
            ' RemoveItem shifts later rows up, so the saved indices stop being valid after the
            ' first removal.
            For lItem = 0 To SelRows.GetUpperBound(0)
                For lRow = 0 To flexGrid.Rows - 1

                    If flexGrid.ValueMatrixFixed(lRow, 0) = SelRows(lItem).lSelRowID Then
                        flexGrid.RemoveItem(lRow)
                        Exit For
                    End If
                Next
            Next
            ' Puts the cursor back on row 1 if any data row is left.
            If lRowAfter < flexGrid.Rows And lRowAfter > 0 Then
                flexGrid.Select(lRowAfter, 0, False)
            ElseIf flexGrid.Rows > 1 Then
                flexGrid.Select(flexGrid.Rows - 1, 0, False)
            End If

            flexGrid = Nothing
Exit_MoveRows:
            System.Windows.Forms.Cursor.Current = lCursor
            Exit Sub

Err_MoveRows:
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ClsGlobal.RecordError("clsGrid: MoveRows " & vbNewLine & Err.Source & vbNewLine & Err.Description, MsgBoxStyle.Critical)
            Resume Next

        End Sub
        ''' <summary>
        ''' Saves the current selection range into SelRows, keeping one entry per row from TopRow to
        ''' BottomRow. For example, TopRow 3 and BottomRow 5 give selCount 2, and SelRows(0..2) hold
        ''' rows 3, 4 and 5.
        ''' </summary>
        Private Sub persistSelected()
            Dim lCursor As System.Windows.Forms.Cursor
            Dim selRange As C1.Win.C1FlexGrid.CellRange
            Dim selCount As Integer
            Dim flexGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
            Dim x As Integer
            Const lIDColumn As Integer = 0

            On Error GoTo Err_PersistSelected
            lCursor = System.Windows.Forms.Cursor.Current

            selRange = Me.Grid.Selection
            selCount = selRange.BottomRow - selRange.TopRow

            flexGrid = Me.Grid

            ReDim SelRows(selCount)
            For x = 0 To selCount
                SelRows(x).lSelRow = selRange.TopRow + x
                ' CInt raises an error for text in column 0 that cannot be converted. The error
                ' handler then records the error and resumes at the next statement.
                SelRows(x).lSelRowID = CInt(flexGrid.ValueMatrixFixed(selRange.TopRow + x, lIDColumn))
            Next x

            flexGrid = Nothing
Exit_PersistSelected:
            System.Windows.Forms.Cursor.Current = lCursor
            Exit Sub

Err_PersistSelected:
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ClsGlobal.RecordError("clsGrid: PersistSelected " & vbNewLine & Err.Source & vbNewLine & Err.Description, MsgBoxStyle.Critical)
            Resume Next

        End Sub

        Public Sub New()
            Dim lCursor As System.Windows.Forms.Cursor

            On Error GoTo Err_Initialize
            lCursor = System.Windows.Forms.Cursor.Current

            ReDim SelRows(0)

Exit_Initialize:
            System.Windows.Forms.Cursor.Current = lCursor
            Exit Sub

Err_Initialize:
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ClsGlobal.RecordError("clsGrid: Initialize" & vbNewLine & Err.Source & vbNewLine & Err.Description, MsgBoxStyle.Critical)
            Resume Next
        End Sub

        ''' <summary>
        ''' Disposes the wrapped grid; the delegate below has the same signature.
        ''' </summary>
        Private Sub mGridDispose()
            mGrid.Dispose()
        End Sub

        Private Delegate Sub mGridDisposeCallback()

    End Class
