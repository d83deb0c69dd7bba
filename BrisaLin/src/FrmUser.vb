Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports ElriDor
Imports ElriDor.ClsGlobal
Imports PelreNor
''' <summary>
''' Lets a user create, edit, pick or delete a farmer/client record in the User_ table through a
''' single ADODB recordset held by the form. Setting Mode sets the caption and which controls are
''' enabled, and for a new record it calls LoadRecord, which opens the recordset and fills the
''' controls. The change handlers set mbEdited only while mbLoading is false, so text filled in by
''' code does not count as an edit. OK runs Validate_Renamed, then save, then closes the form and
''' raises Updated. Each handler sends errors to RecordError and resumes at a label that restores
''' the saved cursor.
''' </summary>
Friend Class FrmUser
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Backing value for CardMode; in this form it is only stored and returned.
	''' </summary>
	Private mbCardMode As Boolean
	''' <summary>
	''' Backing value for Id. LoadRecord sets it, and save uses it to delete the user's mapping
	''' rows.
	''' </summary>
	Private mlID As Integer
	''' <summary>
	''' True while LoadRecord or initialisation fills controls, so the change handlers do not mark
	''' the record as edited.
	''' </summary>
	Private mbLoading As Boolean
	''' <summary>
	''' save writes the control values into the recordset only when this is true.
	''' </summary>
	Private mbEdited As Boolean
	''' <summary>
	''' Recordset over User_ shared by LoadRecord, Validate_Renamed (duplicate check for new users)
	''' and save, and dropped when the form closes.
	''' </summary>
	Private mADOrs As ADODB.Recordset
	''' <summary>
	''' Backing value for Mode. It decides the caption, the enabled controls, which validation runs
	''' and whether save writes or deletes.
	''' </summary>
	Private mEditMode As Global.ElriDor.ClsGlobal.emEditMode
	''' <summary>
	''' Guards the Resize and TextChanged handlers; nothing in this form assigns it.
	''' </summary>
	Private isInitializingComponent As Boolean
	
	''' <summary>
	''' Indexes into the TxtFields control array, so the order must match the array: full name 0,
	''' email 1, phone 2, card number 3, expiry 4.
	''' </summary>
	Private Enum eFields
		efldFullname
		efldEmailaddress
		efldPhone
		efldCardNumber
		efldCardExpiry
		''' <summary>
		''' Alias for the last index, used as the upper bound of loops over every text field.
		''' </summary>
		eFldLast = efldCardExpiry
	End Enum
	
	
	''' <summary>
	''' Raised after a successful OK, once the form has been closed.
	''' </summary>
	Public Event Updated()
	
	Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
		Dispose(True)
	End Sub
	
	Private Sub ChkRemember_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkRemember.CheckStateChanged
		' This assigns rather than ORs, so a change made during loading sets the flag back to
		' False, and any later user change sets it to True.
		mbEdited = Not mbLoading
	End Sub
	
	Private Sub ChkRememberCardDetails_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkRememberCardDetails.CheckStateChanged
		On Error GoTo ErrorHandler
		
		Dim Ocursor As System.Windows.Forms.Cursor
		Ocursor = Me.Cursor
		
		' The frame is shown only when the box is checked; showCreditCardDetails also recomputes
		' the form height.
		Call showCreditCardDetails(ChkRememberCardDetails.CheckState = CheckState.Checked)
		
SubExit: 
		Me.Cursor = Ocursor
		Exit Sub
		
ErrorHandler: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume SubExit
	End Sub
	
	Private Sub CmdChangePassword_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdChangePassword.Click
		On Error GoTo ErrorHandler
		
		Dim Ocursor As System.Windows.Forms.Cursor
		Ocursor = Me.Cursor
		
		Dim frm As New FrmChangePassword
		
		With frm
			' The dialog starts with the current password; TxtPassword is replaced only when the
			' dialog reports OK, so cancelling keeps the old value.
			.Password = TxtPassword.Text
			
			Call VB6.ShowForm(frm, VB6.FormShowConstants.Modal, Me)
			
			If .OK = True Then
				TxtPassword.Text = .Password
			End If
		End With

