' Checks one form control against a chosen rule and tells the user when the rule fails. The caller
' sets Control and ValidateType, plus SQL for the record checks and optionally Title and Message,
' and then calls Validated. Validated reads the control's text, its date or a grid cell, decides
' pass or fail, and on failure calls Raise. Raise builds the text from the control's Tag, shows a
' message box and moves focus back to the control. Record checks run the SQL either against the
' global ADO connection or through a PelreNor synchronise object. Every accessor saves the current
' cursor and restores it on exit, and errors are logged through RecordError, not raised.
Option Strict Off
Option Explicit On

Imports ADODB
Class ClsValidate
	
	''' <summary>
	''' Prefix placed directly before the generated text in Raise, with no separator added.
	''' </summary>
	Private msMessage As String
	Private msTitle As String
	''' <summary>
	''' Query for both record checks: recordExists treats any returned row as a clash, and the same
	''' text is passed to UserExists.
	''' </summary>
	Private msSQL As String
	''' <summary>
	''' Only positive values are stored; see YearID.
	''' </summary>
	Private mlYearID As Integer
	''' <summary>
	''' Its Tag supplies the field name shown in messages, so Tag must be set before Raise runs or
	''' ToString fails and the error is logged.
	''' </summary>
	Private mobjControl As System.Windows.Forms.Control
	
	Private meValidateType As EnumValidateType
	
	''' <summary>
	''' Values start at 1 and rise by one in declaration order.
	''' </summary>
	Public Enum EnumValidateType
		evtZeroOnly = 1
		evtNonZero
		evtCannotBeBlank
		evtExceedsMaximum
		evtRecordAlreadyExists
		evtRecordAlreadyExistsOnServer
		evtNonNegative
		evtTextTooLong
		evtIllegalCharacter
		evtZeroPreferred
	End Enum
	
	''' <summary>
	''' Used both for the length test in Validated and for the limit quoted in the Raise message.
	''' </summary>
	Private Const MAX_TEXT_FIELD_LENGTH As Integer = 50

	''' <summary>
	''' Every accessor follows the same pattern: save the cursor, do the work, and on error set the
	''' default cursor, log, then resume at CleanUp, which puts the saved cursor back.
	''' </summary>
	Public Property Control() As System.Windows.Forms.Control
		Get
			On Error GoTo FailedGet

			Dim objOldCursor As System.Windows.Forms.Cursor
			objOldCursor = System.Windows.Forms.Cursor.Current


			Control = mobjControl
CleanUp:
			System.Windows.Forms.Cursor.Current = objOldCursor
			Exit Property

FailedGet:
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Resume CleanUp
			Resume Next
		End Get
		Set(ByVal value As System.Windows.Forms.Control)
			On Error GoTo FailedLet

			Dim objOldCursor As System.Windows.Forms.Cursor
			objOldCursor = System.Windows.Forms.Cursor.Current

			mobjControl = value
CleanUp:
			System.Windows.Forms.Cursor.Current = objOldCursor
			Exit Property

FailedLet:

			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Resume CleanUp
			Resume Next
		End Set
	End Property

	Public Property Message() As String
		Get
			On Error GoTo FailedGet

			Dim objOldCursor As System.Windows.Forms.Cursor
			objOldCursor = System.Windows.Forms.Cursor.Current

			Message = msMessage
CleanUp:
			System.Windows.Forms.Cursor.Current = objOldCursor
			Exit Property

FailedGet:
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

			ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Resume CleanUp
			Resume Next
		End Get
		Set(ByVal value As String)
			On Error GoTo FailedLet

			Dim objOldCursor As System.Windows.Forms.Cursor
			objOldCursor = System.Windows.Forms.Cursor.Current
			msMessage = value
CleanUp:
			System.Windows.Forms.Cursor.Current = objOldCursor
			Exit Property

