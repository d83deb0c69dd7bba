Imports ElriDor
Imports ElriDor.ClsGlobal
Imports ElriDor.TranslationHelper

''' <summary>
''' Login dialog: the caller sets UserName and the UserLogin or GroupsLogin layout flags, shows the
''' form, then reads OK and Remember after it closes. OK becomes True only when the typed password
''' matches the decrypted value stored in the Settings table for the chosen user.
''' </summary>
Public Class FrmOptionsLogin
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set True only after a matching password; Cancel sets it back to False.
    ''' </summary>
    Public OK As Boolean
    ''' <summary>
    ''' Copy of the checkbox state taken at a successful login, because the checkbox itself is
    ''' cleared before the dialog closes.
    ''' </summary>
    Public Remember As Boolean


    ''' <summary>
    ''' The values double as cboUserName list indexes, so the combo items must stay in this order
    ''' for each name to reach its own Settings row.
    ''' </summary>
    Enum UserNames As Integer
        admin = 0
        debug = 1
        reports = 2
    End Enum
    Dim mbUserLogin As Boolean
    Dim mbGroupsLogin As Boolean

    ''' <summary>
    ''' Kept in step with cboUserName by the SelectedIndexChanged handler and by the UserName
    ''' setter.
    ''' </summary>
    Dim msUserName As UserNames = UserNames.admin 'used with cboUserName
    ''' <summary>
    ''' CmdOK_Click overwrites this with the decrypted stored value before comparing, so a value set
    ''' through Password is replaced whenever a Settings row is found.
    ''' </summary>
    Dim msPassword As String = "" 'the password associated with msUserName

    Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        Dispose(True)
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
        On Error GoTo ErrHandler
        Dim VBOldCursor As System.Windows.Forms.Cursor
        VBOldCursor = Me.Cursor
        OK = False
        ChkRemember.CheckState = System.Windows.Forms.CheckState.Unchecked
        ' Clearing both flags hides the checkbox and returns the form to the 133-pixel layout, so
        ' the next showing starts compact.
        UserLogin = False
        GroupsLogin = False
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel ' Hide would leave the caller disabled under Mono
ExitSub:
        Me.Cursor = VBOldCursor
        Exit Sub
ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError((Err.Description), MsgBoxStyle.Critical)
        Resume ExitSub
    End Sub
    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
        On Error GoTo ErrHandler
        Dim VBOldCursor As System.Windows.Forms.Cursor
        VBOldCursor = Me.Cursor

        Dim settings As New ElriDor.clsSettings
        settings.Load()
        Dim rs As New ADODB.Recordset

        ' Each user reads a different Settings row; a combo index of -1, meaning nothing is
        ' selected, falls through to Case Else.
        Select Case msUserName
            Case UserNames.admin
                rs.Open("Select Value From Settings Where Description ='Godmode2'", ElriDorclsGlobal_definst.ADOGlobalConn)
            Case UserNames.debug
                rs.Open("Select Value From Settings Where Description ='Godmode'", ElriDorclsGlobal_definst.ADOGlobalConn)
            Case UserNames.reports
                rs.Open("Select Value From Settings Where Description ='Godmode3'", ElriDorclsGlobal_definst.ADOGlobalConn)
            Case Else
                MessageBox.Show(TranslateIfNecessary("Please select a valid user name from the drop down box."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
        End Select
        ' With no matching row the dialog stays open with a message; appending "" turns a database
        ' Null into an empty string before decryption.
        If Not rs.EOF Then
            msPassword = (New clsEncrypt).DecryptData(rs.Fields(0).Value & "", "brisalin")
            rs.Close()
        Else
            rs.Close()
            MessageBox.Show(TranslateIfNecessary("These passwords have been added and/or changed which requires a Refresh Static Data to be usable."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        rs = Nothing

        ' On a mismatch the form stays open, and the whole entry is selected so the next
        ' keystrokes replace it.
        If TxtPassword.Text = msPassword Then
            OK = True
            Remember = (ChkRemember.CheckState = System.Windows.Forms.CheckState.Checked)
            ChkRemember.CheckState = System.Windows.Forms.CheckState.Unchecked
            UserLogin = False
            GroupsLogin = False
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            MessageBox.Show(TranslateIfNecessary("Invalid Password, try again!"), TranslateIfNecessary("Login"))
            TxtPassword.Focus()
            TxtPassword.SelectionStart = 0
            TxtPassword.SelectionLength = Len(TxtPassword.Text)
        End If
        settings = Nothing
ExitSub:
        Me.Cursor = VBOldCursor
        Exit Sub
ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' An error can occur after rs.Open, so the recordset is closed here if it is still open.
        If rs IsNot Nothing AndAlso rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
        RecordError((Err.Description), MsgBoxStyle.Critical)
        Resume ExitSub
    End Sub
    Private Sub frmLogin_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrHandler
        Dim VBOldCursor As System.Windows.Forms.Cursor
        VBOldCursor = Me.Cursor
        ' The enum value is used directly as the combo index, which selects the matching name
        ' before the labels are translated.
        cboUserName.SelectedIndex = msUserName
        TranslateTextIfNecessary()
ExitSub:
        Me.Cursor = VBOldCursor
        Exit Sub
ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError((Err.Description), MsgBoxStyle.Critical)
        Resume ExitSub
    End Sub

    Private Sub TranslateTextIfNecessary()
        CmdOK.Text = TranslateIfNecessary(CmdOK.Text)
        CmdCancel.Text = TranslateIfNecessary(CmdCancel.Text)
        ChkRemember.Text = TranslateIfNecessary(ChkRemember.Text)
        _lblLabels_0.Text = TranslateIfNecessary(_lblLabels_0.Text)
        _lblLabels_1.Text = TranslateIfNecessary(_lblLabels_1.Text)
        Me.Text = TranslateIfNecessary(Me.Text)
    End Sub

    ''' <summary>
    ''' Deselecting stores -1 in the enum field, which CmdOK_Click then rejects through Case Else.
    ''' </summary>
    Private Sub cboUserName_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboUserName.SelectedIndexChanged
        'index corresponds to enumation indexes
        msUserName = cboUserName.SelectedIndex
    End Sub
    Property Password() As String
        Get
            Return msPassword
        End Get
        Set(ByVal Value As String)
            msPassword = Value
            ' Assigning a password also clears any text already typed.
            TxtPassword.Text = ""
        End Set
    End Property
    Property UserName() As UserNames
        Get
            Return msUserName
        End Get
        Set(ByVal Value As UserNames)
            msUserName = Value
            cboUserName.SelectedIndex = Value
        End Set
    End Property
    ''' <summary>
    ''' UserLogin and GroupsLogin write the same checkbox visibility and height, so the setter that
    ''' runs last decides the layout. For example, setting UserLogin True and then GroupsLogin False
    ''' leaves the checkbox hidden and the height at 133.
    ''' </summary>
    Property UserLogin() As Boolean
        Get
            Return mbUserLogin
        End Get
        Set(ByVal value As Boolean)
            mbUserLogin = value
            ChkRemember.Visible = mbUserLogin
            If mbUserLogin Then
                Me.Height = 160
                CmdOK.Top = 98
            Else
                Me.Height = 133
                CmdOK.Top = 73
            End If
            ' Cancel sits level with OK, at 98 when the checkbox shows and at 73 when it is
            ' hidden.
            CmdCancel.Top = CmdOK.Top
        End Set
    End Property


    Property GroupsLogin() As Boolean
        Get
            Return mbGroupsLogin
        End Get
        Set(ByVal value As Boolean)
            mbGroupsLogin = value
            ChkRemember.Visible = mbGroupsLogin
            If mbGroupsLogin Then
                Me.Height = 160
                CmdOK.Top = 98
            Else
                Me.Height = 133
                CmdOK.Top = 73
            End If
            CmdCancel.Top = CmdOK.Top
        End Set
    End Property
End Class
