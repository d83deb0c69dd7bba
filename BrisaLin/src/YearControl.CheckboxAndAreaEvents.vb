' Reacts to three kinds of user input on a year-settings control: checkbox changes, clicks on the
' two area buttons, and selections in the user and farm combos. Checkboxes 4 to 7 constrain one
' another. Each handler sets mbIgnoreCheckboxClickEvents while it changes boxes in code, so the
' handler it triggers returns at once. Checkbox 3 takes from or gives back the editable-area count
' shown in TxtFields(5), and CmdArea_Click reads the result through mbAreasEditable. The area form
' and the farm combo both work through marrdata slots and then refresh the same TxtArea boxes.
' Every path marks the control changed and most raise AfterEdit.
Option Strict Off
Option Explicit On

Imports ADODB
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Partial Class YearControl
	Inherits System.Windows.Forms.UserControl
	

    ''' <summary>
    ''' One handler serves all nine checkboxes, and the position of the sender in ChkCheckboxes
    ''' selects the case. A sender not in the array gives -1, which matches no case, but
    ''' checkOriginalLicenseType and AfterEdit still run for it.
    ''' </summary>
    Private Sub ChkCheckboxes_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkCheckboxes_4.CheckStateChanged, _chkCheckboxes_5.CheckStateChanged, _chkCheckboxes_6.CheckStateChanged, _chkCheckboxes_7.CheckStateChanged, _chkCheckboxes_0.CheckStateChanged, _chkCheckboxes_8.CheckStateChanged, _chkCheckboxes_3.CheckStateChanged, _chkCheckboxes_1.CheckStateChanged, _chkCheckboxes_2.CheckStateChanged
        Dim Index As Integer = Array.IndexOf(Me.ChkCheckboxes, eventSender)
        On Error GoTo ErrHandler

        ' This handler sets the flag itself around each CheckState change it makes in code. Those
        ' nested events stop here, so they neither set mbChangeFlag, nor cascade into other cases,
        ' nor raise AfterEdit.
        If mbIgnoreCheckboxClickEvents Then Exit Sub

        ' The flag is set before any confirmation, so it stays True even when a prompt below is
        ' cancelled and the box is reverted.
        mbChangeFlag = True '=== 14/05/07 ===

        Select Case Index
            Case 0
                ' The warning is shown only for a current record outside loading, and only when
                ' the box is checked; unchecking passes with no prompt.
                If Me.Mode <> ElriDor.ClsGlobal.EmEditMode.NOCURRENTRECORD Then
                    If Not mbLoading Then
                        If Me.ChkCheckboxes(Index).CheckState = CheckState.Checked Then
                            If MessageBox.Show(ElriDor.TranslationHelper.TranslateIfNecessary("WARNING – selecting this checkbox will result in 4-Year Rolling Average Values for land and livestock being populated as equal to the Market Values entered.  This will result in any previous entries for 4-Year Rolling Average Values being overwritten with any new entries.  If you are not sure you wish to use this option then select Cancel.  Otherwise select OK to proceed."), ElriDor.TranslationHelper.TranslateIfNecessary("Market Values also used for 4-Year Rolling entries"), MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.OK Then
                                ' The guard keeps the revert from re-entering this handler and
                                ' showing the same warning again.
                                mbIgnoreCheckboxClickEvents = True
                                Me.ChkCheckboxes(Index).CheckState = CheckState.Unchecked
                                mbIgnoreCheckboxClickEvents = False
                            End If
                        End If
                    End If
                End If
                ' This reads the state after any revert, so a cancelled prompt leaves
                ' HasCombined4YearMarket False; 1 is the value of CheckState.Checked.
                Me.HasCombined4YearMarket = (Me.ChkCheckboxes(Index).CheckState = 1)

            Case 8
                If Me.Mode <> ElriDor.ClsGlobal.EmEditMode.NOCURRENTRECORD Then
                    If Not mbLoading Then
                        If Me.ChkCheckboxes(8).CheckState = CheckState.Checked Then
                            ' The box stays checked only if both prompts are answered OK.
                            ' Cancelling either one reverts it under the guard.
                            If MessageBox.Show(ElriDor.TranslationHelper.TranslateIfNecessary("WARNING – selecting ""Use Stock Reconciliation"" will result in Opening and Closing Livestock numbers in the Stock screens being populated from the Stock Reconciliation screens.  This will result in any previous entries for Opening and Closing Livestock numbers in the Stock screens being overwritten with any new entries in the Stock Reconciliation screens or with zero’s if no numbers have been entered.  If you are not sure you wish to use the Stock Reconciliation option then select Cancel.  Otherwise select OK to proceed."), ElriDor.TranslationHelper.TranslateIfNecessary("Stock Reconciliation Module"), MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.OK Then
                                If MessageBox.Show(ElriDor.TranslationHelper.TranslateIfNecessary("Are you sure you want to use the Stock Reconciliation option"), ElriDor.TranslationHelper.TranslateIfNecessary("Stock Reconciliation Module"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.OK Then
                                    mbIgnoreCheckboxClickEvents = True
                                    Me.ChkCheckboxes(8).CheckState = CheckState.Unchecked
                                    mbIgnoreCheckboxClickEvents = False
                                End If
                            Else
                                mbIgnoreCheckboxClickEvents = True
                                Me.ChkCheckboxes(8).CheckState = CheckState.Unchecked
                                mbIgnoreCheckboxClickEvents = False
                            End If
                        End If
                    End If
                End If

            Case 3
                ' Checkbox 3 switches area editing on or off. It sets both button captions, the
                ' operator combo and mbAreasEditable, which CmdArea_Click passes to the detail
                ' form.
                If Me.ChkCheckboxes(3).CheckState = CheckState.Checked Then
                    Me.CmdArea(0).Text = ElriDor.TranslationHelper.TranslateIfNecessary("Edit Area Details")
                    Me.CmdArea(1).Text = ElriDor.TranslationHelper.TranslateIfNecessary("Edit Area Details")
                    Me.CboOperator.Enabled = True
                    mbAreasEditable = True
                    ' Only user changes take from or return an allowance, and while mbLoading is
                    ' set the counter is left alone. For example, with 2 left, checking gives 1
                    ' and unchecking gives 2 back.
                    If Not mbLoading Then
                        mlEditableAreasLeft -= 1
                    End If
                Else
                    Me.CmdArea(0).Text = ElriDor.TranslationHelper.TranslateIfNecessary("View Area Details")
                    Me.CmdArea(1).Text = ElriDor.TranslationHelper.TranslateIfNecessary("View Area Details")
                    Me.CboOperator.Enabled = False
                    mbAreasEditable = False
                    If Not mbLoading Then
                        mlEditableAreasLeft += 1
                    End If
                End If
                ' Only the display is clamped. If the counter has reached -1, the box shows 0
                ' while mlEditableAreasLeft stays -1.
                Me.TxtFields(5).Text = Math.Max(Val(mlEditableAreasLeft), 0)
                'We only get the registered flag if a valid expiry is there!
                If mbValidExpiry Then mbRegisteredFlag = (TxtFields(5).Text >= 0)

            Case 4
                ' The guard is held for the whole case, so the boxes it changes here do not run
                ' their own cases 3, 5, 6 or 7.
                mbIgnoreCheckboxClickEvents = True
                ' Checking 4 clears and locks 7, forces OptPhysFinancial(1), locks both options
                ' and clears 3. Unchecking 4 re-enables both options and checks 7 again, without
                ' 7's own clearing of 4 to 6 because the guard is held.
                If Me.ChkCheckboxes(4).CheckState = CheckState.Checked Then
                    Me.ChkCheckboxes(7).CheckState = CheckState.Unchecked
                    Me.ChkCheckboxes(7).Enabled = False
                    ' In both branches, checkbox 3 stays usable only while the control is not
                    ' Synchronised.
                    Me.ChkCheckboxes(3).Enabled = Not Me.Synchronised
                    Me.OptPhysFinancial(1).Checked = True
                    Me.OptPhysFinancial(1).Enabled = False
                    Me.OptPhysFinancial(0).Enabled = False
                    Me.ChkCheckboxes(3).CheckState = CheckState.Unchecked
                Else
                    Me.OptPhysFinancial(1).Enabled = True
                    Me.OptPhysFinancial(0).Enabled = True
                    Me.ChkCheckboxes(7).CheckState = CheckState.Checked
                    Me.ChkCheckboxes(3).Enabled = Not Me.Synchronised
                End If
                mbIgnoreCheckboxClickEvents = False

            Case 5
                mbIgnoreCheckboxClickEvents = True
                ' Checking 5 implies 4. It checks and locks 4, clears and locks 7, locks 6, and
                ' selects option 0 with both options locked.
                If Me.ChkCheckboxes(5).CheckState = CheckState.Checked Then
                    Me.ChkCheckboxes(3).Enabled = Not Me.Synchronised
                    Me.ChkCheckboxes(7).CheckState = CheckState.Unchecked
                    Me.ChkCheckboxes(7).Enabled = False
                    Me.ChkCheckboxes(4).CheckState = CheckState.Checked
                    Me.ChkCheckboxes(4).Enabled = False
                    Me.ChkCheckboxes(6).Enabled = False
                    Me.OptPhysFinancial(0).Checked = True
                    Me.OptPhysFinancial(1).Enabled = False
                    Me.OptPhysFinancial(0).Enabled = False
                Else
                    ' On uncheck, the options follow checkbox 4. If 4 is still checked, option 1
                    ' is selected and both options stay locked; otherwise both are unlocked.
                    Me.OptPhysFinancial(1).Checked = (Me.ChkCheckboxes(4).CheckState = CheckState.Checked)
                    Me.OptPhysFinancial(1).Enabled = Not (Me.ChkCheckboxes(4).CheckState = CheckState.Checked)
                    Me.OptPhysFinancial(0).Enabled = Not (Me.ChkCheckboxes(4).CheckState = CheckState.Checked)
                    Me.ChkCheckboxes(4).Enabled = True
                    Me.ChkCheckboxes(6).Enabled = True
                End If
                mbIgnoreCheckboxClickEvents = False

            Case 6
                mbIgnoreCheckboxClickEvents = True
                ' Checking 6 checks 4 and 7, locks 4, 5 and 7, and clears and disables 3. It
                ' selects option 0 but leaves both options enabled.
                If Me.ChkCheckboxes(6).CheckState = CheckState.Checked Then
                    Me.ChkCheckboxes(3).Enabled = False
                    Me.ChkCheckboxes(3).CheckState = CheckState.Unchecked
                    Me.ChkCheckboxes(4).CheckState = CheckState.Checked
                    Me.ChkCheckboxes(7).CheckState = CheckState.Checked
                    Me.ChkCheckboxes(4).Enabled = False
                    Me.ChkCheckboxes(5).Enabled = False
                    Me.ChkCheckboxes(7).Enabled = False
                    Me.OptPhysFinancial(0).Checked = True
                    Me.OptPhysFinancial(0).Enabled = True
                    Me.OptPhysFinancial(1).Enabled = True
                Else
                    ' Unchecking 6 re-enables 3 whatever Synchronised is, and it clears 7. The
                    ' options then follow checkbox 4, as in case 5.
                    Me.ChkCheckboxes(3).Enabled = True
                    Me.ChkCheckboxes(7).CheckState = CheckState.Unchecked
                    Me.ChkCheckboxes(5).Enabled = True
                    Me.OptPhysFinancial(0).Checked = (Me.ChkCheckboxes(4).CheckState = CheckState.Checked)
                    Me.OptPhysFinancial(1).Enabled = Not (Me.ChkCheckboxes(4).CheckState = CheckState.Checked)
                    Me.OptPhysFinancial(0).Enabled = Not (Me.ChkCheckboxes(4).CheckState = CheckState.Checked)
                End If
                mbIgnoreCheckboxClickEvents = False

            Case 7
                mbIgnoreCheckboxClickEvents = True
                Dim Index2 As Integer
                ' This runs on both checking and unchecking 7. It clears 4 to 6 under the guard,
                ' so their lock and unlock effects do not run; only the two options are
                ' re-enabled.
                For Index2 = 4 To 6
                    Me.ChkCheckboxes(Index2).CheckState = CheckState.Unchecked
                Next
                mbIgnoreCheckboxClickEvents = False
                Me.OptPhysFinancial(0).Enabled = True
                Me.OptPhysFinancial(1).Enabled = True
        End Select
        'We don't want to record changes on the derived check boxes.
        If Index <> 8 AndAlso Index <> 0 Then checkOriginalLicenseType()
        ' AfterEdit is raised for every change that got past the guard, boxes 0 and 8 included,
        ' but never during loading.
        If Not mbLoading Then RaiseEvent AfterEdit(Me, Nothing)

        'Quick exit if we haven't realised an error.
ExitSub: 
        On Error GoTo 0
        Exit Sub

ErrHandler: 
        ' On error the cursor is reset and the error is recorded. The handler then resumes at
        ' ExitSub, so nothing is thrown to the caller and the later steps, AfterEdit among them,
        ' are skipped.
        Cursor.Current = Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: chkCheckBoxes_Click " & Err.Source, vbCritical)
        Resume ExitSub
    End Sub

    ''' <summary>
    ''' Both area buttons share this handler. Only button 1 lets GodMode override mbAreasEditable
    ''' and mbLocked.
    ''' </summary>
    Private Sub CmdArea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmdArea_0.Click, _cmdArea_1.Click
        Dim Index As Integer = Array.IndexOf(Me.CmdArea, eventSender)
        On Error GoTo ErrHandler

        ' The cursor is saved here and restored at ExitSub on both the normal and the error path.
        Dim lCursor As Cursor = Cursor.Current

        Dim frmYearsAreaDetail As New FrmYearAreaDetail
        With frmYearsAreaDetail
            ' Each marrdata slot is tied to one form property here, and the same slot numbers are
            ' written back below and shown in the TxtArea boxes. Changing a slot means changing
            ' all three places.
            .Year = UpYear.Value
            .HasDairyArea = marrdata(12)
            .HasSheepBeefArea = marrdata(38)
            .HasSheepArea = marrdata(13)
            .HasBeef_Area = marrdata(14)
            .HasOtherArea = marrdata(15)
            .HasOther2Area = marrdata(24)
            .HasCropArea = marrdata(25)
            .AreaTotlFarm = marrdata(11)
            .AreaDairyEff = marrdata(0)
            .AreaDairyYng = marrdata(1)
            .AreaDairyYngAdj = marrdata(39)
            .AreaDairyTotalEff = marrdata(16)
            .AreaDairyNef = marrdata(2)
            .AreaSheepEff = marrdata(3)
            .AreaSheepNef = marrdata(4)
            .AreaSheepBeefEff = marrdata(34)
            .AreaSheepBeefNef = marrdata(35)
            .AreaSheepBeefPercentEff = marrdata(36)
            .AreaSheepBeefPercentNef = marrdata(37)
            .AreaBeef_Eff = marrdata(5)
            .AreaBeefNeff = marrdata(6)
            .AreaOtherEff = marrdata(7)
            .AreaOtherNef = marrdata(8)
            .AreaOther2Eff = marrdata(18)
            .AreaOther2Nef = marrdata(19)
            .AreaCropEff = marrdata(21)
            .AreaCropNef = marrdata(22)
            .AreaOther_ID = marrdata(9)
            .AreaOther2_ID = marrdata(20)
            .OtherName = CStr(marrdata(26))
            .Other2Name = CStr(marrdata(27))
            .AreaOtherProd1Meat = marrdata(28)
            .AreaOtherProd1Fibr = marrdata(29)
            .AreaOtherProd1Milk = marrdata(30)
            .AreaOtherProd2Meat = marrdata(31)
            .AreaOtherProd2Fibr = marrdata(32)
            .AreaOtherProd2Milk = marrdata(33)
            .YearID = mlYearID
            ' Worked example: with mbAreasEditable False and GodMode True, button 1 gives Editable
            ' True and button 0 gives False. With mbLocked True, button 1 under GodMode gives
            ' Locked False.
            .Editable = mbAreasEditable Or (ElriDorclsGlobal_definst.GodMode And (Index = 1))
            .LocaleID = msLocaleID
            .Locked = mbLocked And Not (ElriDorclsGlobal_definst.GodMode And (Index = 1))

            'UPGRADE_NOTE: Object frmYearsAreaDetail may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
            .ShowDialog()

            ' Values come back only when the form was not cancelled and reports a change. Slot 10
            ' is read back but was never sent, and the two names are not stored back into slots 26
            ' and 27; only the labels take them.
            If (Not .Cancelled) And .HasChanged Then
                marrdata(11) = .AreaTotlFarm
                marrdata(10) = .AreaEffectiv 'OK as this is readonly
                marrdata(0) = .AreaDairyEff
                marrdata(1) = .AreaDairyYng
                marrdata(39) = .AreaDairyYngAdj
                marrdata(16) = .AreaDairyTotalEff 'OK as this is readonly
                marrdata(2) = .AreaDairyNef
                marrdata(3) = .AreaSheepEff
                marrdata(4) = .AreaSheepNef
                marrdata(38) = .HasSheepBeefArea
                ' HasSheepBeef and SheepBeefPercent are pushed to the control from the new slot
                ' values straight after those slots are stored.
                Me.HasSheepBeef = marrdata(38)
                marrdata(34) = .AreaSheepBeefEff
                marrdata(35) = .AreaSheepBeefNef
                marrdata(36) = .AreaSheepBeefPercentEff
                marrdata(37) = .AreaSheepBeefPercentNef
                Me.SheepBeefPercent = marrdata(36)
                marrdata(5) = .AreaBeef_Eff
                marrdata(6) = .AreaBeefNeff
                marrdata(7) = .AreaOtherEff
                marrdata(8) = .AreaOtherNef
                marrdata(18) = .AreaOther2Eff
                marrdata(19) = .AreaOther2Nef
                marrdata(21) = .AreaCropEff
                marrdata(22) = .AreaCropNef
                marrdata(9) = .AreaOther_ID
                marrdata(20) = .AreaOther2_ID
                marrdata(28) = .AreaOtherProd1Meat
                marrdata(29) = .AreaOtherProd1Fibr
                marrdata(30) = .AreaOtherProd1Milk
                marrdata(31) = .AreaOtherProd2Meat
                marrdata(32) = .AreaOtherProd2Fibr
                marrdata(33) = .AreaOtherProd2Milk

                LblOther.Text = ElriDor.TranslationHelper.TranslateIfNecessary(.OtherName)
                LblOther2.Text = ElriDor.TranslationHelper.TranslateIfNecessary(.Other2Name)
                marrdata(12) = .HasDairyArea
                marrdata(13) = .HasSheepArea
                marrdata(14) = .HasBeef_Area
                marrdata(15) = .HasOtherArea
                marrdata(24) = .HasOther2Area
                marrdata(25) = .HasCropArea

                Dim ci As System.Globalization.CultureInfo = ElriDor.ClsGlobal.ConstFormatProviderForDisplay
                ' Only these slots have text boxes. Each is formatted with the display culture to
                ' one decimal with digit grouping, so 1234.56 shows as "1,234.6" under a culture
                ' that groups with commas.
                TxtArea(16).Text = String.Format(ci, "{0:#,##0.0}", marrdata(16)) 'Readonly.
                TxtArea(3).Text = String.Format(ci, "{0:#,##0.0}", marrdata(3))
                TxtArea(5).Text = String.Format(ci, "{0:#,##0.0}", marrdata(5))
                TxtArea(7).Text = String.Format(ci, "{0:#,##0.0}", marrdata(7))
                TxtArea(18).Text = String.Format(ci, "{0:#,##0.0}", marrdata(18))
                TxtArea(21).Text = String.Format(ci, "{0:#,##0.0}", marrdata(21))
                TxtArea(10).Text = String.Format(ci, "{0:#,##0.0}", marrdata(10)) 'Readonly.
                TxtArea(11).Text = String.Format(ci, "{0:#,##0.0}", marrdata(11))

                ' This flag feeds mbChangeFlag below. Nothing in this handler resets it, so once
                ' True it keeps marking later clicks as changes.
                mbAreasmbChangeFlag = True

                RaiseEvent AfterEdit(Me, Nothing)
            End If
            ' The save-and-run-all request is raised whether or not the dialog was cancelled.
            If .AutoSaveRunAllCalcs Then
                RaiseEvent NeedSaveAndRunAllCalcs(Me, Nothing)
            End If
            .ProperClose = True


            .Close()
            .Dispose()
            'UPGRADE_NOTE: Object frmYearsAreaDetail may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
        End With
        ' The form has already been closed and disposed; only the local reference is cleared here.
        frmYearsAreaDetail = Nothing

        If mbAreasmbChangeFlag Then mbChangeFlag = True '=== 14/05/07 ===

        'Quick exit if we haven't realised an error.
ExitSub: 
        ' On the error path the handler sets Cursors.Default and then resumes here, so the saved
        ' cursor is what remains.
        Cursor.Current = lCursor
        On Error GoTo 0
        Exit Sub

ErrHandler: 
        Cursor.Current = Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: cmdArea_Click " & Err.Source, vbCritical)
        Resume ExitSub
        Resume Next
    End Sub


    ''' <summary>
    ''' Combo 0 picks a user and fills combo 1 with that user's farms. Combo 1 picks a farm and
    ''' loads its settings, area details, allowance, operator list and tax settings.
    ''' </summary>
    Private Sub CboFields_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cboFields_0.SelectedIndexChanged, _cboFields_1.SelectedIndexChanged
        Dim Index As Integer = Array.IndexOf(Me.CboFields, eventSender)
        On Error GoTo ErrHandler

        Dim rsList As ADODB.Recordset
        Dim oldCursor As Cursor

        oldCursor = Cursor.Current
        ' The wait cursor covers the queries and is replaced by the saved cursor at ExitSub.
        Cursor.Current = Cursors.WaitCursor

        rsList = New ADODB.Recordset
        Cursor.Current = Cursors.WaitCursor

        With rsList
            Select Case Index
                Case 0
                    Dim User As ElriDor.ClsListItem = CType(CboFields(0).SelectedItem, ElriDor.ClsListItem)
                    ' With no current record, the left join keeps only farms that have no row in
                    ' qryFarmsLicensedWithAROrUTP.
                    If (Mode = ElriDor.ClsGlobal.EmEditMode.NOCURRENTRECORD) Then 'Licensing screen,only unlicensed farms
                        .Open("Select ID, Name From Farm LEFT Join qryFarmsLicensedWithAROrUTP on Farm.Id = qryFarmsLicensedWithAROrUTP.FarmID Where qryFarmsLicensedWithAROrUTP.FarmID is null AND UserId = " & User.Id.ToString & " Order by Name", ElriDorclsGlobal_definst.ADOGlobalConn)
                    Else
                        .Open("Select ID, Name From Farm Where UserId = " & User.Id.ToString & " Order by Name", ElriDorclsGlobal_definst.ADOGlobalConn)
                    End If

                    'NB Year table has FarmID BUT Advisor has FarmIN
                    If (mADOrs.State = ADODB.ObjectStateEnum.adStateClosed) Then 'New Farm; Shouldn't happen - corrupt data!
                        ' The farm list has nothing preselected when mADOrs is closed or at EOF.
                        ' Otherwise the FarmID of the current year row preselects the matching
                        ' farm.
                        FillListbox(CboFields(1), rsList, Nothing, False, "")
                    Else
                        If (mADOrs.EOF) Then 'Read only; Shouldn't happen - corrupt data!
                            FillListbox(CboFields(1), rsList, Nothing, False, "")
                        Else
                            FillListbox(CboFields(1), rsList, mADOrs.Fields("FarmID").Value, False, "")
                        End If
                    End If
                    ' EOF and BOF are both True only for an empty result, wherever FillListbox
                    ' left the cursor.
                    If .EOF And .BOF Then
                        ToolTip1.SetToolTip(CboFields(1), "No Farms available for this User..")
                    Else
                        ToolTip1.SetToolTip(CboFields(1), "Farms available for this User")
                    End If
                    ' The recordset is closed so the same object can be reopened by the next
                    ' selection.
                    .Close()
                Case 1

                    ' A cleared selection (-1) loads nothing, but mbChangeFlag is still set below.
                    If CboFields(1).SelectedIndex > -1 Then
                        Dim Farm As ElriDor.ClsListItem = CType(CboFields(1).SelectedItem, ElriDor.ClsListItem)
                        .Open("Select * From Farm Where Id = " & Farm.Id.ToString, ElriDorclsGlobal_definst.ADOGlobalConn, , , ADODB.CommandTypeEnum.adCmdText)


                        ' Appending "" turns a null field into an empty string before it is
                        ' translated.
                        TxtFields(2).Text = ElriDor.TranslationHelper.TranslateIfNecessary(.Fields("Franchise").Value & "")
                        TxtFields(3).Text = ElriDor.TranslationHelper.TranslateIfNecessary(.Fields("Consultant").Value & "")
                        mlFarmID = .Fields("ID").Value  '19/04/06
                        msLocaleID = .Fields("LocaleID").Value & ""

                        ' doLicenseSettings and getFarmDetails are handed the open recordset on
                        ' the farm row, so both calls must come before Close. getFarmDetails reads
                        ' either the farm row or the year row in mADOrs, depending on
                        ' whichAreaDetails.
                        doLicenseSettings(rsList)

                        If whichAreaDetails = areaDetailLocation.eAreaLocFarm Then
                            getFarmDetails(rsList)
                        Else
                            getFarmDetails(mADOrs)
                        End If
                        Dim ci As System.Globalization.CultureInfo = ElriDor.ClsGlobal.ConstFormatProviderForDisplay
                        TxtArea(16).Text = String.Format(ci, "{0:#,##0.0}", marrdata(16)) 'Readonly.
                        TxtArea(3).Text = String.Format(ci, "{0:#,##0.0}", marrdata(3))
                        TxtArea(5).Text = String.Format(ci, "{0:#,##0.0}", marrdata(5))
                        TxtArea(7).Text = String.Format(ci, "{0:#,##0.0}", marrdata(7))
                        TxtArea(18).Text = String.Format(ci, "{0:#,##0.0}", marrdata(18))
                        TxtArea(21).Text = String.Format(ci, "{0:#,##0.0}", marrdata(21))
                        TxtArea(10).Text = String.Format(ci, "{0:#,##0.0}", marrdata(10)) 'Readonly.
                        TxtArea(11).Text = String.Format(ci, "{0:#,##0.0}", marrdata(11))

                        ' The allowance is recalculated only when TxtFields(5) reads as 0; an
                        ' empty box also gives 0. For example, FreeAreaAllowance 3 with 1 year
                        ' used leaves 2 and shows "2". A used value of -1 is raised to 0 by Max,
                        ' which leaves 3.
                        If Val(TxtFields(5).Text.Trim) = 0 Then 'Not registered so no edit :(
                            mlEditableAreaAllowance = .Fields("FreeAreaAllowance").Value

                            mlEditableAreasLeft = (mlEditableAreaAllowance - Math.Max(.Fields("FreeAreaYearsUsed").Value, 0)) 'Max catch -1
                            TxtFields(5).Text = Math.Max(Val(mlEditableAreasLeft), 0)
                        End If

                        .Close()

                        ' The same recordset object is reopened read-only on CSQL to fill the
                        ' operator combo, with marrdata(17) preselected.
                        .Open(CSQL, ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly, ADODB.CommandTypeEnum.adCmdText)
                        FillListbox(Me.CboOperator, rsList, marrdata(17), False, "")
                        .Close()

                        'now the tax settings
                        loadOpportunityCostGroupTax()
                    End If
            End Select

        End With
        ' This is set after any selection in either combo, including a cleared selection in combo
        ' 1.
        mbChangeFlag = True

        'UPGRADE_NOTE: Object rsList may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
ExitSub: 
        ' Cleanup runs on both paths, so a recordset left open by an error is still closed.
        If Not rsList Is Nothing Then
            If rsList.State <> ADODB.ObjectStateEnum.adStateClosed Then rsList.Close()
        End If
        rsList = Nothing
        Cursor.Current = oldCursor

        'Quick exit if we haven't realised an error.
        On Error GoTo 0
        Exit Sub

ErrHandler: 
        ' The error is recorded with its source, and the handler then resumes at ExitSub so the
        ' recordset and the cursor are still cleaned up.
        Cursor.Current = Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: cboFields_click " & Err.Source, vbCritical)
        Resume ExitSub
        Resume Next
    End Sub


End Class
