Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ElriDor.ClsGlobal
Imports ElriDor.TranslationHelper
Friend Class FrmYears
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' This is the ID of the selected year, which is also the row reselected after every refresh or
	''' sort.
	''' </summary>
	Private mId As Integer
	'Don't set this to "null" -It will prevent a further NULL to be put into the table
	Private msPassword As String = ""
	Private msUsername As String = ""
	''' <summary>
	''' This is True when the selected year's login can be skipped, either because Remember is set
	''' or the password is blank.
	''' </summary>
	Private mbRemember As Boolean
	Private mGrid As ElriDor.ClsGrid
	Private mADOrs As ADODB.Recordset

    ''' <summary>
    ''' This holds the import form, which is kept between imports and can be supplied through
    ''' ImportForm.
    ''' </summary>
    Private mfrmImportForm As FrmImport
    Private mbImportMode As Boolean

    ''' <summary>
    ''' These values are grid column numbers. They follow the field order passed to GetRows in
    ''' RefreshGrid.
    ''' </summary>
    Private Enum eColumns
        eColID = 0
        eColFarmName = 1
        eColFarmerClient = 2
        eColYearName = 3
        eColYear = 4
        eColBudgetActual = 5
        eColModified = 6
        eColLSModified = 7
        eColPassword = 8
        eColRemember = 9
        eColUsername = 10
    End Enum

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The form opens as a child window of the main form, so the main form is shown first.
        Me.MdiParent = My.Forms.FrmMain
        My.Forms.FrmMain.Show()
    End Sub

    Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        ' The form is disposed on close, so a closed instance cannot be shown again.
        Me.Dispose(True)
    End Sub

    '************************************************************************
    '* Procedure: CmdCopy_Click
    '*
    '* Purpose: Call the fram used for Adding - But set to copy mode so just some
    '*	of the fields are loaded
    '*
    '* Inputs:  eventSender (Object) Sender of the event, I.E. me.
    '*          eventArgs (EventArgs) Arguments for the event, most event do no
    '*          use them. Keydown event are one event that use it, to find what
    '*          keys have been pressed.
    '*
    '************************************************************************
    Private Sub CmdCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCopy.Click
		On Error GoTo ErrHand
		Dim frm As New FrmYearAdd
		
		' Copy reads the selected row but asks for no login, unlike Edit and Delete.
		getRecordDetails()
		
		With frm
			.YearID = mId
			.Mode = ElriDor.ClsGlobal.EmEditMode.emCopy
            Call .ShowDialog()
		End With
		
		frm.Close()
		frm = Nothing
		Exit Sub
		
ErrHand: 
		Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError(Str(Err.Number) & vbNewLine & Err.Description & vbNewLine & "Source: cmdCopy_Click" & Err.Source, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    Private Sub CmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDelete.Click
        Dim frm As ElriDor.FrmLogin
        On Error GoTo ErrHand
        Dim frmYear As FrmYearAdd
        frmYear = New FrmYearAdd
        Call getRecordDetails()
        'If not logged in before, make them login now
        If mbRemember = False Then
            frm = New ElriDor.FrmLogin
            frm.UserName(msUsername)
            frm.Password = msPassword
            frm.UserLogin = True
            Call frm.ShowDialog()
            ' When login is cancelled or fails, nothing is deleted.
            If frm.OK = True Then
                If frm.Remember = True Then
                    mbRemember = frm.Remember
                    Dim cmd As New ADODB.Command
                    cmd.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
                    cmd.CommandText = "UPDATE User_ Set Remember=True Where UserName = ?"
                    ' The size is kept at least 1 because ADO rejects a zero-length variable
                    ' string parameter.
                    cmd.Parameters.Append(cmd.CreateParameter("UserName", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(msUsername)), msUsername))
                    Call cmd.Execute()
                    ' The reload shows the new Remember value and reselects the same year before
                    ' the delete dialog opens.
                    Call RefreshGrid(True)
                End If
            Else
                frm.Close()
                Exit Sub
            End If
            frm.Close()
            frm = Nothing
        End If
        With frmYear
            .YearID = mId
            .Mode = ElriDor.ClsGlobal.EmEditMode.emDelete
            Call .ShowDialog()
        End With
        frmYear.Close()
        frmYear = Nothing
        Exit Sub
