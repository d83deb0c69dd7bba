' Runs a dialog that adds, deletes, copies or rolls over one Year record through the year user
' control. The caller sets YearID before Mode, because the Mode setter loads that ID into a shared
' ADO recordset and passes it to the control. OK asks the control to save. For delete and copy it
' then polls the database until the change shows, stores the year name and, outside wizard use,
' refreshes FrmYears and selects the year there. Every close then removes duplicate
' DynamicFieldyear rows for the year, keeping the lowest ID per field.
Option Strict Off
Option Explicit On
Friend Class FrmYearAdd
	
	''' <summary>
	''' Year being worked on. The caller sets it, a successful save or rollover replaces it with the
	''' control's ID, and the closing cleanup uses it as the query parameter.
	''' </summary>
	Private mlYearID As Integer
	Private msYearName As String = ""
	''' <summary>
	''' Defaults to False. Cancel sets it True, and a successful OK or rollover sets it back to
	''' False.
	''' </summary>
	Private mbCancelled As Boolean
	Private mbWizard As Boolean
	''' <summary>
	''' Chosen by the Mode setter. It decides how the record is loaded and whether OK waits for the
	''' database afterwards.
	''' </summary>
	Private mEditMode As ElriDor.ClsGlobal.EmEditMode
    ''' <summary>
    ''' Shared with the control through YearRecord and released when the form closes.
    ''' </summary>
    Private mADOrs As ADODB.Recordset

    Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        Dispose(True)
    End Sub
	
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
		
		mbCancelled = True
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Dim frm As System.Windows.Forms.Form
		' Pushes the unchanged year ID back to the years list, but only while a form named
		' FrmYears is open.
		For Each frm In System.Windows.Forms.Application.OpenForms
			If frm.Name = "FrmYears" Then
                FrmYears.Id = mlYearID
			End If
		Next frm
	End Sub
	
	Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
        ' Any error jumps to L1, which logs it and resumes at L0 so the saved cursor is restored.
        On Error GoTo L1

        Dim wasCursor As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor

		' If the save fails, nothing else runs: DialogResult is not set and the dialog stays open.
		If UcYearControl.SaveRoutine() Then
			If mEditMode = ElriDor.ClsGlobal.EmEditMode.emFullDelete Or mEditMode = ElriDor.ClsGlobal.EmEditMode.emCopy Then
				' chLeave the form until the record has been updated
				delayClosingUntilUpdated(False)
			End If
			If mEditMode = ElriDor.ClsGlobal.EmEditMode.emDelete Then
				'Usualy this is a delete that has not updated the rec so you need to wait
				delayClosingUntilUpdated(True)
			End If


			' Reached only after a successful save, so callers reading Cancelled see False.
			mbCancelled = False
			'UPGRADE_WARNING: Couldn't resolve default property of object UcYearControl.YearName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			msYearName = UcYearControl.YearName

			' Setting DialogResult closes a modal dialog once this handler returns, which triggers
			' the duplicate cleanup in FormClosing.
			Me.DialogResult = System.Windows.Forms.DialogResult.OK
			' In wizard use FrmYears is left alone, and the caller reads YearName and Cancelled
			' instead.
			If Not mbWizard Then
                FrmYears.RefreshGrid(True)
                ' Read back from the control after saving, so a new or copied year's ID replaces
                ' the one passed in.
                mlYearID = UcYearControl.YearID
                FrmYears.Id = mlYearID
			End If

		End If
L0:
        Me.Cursor = wasCursor
		Exit Sub
L1:
        Me.Cursor = Cursors.Default
		ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Resume L0

	End Sub
	
	Private Sub Form_Initialize_Renamed()
        Dim lsSQL As String = ""
		
		' Only new mode creates the recordset here, and the Mode setter's emNew branch opens it.
		' In other modes the setter creates its own recordset.
		If mEditMode = ElriDor.ClsGlobal.EmEditMode.emNew Then
			mADOrs = New ADODB.Recordset
			Dim lsYear As String
			lsYear = CStr(Date.Now.Year)
			'UPGRADE_WARNING: Couldn't resolve default property of object UcYearControl. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			UcYearControl.YearYear = lsYear

		End If
		UcYearControl.Resize_Renamed()

		CmdCancel.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdCancel.Text)
		CmdOK.Text = ElriDor.TranslationHelper.TranslateIfNecessary(CmdOK.Text)
	End Sub
	
	Private Sub frmYearAdd_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Runs on every close, including Cancel. The stored query [Select Dups] takes the year ID
        ' and returns the duplicated rows.
        Dim ADOACom As New ADODB.Command
        Dim ADOARs As ADODB.Recordset
        Dim lsSql As String
        Dim liPrev As Integer
        ADOACom.ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
        ADOACom.CommandText = "[Select Dups]"

        ADOARs = ADOACom.Execute(, New Object() {mlYearID})
        While Not ADOARs.EOF
            ' Compares only with the previous row, so it relies on rows grouped by DynamicFieldID.
            ' For example, rows for fields 5, 5, 7 issue two deletes, one for 5 and one for 7.
            If liPrev <> ADOARs.Fields("DynamicFieldID").Value Then
                ' This removes the extra copies and keeps the first row (lowest ID) of that year and field.
                lsSql = "Delete * from DynamicFieldyear where YearId = " & mlYearID & _
                        " AND DynamicFieldID = " & ADOARs.Fields("DynamicFieldID").Value & _
                        " AND ID > (Select Min(ID) From DynamicFieldyear Where YearId = " & mlYearID & _
                        " AND DynamicFieldID = " & ADOARs.Fields("DynamicFieldID").Value & ")"
                UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.Execute(lsSql)
            End If

            liPrev = ADOARs.Fields("DynamicFieldID").Value
            ADOARs.MoveNext()
        End While
        ADOARs.Close()
    End Sub
	
	Private Sub frmYearAdd_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
		mADOrs = Nothing
	End Sub
	
	''' <summary>
	''' Reopens the Year row on each pass. With True it waits until the row is gone; with False it
	''' waits until the row exists. The loop has no limit, so it returns only once that condition
	''' holds.
	''' </summary>
	Private Sub delayClosingUntilUpdated(ByVal abrecorddeleted As Boolean)
		
		Dim lsSql As String = "Select * From [Year] where ID =" & UcYearControl.YearID
		Dim lRs As New ADODB.Recordset
		Do 
			lRs.Open(lsSql, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockBatchOptimistic)
			
			If abrecorddeleted Then
				If Not lRs.EOF Then
					lRs.Close()
				Else
					Exit Do
				End If
			Else
				If lRs.EOF Then
					lRs.Close()
				Else
					Exit Do
				End If
			End If
		Loop 
		' Closes the recordset left open by Exit Do.
		lRs.Close()
	End Sub
	
	Public WriteOnly Property Mode() As ElriDor.ClsGlobal.EmEditMode
		Set(ByVal Mode_Init As ElriDor.ClsGlobal.EmEditMode)
            ' An error logs and resumes at the next line, so the rest of the setup still runs.
            On Error GoTo L0

            Dim wasCursor As Cursor = Me.Cursor
			Me.Cursor = Cursors.WaitCursor
			Dim lsYearSQL As String = ""
			
			mEditMode = Mode_Init
			
			'UPGRADE_WARNING: Couldn't resolve default property of object mEditMode. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Select Case mEditMode
				Case ElriDor.ClsGlobal.EmEditMode.emNew
					
					Me.Text = "New "
					
					'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					mADOrs.Open("Year", UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
					
					With UcYearControl
						' IsLoading brackets the control setup, and HasChanged is reset so the
						' initial load does not count as an edit.
						.IsLoading = True
						.Mode = ElriDor.ClsGlobal.EmEditMode.emNew
						.YearRecord = mADOrs
						.HasChanged = False
						.IsLoading = False
					End With
					
				Case ElriDor.ClsGlobal.EmEditMode.emDelete
					' Delete, copy and rollover all load the existing row through the
					' Year_WithLicenseType query.
					lsYearSQL = YearSQL(mlYearID)
					
					mADOrs = New ADODB.Recordset
					mADOrs.Open(lsYearSQL, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockBatchOptimistic)
					
					With UcYearControl
						.IsLoading = True
						.Mode = ElriDor.ClsGlobal.EmEditMode.emDelete
						.YearRecord = New ADODB.Recordset
						.YearRecord = mADOrs
						.LoadRecord(mlYearID)
						.IsLoading = False
					End With
					
					Me.Text = "Delete "
					CmdOK.Text = ElriDor.TranslationHelper.TranslateIfNecessary("Delete")
					' Fields become read-only, and OK turns into the confirm button for the
					' delete.
					UcYearControl.Enable = False
					CmdOK.Enabled = True
				Case ElriDor.ClsGlobal.EmEditMode.emCopy
					lsYearSQL = YearSQL(mlYearID)
					
					mADOrs = New ADODB.Recordset
					mADOrs.Open(lsYearSQL, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockBatchOptimistic)
					
					With UcYearControl
						.IsLoading = True
						.Mode = ElriDor.ClsGlobal.EmEditMode.emCopy
						.YearRecord = mADOrs
						.LoadRecord(mlYearID)
						.Synchronised = False
						.IsLoading = False
					End With
					Me.Text = "Copy "
					' OK is enabled when the year's Calculated field is true or the license is
					' full or upgrade-to-full. Otherwise the dialog becomes view-only.
					CmdOK.Enabled = (mADOrs.Fields("Calculated").Value Or UcYearControl.LicenseType = ElriDor.ClsGlobal.Const_FullLicenseText Or UcYearControl.LicenseType = ElriDor.ClsGlobal.Const_UpgradeToFullText)
                    If CmdOK.Enabled Then
                        Me.Text = "Copy "
                        CmdOK.Text = ElriDor.TranslationHelper.TranslateIfNecessary("Copy")
                    Else
                        Me.Text = "You can Copy once the original year is synchronised."
                        CmdOK.Text = ElriDor.TranslationHelper.TranslateIfNecessary("View only")
                    End If
					UcYearControl.Enable = False
				Case ElriDor.ClsGlobal.EmEditMode.emRollOver
					lsYearSQL = YearSQL(mlYearID)
					
					mADOrs = New ADODB.Recordset
					mADOrs.Open(lsYearSQL, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockBatchOptimistic)

					With UcYearControl
						.IsLoading = True
						.Mode = ElriDor.ClsGlobal.EmEditMode.emRollOver
						.YearRecord = mADOrs
						.LoadRecord(mlYearID)
						.Synchronised = False
						.IsLoading = False
					End With

					Me.Text = "Rollover "
					' Same enabling rule as copy.
					CmdOK.Enabled = (mADOrs.Fields("Calculated").Value Or UcYearControl.LicenseType = ElriDor.ClsGlobal.Const_FullLicenseText Or UcYearControl.LicenseType = ElriDor.ClsGlobal.Const_UpgradeToFullText)
                    If CmdOK.Enabled Then
                        Me.Text = "Rollover ..."
                        CmdOK.Text = ElriDor.TranslationHelper.TranslateIfNecessary("Rollover")
                    Else
                        Me.Text = "You can Rollover once the original year is synchronised."
                        CmdOK.Text = ElriDor.TranslationHelper.TranslateIfNecessary("View only")
                    End If
                    UcYearControl.Enable = False

            End Select
			' Trims the trailing space before translating. For example, "New " becomes "New".
			Me.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.Text.Trim)

			Me.Cursor = wasCursor
			
			Exit Property
