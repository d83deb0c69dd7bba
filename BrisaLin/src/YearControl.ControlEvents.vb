Option Strict Off
Option Explicit On
#Region "Imports"
Imports System.ComponentModel
#End Region

Partial Public Class YearControl
    Inherits System.Windows.Forms.UserControl

#Region "Enums"
#End Region

#Region "Controls"

#End Region

#Region "Variables"

#Region "Flags"
#End Region

#End Region

#Region "Control Arrays"
    ''' <summary>
    ''' Each Initialize method copies designer controls into the matching control array, so shared
    ''' handlers can turn a sender into an index with Array.IndexOf. These methods must run before
    ''' any such handler fires and before UserControl_Load reads the arrays. If an array is not
    ''' filled, IndexOf returns -1 and the element access that follows raises.
    ''' </summary>
    Public Sub InitializeCmdArea()
        CmdArea(0) = _cmdArea_0
        CmdArea(1) = _cmdArea_1
    End Sub
    ''' <summary>
    ''' CboFields_TextChanged relies on these two entries to hand typed changes to
    ''' CboFields_SelectedIndexChanged.
    ''' </summary>
    Public Sub InitializeCboFields()
        CboFields(0) = _cboFields_0
        CboFields(1) = _cboFields_1
    End Sub
    ''' <summary>
    ''' Indexes run from 0 to 6, so TxtFields needs at least seven elements. The six boxes stored
    ''' here are the ones wired to the TextChanged, Enter and Leave handlers below.
    ''' </summary>
    Public Sub InitializeTxtFields()
        TxtFields(6) = _txtFields_6
        TxtFields(5) = _txtFields_5
        TxtFields(2) = _txtFields_2
        TxtFields(3) = _txtFields_3
        TxtFields(4) = _txtFields_4
        TxtFields(1) = Nothing
        TxtFields(0) = _txtFields_0
    End Sub
    ''' <summary>
    ''' Indexes reach 20, so LblLabels needs at least 21 elements. Indexes 11, 12 and 15 get nothing
    ''' here. UserControl_Load hides index 10 in some edit modes.
    ''' </summary>
    Public Sub InitializeLblLabels()
        LblLabels(6) = _lblLabels_6
        LblLabels(20) = _lblLabels_20
        LblLabels(13) = _lblLabels_13
        LblLabels(18) = _lblLabels_18
        LblLabels(19) = _lblLabels_19
        LblLabels(16) = _lblLabels_16
        LblLabels(17) = _lblLabels_17
        LblLabels(10) = _lblLabels_10
        LblLabels(14) = _lblLabels_14
        LblLabels(9) = _lblLabels_9
        LblLabels(8) = _lblLabels_8
        LblLabels(0) = _lblLabels_0
        LblLabels(1) = _lblLabels_1
        LblLabels(2) = _lblLabels_2
        LblLabels(7) = _lblLabels_7
        LblLabels(5) = _lblLabels_5
        LblLabels(4) = _lblLabels_4
        LblLabels(3) = _lblLabels_3
    End Sub
    ''' <summary>
    ''' Entries 0 to 8 are filled in order. UserControl_Load hides index 3, and RolloverYear clears
    ''' index 1 after a successful copy.
    ''' </summary>
    Public Sub InitializeChkCheckboxes()
        ChkCheckboxes(0) = _chkCheckboxes_0
        ChkCheckboxes(1) = _chkCheckboxes_1
        ChkCheckboxes(2) = _chkCheckboxes_2
        ChkCheckboxes(3) = _chkCheckboxes_3
        ChkCheckboxes(4) = _chkCheckboxes_4
        ChkCheckboxes(5) = _chkCheckboxes_5
        ChkCheckboxes(6) = _chkCheckboxes_6
        ChkCheckboxes(7) = _chkCheckboxes_7
        ChkCheckboxes(8) = _chkCheckboxes_8
    End Sub
    ''' <summary>
    ''' Only eight slots are filled, up to index 21, so TxtArea needs at least 22 elements.
    ''' </summary>
    Public Sub InitializeTxtArea()
        TxtArea(11) = _txtArea_11
        TxtArea(10) = _txtArea_10
        TxtArea(21) = _txtArea_21
        TxtArea(18) = _txtArea_18
        TxtArea(7) = _txtArea_7
        TxtArea(3) = _txtArea_3
        TxtArea(5) = _txtArea_5
        TxtArea(16) = _txtArea_16
    End Sub
    Public Sub InitializeOptActual()
        OptActual(1) = _optActual_1
        OptActual(0) = _optActual_0
    End Sub
    Public Sub InitializeFmeCover()
        FmeCover(3) = _fmeCover_3
        FmeCover(2) = _fmeCover_2
        FmeCover(1) = _fmeCover_1
        FmeCover(0) = _fmeCover_0
    End Sub
    Public Sub InitializeLine1()
        Line1(1) = _Line1_1
        Line1(0) = _Line1_0
    End Sub
    ''' <summary>
    ''' Index 0 is the option scalarFunction tests before it offers the scaler dialog.
    ''' </summary>
    Public Sub InitializeOptPhysFinancial()
        OptPhysFinancial(0) = _optPhysFinancial_0
        OptPhysFinancial(1) = _optPhysFinancial_1
    End Sub
    ''' <summary>
    ''' Index 5 is the frame whose Enabled state CmdLock_Click passes to toggleLocked. doRollover
    ''' also hides this frame while it runs.
    ''' </summary>
    Public Sub InitializeFraFrames()
        FraFrames(4) = _fraFrames_4
        FraFrames(2) = _fraFrames_2
        FraFrames(1) = _fraFrames_1
        FraFrames(0) = _fraFrames_0
        FraFrames(5) = _fraFrames_5
    End Sub