SubExit: 
		Me.Cursor = Ocursor
		Exit Sub
		
ErrorHandler: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume SubExit
	End Sub
	
	''' <summary>
	''' Runs with mbLoading set and a wait cursor. It creates the recordset, matches the card frame
	''' to its checkbox, locks the inputs in delete mode and applies help text. It reads Mode, so
	''' the controls are locked only if Mode is already emDelete when this runs.
	''' </summary>
	Private Sub Form_Initialize_Renamed()
		On Error GoTo ErrorHandler
		
		Dim Ocursor As System.Windows.Forms.Cursor
		Ocursor = Me.Cursor
		mbLoading = True
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		
		' LoadRecord opens this same object, so a record load must come after this assignment to
		' be kept.
		mADOrs = New ADODB.Recordset
		
		Me.CardMode = False
		
		' Calls the checkbox handler directly so frame visibility and form height match the
		' checkbox's initial state.
		Call ChkRememberCardDetails_CheckStateChanged(Me.ChkRememberCardDetails, New System.EventArgs())
		
		If Mode = ClsGlobal.emEditMode.emDelete Then
			Call editableMode(False)
		End If
		
		ElriDorclsGlobal_definst.SetHelpText(Me, ToolTip1, ElriDor.TranslationHelper.GetEnglishSpanishTranslations())
		
		Me.Cursor = System.Windows.Forms.Cursors.Default
		
SubExit: 
		' Cleared at the exit label, so loading also ends after an error.
		mbLoading = False
		Me.Cursor = Ocursor
		
		Exit Sub
		
ErrorHandler: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume SubExit
	End Sub
	
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
		On Error GoTo ErrorHandler
		
		Dim Ocursor As System.Windows.Forms.Cursor
		Ocursor = Me.Cursor
		
		Call Me.Close()
		
SubExit: 
		Me.Cursor = Ocursor
		Exit Sub
		
ErrorHandler: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume SubExit
	End Sub
	
	Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
		On Error GoTo ErrorHandler
		
		Dim Ocursor As System.Windows.Forms.Cursor
		Ocursor = Me.Cursor
		
		' Returns False when any check fails or when the user declines a delete.
		If Validate_Renamed() = True Then
			If Mode = ClsGlobal.emEditMode.emNew Then
				' A new user must go through the password dialog before saving; the text it leaves
				' in TxtPassword is what save writes.
				Call CmdChangePassword_Click(Me.CmdChangePassword, New System.EventArgs())
			End If
			
			Call save()
			
			' save traps its own errors, so Close and Updated still run even when saving reports
			' an error.
			Call Me.Close()
			
			RaiseEvent Updated()
		End If
		
SubExit: 
		Me.Cursor = Ocursor
		Exit Sub
		
ErrorHandler: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume SubExit
	End Sub
	
	''' <summary>
	''' In delete mode this only asks for confirmation, with No as the default. Otherwise it runs
	''' the checks in order: blanks, length, illegal characters, then duplicates locally and on the
	''' server. It jumps to Endit at the first failure, and the result is bvalidated, which becomes
	''' True only after every check passes.
	''' </summary>
	Private Function Validate_Renamed() As Boolean
		On Error GoTo ErrorHandler
		
		Dim Ocursor As System.Windows.Forms.Cursor
		Ocursor = Me.Cursor
		
		Dim ofrmAdmin As clsValidate
		Dim i As Integer
		Dim bvalidated As Boolean
		
		bvalidated = False
		' Each check sets ValidateType and Control, then reads Validated.
		ofrmAdmin = New clsValidate
		
		
		If Mode = ClsGlobal.emEditMode.emDelete Then
			Validate_Renamed = (MessageBox.Show(ElriDor.TranslationHelper.TranslateIfNecessary("Delete this Farmer/Client and all Farms and Years belonging to them ?"), ElriDor.TranslationHelper.TranslateIfNecessary("Delete"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes)
			Exit Function
		Else
			With ofrmAdmin
				.Title = "Edit BrisaLin Farmer/Client"
				
				
				.ValidateType = clsValidate.EnumValidateType.evtCannotBeBlank
				.Control = TxtUserName
				If .Validated = False Then GoTo Endit
				
				' Email and phone are skipped, so of indexes 0 to 2 only the full name (0) must be
				' filled in.
				For i = 0 To 2
					If i <> eFields.efldEmailaddress And i <> eFields.efldPhone Then
						.Control = TxtFields(i)
						If .Validated = False Then GoTo Endit
					End If
				Next 
				
                ' Card number and expiry are required only when card details are to be remembered.
                If ChkRememberCardDetails.CheckState = CheckState.Checked Then
                    For i = eFields.efldCardNumber To eFields.efldCardExpiry
                        .Control = TxtFields(i)
                        If .Validated = False Then GoTo Endit
                    Next i
                End If

                .ValidateType = clsValidate.EnumValidateType.evtTextTooLong
                ' Length is checked on all five fields whether or not the card frame is shown,
                ' then on the username.
                For i = 0 To eFields.eFldLast
                    .Control = TxtFields(i)
                    If .Validated = False Then GoTo Endit
                Next

				.Control = TxtUserName
				If .Validated = False Then GoTo Endit
				
				.ValidateType = clsValidate.EnumValidateType.evtIllegalCharacter
				.Control = TxtUserName
				If .Validated = False Then GoTo Endit
				
				' Check if the record is already on the database (or this client already in the client list)....
				If mEditMode = ClsGlobal.emEditMode.emNew Or mEditMode = ClsGlobal.emEditMode.emClientChoose Then

                    ' Check Locally
                    .ValidateType = clsValidate.EnumValidateType.evtRecordAlreadyExists
                    ' For a new user this opens the shared recordset if needed and looks for the
                    ' name. If Find finds no match it leaves EOF true; the recordset is then
                    ' requeried and a blank row appended, and save fills that row later.
                    If Mode = ClsGlobal.emEditMode.emNew Then
                        If mADOrs.State <> ADODB.ObjectStateEnum.adStateOpen Then
                            mADOrs.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
                            mADOrs.Open()
                        End If

                        ' The name goes through BuildSQLString before being placed inside the
                        ' single quotes of the Find criterion.
                        mADOrs.Find("UserName = '" & ElriDor.ClsGlobal.BuildSQLString(TxtUserName.Text) & "'")

                        If mADOrs.EOF Then
                            mADOrs.Requery()
                            mADOrs.AddNew()
                        End If
                    End If


                    .Control = TxtUserName
                    .SQL = "Select * From [User_] Where Username = '" & ElriDor.ClsGlobal.BuildSQLString(TxtUserName.Text.Trim) & "'"

                    If .Validated = False Then GoTo Endit


                    ' Check Remotely
                    .ValidateType = clsValidate.EnumValidateType.evtRecordAlreadyExistsOnServer
                    ' For the server check, SQL holds only the quoted username, not a full query.
                    .SQL = "'" & TxtUserName.Text & "'"


                    ' The licence agreement is shown for new users only. If gbCancelLicense is set
                    ' afterwards, validation fails before the server check.
                    If Mode <> ClsGlobal.emEditMode.emClientChoose Then
                        Call displayLicense()
                    End If


                    If gbCancelLicense Then
                        Validate_Renamed = False
                        GoTo Endit
                    End If

                    If .Validated = False Then
                        Validate_Renamed = False
                        GoTo Endit
                    End If
                End If
				
				
			End With
			bvalidated = True
		End If
		
' Reached on success, on failure and from the error handler, so the result always comes from
' bvalidated.
Endit: 
		'UPGRADE_NOTE: Object ofrmAdmin may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
		ofrmAdmin = Nothing
		
		Validate_Renamed = bvalidated
		Exit Function
SubExit: 
		Me.Cursor = Ocursor
		Exit Function
		
ErrorHandler: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		' An error therefore makes validation return False.
		Resume Endit
	End Function
	
	Private Shared Function displayLicense() As Boolean
		FrmLicenseAgree.ShowDialog()
	End Function
	
	
	''' <summary>
	''' Shows or hides the card frame, then reruns the resize logic so the form height follows.
	''' </summary>
	Private Sub showCreditCardDetails(Optional ByVal bshow As Boolean = True)
		On Error GoTo ErrorHandler
		
		Dim Ocursor As System.Windows.Forms.Cursor
		Ocursor = Me.Cursor
		
		
		FraCreditCard.Visible = bshow
		
		Call frmUser_Resize(Me, New System.EventArgs())
		
