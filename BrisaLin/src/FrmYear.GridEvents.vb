' Drives the year form's six grid controls and the top and side tab strips that go with each one.
' loadupGridData runs a stored procedure and hands the one resulting recordset to all six grids,
' and ucYearControl_AfterEdit copies year-control values into every grid. The Finished handler
' writes subcategory and category completion rows through stored procedures, then refreshes tab
' status. Top-tab selection works out the category from htTabID, switches grid mode and reselects
' the remembered side tab. Deselecting saves the outgoing tab index in oldTopTab before Selecting
' compares against it, and a user resize sets mnUserResizedGrid_Index and msGridName, which the
' next top-tab selection uses to save grid settings and then resets.
Option Strict Off
Option Explicit On

Imports ElriDor.ClsGlobal
Imports ADODB
Imports ElriDor
Partial Friend Class FrmYear
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fetches the dynamic field data for the current year and gives the same recordset object to
    ''' all six grids, timing the load on the status bar.
    ''' </summary>
    Private Sub loadupGridData()

        On Error GoTo PROC_ERR
        Dim STime As Integer
        Dim oComm As Command
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        oComm = New ADODB.Command
        With oComm
            .ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
            .CommandText = "DynamicFieldNames_GetFast"
            .CommandType = ADODB.CommandTypeEnum.adCmdStoredProc
        End With

        FrmMain.SbStatusBar.Items.Item(0).Text = ElriDor.TranslationHelper.TranslateIfNecessary("Loading grid data into memory...")
        FrmMain.SbStatusBar.Refresh()
        ' TotalSeconds is a Double, and under Option Strict Off it is converted to Integer here,
        ' so the start time is held in whole seconds.
        STime = System.DateTime.Now.TimeOfDay.TotalSeconds
        ' Parameters are positional, so their order must match the stored procedure's parameter
        ' list: six enterprise-presence fields of the year record, the year id, the inverted
        ' LongAccountsFlag value, then the HideBreedType2 setting.
        mrsGridData = oComm.Execute(Parameters:=New Object() {mADOrs.Fields("DairyPresent"), mADOrs.Fields("SheepPresent"), mADOrs.Fields("BeefPresent"), mADOrs.Fields("OtherPresent"), mADOrs.Fields("Other2Present"), mADOrs.Fields("CropPresent"), mlYearID, Not mADOrs.Fields("LongAccountsFlag").Value, ElriDorclsGlobal_definst.Settings.HideBreedType2})
        UcPasswordGrid(0).RsGridData = mrsGridData
        UcPasswordGrid(1).RsGridData = mrsGridData
        UcPasswordGrid(2).RsGridData = mrsGridData
        UcPasswordGrid(3).RsGridData = mrsGridData
        UcPasswordGrid(4).RsGridData = mrsGridData
        UcPasswordGrid(5).RsGridData = mrsGridData
