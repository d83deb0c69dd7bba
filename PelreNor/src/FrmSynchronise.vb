' Shows a progress window for a synchronisation run and lets other threads drive it. Each public
' Update method wraps a matching private Set method in a delegate and runs it on the form's UI
' thread with Invoke, discarding any exception. Progress rows are indexed 0 to 12, each a
' LblProgress label paired with a Picture1 image, and SetBoldLabel styles a row by LabelState. The
' Cancel button only sets the SynchroniseCancel flag on the shared global object and stops nothing
' itself. A timer brings the form back to the front whenever another form of the application
' becomes active.
Imports Microsoft.VisualBasic.Compatibility

Friend Class FrmSynchronise
    Inherits System.Windows.Forms.Form

    Enum LabelState
        ToDo
        Doing
        Done
        NoPicture
    End Enum

    Delegate Sub SetCancelEnabledCallback(ByVal newBool As Boolean)
    Delegate Sub SetStatusBarTextCallback(ByVal newText As String)
    Delegate Sub SetLabelCallback(ByVal index As Integer, ByVal newText As String)
    Delegate Sub SetBoldLabelCallback(ByVal index As Integer, ByVal newState As LabelState)
    Delegate Sub SetProgressBarMaximumCallback(ByVal newValue As Integer)
    Delegate Sub SetProgressBarValueCallback(ByVal newValue As Integer)
    Delegate Sub SetShownCallback(ByVal show As Boolean)

    ''' <summary>
    ''' Invoke blocks the calling thread until the UI thread has run the setter. The empty Catch
    ''' discards every failure, such as a form whose handle is not yet created, or a bad index, so
    ''' the caller never learns that an update was lost.
    ''' </summary>
    Public Sub UpdateCancelEnabled(ByVal newBool As Boolean)
        Dim SyncDelegate As New SetCancelEnabledCallback(AddressOf SetCancelEnabled)
        Try
            Invoke(SyncDelegate, newBool)
        Catch
        End Try
    End Sub

    Public Sub UpdateStatusBarText(ByVal newText As String)
        Dim SyncDelegate As New SetStatusBarTextCallback(AddressOf SetStatusBarText)
        Try
            Invoke(SyncDelegate, newText)
        Catch
        End Try
    End Sub

    Public Sub UpdateLabel(ByVal index As Integer, ByVal newText As String)
        Dim SyncDelegate As New SetLabelCallback(AddressOf SetLabel)
        Try
            Invoke(SyncDelegate, index, newText)
        Catch
        End Try
    End Sub

    Public Sub UpdateBoldLabel(ByVal index As Integer, ByVal newState As LabelState)
        Dim SyncDelegate As New SetBoldLabelCallback(AddressOf SetBoldLabel)
        Try
            Invoke(SyncDelegate, index, newState)
        Catch
        End Try
    End Sub

    Public Sub UpdateProgressBarMaximum(ByVal newValue As Integer)
        Dim SyncDelegate As New SetProgressBarMaximumCallback(AddressOf SetProgressBarMaximum)
        Try
            Invoke(SyncDelegate, newValue)
        Catch
        End Try
    End Sub

    Public Sub UpdateProgressBarValue(ByVal newValue As Integer)
        Dim SyncDelegate As New SetProgressBarValueCallback(AddressOf SetProgressBarValue)
        Try
            Invoke(SyncDelegate, newValue)
        Catch
        End Try
    End Sub

    Public Sub UpdateShown(ByVal show As Boolean)
        Dim SyncDelegate As New SetShownCallback(AddressOf SetShown)
        Try
            Invoke(SyncDelegate, show)
        Catch
        End Try
    End Sub

    Private Sub SetCancelEnabled(ByVal newBool As Boolean)
        CmdCancel.Enabled = newBool
    End Sub

    Private Sub SetStatusBarText(ByVal newText As String)
        StatusBar1.Items(0).Text = newText
    End Sub

    ''' <summary>
    ''' The index must exist in LblProgress. An index that is out of range throws inside Invoke, and
    ''' UpdateLabel swallows the error.
    ''' </summary>
    Private Sub SetLabel(ByVal index As Integer, ByVal newText As String)
        LblProgress(index).Text = newText
    End Sub

    Private Sub SetBoldLabel(ByVal index As Integer, ByVal newState As LabelState)
        Select Case newState
            Case LabelState.ToDo
                LblProgress(index).Font = VB6.FontChangeBold(LblProgress(index).Font, False)
                Picture1(index).Image = ElriDorclsGlobal_definst.GetPicture("ToDo2")
            Case LabelState.Doing
                LblProgress(index).Font = VB6.FontChangeBold(LblProgress(index).Font, True)
                Picture1(index).Image = ElriDorclsGlobal_definst.GetPicture("ToDo3")
            Case LabelState.Done
                LblProgress(index).Font = VB6.FontChangeBold(LblProgress(index).Font, False)
                Picture1(index).Image = ElriDorclsGlobal_definst.GetPicture("Checkmrk3green")
            Case LabelState.NoPicture
                Picture1(index).Image = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' ProgressBar rejects a value outside Minimum..Maximum. When the maximum shrinks, lower the
    ''' value first, or the error is silently swallowed by the Update wrapper.
    ''' </summary>
    Private Sub SetProgressBarValue(ByVal newValue As Integer)
        PrgProgress.Value = newValue
    End Sub

    Private Sub SetProgressBarMaximum(ByVal newValue As Integer)
        PrgProgress.Maximum = newValue
    End Sub

    Private Sub SetShown(ByVal show As Boolean)
        If show Then
            Me.Show()
        Else
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Raises the shared cancel flag only; the form stays open, and the Cancel button keeps its
    ''' state until UpdateCancelEnabled changes it.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
        ElriDorclsGlobal_definst.SynchroniseCancel = True
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' These run after InitializeComponent so that the designer's controls already exist when
        ' the indexed Picture1 and LblProgress sets are used.
        InitializePicture1()
        InitializeLblProgress()
    End Sub

    Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        ' Disposing on Closed frees the form once it closes, so later Invoke calls fail and are
        ' ignored by the Update wrappers.
        Me.Dispose(True)
    End Sub

    Private Sub frmSynchronise_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim SaveCursor As System.Windows.Forms.Cursor
        ' Because the handler ends in Resume Next, a failing statement is logged and skipped. If
        ' Connect.gif is missing, the Dir check warns, then Image.FromFile throws and is logged as
        ' critical, and loading still continues.
        On Error GoTo L1
        If Dir(ElriDorclsGlobal_definst.AppPath & "\Images\Connect.gif") = "" Then
            ElriDor.ClsGlobal.RecordError("File '" & ElriDorclsGlobal_definst.AppPath & "\Images\Connect.gif' not found. Please locate and place in the BrisaLin Images Folder.", vbInformation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly)
        End If
        Animation1.Image = Image.FromFile(IO.Path.Combine(ElriDorclsGlobal_definst.AppPath, "Images", "Connect.gif"))

        ' The cursor saved here is restored at L0, which is reached on both the normal path and
        ' after Resume Next.
        SaveCursor = Me.Cursor
        ' The doubled "&&" shows as one ampersand, because a single & would mark a mnemonic in the
        ' label.
        LblProgress(0).Text = ElriDor.TranslationHelper.TranslateIfNecessary("Fetch Stock && Validation Types")
        LblProgress(1).Text = ElriDor.TranslationHelper.TranslateIfNecessary("Fetch Sections")
        LblProgress(2).Text = ElriDor.TranslationHelper.TranslateIfNecessary("Fetch Categories")
        LblProgress(3).Text = ElriDor.TranslationHelper.TranslateIfNecessary("Fetch Sub-Categories")
        LblProgress(4).Text = ElriDor.TranslationHelper.TranslateIfNecessary("Fetch Data Fields")
        LblProgress(5).Text = ElriDor.TranslationHelper.TranslateIfNecessary("Fetch Data Dependencies")
        LblProgress(6).Text = ElriDor.TranslationHelper.TranslateIfNecessary("Fetch Rollover Calculation Fields")
        LblProgress(7).Text = ElriDor.TranslationHelper.TranslateIfNecessary("Fetch General")
        LblProgress(8).Text = ElriDor.TranslationHelper.TranslateIfNecessary("Fetch Group Types")
        LblProgress(9).Text = ElriDor.TranslationHelper.TranslateIfNecessary("Fetch Locales && Locations")
        LblProgress(10).Text = ElriDor.TranslationHelper.TranslateIfNecessary("Fetch Other")
        ' Rows 11 and 12 start empty and without icons.
        LblProgress(11).Text = ""
        LblProgress(12).Text = ""
        Picture1(11).Image = Nothing
        Picture1(12).Image = Nothing

        TranslateIfNecessary()

        ' The timer starts only after the labels are set, so reactivation begins with a filled
        ' form.
        Me.Timer1.Start()

L0:
        Me.Cursor = SaveCursor
        Exit Sub

L1:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ElriDor.ClsGlobal.RecordError(Err.Description, vbCritical + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly)
        Resume Next

    End Sub

    Private Sub TranslateIfNecessary()
        Me.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.Text)
        Me._StatusBar1_Panel1.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me._StatusBar1_Panel1.Text)
        Me.CmdCancel.Text = ElriDor.TranslationHelper.TranslateIfNecessary(Me.CmdCancel.Text)
    End Sub

    Private Sub FrmSynchronise_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Stopping the timer here keeps a late tick from reactivating a form that is closing.
        Timer1.Stop()
    End Sub

    'Keep this form in front of the application's other forms
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' ActiveForm is Nothing when the application is not in the foreground, so the form only
        ' pulls focus back from its own application's forms. The check compares Name values rather
        ' than instances.
        If Not Form.ActiveForm Is Nothing AndAlso Form.ActiveForm.Name <> Me.Name Then
            Me.Activate()
        End If
    End Sub
End Class