L0: 
            Me.Cursor = Cursors.Default
			ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Resume Next
		End Set
	End Property

    Public Shared ReadOnly Property YearSQL(ByVal lyearid As Integer) As String
        Get
            ' With ID 12 this returns "Select * From Year_WithLicenseType where [Year].ID =12".
            Return "Select * From Year_WithLicenseType where [Year].ID =" & lyearid
        End Get
    End Property

    Public Property YearID() As Integer
        Get
            Return mlYearID
        End Get
        Set(ByVal Value As Integer)
            mlYearID = Value
        End Set
    End Property
	
    Public WriteOnly Property IsWizard() As Boolean
        Set(ByVal Setting As Boolean)
            mbWizard = Setting
        End Set
    End Property

    Public ReadOnly Property YearName() As String
        Get
            Return msYearName
        End Get
    End Property

    Public ReadOnly Property Cancelled() As Boolean
        Get
            Cancelled = mbCancelled
        End Get
    End Property

    Private Sub ucYearControl_RolloverDone(ByVal Sender As Object, ByVal e As System.EventArgs) Handles UcYearControl.RolloverDone
        ' A completed rollover counts as success. The form is hidden rather than closed, and the
        ' list is refreshed and moved to the year ID now held by the control.
        mbCancelled = False
        Me.Visible = False
        FrmYears.RefreshGrid(True)
        mlYearID = UcYearControl.YearID
        FrmYears.Id = mlYearID
    End Sub
End Class
