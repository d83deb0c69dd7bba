' Handles the area detail form's checkbox and text-field events and translates its captions.
' Ticking or unticking an enterprise box enables its fields through enabledFields, moves focus,
' and can zero that enterprise's stored year data or set up the combined sheep and beef split.
' Editing a numeric field rebuilds the pair totals, the sheep and beef split and the grand totals.
' Each field is reformatted when it loses focus. The flags mbLoading and
' mbDontTriggerTextFldChange are shared by these handlers so that text and check states set by
' code do not start the recalculation again.
Imports ElriDor
Imports ElriDor.ClsGlobal

Partial Friend Class FrmYearAreaDetail
  Inherits System.Windows.Forms.Form

#Region "translation"
  ''' <summary>
  ''' Replaces each control's designer text with TranslateIfNecessary's result, and the form caption
  ''' last; calling it twice would pass already translated text back in as the lookup key.
  ''' </summary>
  Private Sub TranslateFormText()
    CmdCancel.Text = TranslationHelper.TranslateIfNecessary(CmdCancel.Text)
    CmdOK.Text = TranslationHelper.TranslateIfNecessary(CmdOK.Text)
    _xlabels_8.Text = TranslationHelper.TranslateIfNecessary(_xlabels_8.Text)
    _txtField_2.Text = TranslationHelper.TranslateIfNecessary(_txtField_2.Text)
    txtEffectiveYoung.Text = TranslationHelper.TranslateIfNecessary(txtEffectiveYoung.Text)
    txtEffectiveMilking.Text = TranslationHelper.TranslateIfNecessary(txtEffectiveMilking.Text)
    _xlabels_3.Text = TranslationHelper.TranslateIfNecessary(_xlabels_3.Text)
    _txtField_1.Text = TranslationHelper.TranslateIfNecessary(_txtField_1.Text)
    _xlabels_31.Text = TranslationHelper.TranslateIfNecessary(_xlabels_31.Text)
    ' The colon is removed before the lookup and added back afterwards, so the text that is
    ' translated has no colon and the shown caption always ends in exactly one.
    _chkFarmType_2.Text = TranslationHelper.TranslateIfNecessary(_chkFarmType_2.Text.Replace(":", String.Empty)) & ":"
    _chkFarmType_6.Text = TranslationHelper.TranslateIfNecessary(_chkFarmType_6.Text.Replace(":", String.Empty)) & ":"
    _chkFarmType_4.Text = TranslationHelper.TranslateIfNecessary(_chkFarmType_4.Text.Replace(":", String.Empty)) & ":"
    _chkFarmType_3.Text = TranslationHelper.TranslateIfNecessary(_chkFarmType_3.Text.Replace(":", String.Empty)) & ":"
    _chkFarmType_1.Text = TranslationHelper.TranslateIfNecessary(_chkFarmType_1.Text.Replace(":", String.Empty)) & ":"
    _txtField_9.Text = TranslationHelper.TranslateIfNecessary(_txtField_9.Text)
    _txtField_8.Text = TranslationHelper.TranslateIfNecessary(_txtField_8.Text)
    _txtField_7.Text = TranslationHelper.TranslateIfNecessary(_txtField_7.Text)
    _txtField_6.Text = TranslationHelper.TranslateIfNecessary(_txtField_6.Text)
    _txtField_5.Text = TranslationHelper.TranslateIfNecessary(_txtField_5.Text)
    _txtField_4.Text = TranslationHelper.TranslateIfNecessary(_txtField_4.Text)
    _txtField_3.Text = TranslationHelper.TranslateIfNecessary(_txtField_3.Text)
    _txtField_0.Text = TranslationHelper.TranslateIfNecessary(_txtField_0.Text)
    _txtField_10.Text = TranslationHelper.TranslateIfNecessary(_txtField_10.Text)
    _txtField_11.Text = TranslationHelper.TranslateIfNecessary(_txtField_11.Text)
    _chkFarmType_7.Text = TranslationHelper.TranslateIfNecessary(_chkFarmType_7.Text.Replace(":", String.Empty)) & ":"
    _txtField_13.Text = TranslationHelper.TranslateIfNecessary(_txtField_13.Text)
    _txtField_12.Text = TranslationHelper.TranslateIfNecessary(_txtField_12.Text)
    _chkOtherProductType1_1.Text = TranslationHelper.TranslateIfNecessary(_chkOtherProductType1_1.Text)
    _chkOtherProductType1_2.Text = TranslationHelper.TranslateIfNecessary(_chkOtherProductType1_2.Text)
    _chkOtherProductType1_3.Text = TranslationHelper.TranslateIfNecessary(_chkOtherProductType1_3.Text)
    _chkOtherProductType2_1.Text = TranslationHelper.TranslateIfNecessary(_chkOtherProductType2_1.Text)
    _chkOtherProductType2_2.Text = TranslationHelper.TranslateIfNecessary(_chkOtherProductType2_2.Text)
    _chkOtherProductType2_3.Text = TranslationHelper.TranslateIfNecessary(_chkOtherProductType2_3.Text)
    _txtTotals_3.Text = TranslationHelper.TranslateIfNecessary(_txtTotals_3.Text)
    _txtTotals_13.Text = TranslationHelper.TranslateIfNecessary(_txtTotals_13.Text)
    _txtTotals_4.Text = TranslationHelper.TranslateIfNecessary(_txtTotals_4.Text)
    _txtTotals_12.Text = TranslationHelper.TranslateIfNecessary(_txtTotals_12.Text)
    _txtTotals_2.Text = TranslationHelper.TranslateIfNecessary(_txtTotals_2.Text)
    _txtField_14.Text = TranslationHelper.TranslateIfNecessary(_txtField_14.Text)
    _txtField_15.Text = TranslationHelper.TranslateIfNecessary(_txtField_15.Text)
    _chkFarmType_14.Text = TranslationHelper.TranslateIfNecessary(_chkFarmType_14.Text.Replace(":", String.Empty)) & ":"
    _txtTotals_10.Text = TranslationHelper.TranslateIfNecessary(_txtTotals_10.Text)
    _txtTotals_9.Text = TranslationHelper.TranslateIfNecessary(_txtTotals_9.Text)
    _txtTotals_8.Text = TranslationHelper.TranslateIfNecessary(_txtTotals_8.Text)
    _txtTotals_11.Text = TranslationHelper.TranslateIfNecessary(_txtTotals_11.Text)
    _txtTotals_7.Text = TranslationHelper.TranslateIfNecessary(_txtTotals_7.Text)
    _txtTotals_6.Text = TranslationHelper.TranslateIfNecessary(_txtTotals_6.Text)
    _txtTotals_5.Text = TranslationHelper.TranslateIfNecessary(_txtTotals_5.Text)
    _txtTotals_1.Text = TranslationHelper.TranslateIfNecessary(_txtTotals_1.Text)
    _txtField_16.Text = TranslationHelper.TranslateIfNecessary(_txtField_16.Text)
    _txtField_17.Text = TranslationHelper.TranslateIfNecessary(_txtField_17.Text)
    _xlabels_13.Text = TranslationHelper.TranslateIfNecessary(_xlabels_13.Text)
    _xlabels_12.Text = TranslationHelper.TranslateIfNecessary(_xlabels_12.Text)
    _xlabels_11.Text = TranslationHelper.TranslateIfNecessary(_xlabels_11.Text)
    _xlabels_9.Text = TranslationHelper.TranslateIfNecessary(_xlabels_9.Text)
    _xlabels_7.Text = TranslationHelper.TranslateIfNecessary(_xlabels_7.Text)
    _xlabels_4.Text = TranslationHelper.TranslateIfNecessary(_xlabels_4.Text)
    _xlabels_2.Text = TranslationHelper.TranslateIfNecessary(_xlabels_2.Text)
    _xlabels_1.Text = TranslationHelper.TranslateIfNecessary(_xlabels_1.Text)
    _xlabels_0.Text = TranslationHelper.TranslateIfNecessary(_xlabels_0.Text)
    _xlabels_26.Text = TranslationHelper.TranslateIfNecessary(_xlabels_26.Text)
    _xlabels_23.Text = TranslationHelper.TranslateIfNecessary(_xlabels_23.Text)
    _Line2_1.Text = TranslationHelper.TranslateIfNecessary(_Line2_1.Text)
    _xlabels_25.Text = TranslationHelper.TranslateIfNecessary(_xlabels_25.Text)
    _xlabels_24.Text = TranslationHelper.TranslateIfNecessary(_xlabels_24.Text)
    _xlabels_6.Text = TranslationHelper.TranslateIfNecessary(_xlabels_6.Text)
    _xlabels_29.Text = TranslationHelper.TranslateIfNecessary(_xlabels_29.Text)
    _xlabels_21.Text = TranslationHelper.TranslateIfNecessary(_xlabels_21.Text)
    _lblOther_10.Text = TranslationHelper.TranslateIfNecessary(_lblOther_10.Text)
    _lblOther2_30.Text = TranslationHelper.TranslateIfNecessary(_lblOther2_30.Text)
    _xlabels_10.Text = TranslationHelper.TranslateIfNecessary(_xlabels_10.Text)
    _xlabels_22.Text = TranslationHelper.TranslateIfNecessary(_xlabels_22.Text)
    _xlabels_19.Text = TranslationHelper.TranslateIfNecessary(_xlabels_19.Text)
    _xlabels_18.Text = TranslationHelper.TranslateIfNecessary(_xlabels_18.Text)
    _xlabels_17.Text = TranslationHelper.TranslateIfNecessary(_xlabels_17.Text)
    _xlabels_20.Text = TranslationHelper.TranslateIfNecessary(_xlabels_20.Text)
    _xlabels_16.Text = TranslationHelper.TranslateIfNecessary(_xlabels_16.Text)
    _xlabels_15.Text = TranslationHelper.TranslateIfNecessary(_xlabels_15.Text)
    _xlabels_14.Text = TranslationHelper.TranslateIfNecessary(_xlabels_14.Text)
    _Line2_6.Text = TranslationHelper.TranslateIfNecessary(_Line2_6.Text)
    _xlabels_5.Text = TranslationHelper.TranslateIfNecessary(_xlabels_5.Text)
    _xlabels_27.Text = TranslationHelper.TranslateIfNecessary(_xlabels_27.Text)
    _xlabels_28.Text = TranslationHelper.TranslateIfNecessary(_xlabels_28.Text)
    _xlabels_30.Text = TranslationHelper.TranslateIfNecessary(_xlabels_30.Text)
    Me.Text = TranslationHelper.TranslateIfNecessary(Me.Text)
  End Sub