#End Region

#Region "Events"
#End Region

#Region "Combo Boxes"
    ' --------------------------------------------------------------------------------
    ' Procedure: CboCFYearStart_SelectedIndexChanged
    ' 
    ' Description: A Change in value of the combo box has been made.
    '              The current record being edited is now considered as requiring a save.
    ' --------------------------------------------------------------------------------
    Private Sub CboCFYearStart_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCFYearStart.SelectedIndexChanged
        ' mbLoading is set while code fills the fields, so those changes neither mark the record
        ' dirty nor notify the host. Otherwise, mbChangeFlag marks the record as needing a save
        ' and AfterEdit tells the host that an edit happened.
        If mbLoading Then Exit Sub
        '
        mbChangeFlag = True
        RaiseEvent AfterEdit(Me, Nothing)
    End Sub

    ' --------------------------------------------------------------------------------
    ' Procedure: CboOperator_TextChanged
    ' 
    ' Description: A Change in value in the combo box has been made.
    ' --------------------------------------------------------------------------------
    Private Sub CboOperator_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboOperator.TextChanged
        ' Both CboOperator handlers notify the host but leave mbChangeFlag as it is.
        If mbLoading Then Exit Sub

        RaiseEvent AfterEdit(Me, Nothing)
    End Sub

    ' --------------------------------------------------------------------------------
    ' Procedure: CboOperator_SelectedIndexChanged
    ' 
    ' Description: A Change in value in the combo box has been made.
    ' --------------------------------------------------------------------------------
    Private Sub CboOperator_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboOperator.SelectedIndexChanged
        If mbLoading Then Exit Sub

        RaiseEvent AfterEdit(Me, Nothing)
    End Sub

    Private Sub CboFields_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cboFields_0.TextChanged, _cboFields_1.TextChanged
        ' The index is found before the mbLoading test. Typed text is then handed to
        ' CboFields_SelectedIndexChanged, so editing the text behaves like picking an item.
        Dim index = Array.IndexOf(CboFields, eventSender)
        If mbLoading Then Exit Sub

        CboFields_SelectedIndexChanged(CboFields(index), New System.EventArgs())
    End Sub
#End Region

#Region "Check Boxes"
    ' --------------------------------------------------------------------------------
    ' Procedure: optActual_Click
    ' 
    ' Description: This button is the consequence of many similar buttons, it is an Actual radiobutton.
    ' --------------------------------------------------------------------------------
    Private Sub OptActual_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optActual_1.CheckedChanged, _optActual_0.CheckedChanged
        ' CheckedChanged fires for the button being cleared as well as the one being set, so
        ' acting only on the checked one gives a single AfterEdit per switch. eventSender is
        ' late-bound here, which Option Strict Off allows.
        If eventSender.Checked Then
            On Error GoTo OptActual_Click_Error
            If mbLoading Then Exit Sub

            mbChangeFlag = True
            RaiseEvent AfterEdit(Me, Nothing)
        End If

OptActual_Click_Exit:
        Exit Sub