SubExit: 
		Me.Cursor = Ocursor
		Exit Sub
		
ErrorHandler: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume SubExit
	End Sub
	
	''' <summary>
	''' Height is built from control positions. For example, with FraUser.Top 8, FraCreditCard.Top
	''' 200, FraCreditCard.Height 80 and CmdOK.Height 25, the form is 8+200+80+100 = 388 with the
	''' frame shown and 8+200+75 = 283 with it hidden.
	''' </summary>
	Private Sub frmUser_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If isInitializingComponent Then Exit Sub


        On Error GoTo ErrorHandler

        Dim Ocursor As System.Windows.Forms.Cursor
        Ocursor = Me.Cursor


        If FraCreditCard.Visible = True Then
            Me.Height = FraUser.Top + FraCreditCard.Top + FraCreditCard.Height + 4 * Me.CmdOK.Height
        Else
            Me.Height = FraUser.Top + FraCreditCard.Top + 3 * Me.CmdOK.Height
        End If


        ' The user frame fills the client area except two button heights, and the buttons sit 7
        ' pixels below it.
        FraUser.Height = Me.ClientRectangle.Height - 2 * Me.CmdOK.Height

        ' Places the picture just under the phone field (index 2).
        Picture1.Top = TxtFields(2).Top + TxtFields(2).Height + 7 ' text boxes
        CmdOK.Top = FraUser.Top + FraUser.Height + 7

        Me.CmdCancel.Top = Me.CmdOK.Top
        Me.CmdChangePassword.Top = Me.CmdOK.Top

SubExit:
        Me.Cursor = Ocursor

        Exit Sub
ErrorHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume SubExit
    End Sub
	
	Public Property CardMode() As Boolean
		Get
			On Error GoTo ErrorHandler
			
			Dim Ocursor As System.Windows.Forms.Cursor
			Ocursor = Me.Cursor
			
			CardMode = mbCardMode
			
SubExit: 
			Me.Cursor = Ocursor
			Exit Property
			
ErrorHandler: 
			Me.Cursor = System.Windows.Forms.Cursors.Default
			RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Resume SubExit
		End Get
		Set(ByVal Value As Boolean)
			On Error GoTo ErrorHandler
			
			Dim Ocursor As System.Windows.Forms.Cursor
			Ocursor = Me.Cursor
			
			mbCardMode = Value
			
SubExit: 
			Me.Cursor = Ocursor
			Exit Property
			
ErrorHandler: 
			Me.Cursor = System.Windows.Forms.Cursors.Default
			RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Resume SubExit
		End Set
	End Property
	''' <summary>
	''' LoadRecord sets this; when deleting, save uses it to remove the user's mapping rows.
	''' </summary>
	Public Property Id() As Integer
		Get
			On Error GoTo ErrorHandler
			
			Dim Ocursor As System.Windows.Forms.Cursor
			Ocursor = Me.Cursor
			
			Id = mlID
			