ErrHand:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError(Str(Err.Number) & vbNewLine & Err.Description & vbNewLine & "Source: cmdDelete_Click" & Err.Source, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    '************************************************************************
    '* Procedure: CmdEdit_click
    '*
    '* Purpose: Changes mouse pointer to an hourglass (wait) then
    '*      activates or opens the selected year for editing.
    '*		(Defaults the mouse back to a pointer)
    '*
    '* Inputs:  eventSender (Object) Sender of the event, I.E. me.
    '*          eventArgs (EventArgs) Arguments for the event, most event do no
    '*          use them. Keydown event are one event that use it, to find what
    '*          keys have been pressed.
    '*
    '************************************************************************
    Private Sub CmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdEdit.Click
        On Error GoTo ErrHand

        Dim oldCursor As Cursor
        oldCursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor
        Dim loadedYear As FrmYear
        Dim loadedForm As Form
        Call getRecordDetails()
        ' Only one FrmYear is kept open. The same year is brought to the front, and a different
        ' year's form is closed before this one is loaded.
        For Each loadedForm In Application.OpenForms
            If loadedForm.Name = "FrmYear" Then
                If CType(loadedForm, FrmYear).YearID = mId Then
                    loadedForm.Activate()
                    ' Jumping to _Return restores the cursor that was saved before the wait cursor
                    ' was set.
                    GoTo _Return
                Else
                    loadedForm.Close()
                    Exit For
                End If
            End If
        Next
        'If not logged in before, make them login now
        If mbRemember = False Then
            Dim frm As ElriDor.FrmLogin
            frm = New ElriDor.FrmLogin
            frm.UserName(msUsername)
            frm.Password = msPassword
            frm.UserLogin = True
            ' The wait cursor is cleared before the login dialog so the user can work in it.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Call frm.ShowDialog()
            If frm.OK = True Then
                If frm.Remember = True Then
                    mbRemember = frm.Remember
                    Dim cmd As New ADODB.Command
                    cmd.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
                    cmd.CommandText = "UPDATE User_ Set Remember=True Where UserName = ?"
                    ' The size is kept at least 1 because ADO rejects a zero-length variable
                    ' string parameter, which an empty username would otherwise produce.
                    cmd.Parameters.Append(cmd.CreateParameter("UserName", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(msUsername)), msUsername))
                    Call cmd.Execute()
                    ' The reload picks up the stored Remember value and reselects mId, so later
                    ' actions on this year skip the login.
                    Call RefreshGrid(True)
                End If
            Else
                frm.Close()
                ' No later step applies when login is cancelled. The cursor was already set back
                ' to the default above.
                Exit Sub
            End If
            frm.Close()
            frm = Nothing

        End If
        loadedYear = New FrmYear

        loadedYear.RefreshTab()
        loadedYear.LoadRecord(mId)

        loadedYear = Nothing
_Return:
        Me.Cursor = oldCursor
        Exit Sub