FailedLet:
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Resume CleanUp
			Resume Next
		End Set
	End Property

	''' <summary>
	''' Chooses the branch taken in both Validated and Raise, so set it before calling either.
	''' </summary>
	Public Property ValidateType() As EnumValidateType
		Get
			On Error GoTo FailedGet

			Dim objOldCursor As System.Windows.Forms.Cursor
			objOldCursor = System.Windows.Forms.Cursor.Current
			ValidateType = meValidateType
CleanUp:
			System.Windows.Forms.Cursor.Current = objOldCursor
			Exit Property

FailedGet:
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Resume CleanUp
			Resume Next
		End Get
		Set(ByVal value As EnumValidateType)
			On Error GoTo FailedLet

			Dim objOldCursor As System.Windows.Forms.Cursor
			objOldCursor = System.Windows.Forms.Cursor.Current
			meValidateType = value
CleanUp:
			System.Windows.Forms.Cursor.Current = objOldCursor
			Exit Property

FailedLet:
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Resume CleanUp
			Resume Next
		End Set
	End Property

	Public Property Title() As String
		Get
			On Error GoTo FailedGet

			Dim objOldCursor As System.Windows.Forms.Cursor
			objOldCursor = System.Windows.Forms.Cursor.Current
			Title = msTitle
CleanUp:
			System.Windows.Forms.Cursor.Current = objOldCursor
			Exit Property

FailedGet:
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

			ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Resume CleanUp
			Resume Next
		End Get
		Set(ByVal value As String)
			On Error GoTo FailedLet

			Dim objOldCursor As System.Windows.Forms.Cursor
			objOldCursor = System.Windows.Forms.Cursor.Current
			msTitle = value
CleanUp:
			System.Windows.Forms.Cursor.Current = objOldCursor
			Exit Property

FailedLet:
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Resume CleanUp
			Resume Next
		End Set
	End Property

	Public Property SQL() As String
		Get
			On Error GoTo FailedGet

			Dim objOldCursor As System.Windows.Forms.Cursor
			objOldCursor = System.Windows.Forms.Cursor.Current
			SQL = msSQL
CleanUp:
			System.Windows.Forms.Cursor.Current = objOldCursor
			Exit Property

FailedGet:

			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Resume CleanUp
			Resume Next
		End Get
		Set(ByVal value As String)
			On Error GoTo FailedLet

			Dim objOldCursor As System.Windows.Forms.Cursor
			objOldCursor = System.Windows.Forms.Cursor.Current
			msSQL = value
CleanUp:
			System.Windows.Forms.Cursor.Current = objOldCursor
			Exit Property

FailedLet:

			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Resume CleanUp
			Resume Next
		End Set
	End Property

	''' <summary>
	''' Zero or negative values are ignored, so the field keeps its previous value, starting at 0.
	''' </summary>
	Public Property YearID() As Integer
		Get
			YearID = mlYearID
		End Get
		Set(ByVal Value As Integer)
			If Value > 0 Then
				mlYearID = Value
			End If
		End Set
	End Property
	
	''' <summary>
	''' Returns the message box result; if building or showing the message fails, the error is
	''' logged and the default DialogResult.None is returned.
	''' </summary>
	Public Function Raise() As System.Windows.Forms.DialogResult
		Dim msgtype As MsgBoxStyle
		On Error GoTo FailedRaise

		Dim objOldCursor As System.Windows.Forms.Cursor
		objOldCursor = System.Windows.Forms.Cursor.Current

		Dim sMessage As String
		sMessage = ""
		
		' A type with no case here leaves the text empty and msgtype 0, which is OkOnly with no
		' icon.
		Select Case ValidateType
			Case EnumValidateType.evtZeroOnly
				sMessage = "'" & mobjControl.Tag.ToString.Trim & "' must be zero."
				msgtype = MsgBoxStyle.Exclamation
			Case EnumValidateType.evtZeroPreferred
				sMessage = "'" & mobjControl.Tag.ToString.Trim & "' should be zero. Click Ok to correct this now, Or Click Cancel to continue."
				' The flags add up to 1 + 16 + 32 = 49, giving Ok and Cancel buttons; Validated
				' reads the button the user picked.
				msgtype = MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question
			Case EnumValidateType.evtNonZero
				sMessage = "'" & mobjControl.Tag.ToString.Trim & "' cannot be zero."
				msgtype = MsgBoxStyle.Exclamation
			Case EnumValidateType.evtCannotBeBlank
				sMessage = "'" & mobjControl.Tag.ToString.Trim & "' cannot be blank."
				msgtype = MsgBoxStyle.Exclamation
			Case EnumValidateType.evtRecordAlreadyExists
				sMessage = "This " & mobjControl.Tag.ToString.Trim & " already exists. Please create a unique name."
				msgtype = MsgBoxStyle.Exclamation
			Case EnumValidateType.evtRecordAlreadyExistsOnServer
				sMessage = "Another user has already chosen this " & mobjControl.Tag.ToString.Trim & ". Please create a unique name."
				msgtype = MsgBoxStyle.Exclamation
			Case EnumValidateType.evtExceedsMaximum
				sMessage = "'" & mobjControl.Tag.ToString.Trim & "' exceeds the maximum allowed."
				msgtype = MsgBoxStyle.Exclamation
			Case EnumValidateType.evtNonNegative
				sMessage = "'" & mobjControl.Tag.ToString.Trim & "' cannot be negative."
				msgtype = MsgBoxStyle.Exclamation
			Case EnumValidateType.evtTextTooLong
				sMessage = "'" & mobjControl.Tag.ToString.Trim & "' can only be " & MAX_TEXT_FIELD_LENGTH & " characters long."
				msgtype = MsgBoxStyle.Exclamation
			Case EnumValidateType.evtIllegalCharacter
				sMessage = "'" & mobjControl.Tag.ToString.Trim & "' can only contain text or numbers (ie no spaces or illegal characters - &,/,% etc)."
				msgtype = MsgBoxStyle.Exclamation
		End Select

		
		' MsgBox returns a MsgBoxResult, which converts to DialogResult under Option Strict Off;
		' Ok and Cancel have the values 1 and 2 in both types.
		Raise = MsgBox(msMessage & sMessage, msgtype, msTitle)
		
		' Focus is moved only to a control that can take it, so the user is returned to the field
		' that failed.
		If mobjControl.Enabled And mobjControl.Visible Then
			mobjControl.Focus()
		End If
		