SubExit: 
			Me.Cursor = Ocursor
			Exit Property
			
ErrorHandler: 
			Me.Cursor = System.Windows.Forms.Cursors.Default
			RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Resume SubExit
		End Get
		Set(ByVal Value As Integer)
			On Error GoTo ErrorHandler
			
			Dim Ocursor As System.Windows.Forms.Cursor
			Ocursor = Me.Cursor
			
			mlID = Value
			
SubExit: 
			Me.Cursor = Ocursor
			Exit Property
			
ErrorHandler: 
			Me.Cursor = System.Windows.Forms.Cursors.Default
			RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Resume SubExit
		End Set
	End Property
	''' <summary>
	''' The setter sets the caption and which controls are enabled. Only emNew loads a record here;
	''' for the other modes the record comes from a separate call to the public LoadRecord.
	''' </summary>
	Public Property Mode() As Global.ElriDor.ClsGlobal.EmEditMode
		Get
			On Error GoTo ErrorHandler
			
			Dim Ocursor As System.Windows.Forms.Cursor
			Ocursor = Me.Cursor
			
			Mode = mEditMode
			
SubExit: 
			Me.Cursor = Ocursor
			Exit Property
			
ErrorHandler: 
			Me.Cursor = System.Windows.Forms.Cursors.Default
			RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Resume SubExit
		End Get
		Set(ByVal Value As Global.ElriDor.ClsGlobal.EmEditMode)
			On Error GoTo ErrorHandler
			
			Dim Ocursor As System.Windows.Forms.Cursor
			Ocursor = Me.Cursor
			
			mEditMode = Value
			
			
			Select Case mEditMode
				Case ClsGlobal.emEditMode.emNew
					Me.Text = "New"
					
					' In new mode LoadRecord disables and hides CmdChangePassword; the lines below
					' enable it again but it stays hidden.
					Call LoadRecord(0)
					Me.FraUser.Enabled = True
                    Me.CmdChangePassword.Enabled = True

                Case ClsGlobal.emEditMode.emEdit
                    Me.Text = "Edit"

                    Me.FraUser.Enabled = True
                    ' The username cannot be changed while editing.
                    Me.TxtUserName.Enabled = False
                    Me.CmdChangePassword.Enabled = True

                Case ClsGlobal.emEditMode.emClientChoose
                    Me.Text = "BenchmarkIT Clients"

                    Me.FraUser.Enabled = True
                    Me.TxtUserName.Enabled = True
                    Me.CmdChangePassword.Enabled = True
				Case ClsGlobal.emEditMode.emDelete
					Me.Text = "Delete"
                    Me.CmdChangePassword.Enabled = False
					Me.FraUser.Enabled = False
					Me.CmdChangePassword.Enabled = False

					' The OK button becomes Delete..., and Validate_Renamed then asks for
					' confirmation.
					Me.CmdOK.Text = ElriDor.TranslationHelper.TranslateIfNecessary("Delete...")
			End Select
			
			' The mode word gets a suffix before translation, e.g. "Edit" becomes "Edit
			' Farmer/Client".
			Me.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.Text & " Farmer/Client")


