Option Strict Off
Option Explicit On
Imports ElriDor
''' <summary>
''' Create, edit or delete one Farm: its name, its Farmer/Client, locale, location, franchise and
''' consultant. Set Mode, then LoadRecord (edit and delete), then ShowDialog.
''' </summary>
Friend Class FrmFarm
	Inherits System.Windows.Forms.Form

	Private mlID As Integer
	''' <summary>
	''' True while code fills the controls, so that Fields_Changed does not count those changes as
	''' user edits.
	''' </summary>
	Private mbLoading As Boolean
	''' <summary>
	''' Set by Fields_Changed. In edit mode, save writes only when this is True.
	''' </summary>
	Private mbEdited As Boolean
	''' <summary>
	''' Opens the whole Farm table with batch-optimistic locking, so changes reach the database only
	''' at UpdateBatch. LoadRecord filters it down to one row, and save and delete work on that
	''' current row.
	''' </summary>
	Private mADOrs As ADODB.Recordset
	Private mEditMode As ClsGlobal.EmEditMode

	''' <summary>
	''' Indexes into TxtFields; the order must match the control array.
	''' </summary>
	Private Enum eFields
		efldName
		efldFranchise
		efldConsultant
	End Enum

	''' <summary>
	''' Indexes into CboFields. The user box holds list items that carry an Id; locale and location
	''' hold plain names.
	''' </summary>
	Private Enum eComboFields
		efldUser
		efldLocale
		efldLocation
	End Enum

	''' <summary>
	''' Raised after a successful OK, once the form has closed.
	''' </summary>
	Public Event Updated()

	Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
		Dispose(True)
	End Sub

	''' <summary>
	''' Opens mADOrs and fills the three boxes with nothing selected; LoadRecord and save both
	''' depend on mADOrs being open.
	''' </summary>
	Private Sub Form_Initialize_Renamed()
		On Error GoTo SufferedErrors
		Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor

		mbLoading = True
		mADOrs = New ADODB.Recordset
		mADOrs.Open("Farm", UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic, ADODB.CommandTypeEnum.adCmdTableDirect)

		fillCombo(eComboFields.efldUser, "Select ID, Fullname From [User_] Order By Fullname", Nothing)
		fillNames(eComboFields.efldLocale, "Select Name From Locale Order By Name", "")
		fillNames(eComboFields.efldLocation, "Select Name From Location Order By Name", "")

ExitHere:
		mbLoading = False
		Me.Cursor = SaveCursorState
		Exit Sub