' Reached on success and, through Resume PROC_EXIT, after an error, so the timing message and the
' default cursor are always set; mrsGridData is cleared on both paths.
PROC_EXIT:
        FrmMain.SbStatusBar.Items.Item(0).Text = String.Format(ElriDor.TranslationHelper.TranslateIfNecessary("Time to load grid data: {0}"), (System.DateTime.Now.TimeOfDay.TotalSeconds - STime))
        FrmMain.SbStatusBar.Refresh()
        Me.Cursor = System.Windows.Forms.Cursors.Default
        mrsGridData = Nothing
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub
PROC_ERR:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & "LoadupGridData" & Err.Source, MsgBoxStyle.Critical)
        Resume PROC_EXIT
        Resume Next
    End Sub

    ''' <summary>
    ''' Whichever grid raises the event, the new start month is passed to the single year control.
    ''' </summary>
    Private Sub ucPasswordGrid_YearStartChange(ByVal Sender As Object, ByVal e As PasswordGrid.YearStartChangeEventArgs) Handles _UcPasswordGrid_0.YearStartChange, _UcPasswordGrid_1.YearStartChange, _UcPasswordGrid_2.YearStartChange, _UcPasswordGrid_3.YearStartChange, _UcPasswordGrid_4.YearStartChange, _UcPasswordGrid_5.YearStartChange

        Dim mYearStart As Integer = e.StartMonth
        ucYearControl.YearStart = mYearStart
    End Sub

    ''' <summary>
    ''' Runs after any edit in the year control: it enables OK, stamps the year record's Modified
    ''' field with server time, and copies settings into all six grids. On Error Resume Next means a
    ''' failing step, including either stored procedure, is skipped and the remaining steps still
    ''' run.
    ''' </summary>
    Private Sub ucYearControl_AfterEdit(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ucYearControl.AfterEdit
        On Error Resume Next
        cmdOK.Enabled = True
        mADOrs.Fields("Modified").Value = ElriDorclsGlobal_definst.GetServerTime 'make year modified as something has been changed in the finance control
        With ucYearControl
            ' Grid 0 stands in for all six, since this handler sets all of them together whenever
            ' it changes the value.
            If UcPasswordGrid(0).HasCombined4YearMarket <> .HasCombined4YearMarket Then
                UcPasswordGrid(0).HasCombined4YearMarket = .HasCombined4YearMarket
                UcPasswordGrid(1).HasCombined4YearMarket = .HasCombined4YearMarket
                UcPasswordGrid(2).HasCombined4YearMarket = .HasCombined4YearMarket
                UcPasswordGrid(3).HasCombined4YearMarket = .HasCombined4YearMarket
                UcPasswordGrid(4).HasCombined4YearMarket = .HasCombined4YearMarket
                UcPasswordGrid(5).HasCombined4YearMarket = .HasCombined4YearMarket
            End If
            ' The Other and Other2 names are copied on every edit, whether or not they changed.
            UcPasswordGrid(0).OtherName = .OtherName
            UcPasswordGrid(1).OtherName = .OtherName
            UcPasswordGrid(2).OtherName = .OtherName
            UcPasswordGrid(3).OtherName = .OtherName
            UcPasswordGrid(4).OtherName = .OtherName
            UcPasswordGrid(5).OtherName = .OtherName
            UcPasswordGrid(0).Other2Name = .Other2Name
            UcPasswordGrid(1).Other2Name = .Other2Name
            UcPasswordGrid(2).Other2Name = .Other2Name
            UcPasswordGrid(3).Other2Name = .Other2Name
            UcPasswordGrid(4).Other2Name = .Other2Name
            UcPasswordGrid(5).Other2Name = .Other2Name

            ' All six grids receive the sheep/beef flag and percent.
            If UcPasswordGrid(0).HasSheepBeef <> .HasSheepBeef Or UcPasswordGrid(0).SheepBeefPercent <> .SheepBeefPercent Then
                UcPasswordGrid(0).HasSheepBeef = .HasSheepBeef
                UcPasswordGrid(1).HasSheepBeef = .HasSheepBeef
                UcPasswordGrid(2).HasSheepBeef = .HasSheepBeef
                UcPasswordGrid(3).HasSheepBeef = .HasSheepBeef
                UcPasswordGrid(4).HasSheepBeef = .HasSheepBeef
                UcPasswordGrid(5).HasSheepBeef = .HasSheepBeef

                UcPasswordGrid(0).SheepBeefPercent = .SheepBeefPercent
                UcPasswordGrid(1).SheepBeefPercent = .SheepBeefPercent
                UcPasswordGrid(2).SheepBeefPercent = .SheepBeefPercent
                UcPasswordGrid(3).SheepBeefPercent = .SheepBeefPercent
                UcPasswordGrid(4).SheepBeefPercent = .SheepBeefPercent
                UcPasswordGrid(5).SheepBeefPercent = .SheepBeefPercent
                ' The split procedures run only when sheep/beef is on, with the year id and the
                ' current percent; switching it off only updates the grids.
                If .HasSheepBeef Then
                    Dim oComm As New Command
                    With oComm
                        .ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
                        .CommandText = "SheepBeefSplitIds_Sheep"
                        .Execute(Parameters:=New Object() {mlYearID, ucYearControl.SheepBeefPercent})
                    End With
                    oComm = New Command
                    With oComm
                        .ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
                        .CommandText = "SheepBeefSplitIds_Beef"
                        .Execute(Parameters:=New Object() {mlYearID, ucYearControl.SheepBeefPercent})
                    End With
                End If

            End If

        End With
    End Sub


    ''' <summary>
    ''' Top tab 1 to 6 map to grids 0 to 5, so tab 3 prints UcPasswordGrid(2); tab 0 and any other
    ''' index print nothing.
    ''' </summary>
    Public Sub PrintGrid()
        On Error Resume Next

        Select Case tprYear.SelectedIndex
            Case 1 To 6
                UcPasswordGrid(tprYear.SelectedIndex - 1).PrintGrid(Nothing)

        End Select

    End Sub
    'UcPasswordGrid's events to grid column resize.
    Private Sub ucPasswordGrid_AfterUserResize(ByVal Sender As Object, ByVal e As PasswordGrid.AfterUserResizeEventArgs) Handles _UcPasswordGrid_0.AfterUserResize, _UcPasswordGrid_1.AfterUserResize, _UcPasswordGrid_2.AfterUserResize, _UcPasswordGrid_3.AfterUserResize, _UcPasswordGrid_4.AfterUserResize, _UcPasswordGrid_5.AfterUserResize
        ' Index is the sender's position in UcPasswordGrid, which also selects the matching
        ' TabStripSide and TabStripTop.
        Dim Index As Integer = Array.IndexOf(UcPasswordGrid, Sender)
        Dim Row As Integer = e.Row
        Dim Col As PasswordGrid.EnumPasswordGridInfoColumns = e.Col
        On Error GoTo PROC_ERR
        ' When the column is above 0 or the header row was resized, the grid and side tab are
        ' recorded so TabStripTop_Selecting can later save this grid's settings.
        If Col > 0 Or Row = 0 Then
            mnUserResizedGrid_Index = Index
            mlUserResizedTabNumber = TabStripSide(Index).SelectedIndex
            If mlUserResizedTabNumber <> -1 Then
                ' The htTabID key is the grid index, the selected top tab index and the side tab
                ' caption joined together; grid 0, top tab 2 and a caption "Feed" give "02Feed".
                msGridName = GridTempSettingsPath(htTabID(Index.ToString & TabStripTop(Index).SelectedIndex.ToString & TabStripSide(Index).TabPages(mlUserResizedTabNumber).Text))
            End If
        End If
PROC_EXIT:
        Exit Sub
PROC_ERR:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbNewLine & "Source: " & "ucPassswordGrid_AfterUserResize " & Err.Source, MsgBoxStyle.Critical)
        Resume PROC_EXIT
    End Sub

    ''' <summary>
    ''' Closing a grid behaves exactly as clicking Cancel. If that fails, the error is recorded and
    ''' execution resumes after the failing call.
    ''' </summary>
    Private Sub ucPasswordGrid_CloseButton(ByVal Sender As Object, ByVal e As System.EventArgs) Handles _UcPasswordGrid_0.CloseButton, _UcPasswordGrid_1.CloseButton, _UcPasswordGrid_2.CloseButton, _UcPasswordGrid_3.CloseButton, _UcPasswordGrid_4.CloseButton, _UcPasswordGrid_5.CloseButton
        On Error GoTo PROC_ERR
        CmdCancel_Click(cmdCancel, New System.EventArgs())
PROC_EXIT:
        Exit Sub
PROC_ERR:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Str(Err.Number) & vbNewLine & Err.Description & vbNewLine & "Source: " & "cmdOk_Click" & Err.Source, MsgBoxStyle.Critical)
        Resume Next
    End Sub

    ''' <summary>
    ''' Saves the finished flag for the current subcategory and year, asks the database whether the
    ''' whole category is now finished for the enterprises present, saves that, and then updates the
    ''' tab indicators.
    ''' </summary>
    Private Sub ucPasswordGrid_Finished(ByVal Sender As Object, ByVal e As PasswordGrid.FinishedEventArgs) Handles _UcPasswordGrid_0.Finished, _UcPasswordGrid_1.Finished, _UcPasswordGrid_2.Finished, _UcPasswordGrid_3.Finished, _UcPasswordGrid_4.Finished, _UcPasswordGrid_5.Finished
        Dim Index As Integer = Array.IndexOf(UcPasswordGrid, Sender)
        Dim bFinished As Boolean = e.bFinished
        Dim bAllFinished As Boolean
        On Error GoTo PROC_ERR
        Dim rs As Recordset
        Dim myOldCursor As System.Windows.Forms.Cursor = Me.Cursor
        ' With no subcategory or year id, nothing is written; bAllFinished stays False and the tab
        ' indicators at PROC_EXIT are still updated.
        If mlSubCategoryID > 0 And mlYearID > 0 Then

            Dim oComm As Command
            oComm = New Command
            oComm.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
            oComm.CommandText = "DynamicFieldSubCategoryYear_Count"
            rs = oComm.Execute(Parameters:=New Object() {mlYearID, mlSubCategoryID})
            ' Count-then-write: a count of 0 inserts a new subcategory-year row, and any other
            ' count updates the existing one, both stamped with server time.
            If Not rs.EOF Then

                Dim oCommUpdate As New Command
                With oCommUpdate
                    .ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
                    If rs.Fields("Count").Value = 0 Then
                        .CommandText = "DynamicFieldSubCategoryYear_Insert"
                        .Execute(Parameters:=New Object() {mlYearID, mlSubCategoryID, bFinished, ElriDorclsGlobal_definst.GetServerTime})
                    Else
                        .CommandText = "DynamicFieldSubCategoryYear_Update"
                        .Execute(Parameters:=New Object() {mlYearID, mlSubCategoryID, bFinished, ElriDorclsGlobal_definst.GetServerTime})
                    End If
                End With
            End If
            rs.Close()
            Dim ocomm1 As Command
            ocomm1 = New Command
            ocomm1.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
            ocomm1.CommandText = "DynamicFieldSubCategoryYear_Finished"
            rs = ocomm1.Execute(Parameters:=New Object() { _
                mlYearID, _
                mlCategoryID, _
                mADOrs.Fields("DairyPresent"), _
                 mADOrs.Fields("SheepPresent"), _
                  mADOrs.Fields("BeefPresent"), _
                  mADOrs.Fields("OtherPresent"), _
                   mADOrs.Fields("Other2Present"), _
                  mADOrs.Fields("CropPresent") _
                  })
            ' An empty result counts as not finished; If evaluates only the chosen branch, so the
            ' field is not read at EOF.
            bAllFinished = If(rs.EOF = True, False, rs.Fields("AllFinished").Value)
            rs.Close()

            ' The category row is always saved as enabled, with the finished state just read.
            Call saveTopTabsStatus(bAllFinished, True, mlCategoryID)
        End If