SubExit: 
			Me.Cursor = Ocursor
			Exit Property
			
ErrorHandler: 
			Me.Cursor = System.Windows.Forms.Cursors.Default
			RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Resume SubExit
		End Set
	End Property
	''' <summary>
	''' Opens the recordset if it is closed, then either deletes the current row with its mapping
	''' rows or, if edited, copies the controls into the current row. It always finishes with
	''' UpdateBatch.
	''' </summary>
	Private Sub save()
		On Error GoTo ErrorHandler
		
		Dim Ocursor As System.Windows.Forms.Cursor
		Ocursor = Me.Cursor
		
		With mADOrs
			' A closed recordset is opened on the global connection, and in new mode a row is
			' appended for the values below.
			If .State = ADODB.ObjectStateEnum.adStateClosed Then
				.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
				.Open()
				
				If Mode = ClsGlobal.emEditMode.emNew Then
					Call .AddNew()
				End If
			End If
			
			If Mode = ClsGlobal.emEditMode.emDelete Then
				' Deletes only when positioned on a record. The mapping rows are removed with a
				' separate statement keyed on mlID.
				If .EOF = False Then
					Call .Delete(ADODB.AffectEnum.adAffectCurrent)

                    Call ElriDorclsGlobal_definst.ADOGlobalConn.Execute("Delete * From User_AcclipseClientMapping where userID = " & CStr(mlID))
                End If
			Else
				If mbEdited = True Then
                    ' If the recordset cannot be updated, a message is shown and both the field
                    ' writes and UpdateBatch are skipped.
                    If .Supports(ADODB.CursorOptionEnum.adUpdate) = False Then MessageBox.Show("Can not update", Application.ProductName) : GoTo SubExit

                    .Fields("Username").Value = TxtUserName.Text
                    .Fields("Fullname").Value = TxtFields(0).Text
                    .Fields("Email").Value = TxtFields(1).Text
                    .Fields("Phone").Value = TxtFields(2).Text
                    .Fields("Password").Value = TxtPassword.Text
                    ' CBool of a CheckState gives False for Unchecked (0) and True for Checked (1)
                    ' or Indeterminate (2).
                    .Fields("Remember").Value = CBool(Me.ChkRemember.CheckState)
                    .Fields("RememberCard").Value = CBool(Me.ChkRememberCardDetails.CheckState)
                    .Fields("Modified").Value = ElriDorclsGlobal_definst.GetServerTime

                    ' When card details are not remembered, the stored card values are blanked, so
                    ' unchecking erases them on save.
                    If CBool(.Fields("RememberCard").Value) = True Then
                        .Fields("CardName").Value = Me.CboCardName.Text
                        .Fields("CardNumber").Value = Me.TxtFields(eFields.efldCardNumber).Text
                        .Fields("CardExpiry").Value = Me.TxtFields(eFields.efldCardExpiry).Text
                    Else
                        .Fields("CardName").Value = ""
                        .Fields("CardNumber").Value = ""
                        .Fields("CardExpiry").Value = ""
                    End If
                End If
			End If
			
			' Runs even when nothing was edited.
			Call .UpdateBatch(ADODB.AffectEnum.adAffectAll)
		End With

SubExit: 
		Me.Cursor = Ocursor
		Exit Sub
		
ErrorHandler: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume SubExit
	End Sub
	
	''' <summary>
	''' Closed is also handled by ReleaseResources; this handler only drops the recordset reference.
	''' </summary>
	Private Sub frmUser_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
		On Error GoTo ErrorHandler
		
		Dim Ocursor As System.Windows.Forms.Cursor
		Ocursor = Me.Cursor

		mADOrs = Nothing
		