SufferedErrors:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		' Execution continues after a failed step, so mbLoading is still reset and the cursor
		' restored.
		Resume Next
	End Sub

	''' <summary>
	''' vardefault is passed to FillListbox as the item to select; the first fill passes Nothing.
	''' </summary>
	Private Sub fillCombo(ByVal index As eComboFields, ByVal sSQL As String, ByVal vardefault As Object)
		Dim Rs As New ADODB.Recordset
		Rs.Open(sSQL, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly, ADODB.CommandTypeEnum.adCmdText)
		FillListbox(CboFields(index), Rs, vardefault)
		Rs.Close()
	End Sub

	' Locale and Location are kept by name, so their boxes hold the plain names.
	Private Sub fillNames(ByVal index As eComboFields, ByVal sSQL As String, ByVal sdefault As String)
		Dim Rs As New ADODB.Recordset
		Rs.Open(sSQL, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly, ADODB.CommandTypeEnum.adCmdText)
		' The list is cleared first, so refilling it from LoadRecord does not duplicate the names.
		CboFields(index).Items.Clear()
		Do Until Rs.EOF
			' Appending "" turns a Null name into an empty string.
			CboFields(index).Items.Add(Rs.Fields(0).Value & "")
			Rs.MoveNext()
		Loop
		Rs.Close()
		' IndexOf gives -1 when the default is absent, for example "" or a name no longer in the
		' table, and that leaves nothing selected.
		CboFields(index).SelectedIndex = CboFields(index).Items.IndexOf(sdefault)
	End Sub

	Private Sub FrmFarm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		On Error GoTo SufferedErrors
		Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor

		UpgradeSupport.ElriDorclsGlobal_definst.SetHelpText(Me, ToolTip1, ElriDor.TranslationHelper.GetEnglishSpanishTranslations)
		TranslateTextIfNecessary()
ExitHere:
		Me.Cursor = SaveCursorState
		Exit Sub
SufferedErrors:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume Next
	End Sub

	Private Sub TranslateTextIfNecessary()
		CmdCancel.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdCancel.Text)
		CmdOK.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdOK.Text)
		FraFarm.Text = ElriDor.TranslationHelper.TranslateIfNecessary(FraFarm.Text)
		Dim i As Integer
		For i = 0 To LblLabels.Length - 1
			LblLabels(i).Text = ElriDor.TranslationHelper.TranslateIfNecessary(LblLabels(i).Text)
		Next
	End Sub

	Public Property Id() As Integer
		Get
			Id = mlID
		End Get
		Set(ByVal Value As Integer)
			mlID = Value
		End Set
	End Property

	Public Property Mode() As Global.ElriDor.ClsGlobal.EmEditMode
		Get
			Mode = mEditMode
		End Get
		Set(ByVal Value As Global.ElriDor.ClsGlobal.EmEditMode)
			mEditMode = Value
			' For emNew, LoadRecord(0) sets Id to 0 and skips the filter, so the fields stay
			' blank. For emDelete, the frame is disabled so the shown values cannot change.
			Select Case mEditMode
				Case ClsGlobal.EmEditMode.emNew
					Me.Text = "New"
					Call LoadRecord(0)
				Case ClsGlobal.EmEditMode.emEdit
					Me.Text = "Edit"
				Case ClsGlobal.EmEditMode.emDelete
					Me.Text = "Delete"
					FraFarm.Enabled = False
					Me.CmdOK.Text = "Delete..."
			End Select
			' The whole phrase is translated as one piece, for example "Delete Farm".
			Me.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.Text & " Farm")
		End Set
	End Property

	Public Sub LoadRecord(ByVal lid As Integer)
		On Error GoTo SufferedErrors
		Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor

		mbLoading = True
		Id = lid
		With mADOrs
			If Me.Mode <> ClsGlobal.EmEditMode.emNew Then
				' If no row has this id, the recordset is at EOF and the controls keep whatever
				' they already held.
				.Filter = " id = " & CStr(lid)
				If Not .EOF Then
					TxtFields(eFields.efldName).Text = .Fields("Name").Value & ""
					TxtFields(eFields.efldFranchise).Text = .Fields("Franchise").Value & ""
					TxtFields(eFields.efldConsultant).Text = .Fields("Consultant").Value & ""
					' The user default is the integer UserID. The columns named LocaleID and
					' LocationID hold names, which are matched against the names listed in those
					' boxes.
					fillCombo(eComboFields.efldUser, "Select ID, Fullname From [User_] Order By Fullname", CInt(.Fields("UserID").Value))
					fillNames(eComboFields.efldLocale, "Select Name From Locale Order By Name", .Fields("LocaleID").Value & "")
					fillNames(eComboFields.efldLocation, "Select Name From Location Order By Name", .Fields("LocationID").Value & "")
				End If
			End If
		End With

ExitHere:
		mbLoading = False
		Me.Cursor = SaveCursorState
		Exit Sub
SufferedErrors:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume Next
	End Sub

	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
		Me.Close()
	End Sub

	Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
		On Error GoTo SufferedErrors
		Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor

		' The order is validate, save, close and then raise Updated. save handles its own errors,
		' so the form still closes and raises Updated after save has reported a failure.
		If Validate_Renamed() Then
			save()
			Me.Close()
			RaiseEvent Updated()
		End If
ExitHere:
		Me.Cursor = SaveCursorState
		Exit Sub
SufferedErrors:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		' Jumping to ExitHere restores the saved cursor.
		Resume ExitHere
	End Sub

	Private Function Validate_Renamed() As Boolean
		On Error GoTo SufferedErrors
		Validate_Renamed = False

		' Delete skips the field checks and asks only for confirmation, with No as the default
		' button.
		If Me.Mode = ClsGlobal.EmEditMode.emDelete Then
			Validate_Renamed = (MessageBox.Show(TranslationHelper.TranslateIfNecessary("Delete this Farm and all Years belonging to it ?"), TranslationHelper.TranslateIfNecessary("Delete"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes)
			Exit Function
		End If

		Dim Validator As New ClsValidate
		With Validator
			.Title = "Edit Farm"
			' Name and Farmer/Client must not be blank, then every text box is checked for length.
			' The first failure returns False and the dialog stays open.
			.ValidateType = ClsValidate.EnumValidateType.evtCannotBeBlank
			.Control = TxtFields(eFields.efldName)
			If Not .Validated() Then Exit Function
			.Control = CboFields(eComboFields.efldUser)
			If Not .Validated() Then Exit Function

			.ValidateType = ClsValidate.EnumValidateType.evtTextTooLong
			Dim i As Integer
			For i = 0 To TxtFields.Length - 1
				.Control = TxtFields(i)
				If Not .Validated() Then Exit Function
			Next
		End With

		Validate_Renamed = True
		Exit Function
SufferedErrors:
		ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Validate_Renamed = False
	End Function

	Private Sub save()
		On Error GoTo SufferedErrors
		Dim SaveCursorState As System.Windows.Forms.Cursor = Me.Cursor

		With mADOrs
			If Me.Mode = ClsGlobal.EmEditMode.emDelete Then
				' When the filter matched nothing, there is no current row and nothing is deleted.
				If Not .EOF Then
					.Delete(ADODB.AffectEnum.adAffectCurrent)
					.UpdateBatch()
				End If
			ElseIf mbEdited Or Me.Mode = ClsGlobal.EmEditMode.emNew Then
				If Me.Mode = ClsGlobal.EmEditMode.emNew Then .AddNew()
				' Only the name is trimmed; the other texts are stored as typed.
				.Fields("Name").Value = TxtFields(eFields.efldName).Text.Trim
				' Reads the Id of the list item that fillCombo placed in the user box.
				.Fields("UserID").Value = CType(CboFields(eComboFields.efldUser).SelectedItem, ElriDor.ClsListItem).Id
				.Fields("LocaleID").Value = CboFields(eComboFields.efldLocale).Text
				.Fields("LocationID").Value = CboFields(eComboFields.efldLocation).Text
				.Fields("Franchise").Value = TxtFields(eFields.efldFranchise).Text
				.Fields("Consultant").Value = TxtFields(eFields.efldConsultant).Text
				' The time comes from the server rather than the local clock.
				.Fields("Modified").Value = UpgradeSupport.ElriDorclsGlobal_definst.GetServerTime
				' Sends the pending add or change to the database.
				.UpdateBatch()
			End If
		End With

ExitHere:
		Me.Cursor = SaveCursorState
		Exit Sub
SufferedErrors:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume ExitHere
	End Sub

	Private Sub frmFarm_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
		mADOrs = Nothing
	End Sub

	Private Sub Fields_Changed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtFields_0.TextChanged, _txtFields_1.TextChanged, _txtFields_2.TextChanged, _cboFields_0.SelectedIndexChanged, _cboFields_1.SelectedIndexChanged, _cboFields_2.SelectedIndexChanged
		' Each change overwrites the flag, so a change raised while loading sets it back to False.
		mbEdited = Not mbLoading
	End Sub

	Private Sub TxtFields_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtFields_0.Enter, _txtFields_1.Enter, _txtFields_2.Enter
		' Finds which box raised the event by its position in TxtFields and passes that box to
		' Seltext.
		ClsGlobal.Seltext(Me.TxtFields(Array.IndexOf(Me.TxtFields, eventSender)))
	End Sub
End Class