ErrHand:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call RecordError(Str(Err.Number) & vbNewLine & Err.Description & vbNewLine & "Source: cmdEdit_click" & Err.Source, MsgBoxStyle.Critical)
        GoTo _Return
        Resume Next
    End Sub

    '************************************************************************
    '* Procedure: CmdImport_Click
    '*
    '* Purpose: Call the form used for Importing
    '*
    '* Inputs:  eventSender (Object) Sender of the event, I.E. me.
    '*          eventArgs (EventArgs) Arguments for the event, most event do no
    '*          use them. Keydown event are one event that use it, to find what
    '*          keys have been pressed.
    '*
    '**************************************************************************
    Private Sub CmdImport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdImport.Click
        Call getRecordDetails()

        ' mId is 0 or less when no year row is selected.
        If mId > 0 Then
            Dim rs As New ADODB.Recordset
            Call rs.Open("Select * From [Year] Where Id = " & mId, ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            ' If any of the first four sections is locked, the import is refused before the import
            ' form is created.
            If rs.Fields("LockedS1").Value Or rs.Fields("LockedS2").Value Or rs.Fields("LockedS3").Value Or rs.Fields("LockedS4").Value Then
                MessageBox.Show(ElriDor.TranslationHelper.TranslateIfNecessary("You must unlock the first four sections (Financial, Land & Adjustments, Livestock and Feed) in the Year, before importing..."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Call rs.Close()
                Exit Sub
            End If
            Call rs.Close()
            rs = Nothing
            ' A form passed in through ImportForm is reused. Otherwise a new one is made.
            If mfrmImportForm Is Nothing Then
                mfrmImportForm = New FrmImport
            End If
            mfrmImportForm.YearID = mId
            ' Column 3 is the Year Name column.
            mfrmImportForm.YearName = VsflexYears.TextMatrix(VsflexYears.Row, 3)
            ' This list closes before the import dialog opens. The Closed handler disposes the
            ' form, so only fields are touched after this line.
            Me.Close()
            Me.mbImportMode = False

            Call mfrmImportForm.ShowDialog()
            ' The reference is released so a later import starts with a fresh form.
            mfrmImportForm = Nothing
        Else
            MessageBox.Show(ElriDor.TranslationHelper.TranslateIfNecessary("Please choose a year to import into."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If


    End Sub

    Public Sub CmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdNew.Click
        Dim frm As FrmYearAdd
        Dim oldCursor As Cursor
        On Error GoTo ErrHand

        oldCursor = Me.Cursor

        frm = New FrmYearAdd
        With frm
            .Mode = ElriDor.ClsGlobal.EmEditMode.emNew
            ' The current mId is passed in. Only when the dialog is not cancelled does mId take
            ' the new year's ID.
            .YearID = mId
            .IsWizard = False
            Call .ShowDialog()
            If Not .Cancelled Then
                mId = .YearID
            End If
        End With

        Call frm.Close()
        frm = Nothing

_Return:
        Me.Cursor = oldCursor
        Exit Sub

ErrHand:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError(Str(Err.Number) & vbNewLine & Err.Description & vbNewLine & "Source: cmdNew_Click" & Err.Source, MsgBoxStyle.Critical)
        GoTo _Return
        Resume Next
    End Sub

    '************************************************************************
    '* Procedure: CmdOK_Click
    '*
    '* Purpose: Close the form
    '*
    '* Inputs:  eventSender (Object) Sender of the event, I.E. me.
    '*          eventArgs (EventArgs) Arguments for the event, most event do no
    '*          use them. Keydown event are one event that use it, to find what
    '*          keys have been pressed.
    '*
    '* Calls: frmclose
    '*
    '************************************************************************
    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
        On Error GoTo ErrHand

        mbImportMode = False
        Call Me.Close()
        Exit Sub

ErrHand:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError(Str(Err.Number) & vbNewLine & Err.Description & vbNewLine & "Source: cmdOk_Click" & Err.Source, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    '************************************************************************
    '* Procedure: CmdRollover_Click
    '*
    '* Purpose: Call the form used for Adding - But set to rollover mode
    '*
    '* Inputs:  eventSender (Object) Sender of the event, I.E. me.
    '*          eventArgs (EventArgs) Arguments for the event, most event do no
    '*          use them. Keydown event are one event that use it, to find what
    '*          keys have been pressed.
    '*
    '* Calls: frmYearAdd
    '*      yearid = id
    '************************************************************************
    Private Sub CmdRollover_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdRollover.Click
        On Error GoTo ErrHand

        Dim frm As New FrmYearAdd

        ' Rollover reads the selected row but asks for no login, unlike Edit and Delete.
        getRecordDetails()

        With frm
            .YearID = mId
            .Mode = ElriDor.ClsGlobal.EmEditMode.emRollover
            Call .ShowDialog()
        End With

        frm.Close()
        frm = Nothing
        Exit Sub

ErrHand:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError(Str(Err.Number) & vbNewLine & Err.Description & vbNewLine & "Source: cmdRollover_Click" & Err.Source, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    '************************************************************************
    '* Procedure: frmYears_Enter
    '*
    '* Purpose: Sets Focus to the VsFlexGrid.
    '*
    '* Inputs:  eventSender (Object) Sender of the event, I.E. me.
    '*          eventArgs (EventArgs) Arguments for the event, most event do no
    '*          use them. Keydown event are one event that use it, to find what
    '*          keys have been pressed.
    '*
    '* Calls: vsflexYears.SetFocus
    '*
    '************************************************************************
    Private Sub frmYears_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Enter
        Dim oldCursor As Cursor

        On Error GoTo ErrHand

        oldCursor = Me.Cursor

        VsflexYears.Focus()

_Return:
        Me.Cursor = oldCursor
        Exit Sub

ErrHand:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError(Str(Err.Number) & vbNewLine & Err.Description & vbNewLine & "Source: Form_GotFocus" & Err.Source, MsgBoxStyle.Critical)
        GoTo _Return
        Resume Next
    End Sub

    '************************************************************************
    '* Procedure: frmYears_Load
    '*
    '* Purpose: 1/ Changes the pointer to an hourglass (wait) and sets which
    '*		buttons are visible.
    '*		2/ Loads the grid. (it sets the size and headings)
    '*		3/ Filles it it with values from the query
    '*		4/ Sets the captions to text from the language files
    '*		5/ It then defaults the pointer back to normal
    '*
    '* Inputs:  eventSender (Object) Sender of the event, I.E. me.
    '*          eventArgs (EventArgs) Arguments for the event, most event do no
    '*          use them. Keydown event are one event that use it, to find what
    '*          keys have been pressed.
    '*
    '* Calls: TranslateIfNecessary
    '*
    '************************************************************************
    Private Sub frmYears_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim oldCursor As Cursor
        On Error GoTo ErrHand

        oldCursor = Me.Cursor
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' ImportMode must be set before the form loads, because the button visibility is decided
        ' only here.
        If mbImportMode = True Then
            CmdDelete.Visible = False
            CmdEdit.Visible = False
            CmdImport.Visible = True
        Else
            CmdImport.Visible = False
            CmdDelete.Visible = True
            CmdEdit.Visible = True
        End If

        ' The grid helper and recordset must exist before RefreshGrid and any use of the Id
        ' setter.
        mGrid = New ElriDor.ClsGrid
        mGrid.Grid = VsflexYears
        mADOrs = New ADODB.Recordset

        'Load the form settings from last time
        Call ElriDor.ClsSettings.LoadFormSettings(My.Application.Info.Title, Me, 0, 0, 12000, 8000)

        Call RefreshGrid(False)
        ' The form is shown before Focus, since a control that is not visible cannot take focus.
        Call MyBase.Show()
        VsflexYears.Focus()

        Call TranslateIfNecessary()

        Me.Cursor = System.Windows.Forms.Cursors.Default

_Return:
        Me.Cursor = oldCursor
        Exit Sub

ErrHand:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError(Str(Err.Number) & vbNewLine & Err.Description & vbNewLine & "Source: Form_Load" & Err.Source, MsgBoxStyle.Critical)
        GoTo _Return
        Resume Next
    End Sub

    Private Sub TranslateIfNecessary()
        ' Translate fields on the form
        Me.CmdOK.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.CmdOK.Text)
        Me.CmdRollover.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.CmdRollover.Text)
        Me.CmdCopy.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.CmdCopy.Text)
        Me.CmdDelete.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.CmdDelete.Text)
        Me.CmdEdit.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.CmdEdit.Text)
        Me.CmdNew.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.CmdNew.Text)
        Me.CmdImport.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.CmdImport.Text)

        Me.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.Text)
    End Sub

    '************************************************************************
    '* Procedure: Form_QueryUnload
    '*
    '* Purpose: Saves the form settings and closes the recordset if it is
    '*		open, then restores the mouse pointer.
    '*
    '* Inputs:  eventSender (Object) Sender of the event, I.E. me.
    '*          eventArgs (EventArgs) Arguments for the event, most event do no
    '*          use them. Keydown event are one event that use it, to find what
    '*          keys have been pressed.
    '*
    '************************************************************************
    Private Sub frmYears_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error GoTo ErrHand

        Dim oldCursor As Cursor

        oldCursor = Me.Cursor
        'Save the form settings for next time
        Call ElriDor.ClsSettings.SaveFormSettings(My.Application.Info.Title, Me)

        ' The recordset is closed only if it is open. Closing one that is already closed would
        ' raise an error.
        If (mADOrs Is Nothing) = False Then
            If mADOrs.State = ADODB.ObjectStateEnum.adStateOpen Then
                Call mADOrs.Close()
            End If
        End If