SubExit: 
		Me.Cursor = Ocursor
		Exit Sub
		
ErrorHandler: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume SubExit
	End Sub
	
	''' <summary>
	''' One handler serves all five text fields.
	''' </summary>
	Private Sub TxtFields_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtFields_1.TextChanged, _txtFields_0.TextChanged, _txtFields_2.TextChanged, _txtFields_3.TextChanged, _txtFields_4.TextChanged
        If isInitializingComponent Then Exit Sub
		mbEdited = Not mbLoading
	End Sub
	
	Private Sub TxtFields_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtFields_1.Enter, _txtFields_0.Enter, _txtFields_2.Enter, _txtFields_3.Enter, _txtFields_4.Enter
		' The index of the field that raised the event, found by its position in TxtFields.
		Dim Index As Integer = System.Array.IndexOf(TxtFields, eventSender)
		On Error GoTo ErrorHandler
		
		Dim Ocursor As System.Windows.Forms.Cursor
		Ocursor = Me.Cursor
		
		Call ClsGlobal.Seltext(TxtFields(Index))
		
SubExit: 
		Me.Cursor = Ocursor
		Exit Sub
		
ErrorHandler: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume SubExit
	End Sub
	
	''' <summary>
	''' Filters typed characters. The phone field accepts digits, period, parentheses, plus, space,
	''' backspace and enter. Card fields go through NumericKey. A result of 0 marks the key handled,
	''' which drops it.
	''' </summary>
	Private Sub TxtFields_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtFields_1.KeyPress, _txtFields_0.KeyPress, _txtFields_2.KeyPress, _txtFields_3.KeyPress, _txtFields_4.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Index As Integer = System.Array.IndexOf(TxtFields, eventSender)
		On Error GoTo ErrorHandler
		
		Dim Ocursor As System.Windows.Forms.Cursor
		Ocursor = Me.Cursor
		
		Select Case Index
			Case eFields.efldPhone
				If Index <> eFields.efldPhone Then GoTo loopExit
				Select Case KeyAscii
					' Keys.Back, Return and Space are compared as character codes 8, 13 and 32.
					' For example, typing "a" (97) here gives 0 and the key is dropped.
					Case Asc("0") To Asc("9"), Asc("."), System.Windows.Forms.Keys.Back, System.Windows.Forms.Keys.Return, Asc("("), Asc(")"), Asc("+"), System.Windows.Forms.Keys.Space
					Case Else
						KeyAscii = 0
						GoTo loopExit
				End Select
			Case eFields.efldCardNumber, eFields.efldCardExpiry
				KeyAscii = ClsGlobal.NumericKey(KeyAscii)
		End Select
		