PROC_EXIT:
        ' Runs on every path, including after an error, using the grid's current side and top tab
        ' selections.
        Call finishedStatus(Index, bFinished, TabStripSide(Index).SelectedIndex)
        Call finishedStatusForTopTabs(Index, bAllFinished, TabStripTop(Index).SelectedIndex)
        rs = Nothing
        ' Restores the cursor captured on entry, which also overrides the Default cursor set in
        ' PROC_ERR.
        Me.Cursor = myOldCursor
        Exit Sub
PROC_ERR:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & "ucPasswordGrid_Finished " & Err.Source, MsgBoxStyle.Critical)
        Resume PROC_EXIT
        Resume Next
    End Sub

    ''' <summary>
    ''' Upserts the category-year row for mlYearID and the given category: count first, insert when
    ''' no row exists, otherwise update, with finished, enabled and server time.
    ''' </summary>
    Private Function saveTopTabsStatus(ByVal bFinished As Boolean, ByVal bEnabled As Boolean, ByVal iCategoryId As Integer) As Boolean
        On Error GoTo PROC_ERR
        Dim myOldCursor As System.Windows.Forms.Cursor = Me.Cursor
        'do top tabs
        Dim oComm As New Command
        With oComm
            .ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
            .CommandText = "DynamicFieldCategoryYear_Count"
        End With
        Dim rs As Recordset
        rs = oComm.Execute(Parameters:=New Object() {mlYearID, iCategoryId})
        Dim recCount As Integer
        ' An empty count result leaves recCount at 0, which leads to the insert branch.
        If Not rs.EOF Then recCount = rs.Fields("Count").Value
        rs.Close()
        rs = Nothing
        oComm = New Command
        With oComm
            .ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
            If recCount = 0 Then
                .CommandText = "DynamicFieldCategoryYear_Insert"
                .Execute(Parameters:=New Object() {mlYearID, iCategoryId, bFinished, bEnabled, ElriDorclsGlobal_definst.GetServerTime})
            Else
                .CommandText = "DynamicFieldCategoryYear_Update"
                .Execute(Parameters:=New Object() {mlYearID, iCategoryId, bFinished, bEnabled, ElriDorclsGlobal_definst.GetServerTime})
            End If
        End With