OptActual_Click_Error:
        ' Each handler in this file with an error label resets the cursor, logs through
        ' RecordError and leaves through its exit label.
        Cursor.Current = Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & _
                   "Source: optActual_Click" & Err.Source, MsgBoxStyle.Critical)
        Resume OptActual_Click_Exit
    End Sub

    ' --------------------------------------------------------------------------------
    ' Procedure: optPhysFinancial_Click
    ' 
    ' Description: This button is the consequence of many similar buttons, it is an Physical/Financial radiobutton.
    ' --------------------------------------------------------------------------------
    Private Sub OptPhysFinancial_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optPhysFinancial_0.CheckedChanged, _optPhysFinancial_1.CheckedChanged
        ' After the checked and loading filters, a set mbAlreadyChecked swallows exactly one
        ' change: the flag is cleared and nothing is reported.
        If Not eventSender.Checked Then Exit Sub
        If mbLoading Then Exit Sub
        If mbAlreadyChecked Then
            mbAlreadyChecked = False
            Exit Sub
        End If

        mbChangeFlag = True
        RaiseEvent AfterEdit(Me, Nothing)
        ' Clearing the flag after AfterEdit discards any value set while the AfterEdit handlers
        ' ran.
        mbAlreadyChecked = False
    End Sub
#End Region

#Region "Text Boxes"
    ' --------------------------------------------------------------------------------
    ' Procedure: txtFields_LostFocus
    ' 
    ' Description: Custom for very specific text boxes.
    ' --------------------------------------------------------------------------------
    Private Sub UpYear_ValueChanged(eventSender As Object, eventArgs As EventArgs) Handles UpYear.ValueChanged
        ' This follows the combo handlers: changes made under mbLoading are ignored.
        If mbLoading Then Exit Sub

        mbChangeFlag = True
        RaiseEvent AfterEdit(Me, Nothing)
    End Sub

    Private Sub UpYear_Leave(sender As Object, e As EventArgs) Handles UpYear.Leave
        On Error GoTo UpYear_Leave_Error

        ' A year of 0 is replaced with the current calendar year, and no further checks run.
        If UpYear.Value = 0 Then
            UpYear.Value = Date.Now.Year
            Exit Sub
        End If

        Dim validYear As Double
        ' Value is a Decimal. It is turned into text and must parse as a number in the current
        ' culture, otherwise the current year is used instead.
        If Double.TryParse(CStr(UpYear.Value), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.CurrentCulture.NumberFormat, validYear) Then
            Dim dateReturned As Date
            ' The year is checked by parsing 1 January of it as a date and formatting the result
            ' as four digits: 2023 gives "01/01/2023" and then "2023". If that parse fails, the
            ' fallback text starts with "01/01/". CDec on the next line then raises, and the error
            ' handler logs it while Value stays unchanged.
            Dim CurrentYear = CStr((If(Date.TryParse("01/01/" & UpYear.Value, dateReturned), dateReturned.ToString("yyyy"), "01/01/" & UpYear.Value)))
            ' Setting Value to a different number raises ValueChanged, which marks the record
            ' changed unless mbLoading is set.
            UpYear.Value = CDec(CurrentYear)
        Else
            UpYear.Value = Date.Now.Year
        End If

UpYear_Leave_Exit:
        Exit Sub