loopExit: 
		Me.Cursor = Ocursor
		' On this path only suppression takes effect; a nonzero code is not written back to
		' KeyChar.
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
		
		Exit Sub
ErrorHandler: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume loopExit
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
	End Sub
	
	''' <summary>
	''' Opens all of User_ with a dynamic, optimistic cursor. A new user gets default settings;
	''' otherwise the row is filtered by id and copied into the controls. mbLoading stays true
	''' throughout, so none of this counts as an edit.
	''' </summary>
	Public Sub LoadRecord(ByVal lid As Integer)
		On Error GoTo ErrorHandler
		
		Dim Ocursor As System.Windows.Forms.Cursor
		Ocursor = Me.Cursor
		
		mbLoading = True
		
		Me.Id = lid
		
		With mADOrs
			.Open("Select * From User_", ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, ADODB.CommandTypeEnum.adCmdText)
			
			If Mode = ClsGlobal.emEditMode.emNew Then
				CmdChangePassword.Enabled = False
				CmdChangePassword.Visible = False
				
				ChkRemember.CheckState = System.Windows.Forms.CheckState.Checked
			Else
				' If no row matches, reading Fields raises an error that goes to ErrorHandler, and
				' the remaining controls stay unfilled.
				.Filter = " id = " & CStr(lid)

                TxtUserName.Text = CStr(.Fields("Username").Value)
                ' Appending an empty string turns a Null field into empty text.
                TxtFields(eFields.efldFullname).Text = .Fields("Fullname").Value & ""
                TxtFields(eFields.efldEmailaddress).Text = .Fields("Email").Value & ""
                TxtFields(eFields.efldPhone).Text = .Fields("Phone").Value & ""
                TxtPassword.Text = .Fields("Password").Value & ""
                ChkRemember.Checked = CBool(.Fields("Remember").Value)
                ChkRememberCardDetails.Checked = CBool(.Fields("RememberCard").Value)

                ' The card name is matched only when a card number is stored. If several combo
                ' items match, the last one stays selected.
                If Convert.IsDBNull(.Fields("CardNumber").Value) = False Then
                    Dim rCounter As Integer
                    For rCounter = 0 To CboCardName.Items.Count - 1
                        If VB6.GetItemString(CboCardName, rCounter) = .Fields("CardName").Value Then
                            CboCardName.SelectedIndex = rCounter
                        End If
                    Next rCounter
                End If

                ' Show Credit Card details.
                TxtFields(eFields.efldCardNumber).Text = .Fields("CardNumber").Value & ""
                TxtFields(eFields.efldCardExpiry).Text = .Fields("CardExpiry").Value & ""
            End If
		End With

        ' Params will tell us to pre-populate the login fields:
        If Mode = ElriDor.ClsGlobal.EmEditMode.emClientChoose Then
            ' In client-choose mode the password dialog opens straight after loading.
            CmdChangePassword_Click(Me.CmdChangePassword, New System.EventArgs())
        End If


        TranslateTextIfNecessary()

SubExit:
        mbLoading = False
        Me.Cursor = Ocursor
        Exit Sub
        
ErrorHandler: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume SubExit
	End Sub
	
    ''' <summary>
    ''' Passes each caption on the form through TranslateIfNecessary. LoadRecord calls it after the
    ''' controls are filled.
    ''' </summary>
    Private Sub TranslateTextIfNecessary()
        Me.FraUser.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.FraUser.Text)
        Me.FraCreditCard.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.FraCreditCard.Text)
        Me._lblLabels_5.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me._lblLabels_5.Text)
        Me._lblLabels_3.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me._lblLabels_3.Text)
        Me._lblLabels_2.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me._lblLabels_2.Text)
        Me.ChkRemember.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.ChkRemember.Text)
        Me.ChkRememberCardDetails.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.ChkRememberCardDetails.Text)
        Me._lblLabels_1.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me._lblLabels_1.Text)
        Me._lblLabels_0.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me._lblLabels_0.Text)
        Me._lblLabels_4.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me._lblLabels_4.Text)
        Me._lblLabels_6.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me._lblLabels_6.Text)
        Me._lblLabels_7.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me._lblLabels_7.Text)
        Me.CmdChangePassword.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.CmdChangePassword.Text)
        Me.CmdCancel.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.CmdCancel.Text)
        Me.CmdOK.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.CmdOK.Text)
        Me.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.Text)
    End Sub
	
	Private Sub TxtPassword_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPassword.TextChanged
        If isInitializingComponent Then Exit Sub
		mbEdited = Not mbLoading
	End Sub
	
	Private Sub TxtUserName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtUserName.TextChanged
        If isInitializingComponent Then Exit Sub
		mbEdited = Not mbLoading
	End Sub
	
	Private Sub TxtUserName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtUserName.Enter
		On Error GoTo ErrorHandler
		
		Dim Ocursor As System.Windows.Forms.Cursor
		Ocursor = Me.Cursor
		
        Call ClsGlobal.Seltext(TxtUserName)
		
SubExit: 
		Me.Cursor = Ocursor
		Exit Sub
		
ErrorHandler: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume SubExit
	End Sub
	
	
	''' <summary>
	''' Enables or disables the inputs, and gives the text fields the window colour when enabled or
	''' the menu colour when not. The password box and buttons are left unchanged.
	''' </summary>
	Private Sub editableMode(ByVal benable As Boolean)
		On Error GoTo ErrorHandler
		
		Dim Ocursor As System.Windows.Forms.Cursor
		Ocursor = Me.Cursor
		
		
		Dim i As Integer
		
		Me.TxtUserName.Enabled = benable
		
		For i = 0 To TxtFields.Length - 1
			TxtFields(i).Enabled = benable
			TxtFields(i).BackColor = If(benable = True, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Menu)
		Next 
		
		Me.ChkRemember.Enabled = benable
		Me.ChkRememberCardDetails.Enabled = benable
		Me.CboCardName.Enabled = benable
		
SubExit: 
		Me.Cursor = Ocursor
		Exit Sub
		
ErrorHandler: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
		RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume SubExit
	End Sub
End Class
