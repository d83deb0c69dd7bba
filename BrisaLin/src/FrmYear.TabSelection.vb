Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports ElriDor
Imports ElriDor.TranslationHelper
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class FrmYear
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Handles Selecting for all six side strips. It loads the grid belonging to the same strip
    ''' index for the chosen side tab. First it checks that the grid can be left: if it is dirty, it
    ''' must validate, and if it fails the switch is cancelled. Every path ends at ExitPart, which
    ''' restores the status text and cursor.
    ''' </summary>
    Private Sub TabStripSide_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles _TabStripSide_5.Selecting, _TabStripSide_4.Selecting, _TabStripSide_3.Selecting, _TabStripSide_2.Selecting, _TabStripSide_1.Selecting, _TabStripSide_0.Selecting
        Dim nCPIndex As Integer
        ' The sender's position in the TabStripSide array picks the matching TabStripTop,
        ' UcPasswordGrid and mlTabStripSide row. It is found before the error handler is armed.
        nCPIndex = Array.IndexOf(TabStripSide, sender)
        On Error GoTo ErrPart

        ' Selecting can fire with a negative index when no page is being selected, so nothing is
        ' loaded then. Nothing loads while settingSubCaptions is set either, because captions are
        ' being rewritten rather than chosen by the user.
        If e.TabPageIndex < 0 Then Exit Sub
        If settingSubCaptions Then Exit Sub
        ' A Notes top tab shows notes rather than a filtered grid, so no sub-category is loaded
        ' under it.
        If TabStripTop(nCPIndex).SelectedTab.Text = "Notes" Then Exit Sub


        Dim lCursor As System.Windows.Forms.Cursor
        Dim dFinalReturnMonthGST() As Double

        ' The current cursor is kept so ExitPart can put it back, rather than forcing the default
        ' as the error path does.
        lCursor = Me.Cursor
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        FrmMain.SbStatusBar.Items(0).Text = TranslateIfNecessary("Filtering data for this tab...")
        FrmMain.SbStatusBar.Refresh()
        ' A value above -1 marks a grid whose layout the user resized. Its settings are saved
        ' before the grid is reloaded for another sub-category. The marker is then reset to -1,
        ' which means none pending.
        If mnUserResizedGrid_Index > -1 Then
            saveGridSettings(mnUserResizedGrid_Index)
            mnUserResizedGrid_Index = -1
            msGridName = ""
        End If
        Me.Refresh()

        ' Validation runs only when moving to a side tab other than oldSideTab. Before validation,
        ' tax settings for the tax category are saved from the grid. If validation fails, Dirty is
        ' set again so the next attempt is checked too. The selection is then cancelled.
        If e.TabPageIndex <> oldSideTab Then
            If UcPasswordGrid(nCPIndex).Dirty Then
                If mlCategoryID = TAX_SETTINGS_CATEGORY Then
                    saveCashflowTaxSettings(nCPIndex)
                End If
                mbPasswordGridFailed = Not UcPasswordGrid(nCPIndex).Validate
                If mbPasswordGridFailed Then
                    UcPasswordGrid(nCPIndex).Dirty = True
                    e.Cancel = True
                    GoTo ExitPart
                End If
            End If
        End If

        'close any screens opened from the grid - e.g. stock reconcil screen
        FrmMain.CloseNonMDIForms("FrmStockReconcil")


        ' Remembers the chosen side tab for this strip under its current top tab, so the pair is
        ' indexed as (strip, top tab).
        mlTabStripSide(nCPIndex, TabStripTop(nCPIndex).SelectedIndex) = e.TabPageIndex


        If e.TabPageIndex = -1 Then
            'The user has selected one of the top categories but no side category tab is high-lighted.
            mlSubCategoryID = 0
        Else
            ' The lookup key joins the strip index, the top tab index and the side tab caption.
            ' For strip 2, top tab 1 and caption "Sales", the key is "21Sales". Grid settings are
            ' then loaded for the sub-category found.
            mlSubCategoryID = htTabID.Item(nCPIndex.ToString & TabStripTop(nCPIndex).SelectedIndex.ToString & TabStripSide(nCPIndex).TabPages(e.TabPageIndex).Text)
            loadGridSettings((nCPIndex), mlSubCategoryID)
            ' The report recordset is narrowed to the one row for this sub-category. The filter is
            ' cleared again afterwards so later users see every row. If no row matches, EOF is
            ' true and the grid keeps its previous report name and mode.
            With mrsReportName
                .Filter = "ID=" & mlSubCategoryID.ToString
                If Not .EOF Then
                    ' A monthly report gets month columns from loadMonths. Otherwise the grid gets
                    ' comparison-year columns from loadComparisonYears. The Monthly flag is set
                    ' after the columns are loaded.
                    If .Fields("Monthly").Value Then
                        ' The report name has tokens replaced with the year's two extra stock-type
                        ' names and this row's stock type. Appending "" turns a null field into an
                        ' empty string.
                        UcPasswordGrid(nCPIndex).ReportName = UpgradeSupport.ElriDorclsGlobal_definst.SubstituteTokens(.Fields("ReportName").Value & "", ucYearControl.OtherName, ucYearControl.Other2Name, CShort(mrsReportName.Fields("StockTypeID").Value))
                        ' Any name whose first nine characters are "Cash Flow" is cut back to just
                        ' "Cash Flow". Math.Min keeps Substring in range for names shorter than
                        ' nine characters.
                        If UcPasswordGrid(nCPIndex).ReportName.Substring(0, Math.Min(UcPasswordGrid(nCPIndex).ReportName.Length, 9)) = "Cash Flow" Then UcPasswordGrid(nCPIndex).ReportName = "Cash Flow"
                        UcPasswordGrid(nCPIndex).ReportName = TranslateIfNecessary(UcPasswordGrid(nCPIndex).ReportName)

                        loadMonths((nCPIndex))
                        UcPasswordGrid(nCPIndex).Monthly = True

                    Else
                        UcPasswordGrid(nCPIndex).ReportName = UpgradeSupport.ElriDorclsGlobal_definst.SubstituteTokens(.Fields("ReportName").Value & "", ucYearControl.OtherName, ucYearControl.Other2Name, CShort(mrsReportName.Fields("StockTypeID").Value))
                        UcPasswordGrid(nCPIndex).ReportName = TranslateIfNecessary(UcPasswordGrid(nCPIndex).ReportName)
                        loadComparisonYears((nCPIndex))
                        UcPasswordGrid(nCPIndex).Monthly = False
                    End If
                End If
                .Filter = ""
            End With


            ' Sub-category 2360 always gets the stock-reconciliation button mode. Leaving it drops
            ' back to the plain grid, except under category 100, where the button mode is kept.
            If mlSubCategoryID = 2360 Then
                UcPasswordGrid(nCPIndex).GridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayStockRecBtns
            Else
                If UcPasswordGrid(nCPIndex).GridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayStockRecBtns And mlCategoryID <> 100 Then
                    UcPasswordGrid(nCPIndex).GridMode = PasswordGrid.EnumPasswordGridMode.gmGrid
                End If
            End If

            ' The data array is reloaded only after report name, columns and mode are set, so the
            ' grid fills with the new layout.
            loadDataArray()

            ' The GST sub-category pulls its figures from dynamic fields for this locale and year.
            ' If the opening balance is 0, the carried-forward GST balance field is used instead.
            If mlSubCategoryID = GST_SETTINGS_SUBCATEGORY Then
                Dim ClsCal As New ClsCalculation
                ClsCal.LocaleID = msLocaleID
                ClsCal.YearID = mlYearID

                UcPasswordGrid(nCPIndex).StartFinancialYear = ClsCal.DynamicFieldValueAsDouble(START_FIN_YEAR_DYN_FLD_ID)
                UcPasswordGrid(nCPIndex).OpeningBalance = ClsCal.DynamicFieldValueAsDouble(OPENING_BALANCE_DYN_FLD_ID)
                If UcPasswordGrid(nCPIndex).OpeningBalance = 0 Then
                    UcPasswordGrid(nCPIndex).OpeningBalance = ClsCal.DynamicFieldValueAsDouble(OPENING_BAL_GST_CF_DYN_FLD_ID)
                End If
                UcPasswordGrid(nCPIndex).FundsReceived = ClsCal.DynamicFieldValueAsDouble(FUNDS_RECEIVED_DYNFLD_ID)
                UcPasswordGrid(nCPIndex).PaymentsMade = ClsCal.DynamicFieldValueAsDouble(PAYMENTS_MADE_DYNFLD_ID)
                dFinalReturnMonthGST = ClsCal.DynamicFieldMonthValues(GST_MONTH_RETURN_DYNFLD_ID)
                ' The dynamic field returns a zero-based array, while the grid property is
                ' one-based, so month n comes from element n-1 for all 12 months.
                For lCounter As Integer = 1 To 12
                    UcPasswordGrid(nCPIndex).FinalReturnMonthGST(lCounter) = dFinalReturnMonthGST(lCounter - 1)
                Next
                ClsCal = Nothing

                UcPasswordGrid(nCPIndex).GridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayGst
                UcPasswordGrid(nCPIndex).ResizeControl()

            ElseIf mlSubCategoryID = TAX_SETTINGS_SUBCATEGORY Then
                Dim ClsCal As New ClsCalculation
                ClsCal.LocaleID = msLocaleID
                ClsCal.YearID = mlYearID

                UcPasswordGrid(nCPIndex).StartFinancialYear = ClsCal.DynamicFieldValueAsDouble(START_FIN_YEAR_DYN_FLD_ID)
                UcPasswordGrid(nCPIndex).OpeningBalance = ClsCal.DynamicFieldValueAsDouble(OPENING_BALANCE_DYN_FLD_ID)
                If UcPasswordGrid(nCPIndex).OpeningBalance = 0 Then
                    UcPasswordGrid(nCPIndex).OpeningBalance = ClsCal.DynamicFieldValueAsDouble(OPENING_BAL_GST_CF_DYN_FLD_ID)
                End If
                ' The tax return months use 13 slots, indexes 0 to 12, against 12 for GST. Each is
                ' copied to grid positions 1 to 13.
                dFinalReturnMonthGST = ClsCal.DynamicFieldMonthValues(TAX_MONTH_RETURN_DYNFLD_ID)
                For lCounter As Integer = 1 To 13
                    UcPasswordGrid(nCPIndex).FinalReturnMonthTAX(lCounter) = dFinalReturnMonthGST(lCounter - 1)
                Next
                'Bug 1067 - if monthly pay is 0% then set it to 100%
                dFinalReturnMonthGST = ClsCal.DynamicFieldMonthValues(TAX_MONTH_PERCENT_DYNFLD_ID)
                ' If the 13th payment percentage, element 12, is 0 or negative, it is set to 100.
                ' It is also saved back to the database before being shown, so the stored value
                ' changes as a side effect of opening this tab.
                If dFinalReturnMonthGST(12) <= 0 Then
                    dFinalReturnMonthGST(12) = 100
                    ClsCal.SaveDynamicFieldMonthData(TAX_MONTH_PERCENT_DYNFLD_ID, dFinalReturnMonthGST)
                End If
                With UcPasswordGrid(nCPIndex)
                    For lCounter As Integer = 1 To 13
                        .PaymentPercentage(lCounter) = dFinalReturnMonthGST(lCounter - 1)
                    Next
                End With
                ClsCal = Nothing

                UcPasswordGrid(nCPIndex).GridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayIncomeTax

                UcPasswordGrid(nCPIndex).ResizeControl()

            ElseIf mlSubCategoryID = 2360 Then

            Else
                ' For other sub-categories, category 60 shows a chart unless debug mode is on, in
                ' which case the current mode is kept. Category 109 shows the dot report. Anything
                ' else shows the plain grid, except the stock-reconciliation mode under category
                ' 100, which is kept.
                If mlCategoryID = 60 Then
                    If Not UpgradeSupport.ElriDorclsGlobal_definst.Settings.DebugMode Then UcPasswordGrid(nCPIndex).GridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayChart
                ElseIf mlCategoryID = 109 Then
                    UcPasswordGrid(nCPIndex).GridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayDotReport
                Else
                    If UcPasswordGrid(nCPIndex).GridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayStockRecBtns And mlCategoryID = 100 Then
                        'Do nothing
                    Else
                        UcPasswordGrid(nCPIndex).GridMode = PasswordGrid.EnumPasswordGridMode.gmGrid
                    End If

                End If

            End If
        End If