UpYear_Leave_Error:
        Cursor.Current = Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & _
                   "Source: txtFields_LostFocus " & Err.Source, MsgBoxStyle.Critical)
        Resume UpYear_Leave_Exit
    End Sub

    ''' <summary>
    ''' Any text change to the six wired boxes outside loading marks the record dirty and notifies
    ''' the host.
    ''' </summary>
    Private Sub TxtFields_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtFields_6.TextChanged, _txtFields_5.TextChanged, _txtFields_2.TextChanged, _txtFields_3.TextChanged, _txtFields_4.TextChanged, _txtFields_0.TextChanged
        If mbLoading Then Exit Sub

        mbChangeFlag = True
        RaiseEvent AfterEdit(Me, Nothing)
    End Sub

    Private Sub TxtFields_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtFields_6.Enter, _txtFields_5.Enter, _txtFields_2.Enter, _txtFields_3.Enter, _txtFields_4.Enter, _txtFields_0.Enter
        ' There is no error handler here. A sender missing from TxtFields gives index -1, and the
        ' exception reaches the caller.
        Dim index = Array.IndexOf(TxtFields, eventSender)
        ElriDor.ClsGlobal.Seltext(TxtFields(index))
    End Sub

    Private Sub TxtFields_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtFields_6.Leave, _txtFields_5.Leave, _txtFields_2.Leave, _txtFields_3.Leave, _txtFields_4.Leave, _txtFields_0.Leave
        Dim index = Array.IndexOf(TxtFields, eventSender)
        On Error GoTo TxtFields_LostFocus_Error

        ' Year normalisation applies only to the box at index 1. Every other box is left
        ' unchanged.
        If index <> 1 Then Exit Sub

        ' An empty box is filled with the current year as four digits.
        If TxtFields(index).Text = "" Then
            TxtFields(index).Text = Date.Now.ToString("yyyy")
        Else
            Dim validYear As Double
            If Double.TryParse(TxtFields(index).Text, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.CurrentCulture.NumberFormat, validYear) Then
                Dim dateReturned As Date
                ' This is the same date test as in UpYear_Leave, but here the fallback text is
                ' written into the box. For example, "99999" parses as a number, fails as a date
                ' and becomes "01/01/99999". A two-digit entry such as "23" is expanded by the
                ' culture's calendar, giving "2023" under the default Gregorian rule.
                Dim CurrentYear = If(Date.TryParse("01/01/" & TxtFields(index).Text, dateReturned), dateReturned.ToString("yyyy"), "01/01/" & TxtFields(index).Text)
                TxtFields(index).Text = CurrentYear
            Else
                ' Text that is not a number is replaced with the current year.
                TxtFields(index).Text = Date.Now.ToString("yyyy")
            End If
        End If

TxtFields_Exit:
        Exit Sub
TxtFields_LostFocus_Error:
        Cursor.Current = Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & _
                   "Source: txtFields_LostFocus " & Err.Source, MsgBoxStyle.Critical)
        Resume TxtFields_Exit
    End Sub
#End Region

#Region "Command Buttons"

    ' --------------------------------------------------------------------------------
    ' Procedure: CmdChangePassword_Click
    ' 
    ' Description: This button allows the user to change the current Reports password.
    ' --------------------------------------------------------------------------------
    Private Sub CmdChangePassword_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdChangePassword.Click
        On Error GoTo CmdChangePassword_Click_Error

        ' The password change itself happens in the host's ChangePassword handler. Exceptions
        ' thrown by that handler come back through RaiseEvent and are logged here.
        RaiseEvent ChangePassword(Me, Nothing)

CmdChangePassword_Click_Exit:
        Exit Sub
CmdChangePassword_Click_Error:
        Cursor.Current = Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & _
                   " YearControl" & " - Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume CmdChangePassword_Click_Exit
    End Sub

    ' --------------------------------------------------------------------------------
    ' Procedure: CmdLock_Click
    ' 
    ' Description: This Command Button causes the relevant options to be Enabled/Disabled depending on whether the Lock Command Button is clicked.
    '              Checks whether password is correct.
    ' --------------------------------------------------------------------------------
    Private Sub CmdLock_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdLock.Click
        ' The button is disabled first so it cannot be clicked again while the password is
        ' checked. toggleLocked receives frame 5's current Enabled state and runs only when
        ' validatePassword returns True. The TextChanged call afterwards re-enables the button
        ' only if the typed password still matches.
        CmdLock.Enabled = False
        Cursor.Current = Cursors.WaitCursor
        If validatePassword() Then toggleLocked(FraFrames(5).Enabled)
        TxtPassword_TextChanged(TxtPassword, New System.EventArgs())
        Cursor.Current = Cursors.Default
    End Sub

    ' --------------------------------------------------------------------------------
    ' Procedure: TxtPassword_TextChanged
    ' 
    ' Description: If the current password entered is correct, enable the lock button, other wise disable it.
    ' --------------------------------------------------------------------------------
    Private Sub TxtPassword_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPassword.TextChanged
        On Error GoTo TxtPassword_TextChanged_Error

        ' With no recordset loaded, the lock button stays disabled.
        If mADOrs Is Nothing Then
            CmdLock.Enabled = False
            Exit Sub
        End If


        ' EOF means there is no current record, so there is no password to compare and the button
        ' is disabled.
        If Not mADOrs.EOF Then
            ' Concatenating "" turns a null PasswordS1 into an empty string, so an empty
            ' TxtPassword then enables the button.
            If TxtPassword.Text = mADOrs.Fields("PasswordS1").Value & "" Then
                CmdLock.Enabled = True
                Exit Sub
            End If
        End If

        CmdLock.Enabled = False