PROC_EXIT:
        Me.Cursor = myOldCursor
        Exit Function
PROC_ERR:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & "SaveTopTabsStatus " & Err.Source, MsgBoxStyle.Critical)
        Resume PROC_EXIT

    End Function

    ''' <summary>
    ''' Debug mode only: hit-tests the mouse against each side tab's rectangle and shows that tab's
    ''' subcategory id as a tooltip, using the same htTabID key as the resize handler.
    ''' </summary>
    Private Sub TabStripSide_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _TabStripSide_0.MouseMove, _TabStripSide_1.MouseMove, _TabStripSide_2.MouseMove, _TabStripSide_3.MouseMove, _TabStripSide_4.MouseMove, _TabStripSide_5.MouseMove
        Dim Index As Integer = Array.IndexOf(TabStripSide, sender)
        On Error Resume Next
        If ElriDorclsGlobal_definst.Settings.DebugMode Then
            Dim tabNumber As Integer = -1
            For Each tp As TabPage In TabStripSide(Index).TabPages
                If TabStripSide(Index).GetTabRect(tp.TabIndex).Contains(CInt(e.X), CInt(e.Y)) Then
                    tabNumber = tp.TabIndex
                End If
            Next
            If tabNumber >= 0 Then
                Dim tt As String = "SubCatID = " & htTabID(Index.ToString & TabStripTop(Index).SelectedIndex.ToString & TabStripSide(Index).TabPages(tabNumber).Text)
                ' SetToolTip is called only when the text differs, so repeated moves over the same
                ' tab leave the tooltip unchanged.
                If ToolTip1.GetToolTip(TabStripSide(Index)) <> tt Then ToolTip1.SetToolTip(TabStripSide(Index), tt)
            Else
                If ToolTip1.GetToolTip(TabStripSide(Index)) <> "" Then ToolTip1.SetToolTip(TabStripSide(Index), "")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Debug-mode tooltip for top tabs, showing the category id for the tab under the mouse.
    ''' </summary>
    Private Sub TabStripTop_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _TabStripTop_0.MouseMove, _TabStripTop_1.MouseMove, _TabStripTop_2.MouseMove, _TabStripTop_3.MouseMove, _TabStripTop_4.MouseMove, _TabStripTop_5.MouseMove
        Dim Index As Integer = Array.IndexOf(TabStripTop, sender)
        On Error Resume Next
        If ElriDorclsGlobal_definst.Settings.DebugMode Then
            Dim tabNumber As Integer = -1
            For Each tp As TabPage In TabStripTop(Index).TabPages
                If TabStripTop(Index).GetTabRect(tp.TabIndex).Contains(CInt(e.X), CInt(e.Y)) Then
                    tabNumber = tp.TabIndex
                End If
            Next
            If tabNumber >= 0 Then
                Dim tt As String
                ' Blank captions cannot tell tabs apart, so they are keyed by grid index,
                ' "ZeroLength" and tab position: a blank tab 4 on grid 2 uses "2ZeroLength4",
                ' while a tab captioned "Stock" uses "2Stock".
                If TabStripTop(Index).TabPages(tabNumber).Text.Length = 0 Then
                    tt = "CatID = " & htTabID(Index.ToString & "ZeroLength" & tabNumber.ToString)
                Else
                    tt = "CatID = " & htTabID(Index.ToString & TabStripTop(Index).TabPages(tabNumber).Text)
                End If
                If ToolTip1.GetToolTip(TabStripTop(Index)) <> tt Then ToolTip1.SetToolTip(TabStripTop(Index), tt)
            Else
                If ToolTip1.GetToolTip(TabStripTop(Index)) <> "" Then ToolTip1.SetToolTip(TabStripTop(Index), "")
            End If
        End If

    End Sub

    Private Sub TabStripTop_Deselecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles _TabStripTop_0.Deselecting, _TabStripTop_1.Deselecting, _TabStripTop_2.Deselecting, _TabStripTop_3.Deselecting, _TabStripTop_4.Deselecting, _TabStripTop_5.Deselecting
        ' Deselecting fires before Selecting, so this holds the index of the tab being left when
        ' TabStripTop_Selecting compares against it.
        oldTopTab = e.TabPageIndex


    End Sub

    ''' <summary>
    ''' Handles a top-tab change: saves pending grid settings, validates the outgoing tab and can
    ''' cancel the change, then loads either the security view or the chosen category.
    ''' </summary>
    Private Sub TabStripTop_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles _TabStripTop_0.Selecting, _TabStripTop_1.Selecting, _TabStripTop_2.Selecting, _TabStripTop_3.Selecting, _TabStripTop_4.Selecting, _TabStripTop_5.Selecting

        Dim Index As Integer = Array.IndexOf(TabStripTop, sender)
        Dim varTabNumber As Integer
        On Error GoTo PROC_ERR
        If e.TabPageIndex < 0 Then Exit Sub
        varTabNumber = e.TabPageIndex

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' Grids 4 and 5 shift the tab number up by one, so their first tab (index 0 becomes 1)
        ' takes the category branch rather than the security branch.
        If Index = 4 Or Index = 5 Then
            varTabNumber += 1
        End If
        ' Uses the grid recorded by ucPasswordGrid_AfterUserResize, then clears it so the settings
        ' are saved only once.
        If mnUserResizedGrid_Index > -1 Then
            saveGridSettings(mnUserResizedGrid_Index)
            mnUserResizedGrid_Index = -1
            msGridName = ""
        End If
        Dim oldRedraw As C1.Win.C1FlexGrid.Classic.RedrawSettings
        If e.TabPageIndex <> oldTopTab Then
            ' mlCategoryID still holds the outgoing tab's category here, so tax settings are saved
            ' for the tab being left. Leaving tab 0 skips this check.
            If UcPasswordGrid(Index).Dirty And (oldTopTab > 0) Then
                If mlCategoryID = TAX_SETTINGS_CATEGORY Then
                    saveCashflowTaxSettings(Index)
                End If
                Me.mbPasswordGridFailed = Not UcPasswordGrid(Index).Validate(False)
                ' If validation fails, the change is cancelled and the user stays on the current
                ' tab with its unsaved edits.
                If mbPasswordGridFailed Then
                    e.Cancel = True
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Exit Sub
                End If

            End If
        End If

        ' Security view: the grid shows notes, and its side tabs are cleared and mlCategoryID
        ' reset to 0 after SubCategoryID has used the old value. Redraw is suspended during the
        ' change.
        If varTabNumber = 0 Then
            'Security Tab
            With UcPasswordGrid(Index)
                oldRedraw = .Grid.Redraw
                .Grid.Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.False
                .GridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayNotes
                .SubCategoryID(0, mlCategoryID, True)
            End With

            'Remove Categories Tabs
            With TabStripSide(Index)
                .TabPages.Clear()
                .Refresh()
            End With
            mlCategoryID = 0
            UcPasswordGrid(Index).Grid.Redraw = oldRedraw

        Else

            'get sub cat id from top tab name
            If TabStripTop(Index).TabPages(e.TabPageIndex).Text.Length = 0 Then
                mlCategoryID = htTabID(Index.ToString & "ZeroLength" & e.TabPageIndex.ToString)
            Else
                mlCategoryID = htTabID(Index.ToString & TabStripTop(Index).TabPages(e.TabPageIndex).Text)
            End If
            'set sub cat tab captions
            setSubCategoryTabCaptions(Index)
            Select Case mlCategoryID
                Case 72
                    MessageBox.Show("Special Reports are not compatible with Office 2007 so are in the process of being removed from BrisaLin.  Please do a Refresh Static Data to fix this and sorry for any inconvenience.", "BrisaLin", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    ' Moves the selection back two positions in varTabNumber terms, so grid 0 tab
                    ' 3 goes to tab 1 but grid 4 tab 3 goes to tab 2; SelectTab raises this
                    ' handler again for that tab.
                    TabStripTop(Index).SelectTab(varTabNumber - 2)
                    Exit Sub
                Case 100 'stock reconciliation year print setup
                    UcPasswordGrid(Index).GridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayStockRecBtns
                Case Else
                    UcPasswordGrid(Index).GridMode = PasswordGrid.EnumPasswordGridMode.gmGrid
            End Select
            ' mlTabStripSide holds the remembered side tab for each grid and top tab. Selecting
            ' the tab that is already selected raises no Selecting event, so the handler is called
            ' directly to load that subcategory.
            If TabStripSide(Index).SelectedIndex = mlTabStripSide(Index, e.TabPageIndex) Then
                TabStripSide_Selecting(TabStripSide(Index), New System.Windows.Forms.TabControlCancelEventArgs(TabStripSide(Index).TabPages(mlTabStripSide(Index, e.TabPageIndex)), mlTabStripSide(Index, e.TabPageIndex), False, System.Windows.Forms.TabControlAction.Selecting))
            Else
                TabStripSide(Index).SelectTab(mlTabStripSide(Index, e.TabPageIndex))
            End If


            ' Help tips are applied with redraw suspended, then redraw is restored to its earlier
            ' setting.
            With UcPasswordGrid(Index)
                oldRedraw = .Grid.Redraw
                .Grid.Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.False
                .ShowHelpTips = ElriDorclsGlobal_definst.Settings.ShowHelpText
                .Grid.Redraw = oldRedraw

            End With
        End If
        ' Runs after both the security and the category branches, but not after a cancelled change
        ' or the early exit for category 72.
        UcPasswordGrid(Index).ResizeControl()
        Refresh()
PROC_EXIT:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub
PROC_ERR:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & "TabStripTop_TabPageActivate " & Err.Source, MsgBoxStyle.Critical)
        Resume PROC_EXIT
        Resume Next
    End Sub

    Private Sub TabStripSide_Deselecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles _TabStripSide_0.Deselecting, _TabStripSide_1.Deselecting, _TabStripSide_2.Deselecting, _TabStripSide_3.Deselecting, _TabStripSide_4.Deselecting, _TabStripSide_5.Deselecting
        ' Stores the side tab being left, the same way oldTopTab is stored for top tabs.
        oldSideTab = e.TabPageIndex
    End Sub
End Class