_Return:
        ' This runs on the error path too, so the recordset reference is always released.
        mADOrs = Nothing
        Me.Cursor = oldCursor
        Exit Sub

ErrHand:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError(Str(Err.Number) & vbNewLine & Err.Description & vbNewLine & "Source: Form_QueryUnload" & Err.Source, MsgBoxStyle.Critical)
        GoTo _Return
        Resume Next
    End Sub

    Private Sub frmYears_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        On Error GoTo ErrHand

        mGrid = Nothing
        mADOrs = Nothing
        Exit Sub

ErrHand:
        Me.Cursor = System.Windows.Forms.Cursors.Default

        Call ElriDor.ClsGlobal.RecordError(Str(Err.Number) & vbNewLine & Err.Description & vbNewLine & "Source: cmdOk_Click" & Err.Source, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    '************************************************************************
    '* Procedure: vsflexYears_AfterSort
    '*
    '* Purpose: Save the column and Sort order (ascending/descending)
    '*   Call ChooseRow - Focus goes back to the ID
    '*
    '* Inputs:  eventSender (Object) Sender of the event, I.E. me.
    '*          eventArgs (EventArgs) Arguments for the event, most event do no
    '*          use them. Keydown event are one event that use it, to find what
    '*          keys have been pressed.
    '*
    '* Calls: ChooseRow
    '*
    '************************************************************************
    Private Sub VsflexYears_AfterSort(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.SortColEventArgs) Handles VsflexYears.AfterSort
        On Error GoTo ErrHand

        Dim oldCursor As Cursor

        oldCursor = Me.Cursor
        ' The saved column and order are read back by RefreshGrid, so the sort survives a reload
        ' or a new session.
        Call VB.SaveSetting("BRISALIN", "Settings", Me.Name & "Sort", Str(eventArgs.Col) & ", " & Str(eventArgs.Order))
        ' Sorting moves rows around, so the current year is selected again.
        Call mGrid.ChooseRow(mId)

_Return:
        Me.Cursor = oldCursor
        Exit Sub
ErrHand:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError(Str(Err.Number) & vbNewLine & Err.Description & vbNewLine & "Source: vsFlexYears_AfterSort" & Err.Source, MsgBoxStyle.Critical)
        GoTo _Return
        Resume Next
    End Sub

    '************************************************************************
    '* Procedure: vsFlexYears_AfterUserResize
    '*
    '* Purpose: Saves the layout of the grid
    '*
    '* Inputs:  eventSender (Object) Sender of the event, I.E. me.
    '*          eventArgs (EventArgs) Arguments for the event, most event do no
    '*          use them. Keydown event are one event that use it, to find what
    '*          keys have been pressed.
    '*
    '* Calls: SaveGrid
    '************************************************************************
    Private Sub VsflexYears_AfterUserResize(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles VsflexYears.AfterResizeColumn, VsflexYears.AfterResizeRow
        On Error GoTo ErrHand

        Dim oldCursor As Cursor

        oldCursor = Me.Cursor
        ' This saves the layout that RefreshGrid restores through LoadGrid, before it hides the
        ' ID, Password and Remember columns again.
        Call ElriDor.ClsGlobal.SaveGrid(VsflexYears, "", "")

_Return:
        Me.Cursor = oldCursor
        Exit Sub

ErrHand:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: vsFlexYears_AfterUserResize" & Err.Source, MsgBoxStyle.Critical)
        GoTo _Return
        Resume Next
    End Sub

    '************************************************************************
    '* Procedure: vsflexYears_DblClick
    '*
    '* Purpose: Runs cmdImport_Click in import mode, otherwise cmdEdit_Click,
    '*   if the mouse pointer is not on a heading
    '*
    '* Inputs:  eventSender (Object) Sender of the event, I.E. me.
    '*          eventArgs (EventArgs) Arguments for the event, most event do no
    '*          use them. Keydown event are one event that use it, to find what
    '*          keys have been pressed.
    '*
    '* Calls: cmdEdit
    '*	MouseRow
    '************************************************************************
    Private Sub VsflexYears_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VsflexYears.DoubleClick
        On Error GoTo ErrHand
        Dim oldCursor As Cursor

        ' MouseRow is 0 on the heading row and below 1 outside any row, so those double-clicks are
        ' ignored.
        If VsflexYears.MouseRow < 1 Then Exit Sub

        oldCursor = Me.Cursor

        ' Import mode sends double-clicks to Import instead of Edit, matching which of those
        ' buttons is visible.
        If Me.mbImportMode Then
            Call Me.CmdImport_Click(Me.CmdImport, New EventArgs)
        Else
            Call Me.CmdEdit_Click(Me.CmdEdit, New EventArgs)
        End If

_Return:
        Me.Cursor = oldCursor
        Exit Sub

ErrHand:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError(Str(Err.Number) & vbNewLine & Err.Description & vbNewLine & "Source: vsflexYears_DblClick" & Err.Source, MsgBoxStyle.Critical)
        GoTo _Return
        Resume Next
    End Sub

    Public Sub RefreshGrid(ByVal bsetfocustogrid As Boolean)
        Dim e As System.Globalization.DateTimeFormatInfo
        Dim sSQL As String
        Dim dtFormat As String
        Dim ssSORT As String
        On Error GoTo ErrHand

        Dim oldCursor As Cursor

        Dim tempDate As Date
        Dim blankDate As String

        'Change the cursor
        oldCursor = Me.Cursor
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        'This will return the users dateTime format as a string 
        e = ElriDor.ClsGlobal.ConstFormatProviderForDisplay.DateTimeFormat
        Dim dateString As String = e.ShortDatePattern
        Dim timeString As String
        ' If the long time pattern contains "H" then we can assume it is set up to use 24 hour time by default
        If e.LongTimePattern.Contains("H") Then
            timeString = "HH:mm"
        Else
            timeString = "hh:mm tt"
        End If
        dtFormat = dateString & " " & timeString

        With VsflexYears
            'Set the width of the Grid
            .Cols = 11

            'Load the grid settings from last time
            Call ElriDor.ClsGlobal.LoadGrid(VsflexYears, "", "")
            ' These widths are forced after LoadGrid, so a saved layout can never show the ID,
            ' Password or Remember columns.
            .ColWidth(0) = 0
            .ColWidth(8) = 0
            .ColWidth(9) = 0
            ' This leaves only the heading row, so old rows are dropped before reloading.
            .Rows = 1

            'Set Headings
            .set_TextMatrixFixed(0, 1, ElriDor.TranslationHelper.TranslateIfNecessary("Farm Name"))
            .set_TextMatrixFixed(0, 2, ElriDor.TranslationHelper.TranslateIfNecessary("Farmer/Client"))
            .set_TextMatrixFixed(0, 3, ElriDor.TranslationHelper.TranslateIfNecessary("Year Name"))
            .set_TextMatrixFixed(0, 4, ElriDor.TranslationHelper.TranslateIfNecessary("Year"))
            .set_TextMatrixFixed(0, 5, ElriDor.TranslationHelper.TranslateIfNecessary("Budget/Actual"))
            .set_TextMatrixFixed(0, 6, ElriDor.TranslationHelper.TranslateIfNecessary("Modified"))
            .set_TextMatrixFixed(0, 7, ElriDor.TranslationHelper.TranslateIfNecessary("Last Synch'd"))
            .set_TextMatrixFixed(0, 8, ElriDor.TranslationHelper.TranslateIfNecessary("Password"))
            .set_TextMatrixFixed(0, 9, ElriDor.TranslationHelper.TranslateIfNecessary("Remember"))
            .set_TextMatrixFixed(0, 10, ElriDor.TranslationHelper.TranslateIfNecessary("Username"))
            .ColHidden(10) = True

            'Set the column for date
            .ColDataType(6) = GetType(Date)
            .ColDataType(7) = GetType(Date)
            .ColFormat(6) = dtFormat
            .ColFormat(7) = dtFormat
            .ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
            .ColAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
            .ColAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
            .ColAlignment(4) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(5) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(6) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
            .ColAlignment(7) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
            'All coulmns set as format string so that any contents is covered when they display it
            .ColFormat(8) = "*"
            .ColFormat(9) = "*"
        End With

        ' The recordset is released on close, so it is created again if this runs afterwards.
        If (mADOrs Is Nothing) Then mADOrs = New ADODB.Recordset
        'Query the database
        If mADOrs.State = ADODB.ObjectStateEnum.adStateClosed Then
            sSQL = "Select * From Years_get"

            Call mADOrs.Open(sSQL, ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified, ADODB.CommandTypeEnum.adCmdText)
        Else
            Call mADOrs.Requery()
        End If

        ' If there are no years, the grid keeps only its heading row and the buttons below are
        ' disabled.
        If Not mADOrs.EOF Then
            'Get the data from the recordset
            Dim strFields As Object() = {"ID", "FarmName", "Fullname", "YearName", "Year", "ActualBudget", "Modified", "LSModified", "Password", "Remember", "Username"}
            ' The field list must stay in the same order as eColumns. Each field's position
            ' becomes its grid column, which the headings, hidden widths and getRecordDetails all
            ' rely on.
            Dim Values(,) As Object = mADOrs.GetRows(ADODB.GetRowsOptionEnum.adGetRowsRest, , strFields)
            Dim formatProvider As System.Globalization.CultureInfo = ElriDor.ClsGlobal.ConstFormatProviderForDisplay

            ' Indexes 6 and 7 are Modified and LSModified in the field list above. They must move
            ' if that list is reordered.
            ElriDor.ClsGlobal.FixDatesInArray(Values, 6, "dd MM yy hh:mm tt", formatProvider)
            ElriDor.ClsGlobal.FixDatesInArray(Values, 7, "dd MM yy hh:mm tt", formatProvider)
            
            ElriDor.ClsGlobal.LoadArray(Values, VsflexYears)
        End If

        ' A Date set to Nothing is the default date. Last Synch'd cells whose text matches its
        ' string are cleared so they show blank instead of that minimum date.
        tempDate = Nothing
        blankDate = tempDate.ToString
        For loop_counter As Integer = 1 To VsflexYears.Rows - 1
            If VsflexYears.TextMatrix(loop_counter, 7) = blankDate Then
                VsflexYears.Item(loop_counter, 7) = Nothing
            End If
        Next
        With VsflexYears
            'Enable the buttons if there are rows in the table
            If .Rows > 1 Then
                ' Selecting the first row means getRecordDetails always has a data row to read
                ' when the buttons are enabled.
                .Row = 1
                CmdEdit.Enabled = True
                CmdDelete.Enabled = True
                CmdCopy.Enabled = True
                CmdRollover.Enabled = True
            Else
                CmdEdit.Enabled = False
                CmdDelete.Enabled = False
                CmdCopy.Enabled = False
                CmdRollover.Enabled = False
            End If

            'Get the sorting order last used on this grid and sort the data the same
            If .Rows > 1 Then
                ' The value is written by VsflexYears_AfterSort as Str(col) & ", " & Str(order),
                ' for example " 3,  1". Val ignores the leading spaces, so that text gives column
                ' 3 and order 1. The default "0" has no comma, so no sort is applied.
                ssSORT = GetSetting("BRISALIN", "Settings", Me.Name & "Sort", "0")
                If ssSORT.Contains(",") Then
                    ' The sort column is selected first, because the Sort setting acts on the
                    ' selected column.
                    Call .Select(1, CInt(Val(ssSORT.Split(","c)(0))))
                    .Sort = CInt(Val(ssSORT.Split(","c)(1)))
                End If
            End If
            If bsetfocustogrid Then
                If .Visible Then
                    Call .Focus()
                End If
                ' This moves back to the year held in mId, since reloading and sorting change its
                ' row position.
                Call mGrid.ChooseRow(mId)
            End If
            Dim loadedForm As Form
            ' Any open Farms or Users list is refreshed as well, so it shows the same changes as
            ' this one.
            For Each loadedForm In Application.OpenForms
                If loadedForm.Name = "FrmFarms" Then
                    DirectCast(loadedForm, FrmFarms).RefreshGrid()
                ElseIf loadedForm.Name = "FrmUsers" Then
                    DirectCast(loadedForm, FrmUsers).RefreshGrid()
                End If
            Next
        End With

        Me.Cursor = System.Windows.Forms.Cursors.Default

_Return:  'Set the mouse pointer back to normal
        Me.Cursor = oldCursor
        Exit Sub
ErrHand:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError(Str(Err.Number) & vbNewLine & Err.Description & vbNewLine & "Source: RefreshGrid" & Err.Source, MsgBoxStyle.Critical)
        GoTo _Return
        Resume Next
    End Sub
    Public Property Id() As Integer
        Get
            Dim oldCursor As Cursor

            On Error GoTo ErrHand
            oldCursor = Me.Cursor

            Id = mId

_Return:
            Me.Cursor = oldCursor
            Exit Property

ErrHand:
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Call ElriDor.ClsGlobal.RecordError(Str(Err.Number) & vbNewLine & Err.Description & vbNewLine & "Source: ID" & Err.Source, MsgBoxStyle.Critical)
            GoTo _Return
            Resume Next
        End Get
        Set(ByVal Value As Integer)
            ' Setting Id before the form has loaded would fail, because mGrid is only created in
            ' frmYears_Load.
            mId = Value
            mGrid.Grid.Focus()
            Call mGrid.ChooseRow(mId)
        End Set
    End Property

    Public Property ImportForm() As FrmImport
        Get
            Return mfrmImportForm
        End Get
        Set(ByVal value As FrmImport)
            mfrmImportForm = value
        End Set
    End Property

    Public Property ImportMode() As Boolean
        Get
            Return mbImportMode
        End Get
        Set(ByVal Value As Boolean)
            mbImportMode = Value
        End Set
    End Property

    '************************************************************************
    '* Procedure: GetrecordDetails
    '*
    '* Purpose: Reads the ID, username, password and remember flag of the
    '*   selected row.
    '*
    '* Inputs:  none
    '*
    '************************************************************************
    Private Sub getRecordDetails()
        On Error GoTo ErrHand
        Dim oldCursor As Cursor

        oldCursor = Me.Cursor

        ' Column 0 holds the year ID, and the grid keeps it hidden at width 0.
        mId = VsflexYears.get_ValueMatrixFixed(VsflexYears.Row, eColumns.eColID)
        ' The username column is hidden in the grid but is still read here for the login and
        ' Remember update.
        Me.msUsername = VsflexYears.TextMatrix(VsflexYears.Row, eColumns.eColUsername)
        Me.msPassword = VsflexYears.TextMatrix(VsflexYears.Row, eColumns.eColPassword)
        ' A blank password counts as already remembered, so Edit and Delete open without a login
        ' prompt for such years.
        Me.mbRemember = CBool(VsflexYears.TextMatrix(VsflexYears.Row, eColumns.eColRemember)) Or Me.msPassword = ""

_Return:
        Me.Cursor = oldCursor
        Exit Sub

ErrHand:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError(Str(Err.Number) & vbNewLine & Err.Description & vbNewLine & "Source: GetrecordDetails" & Err.Source, MsgBoxStyle.Critical)
        GoTo _Return
        Resume Next
    End Sub
End Class