CleanUp:
		System.Windows.Forms.Cursor.Current = objOldCursor
		Exit Function

FailedRaise:
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume CleanUp
		Resume Next
	End Function
	
	''' <summary>
	''' Returns True when the control passes the rule for ValidateType. The row argument is used
	''' only by the grid checks, which read column 19 of that row. Any error is logged and leaves
	''' the result False.
	''' </summary>
	Public Function Validated(Optional ByRef row As Integer = 0) As Boolean
		On Error GoTo FailedValidated

		Dim objOldCursor As System.Windows.Forms.Cursor
		objOldCursor = System.Windows.Forms.Cursor.Current
		
		Select Case ValidateType
			Case EnumValidateType.evtZeroOnly
				' The match is on the exact runtime type name, so a derived grid class would skip
				' this check and pass.
				If mobjControl.GetType().Name = "C1FlexGridClassic" Then
					' Val reads the leading number of the formatted cell text, so "12abc" gives 12
					' and non-numeric text gives 0, which passes.
					If Val(UpgradeSupport.ElriDorclsGlobal_definst.FixedFormat((CType(mobjControl, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).TextMatrix(row, 19)))) <> 0 Then
						Raise()
						Validated = False
						Exit Function
					End If
				End If
			Case EnumValidateType.evtZeroPreferred
				If mobjControl.GetType().Name = "C1FlexGridClassic" Then
					If Val(UpgradeSupport.ElriDorclsGlobal_definst.FixedFormat((CType(mobjControl, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).TextMatrix(row, 19)))) <> 0 Then
						' A non-zero value prompts the user. Cancel means continue, so it returns
						' True; Ok means correct it now, so it returns False.
						Validated = (Raise() = System.Windows.Forms.DialogResult.Cancel)
						Exit Function
					End If
				End If
			Case EnumValidateType.evtCannotBeBlank
				If mobjControl.GetType().Name = "DateTimePicker" Then
					' A date picker counts as blank only when its value equals Date.MinValue.
					If CType(mobjControl, DateTimePicker).Value = Date.MinValue Then
						Raise()
						Validated = False
						Exit Function
					End If
				Else
					' Text made only of spaces counts as blank after Trim.
					If mobjControl.Text.Trim = "" Then
						Raise()
						Validated = False
						Exit Function
					End If
				End If
			Case EnumValidateType.evtNonZero
				' Val gives 0 for "0.00" and also for non-numeric text such as "abc", so both
				' fail.
				If Val(mobjControl.Text) = 0 Then
					Raise()
					Validated = False
					Exit Function
				End If
			Case EnumValidateType.evtRecordAlreadyExists
				If recordExists() Then
					Raise()
					Validated = False
					Exit Function
				End If
			Case EnumValidateType.evtRecordAlreadyExistsOnServer
				' -1 fails without a message and 1 fails with one. Any other value passes,
				' including the 0 left when recordExistsOnServer hits an error.
				Select Case recordExistsOnServer()
					Case -1
						Validated = False
						Exit Function
					Case 1
						Raise()
						Validated = False
						Exit Function
				End Select
			Case EnumValidateType.evtExceedsMaximum
				If mobjControl.GetType().Name = "C1FlexGridClassic" Then
					' Only values above 1 fail: 1 passes and 1.5 fails.
					If Val(UpgradeSupport.ElriDorclsGlobal_definst.FixedFormat((CType(mobjControl, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).TextMatrix(row, 19)))) > 1 Then
						Raise()
						Validated = False
						Exit Function
					End If
				Else
					'shouldn't be here !
					Raise()
					' Any control other than the grid always fails this rule.
					Validated = False
					Exit Function
				End If

			Case EnumValidateType.evtNonNegative
				If Val(mobjControl.Text) < 0 Then
					Raise()

					Validated = False
					Exit Function
				End If
			Case EnumValidateType.evtTextTooLong
				' Len counts characters, so 50 passes and 51 fails.
				If Len(mobjControl.Text) > MAX_TEXT_FIELD_LENGTH Then
					Raise()

					Validated = False
					Exit Function
				End If
			Case EnumValidateType.evtIllegalCharacter
				Dim i As Integer
				' Each character is checked by its code, and the first one outside 0-9, A-Z or a-z
				' fails the check. Empty text skips the loop and passes.
				For i = 1 To Len(mobjControl.Text)
					Select Case Asc(Mid(mobjControl.Text, i, 1))
						Case 48 To 57, 65 To 90, 97 To 122 'Acceptable characters are 0-9, A-Z and a-z
						Case Else
							Raise()
							Validated = False
							Exit Function
					End Select
				Next i
		End Select
		
		' Reached when no branch exited early, including types with no case above.
		Validated = True
		
CleanUp:
		System.Windows.Forms.Cursor.Current = objOldCursor
		Exit Function
FailedValidated:
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume CleanUp
		Resume Next
	End Function
	
	''' <summary>
	''' Opens SQL on the global ADO connection and returns True when at least one row comes back. On
	''' error it logs and returns False, which counts as no clash.
	''' </summary>
	Private Function recordExists() As Boolean
		On Error GoTo FailedrecordExists

		Dim objOldCursor As System.Windows.Forms.Cursor
		objOldCursor = System.Windows.Forms.Cursor.Current
		
		Dim rs As Recordset
		rs = New Recordset
		
		rs.Open(SQL, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn)
		
		recordExists = Not rs.EOF

CleanUp:
		' The state check is needed because Open may have failed, leaving the recordset not open.
		If Not rs Is Nothing Then
			If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
		End If
		rs = Nothing
		System.Windows.Forms.Cursor.Current = objOldCursor
		
		Exit Function
FailedrecordExists: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume CleanUp
		Resume Next
	End Function
	
	''' <summary>
	''' Passes the connection string, SQL, application folder and title, and the global status and
	''' progress bars to UserExists, whose result Validated reads as -1, 1 or other.
	''' </summary>
	Private Function recordExistsOnServer() As Integer
		
		On Error GoTo FailedrecordExistsOnServer

		Dim objOldCursor As System.Windows.Forms.Cursor
		objOldCursor = System.Windows.Forms.Cursor.Current

		Dim objSynchronise As PelreNor.ClsSynchronise
		objSynchronise = New PelreNor.ClsSynchronise(UpgradeSupport.ElriDorclsGlobal_definst)
		objSynchronise.ParentForm(FrmMain)

		recordExistsOnServer = objSynchronise.UserExists(UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.ConnectionString, SQL, My.Application.Info.DirectoryPath, My.Application.Info.Title, UpgradeSupport.ElriDorclsGlobal_definst.StatusBar, UpgradeSupport.ElriDorclsGlobal_definst.ProgressBar)
		
		
		' Static data is unloaded and then reloaded after every server check, whatever result
		' UserExists returned.
		UpgradeSupport.ElriDorclsGlobal_definst.UnloadStaticData()
		UpgradeSupport.ElriDorclsGlobal_definst.LoadStaticData()
		
		objSynchronise = Nothing
CleanUp:
		System.Windows.Forms.Cursor.Current = objOldCursor
		
		Exit Function
FailedrecordExistsOnServer: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume CleanUp
		Resume Next
	End Function

	''' <summary>
	''' The control is left as Nothing, so Control must be set before Validated or Raise, or their
	''' first use of it ends in a logged error.
	''' </summary>
	Public Sub New()
		MyBase.New()
		
		msMessage = ""
		msTitle = ""
		msSQL = ""
		mlYearID = 0
		
	End Sub
End Class