#End Region

  Private Sub ChkFarmType_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles _chkFarmType_2.CheckStateChanged, _chkFarmType_3.CheckStateChanged, _chkFarmType_4.CheckStateChanged, _chkFarmType_6.CheckStateChanged, _chkFarmType_7.CheckStateChanged, _chkFarmType_14.CheckStateChanged, _chkFarmType_1.CheckStateChanged
    ' The box's position in ChkFarmType is its enterprise index, and the same number is used below
    ' as the StockTypeID in the database update and as the Select Case value.
    Dim Index As Integer = Array.IndexOf(ChkFarmType, eventSender)
    'Code moved from click to CheckStateChanged which fires when code sets state also, not just when user clicks on control or its label
    'with current code, fires twice for each click [normal vbclick event also fires twice..preliminary stage is unclicked]

    On Error GoTo ErrorHandler
    ' The cursor is saved here so that ExitHandler can put it back on both the normal path and the
    ' error path.
    mpcMousePointer = Me.Cursor

    ' States set while loading, or set below inside an mbLoading guard, leave through this line
    ' without any dialog or side effect.
    If mbLoading Then Exit Sub
    ' The zeroing prompt appears only when a box is being unticked, is not the combined sheep and
    ' beef box, and its index was in _initialStockTypes, which is compared as a string. Ticking a
    ' box, or unticking one that was not in that list, goes straight to enabledFields.
    If Not ChkFarmType(Index).Checked And Not Index = C_SHEEPBeef And _initialStockTypes.Contains(Index.ToString) Then
        Dim response As DialogResult = MessageBox.Show(TranslationHelper.TranslateIfNecessary("You have selected to un-tick this enterprise.  All previous data entered for this enterprise will remain within the Year file (though it will be hidden from view) unless you agree to have all data for this one enterprise set to zero.  If you do not agree to do this then the data will impact on all Total reports as well as the Operating Budget and Cash Flow.") & Environment.NewLine & Environment.NewLine & TranslationHelper.TranslateIfNecessary("It is recommended to zero out all entries for this enterprise in this instance.  Please select Yes to proceed on this basis, select No to retain the data in hidden form, or Cancel to stop the un-ticking of this enterprise."), Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        ' Yes zeroes the stored data, No falls through and keeps it hidden, and Cancel restores
        ' the tick.
        If response = Windows.Forms.DialogResult.Yes Then
            Dim _SQL As New ADODB.Command
            _SQL.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
            ' Sets every DynamicFieldYear value for this YearID to '0' where the linked
            ' DynamicField has StockTypeID equal to this box's index, and stamps Modified with the
            ' server time. The rows stay in place; only their values change.
            _SQL.CommandText = "UPDATE DynamicFieldYear INNER JOIN DynamicField ON DynamicFieldYear.DynamicFieldID = DynamicField.ID" & _
            " SET DynamicFieldYear.[Value] = '0', DynamicFieldYear.Modified = '" & ElriDorclsGlobal_definst.GetServerTime & "'" & _
            " WHERE (((DynamicFieldYear.YearID)=" & YearID.ToString & ")" & _
            " AND ((DynamicField.StockTypeID)=" & Index.ToString & "));"
            _SQL.Execute()
            ' Asks for the full set of calculations to run on the next autosave, because the
            ' zeroed values feed every total.
            _AutoSaveRunAllCalcs = True
        ElseIf response = Windows.Forms.DialogResult.Cancel Then
            ' Setting CheckState raises this handler again. With mbLoading set, that nested run
            ' exits at the top, so the prompt does not come back while the tick is restored.
            mbLoading = True
            ChkFarmType(Index).CheckState = CheckState.Checked
            mbLoading = False
            Exit Sub
        End If
    End If

    If Index = C_SHEEPBeef Then
      'this cancel the event and avoid infinite loop   
      mbDontTriggerTextFldChange = True
    End If
    ' enabledFields is given the new state and enables or disables the input fields that belong to
    ' this enterprise.
    enabledFields(Index, ChkFarmType(Index).CheckState, True)
    If Index = C_SHEEPBeef Then
      'this reactivate the event 
      mbDontTriggerTextFldChange = False
    End If
    If Index = 1 Then
      'After digging through multiple levels of this stuff to see this issue arises with the above code for C_SHEEPBeef but not
      ' evaluate any one level...you can watch the milking on sheep (1) uncheck from being checked. If you click younstock on Beef
      ' back to the original index 1 then the enable/disable at the CheckStateChanged falls into a loop in the
      ' enable dims for the automatic change of index from 1 to C_SHEEPBeef and you get an odd text box that dis/enables
      ' strange and fairly randomly rather than completely.  This just brute forces you back to the top level of a check state change
      ' for sheep milking and avoids the issue completely.
      mbDontTriggerTextFldChange = True
      enabledFields(Index, ChkFarmType(Index).CheckState, True)
      mbDontTriggerTextFldChange = False
    End If

    ' When a box becomes ticked, focus moves to the first field of its pair. For example, 1 goes
    ' to field 2, 2 to 4, 3 to 6, 4 to 8, 6 to 10 and 7 to 12. Unticking never moves focus.
    Select Case Index
      Case 1
        If ChkFarmType(Index).Checked Then
          TxtField(2).Focus()
        End If
      Case 2
        If ChkFarmType(Index).Checked Then
          TxtField(4).Focus()
        End If
      Case 3
        If ChkFarmType(Index).Checked Then
          TxtField(6).Focus()
        End If
      Case 4
        If ChkFarmType(Index).Checked Then
          TxtField(8).Focus()
        End If
      Case 6
        If ChkFarmType(Index).Checked Then
          TxtField(10).Focus()
        End If
      Case 7
        If ChkFarmType(Index).Checked Then
          TxtField(12).Focus()
        End If
      Case 14
        If ChkFarmType(Index).Checked Then
          ' Combined mode is kept only after two confirmations. If the user cancels either one,
          ' the box is unticked by code, and this handler runs again for the unticked state.
          Dim actionResponse As DialogResult = MessageBox.Show(TranslationHelper.TranslateIfNecessary("WARNING – selecting ""Sheep & Beef Combined"" will result in a significant number of entry values being automatically split between sheep and beef on the basis of the ratio you set here." & ChrW(160) & " If you have already entered values in any of these cells then these will be overwritten with the split that you determine here. " & ChrW(160) & "If you are not sure you wish to use the Sheep & Beef combined option then select Cancel." & ChrW(160) & " Otherwise select OK to proceed."), TranslationHelper.TranslateIfNecessary("Combined Sheep and Beef"), MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
          If actionResponse = Windows.Forms.DialogResult.OK Then
            If MessageBox.Show(TranslationHelper.TranslateIfNecessary("Are you sure you want to use the Sheep & Beef combined option"), TranslationHelper.TranslateIfNecessary("Sheep and Beef Combined"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.OK Then
              'Continue with Combined Sheep and Beef
            Else
              ChkFarmType(Index).CheckState = CheckState.Unchecked
              Exit Select
            End If
          Else
            ChkFarmType(Index).CheckState = CheckState.Unchecked
            Exit Select
          End If
          ' Setting these states raises this handler for boxes 2 and 3 as well. Disabling them
          ' afterwards keeps the user from unticking either half while combined mode is on.
          ChkFarmType(2).CheckState = CheckState.Checked
          ChkFarmType(3).CheckState = CheckState.Checked
          ChkFarmType(2).Enabled = False
          ChkFarmType(3).Enabled = False

          ' Each seed below is written only if its field is still zero, so a ratio or total the
          ' user has already entered is never overwritten.
          Dim _providerToUse As Globalization.CultureInfo = ConstFormatProviderForDisplay
          ' Seeds field 16 with field 4's share of the 4+6 pair. For example, 30 and 70 give
          ' 100*30/100 = "30.00". The check that the sum is above zero avoids dividing by zero
          ' when both are empty.
          If TxtField(16).TextValueFixed = 0 Then
            If TxtField(6).TextValueFixed + TxtField(4).TextValueFixed > 0 Then
              ' Suppressing TextChanged here stops the new percentage from starting the split at
              ' once, before the combined total below has been seeded.
              mbDontTriggerTextFldChange = True
              TxtField(16).Text = String.Format(_providerToUse, "{0:0.00}", 100 * TxtField(4).TextValueFixed / (TxtField(6).TextValueFixed + TxtField(4).TextValueFixed))
              mbDontTriggerTextFldChange = False
            End If
          End If
          ' Works the same way for the 5+7 pair into field 17. For example, 5 = 10 and 7 = 40 give
          ' 100*10/50 = "20.00".
          If TxtField(17).TextValueFixed = 0 Then
            If TxtField(7).TextValueFixed + TxtField(5).TextValueFixed > 0 Then
              mbDontTriggerTextFldChange = True
              TxtField(17).Text = String.Format(_providerToUse, "{0:0.00}", 100 * TxtField(5).TextValueFixed / (TxtField(7).TextValueFixed + TxtField(5).TextValueFixed))
              mbDontTriggerTextFldChange = False
            End If
          End If

          ' Seeds the combined field with the sum of fields 4 and 6, and field 15 with the sum of
          ' fields 5 and 7. The split made later from these fields and the percentages then gives
          ' back the values the user already had.
          If TxtField(C_SHEEPBeef).TextValueFixed = 0 Then
            mbDontTriggerTextFldChange = True
            TxtField(C_SHEEPBeef).Text = String.Format(_providerToUse, C_FORMAT_STR, TxtField(4).TextValueFixed + TxtField(6).TextValueFixed)
            mbDontTriggerTextFldChange = False
          End If
          If TxtField(15).TextValueFixed = 0 Then
            mbDontTriggerTextFldChange = True
            TxtField(15).Text = String.Format(_providerToUse, C_FORMAT_STR, TxtField(5).TextValueFixed + TxtField(7).TextValueFixed)
            mbDontTriggerTextFldChange = False
          End If

          TxtField(C_SHEEPBeef).Focus()
        Else
          ' Unticking combined mode gives the user control of the two separate boxes again. Their
          ' tick states and the split values are left as they are.
          ChkFarmType(2).Enabled = True
          ChkFarmType(3).Enabled = True
        End If
      Case 5
    End Select
' Both the normal path and Resume from the error handler end here, so the saved cursor is always
' put back.
ExitHandler:
    Me.Cursor = mpcMousePointer
    Exit Sub

ErrorHandler:
    Me.Cursor = Cursors.Default
    ' The error is reported through RecordError and the handler then resumes at ExitHandler. Any
    ' steps after the failing line are skipped.
    Call RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
    Resume ExitHandler

  End Sub

  Private Sub FrmYearAreaDetail_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    ' Releases the form's reference to the recordset once the form has really closed, which
    ' happens only after a proper close or when it was shown modally.
    mADOrs = Nothing
  End Sub

  Private Sub FrmYearAreaDetail_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    ' Unless _properClose is set, closing only hides the form, so the same instance and its state
    ' are shown again next time. A modal dialog is only hidden by its close anyway, and letting that
    ' close go ahead ends ShowDialog cleanly (under Mono a hidden modal dialog leaves its owner disabled).
    If Not _properClose AndAlso Not Me.Modal Then
      e.Cancel = True
      Me.Hide()
    End If
  End Sub

  Private Sub TxtField_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles _txtField_0.TextChanged, _txtField_1.TextChanged,
_txtField_2.TextChanged, _txtField_3.TextChanged,
_txtField_4.TextChanged, _txtField_5.TextChanged,
_txtField_6.TextChanged, _txtField_7.TextChanged,
_txtField_8.TextChanged, _txtField_9.TextChanged,
_txtField_10.TextChanged, _txtField_11.TextChanged,
_txtField_12.TextChanged, _txtField_13.TextChanged,
_txtField_14.TextChanged, _txtField_15.TextChanged, _txtField_16.TextChanged, _txtField_17.TextChanged

    'ONLY ONE LINE OF CODE ALLOWED INTO THIS ROUTINE BEFORE ISINITIALISING TEST
    If isInitializingComponent Then Exit Sub

    ' The sender's position in TxtField decides which group of calculations runs below.
    Dim Index As Integer = Array.IndexOf(TxtField, eventSender)
    Dim _providerToUse As Globalization.CultureInfo = ConstFormatProviderForDisplay
    On Error GoTo ErrorHandler
    mpcMousePointer = Me.Cursor

    ' Text that code writes while this flag is set does not recalculate anything. Those writers
    ' are responsible for bringing the totals up to date themselves.
    If mbDontTriggerTextFldChange Then Exit Sub
    Select Case Index
      Case 1, 2
        ' The effective young area is evaluated through ClsCalculation only in year edit mode from
        ' 2010 onward. Otherwise txtEffectiveYoung keeps whatever value it already had.
        If _areaEditMode = editMode.Year And _year >= 2010 Then
          Dim CalculationEngine As New ClsCalculation
          txtEffectiveYoung.Text = String.Format(_providerToUse, C_FORMAT_STR, CalculationEngine.EvaluateToDouble("youngstockarea[" & TxtField(2).Text & "]", 0))
        End If
        ' The effective milking value is field 2 minus the effective young value minus field 1.
        ' For example, 100 - 20 - 5 = 75.
        txtEffectiveMilking.Text = String.Format(_providerToUse, C_FORMAT_STR, TxtField(2).TextValueFixed - txtEffectiveYoung.TextValueFixed - TxtField(1).TextValueFixed)
        ' Field 2 takes part in both the effective values and pair total 1, so cases 1, 2 and 3
        ' all refresh TxtTotals(1).
        TxtTotals(1).Text = String.Format(_providerToUse, C_FORMAT_STR, TxtField(2).TextValueFixed + TxtField(3).TextValueFixed)
      Case 3
        TxtTotals(1).Text = String.Format(_providerToUse, C_FORMAT_STR, TxtField(2).TextValueFixed + TxtField(3).TextValueFixed)
      Case 4, 5
        TxtTotals(2).Text = String.Format(_providerToUse, C_FORMAT_STR, TxtField(4).TextValueFixed + TxtField(5).TextValueFixed)
      Case 6, 7
        TxtTotals(3).Text = String.Format(_providerToUse, C_FORMAT_STR, TxtField(6).TextValueFixed + TxtField(7).TextValueFixed)
      Case 8, 9
        TxtTotals(4).Text = String.Format(_providerToUse, C_FORMAT_STR, TxtField(8).TextValueFixed + TxtField(9).TextValueFixed)
      Case 10, 11
        TxtTotals(12).Text = String.Format(_providerToUse, C_FORMAT_STR, TxtField(10).TextValueFixed + TxtField(11).TextValueFixed)
      Case 12, 13
        TxtTotals(13).Text = String.Format(_providerToUse, C_FORMAT_STR, TxtField(12).TextValueFixed + TxtField(13).TextValueFixed)

      Case 14, 15
        ' Writes the split values with TextChanged suppressed, so these four writes do not call
        ' this handler again. Field 4 is the combined value times the field 16 percentage, and
        ' field 6 is the rest. For example, 200 at 30% gives 60.00 and 140.00.
        mbDontTriggerTextFldChange = True
        TxtField(4).Text = String.Format(_providerToUse, "{0:0.00}", TxtField(C_SHEEPBeef).TextValueFixed * TxtField(16).TextValueFixed / 100)
        TxtField(5).Text = String.Format(_providerToUse, "{0:0.00}", TxtField(15).TextValueFixed * TxtField(17).TextValueFixed / 100)
        TxtField(6).Text = String.Format(_providerToUse, "{0:0.00}", TxtField(C_SHEEPBeef).TextValueFixed - TxtField(4).TextValueFixed)
        TxtField(7).Text = String.Format(_providerToUse, "{0:0.00}", TxtField(15).TextValueFixed - TxtField(5).TextValueFixed)
        mbDontTriggerTextFldChange = False


        ' The pair totals are rebuilt here by hand, because the suppressed writes above did not
        ' trigger cases 4 to 7.
        TxtTotals(2).Text = String.Format(_providerToUse, C_FORMAT_STR, TxtField(4).TextValueFixed + TxtField(5).TextValueFixed)
        TxtTotals(3).Text = String.Format(_providerToUse, C_FORMAT_STR, TxtField(6).TextValueFixed + TxtField(7).TextValueFixed)


      Case 16, 17
        ' A change to either percentage runs this handler again as if the combined field had
        ' changed, which makes the split above run again. The recursion is skipped while loading.
        If Not mbLoading Then
          TxtField_TextChanged(TxtField(C_SHEEPBeef), New EventArgs())
        End If

      Case 0
        'this case is above...other options can go here
    End Select
    ' The grand totals run after every case. TxtTotals(6) adds the first field of each later pair
    ' (4, 6, 8, 10 and 12), and TxtTotals(9) adds the second (5, 7, 9, 11 and 13).
    TxtTotals(5).Text = String.Format(_providerToUse, C_FORMAT_STR, TxtField(2).TextValueFixed)
    ' added the sheep2-sheep4 textboxes to the totals
    TxtTotals(6).Text = String.Format(_providerToUse, C_FORMAT_STR, TxtField(4).TextValueFixed + TxtField(6).TextValueFixed + TxtField(8).TextValueFixed + TxtField(10).TextValueFixed + TxtField(12).TextValueFixed)
    ' TxtTotals(7) adds 5 and 6, TxtTotals(10) adds 8 and 9, and TxtTotals(11) adds those two
    ' subtotals.
    TxtTotals(7).Text = String.Format(_providerToUse, C_FORMAT_STR, TxtTotals(5).TextValueFixed + TxtTotals(6).TextValueFixed)

    TxtTotals(8).Text = String.Format(_providerToUse, C_FORMAT_STR, TxtField(3).TextValueFixed)
    TxtTotals(9).Text = String.Format(_providerToUse, C_FORMAT_STR, TxtField(5).TextValueFixed + TxtField(7).TextValueFixed + (TxtField(9).TextValueFixed + TxtField(11).TextValueFixed + TxtField(13).TextValueFixed))
    TxtTotals(10).Text = String.Format(_providerToUse, C_FORMAT_STR, TxtTotals(8).TextValueFixed + TxtTotals(9).TextValueFixed)
    TxtTotals(11).Text = String.Format(_providerToUse, C_FORMAT_STR, TxtTotals(7).TextValueFixed + TxtTotals(10).TextValueFixed)
    ' The grand total turns blue only when it matches field 0 exactly, and red otherwise. For
    ' example, if field 0 is 500 and the total is 480, the difference of 20 makes both controls
    ' red. Because the values are Double, a tiny rounding difference also shows red.
    If TxtField(0).TextValueFixed - TxtTotals(11).TextValueFixed = 0 Then
      Xlabels(20).ForeColor = Color.Blue
      TxtTotals(11).ForeColor = Color.Blue
    Else
      Xlabels(20).ForeColor = Color.Red
      TxtTotals(11).ForeColor = Color.Red
    End If

ExitHandler:
    Me.Cursor = mpcMousePointer
    Exit Sub

ErrorHandler:
    Me.Cursor = Cursors.Default
    Call RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
    Resume ExitHandler
    Resume Next

  End Sub
  Private Sub TxtField_Leave(eventSender As Object, eventArgs As EventArgs) _
      Handles _txtField_0.Leave, _txtField_1.Leave, _txtField_2.Leave, _txtField_3.Leave, _
              _txtField_4.Leave, _txtField_5.Leave, _txtField_6.Leave, _txtField_7.Leave, _
              _txtField_8.Leave, _txtField_9.Leave, _txtField_10.Leave, _txtField_11.Leave, _
              _txtField_12.Leave, _txtField_13.Leave, _txtField_14.Leave, _txtField_15.Leave, _
              _txtField_16.Leave, _txtField_17.Leave

    ' On leaving a field, its text is parsed with the display culture and written back in the
    ' standard format. That write raises TextChanged, so the totals are recalculated.
    Dim Index As Integer = Array.IndexOf(TxtField, eventSender)
    Dim _rawInput As System.Double
    Dim _providerToUse As Globalization.CultureInfo = ConstFormatProviderForDisplay

    ' NumberStyles.Number accepts group separators and a sign in the display culture. For example,
    ' "1,234.5" parses and is rewritten with C_FORMAT_STR.
    If Double.TryParse(TxtField(Index).Text, Globalization.NumberStyles.Number, _providerToUse, _rawInput) Then
      TxtField(Index).Text = String.Format(_providerToUse, C_FORMAT_STR, _rawInput)
    Else
      ' When the text does not parse but TextValueFixed reports zero, the field is written as a
      ' formatted zero instead of showing an error.
      If TxtField(Index).TextValueFixed = 0 Then
        TxtField(Index).Text = String.Format(_providerToUse, C_FORMAT_STR, 0)
      Else
        ' Otherwise the user is warned and focus goes back to the field, but the text that failed
        ' to parse is left as it is.
        MessageBox.Show(TranslationHelper.TranslateIfNecessary("Invalid Number Format."), TranslationHelper.TranslateIfNecessary("Data Error"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        TxtField(Index).Focus()
      End If
    End If
  End Sub
End Class