ExitPart:
        ' Reached on success, on a cancelled switch and after an error, so the status bar and
        ' cursor are always reset.
        FrmMain.SbStatusBar.Items(0).Text = TranslateIfNecessary("Ready")
        FrmMain.SbStatusBar.Refresh()
        Me.Cursor = lCursor
        Exit Sub

ErrPart:
        Me.Cursor = Cursors.Default
        ' The error is logged as critical and the handler then resumes at ExitPart, so the event
        ' ends without rethrowing.
        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: TabstripSide_TabPageActivate " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitPart
        Resume Next
    End Sub

    ''' <summary>
    ''' WinForms raises Deselecting before Selecting. The index recorded here is therefore the tab
    ''' being left when tprYear_Selecting runs.
    ''' </summary>
    Private Sub tprYear_Deselecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles tprYear.Deselecting
        oldTprYearTab = e.TabPageIndex
    End Sub

    ''' <summary>
    ''' Runs before a year tab change, in this order: save a pending grid resize, offer to save
    ''' changes on tab 0, apply the sync and licence gates, and validate the old grid. Only then are
    ''' the new tab's grid properties set up from mADOrs. Each gate that fails cancels the change
    ''' and resets the cursor.
    ''' </summary>
    Private Sub tprYear_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles tprYear.Selecting


        On Error GoTo ErrPart
        Me.Cursor = Cursors.WaitCursor

        If mnUserResizedGrid_Index > -1 Then
            saveGridSettings(mnUserResizedGrid_Index)
            mnUserResizedGrid_Index = -1
            msGridName = ""

        End If

        ' Leaving tab 0 for any other tab with unsaved changes asks to save. If the user chooses
        ' Yes and the save fails, the move is cancelled. If the user chooses No, the change goes
        ' ahead without saving.
        If oldTprYearTab = 0 And e.TabPageIndex > 0 Then
            'moving from the 'General' tarifffarm controls tab
            If ucYearControl.HasChanged Then
                Dim result As DialogResult = MessageBox.Show(TranslateIfNecessary("Save changes in this tab?"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If result = DialogResult.Yes Then
                    If Not ucYearControl.SaveRoutine Then
                        e.Cancel = True
                        GoTo ExitPart

                    End If

                    ' After a save, grid data is reloaded and the new year name goes into cell
                    ' (0,1) of all six grids. Only the first open form named FrmYears is
                    ' refreshed.
                    loadupGridData()
                    UcPasswordGrid(0)(0, 1) = ucYearControl.YearName
                    UcPasswordGrid(1)(0, 1) = ucYearControl.YearName
                    UcPasswordGrid(2)(0, 1) = ucYearControl.YearName
                    UcPasswordGrid(3)(0, 1) = ucYearControl.YearName
                    UcPasswordGrid(4)(0, 1) = ucYearControl.YearName
                    UcPasswordGrid(5)(0, 1) = ucYearControl.YearName


                    For Each frm As Form In Application.OpenForms
                        If frm.Name = "FrmYears" Then
                            Dim year As FrmYears = frm
                            year.RefreshGrid(False)
                            Exit For
                        End If
                    Next

                    Me.Text = "Edit Year '" & ucYearControl.TxtFields(0).Text & "'"
                    tprYear.SelectTab(oldTprYearTab)
                End If
            End If
        End If

        ' Tabs 5 and above stay closed until the year is registered, unless debug mode or god mode
        ' is on.
        If e.TabPageIndex >= 5 And Not ucYearControl.RegisteredFlag And Not UpgradeSupport.ElriDorclsGlobal_definst.Settings.DebugMode And Not UpgradeSupport.ElriDorclsGlobal_definst.GodMode Then
            MessageBox.Show(TranslateIfNecessary("You must synchronise this year before viewing reports and cashflow."), "BrisaLin", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            e.Cancel = True
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        'Cashflow tab click
        If e.TabPageIndex = 5 Then
            'Check license - full license needed.
            Select Case ucYearControl.LicenseType
                Case "ANNUAL REPORT"
                    MessageBox.Show(TranslateIfNecessary("You must upgrade to a Full License to access the cash flow."), "BrisaLin", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Me.Cursor = Cursors.Default
                    Exit Sub
                Case "PHYSICAL UPGRADE"
                    MessageBox.Show(TranslateIfNecessary("You must upgrade to a Full License to access the cash flow."), "BrisaLin", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Me.Cursor = Cursors.Default
                    Exit Sub
            End Select
        End If


        ' Year tab n uses grid n-1, since tab 0 has no grid. The old tab's grid is validated only
        ' for old tabs 1 to 5. A failed validation cancels the change.
        miTPRTabIndex = oldTprYearTab - 1
        If oldTprYearTab > 0 And oldTprYearTab < 6 Then
            With UcPasswordGrid(miTPRTabIndex)
                If .Dirty Then
                    If mlCategoryID = TAX_SETTINGS_CATEGORY Then
                        saveCashflowTaxSettings(miTPRTabIndex)
                    End If
                    If .Validate Then
                        mbPasswordGridFailed = 0
                    Else
                        e.Cancel = True
                        mbPasswordGridFailed = -1
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
            End With
        End If

        ' The index now points at the grid for the new tab, which is -1 for tab 0. On tabs 1 to 6
        ' the grid's SectionID is the tab number.
        miTPRTabIndex = e.TabPageIndex - 1
        If e.TabPageIndex = 0 Then
        ElseIf e.TabPageIndex > 0 And e.TabPageIndex <= 6 Then
            UcPasswordGrid(miTPRTabIndex).SectionID = e.TabPageIndex
        End If


        If Not mbInCancel_Click Then
            resizeTabChildren(oldTprYearTab - 1)
        End If

        'Current section changed or the farm field was changed
        'Data entry/data view tab...
        If e.TabPageIndex = 0 Then
            If Not (mbInCancel_Click) Then
                ' A state of 1 is ADO's open state. The lock flag is read only when the year
                ' recordset is open, and not during a cancel.
                If mADOrs.State = 1 Then
                    ucYearControl.Locked = mADOrs.Fields("LockedS1").Value
                End If
            End If
        Else

            With UcPasswordGrid(miTPRTabIndex)
                ' Redraw is switched off while many grid properties change and set back to
                ' buffered at the end, so the grid repaints once.
                .Grid.Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.None
                .FinancialOnly = Not mADOrs.Fields("LongAccountsFlag").Value
                .Hide2ndStocktype = UpgradeSupport.ElriDorclsGlobal_definst.Settings.HideBreedType2
                .StockRec = mADOrs.Fields("UseStockreconciliation").Value

                ' Lock fields do not follow tab order. Tab 1 uses LockedS1, tab 2 LockedS3, tab 3
                ' LockedS4, tab 4 LockedS2, and tabs 5 and 6 share LockedS5. Any other tab is
                ' locked.
                Select Case e.TabPageIndex
                    Case 1
                        .Locked = mADOrs.Fields("LockedS1").Value
                    Case 4
                        .Locked = mADOrs.Fields("LockedS2").Value
                    Case 2
                        .Locked = mADOrs.Fields("LockedS3").Value
                    Case 3
                        .Locked = mADOrs.Fields("LockedS4").Value
                    Case 5, 6
                        .Locked = mADOrs.Fields("LockedS5").Value
                    Case Else
                        .Locked = True
                End Select

                .YearID = mlYearID
                .FarmID = mlFarmID
                .LocaleID = msLocaleID
                .SheepBeefPresent = mADOrs.Fields("SheepBeefPresent").Value
                .DairyPresent = mADOrs.Fields("DairyPresent").Value
                .SheepPresent = mADOrs.Fields("SheepPresent").Value
                .BeefPresent = mADOrs.Fields("BeefPresent").Value
                .OtherPresent = mADOrs.Fields("OtherPresent").Value
                .Other2Present = mADOrs.Fields("Other2Present").Value
                .CropPresent = mADOrs.Fields("CropPresent").Value

                ' The top strip's selection handler is called directly, with arguments for its
                ' current tab. This loads the content under that strip for the new year tab once
                ' the grid's flags are set.
                TabStripTop_Selecting(TabStripTop(miTPRTabIndex), New System.Windows.Forms.TabControlCancelEventArgs(TabStripTop(miTPRTabIndex).SelectedTab, TabStripTop(miTPRTabIndex).SelectedIndex, False, System.Windows.Forms.TabControlAction.Selecting))
                .FarmName = ucYearControl.FarmName
                .OwnerName = ucYearControl.OwnerName
                .Grid.Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.Buffered
            End With

        End If

ExitPart:
        Me.Cursor = Cursors.Default
        Exit Sub

ErrPart:
        Me.Cursor = Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: tprYear_TabPageActivate " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitPart

    End Sub

    Private Function resizeTabChildren(ByVal i As Integer) As Boolean
        On Error Resume Next
        Application.DoEvents()
        ucYearControl.Resize_Renamed()
        Me.Refresh()
    End Function

    ''' <summary>
    ''' Shows the password dialog for the grid that raised the event. Grid 0 has its own password in
    ''' PasswordS1. A change from any other grid is copied to grids 1 to 5 and PasswordS2, because
    ''' they share one password.
    ''' </summary>
    Private Sub ucPasswordGrid_ChangePassword(ByVal Sender As System.Object, ByVal e As System.EventArgs) _
    Handles _UcPasswordGrid_5.ChangePassword, _UcPasswordGrid_4.ChangePassword, _UcPasswordGrid_3.ChangePassword,  _
    _UcPasswordGrid_2.ChangePassword, _UcPasswordGrid_1.ChangePassword, _UcPasswordGrid_0.ChangePassword
        Dim nCPIndex As Integer
        Dim frm As FrmChangePassword
        nCPIndex = Array.IndexOf(UcPasswordGrid, Sender)
        On Error GoTo ErrPart

        frm = New FrmChangePassword
        frm.Password = UcPasswordGrid(nCPIndex).Password
        If nCPIndex = 0 Then
            frm.Text = "Change General-Financial Section Password"
        Else
            frm.Text = "Change Physical Section password"
        End If
        frm.ShowDialog()

        If frm.OK Then
            If nCPIndex > 0 Then
                For CP As Integer = 1 To 5
                    UcPasswordGrid(CP).Password = frm.Password
                Next
                mADOrs.Fields("PasswordS2").Value = frm.Password
            Else
                UcPasswordGrid(0).Password = frm.Password
                mADOrs.Fields("PasswordS1").Value = frm.Password
            End If
        End If

        frm = Nothing

ExitPart:
        Exit Sub

ErrPart:
        Me.Cursor = Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: ucPasswordGrid_ChangePassword " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitPart
    End Sub

    ''' <summary>
    ''' Stores notes from grid n in field Notes(n+1), with an empty string saved as DBNull. The
    ''' Modified time is stamped, then UpdateBatch writes every pending change in the recordset.
    ''' </summary>
    Private Sub ucPasswordGrid_NotesEntered(ByVal Sender As System.Object, ByVal e As PasswordGrid.NotesEnteredEventArgs) Handles _UcPasswordGrid_5.NotesEntered, _UcPasswordGrid_4.NotesEntered, _UcPasswordGrid_3.NotesEntered, _UcPasswordGrid_2.NotesEntered, _UcPasswordGrid_1.NotesEntered, _UcPasswordGrid_0.NotesEntered

        Dim nCPIndex As Integer = Array.IndexOf(UcPasswordGrid, Sender)
        Dim sNotes As Object = e.sNotes

        On Error GoTo ErrPart
        If CStr(sNotes) = "" Then sNotes = DBNull.Value
        Select Case nCPIndex
            Case 0
                mADOrs.Fields("Notes1").Value = (sNotes)
            Case 1
                mADOrs.Fields("Notes2").Value = (sNotes)
            Case 2
                mADOrs.Fields("Notes3").Value = (sNotes)
            Case 3
                mADOrs.Fields("Notes4").Value = (sNotes)
            Case 4
                mADOrs.Fields("Notes5").Value = (sNotes)
            Case 5
                mADOrs.Fields("Notes6").Value = (sNotes)
        End Select

        mADOrs.Fields("Modified").Value = UpgradeSupport.ElriDorclsGlobal_definst.GetServerTime
        mADOrs.UpdateBatch(ADODB.AffectEnum.adAffectAll)

ExitPart:
        Exit Sub

ErrPart:
        Me.Cursor = Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: ucPasswordGrid_NotesEntered " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitPart
    End Sub

    ''' <summary>
    ''' A correct password toggles the lock. Entering it on a locked section unlocks it, and
    ''' entering it again locks it. Grid 0 checks PasswordS1 and flips LockedS1. Grids 1 to 5 check
    ''' PasswordS2.
    ''' </summary>
    Private Sub ucPasswordGrid_PasswordEntered(ByVal Sender As System.Object, ByVal e As PasswordGrid.PasswordEnteredEventArgs) Handles _UcPasswordGrid_5.PasswordEntered, _UcPasswordGrid_4.PasswordEntered, _UcPasswordGrid_3.PasswordEntered, _UcPasswordGrid_2.PasswordEntered, _UcPasswordGrid_1.PasswordEntered, _UcPasswordGrid_0.PasswordEntered

        Dim nCPIndex As Integer = Array.IndexOf(UcPasswordGrid, Sender)
        Dim sPassword As Object = e.Password


        On Error GoTo ErrPart

        If nCPIndex = 0 Then
            UcPasswordGrid(nCPIndex).PasswordOK = (sPassword = mADOrs.Fields("PasswordS1").Value)
            If UcPasswordGrid(nCPIndex).PasswordOK Then
                With mADOrs
                    .Fields("LockedS1").Value = Not mADOrs.Fields("LockedS1").Value
                    .Fields("ModifiedS1").Value = UpgradeSupport.ElriDorclsGlobal_definst.GetServerTime
                    .UpdateBatch()
                End With
            End If
        ElseIf nCPIndex <= 5 Then
            UcPasswordGrid(nCPIndex).PasswordOK = (sPassword = mADOrs.Fields("PasswordS2").Value)
            If UcPasswordGrid(nCPIndex).PasswordOK Then
                With mADOrs
                    ' Adding 1 gives the tab number, so the lock field matches tprYear_Selecting:
                    ' grid 3 maps to LockedS2, grid 1 to LockedS3, grid 2 to LockedS4 and grid 4
                    ' to LockedS5. For grid 5 the Case Else flips no lock, but ModifiedS2 is still
                    ' stamped and saved.
                    Select Case nCPIndex + 1

                        Case 4 : .Fields("LockedS2").Value = Not mADOrs.Fields("LockedS2").Value
                        Case 2 : .Fields("LockedS3").Value = Not mADOrs.Fields("LockedS3").Value
                        Case 3 : .Fields("LockedS4").Value = Not mADOrs.Fields("LockedS4").Value
                        Case 5 : .Fields("LockedS5").Value = Not mADOrs.Fields("LockedS5").Value
                        Case Else
                    End Select
                    .Fields("ModifiedS2").Value = UpgradeSupport.ElriDorclsGlobal_definst.GetServerTime
                    .UpdateBatch()
                End With
            End If
        End If

ExitPart:
        Exit Sub

ErrPart:
        Me.Cursor = Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: ucPasswordGrid_PasswordEntered " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitPart
    End Sub

End Class