TxtPassword_TextChanged_Exit:
        Exit Sub
TxtPassword_TextChanged_Error:
        Cursor.Current = Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & _
                   "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume TxtPassword_TextChanged_Exit
    End Sub
#End Region

#Region "User Control"
    ' --------------------------------------------------------------------------------
    ' Procedure: UserControl_Load
    ' 
    ' Description: Make some changes to the calculations options page.
    ' --------------------------------------------------------------------------------
    Private Sub UserControl_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo UserControl_Show_Error

        ' In emNone and emModeFunctional modes, checkbox 3, label 10 and text box 5 are hidden.
        ' This code reads the control arrays, so the Initialize methods must have run before Load.
        If mEditMode = ElriDor.ClsGlobal.EmEditMode.emNone Or mEditMode = ElriDor.ClsGlobal.EmEditMode.emModeFunctional Then
            ChkCheckboxes(3).Visible = False
            LblLabels(10).Visible = False
            TxtFields(5).Visible = False
        End If

        ' Captions are translated after the visibility changes, and hidden controls are translated
        ' too.
        TranslateFormText()

UserControl_Show_Exit:
        Exit Sub
UserControl_Show_Error:
        Cursor.Current = Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & _
                   "Source: UserControl_Show " & Err.Source, MsgBoxStyle.Critical)
        Resume UserControl_Show_Exit

    End Sub
    ''' <summary>
    ''' Each caption is sent through TranslateIfNecessary and replaced by the result. Controls are
    ''' named directly rather than through the arrays, so _lblLabels_21, Label1, LblOther, LblOther2
    ''' and FraLicense are covered even though no control array here holds them. A second call would
    ''' pass the already-translated captions through again.
    ''' </summary>
    Private Sub TranslateFormText()
        _lblLabels_0.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_0.Text)
        _lblLabels_1.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_1.Text)
        _lblLabels_2.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_2.Text)
        _lblLabels_3.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_3.Text)
        _lblLabels_4.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_4.Text)
        _lblLabels_5.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_5.Text)
        _lblLabels_6.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_6.Text)
        _lblLabels_7.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_7.Text)
        _lblLabels_8.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_8.Text)
        _lblLabels_9.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_9.Text)
        _lblLabels_10.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_10.Text)
        _lblLabels_13.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_13.Text)
        _lblLabels_14.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_14.Text)
        _lblLabels_16.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_16.Text)
        _lblLabels_17.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_17.Text)
        _lblLabels_18.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_18.Text)
        _lblLabels_19.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_19.Text)
        _lblLabels_20.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_20.Text)
        _lblLabels_21.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_lblLabels_21.Text)
        Label1.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Label1.Text)
        LblOther.Text = ElriDor.TranslationHelper.TranslateIfNecessary(LblOther.Text)
        LblOther2.Text = ElriDor.TranslationHelper.TranslateIfNecessary(LblOther2.Text)
        FraLicense.Text = ElriDor.TranslationHelper.TranslateIfNecessary(FraLicense.Text)
        _fraFrames_0.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_fraFrames_0.Text)
        _fraFrames_1.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_fraFrames_1.Text)
        _fraFrames_2.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_fraFrames_2.Text)
        _fraFrames_4.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_fraFrames_4.Text)
        _fraFrames_5.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_fraFrames_5.Text)
        _optActual_0.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_optActual_0.Text)
        _optActual_1.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_optActual_1.Text)
        _optPhysFinancial_1.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_optPhysFinancial_1.Text)
        _optPhysFinancial_0.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_optPhysFinancial_0.Text)
        _chkCheckboxes_0.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_chkCheckboxes_0.Text)
        _chkCheckboxes_1.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_chkCheckboxes_1.Text)
        _chkCheckboxes_3.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_chkCheckboxes_3.Text)
        _chkCheckboxes_4.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_chkCheckboxes_4.Text)
        _chkCheckboxes_5.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_chkCheckboxes_5.Text)
        _chkCheckboxes_6.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_chkCheckboxes_6.Text)
        _chkCheckboxes_7.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_chkCheckboxes_7.Text)
        _chkCheckboxes_8.Text = ElriDor.TranslationHelper.TranslateIfNecessary(_chkCheckboxes_8.Text)
    End Sub

#End Region

End Class
