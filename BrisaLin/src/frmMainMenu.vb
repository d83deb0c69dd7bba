' Main-menu child form whose seven buttons open the management forms, run a synchronisation, show
' options or close the main form. The buttons are gathered into CmdCommands in Commands order, so
' one click handler finds the pressed button's position and branches on it. EnableButtons reads
' the lock-down setting and is called on load and after each synchronisation. The hide checkbox
' saves the choice and hides the form. Retranslation re-creates every control and then reruns the
' load handler.
Option Strict Off
Option Explicit On

Imports ElriDor
Imports ElriDor.clsGlobal
Imports ElriDor.TranslationHelper
Imports PelreNor
Imports System.Windows.Forms.Application
Imports Microsoft.VisualBasic.Compatibility.VB6

Friend Class FrmMainMenu
	Inherits System.Windows.Forms.Form

    '============================================================================
    ' Enum  : Commands
    ' Notes : Command contols indexes
    ' Input : ecYears, ecFarms, ecFGrps, ecUsers, ecSynch, ecOPtns, ecAExit
    '============================================================================
    Public Enum Commands
        ''' <summary>
        ''' Values run from 0 for ecYears to 6 for ecAExit, matching the CmdCommands slots that
        ''' InitializeCmdCommands fills.
        ''' </summary>
        ecYears = 0
        ecFarms = ecYears + 1
        ecFGrps = ecFarms + 1
        ecUsers = ecFGrps + 1
        ecSynch = ecUsers + 1
        ecOPtns = ecSynch + 1
        ecAExit = ecOPtns + 1
    End Enum

    ''' <summary>
    ''' Upper bound 6 gives seven slots. The click handler finds buttons by reference, so the array
    ''' must be refilled whenever the controls are re-created.
    ''' </summary>
    Public CmdCommands(6) As System.Windows.Forms.Button
    ''' <summary>
    ''' Set only while code resets ChkHide, so the CheckStateChanged event raised by that reset
    ''' skips the hide logic.
    ''' </summary>
    Private Changing As Boolean

    Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        Me.Dispose(True)
    End Sub

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Must follow InitializeComponent, because the button fields are created there.
        InitializeCmdCommands()
        MdiParent = MainForm
        ' The form shows itself as soon as it is constructed.
        Me.Show()

    End Sub

    Public Overloads Sub InitializeCmdCommands()
        CmdCommands(6) = _cmdCommands_6
        CmdCommands(5) = _cmdCommands_5
        CmdCommands(4) = _cmdCommands_4
        CmdCommands(3) = _cmdCommands_3
        CmdCommands(2) = _cmdCommands_2
        CmdCommands(1) = _cmdCommands_1
        CmdCommands(0) = _cmdCommands_0
    End Sub

    ''' <summary>
    ''' Any user change to the checkbox saves ShowMainMenu as False, unticks the View menu item and
    ''' hides the form.
    ''' </summary>
    Private Sub ChkHide_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkHide.CheckStateChanged
        If Not Changing Then
            MessageBox.Show(TranslateIfNecessary("To show this screen again, check the Main Menu item in the View menu."), TranslateIfNecessary("Hide Main Menu"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            With ElriDorclsGlobal_definst.Settings
                .ShowMainMenu = False
                .Save()
            End With
            Changing = True
            ' This reset raises CheckStateChanged again, and Changing makes that nested call do
            ' nothing.
            ChkHide.CheckState = System.Windows.Forms.CheckState.Unchecked
            Changing = False
            FrmMain.MnuViewMainMenu.Checked = False
            Me.Hide()
        End If
    End Sub

    Public Sub CmdCommands_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmdCommands_6.Click, _cmdCommands_5.Click, _cmdCommands_4.Click, _cmdCommands_3.Click, _cmdCommands_2.Click, _cmdCommands_1.Click, _cmdCommands_0.Click

        ' Returns -1 for a sender not in the array, which matches no case. ClickSynch passes the
        ' array element itself, so it reaches ecSynch.
        Select Case Array.IndexOf(CmdCommands, eventSender)
            Case Commands.ecYears
                FrmYears.Show()
            Case Commands.ecFarms
                FrmFarms.Show()
            Case Commands.ecFGrps
                FrmGroups.Show()
            Case Commands.ecUsers
                FrmUsers.Show()
            Case Commands.ecSynch
                Dim SynchTool As New ClsSynchronise(ElriDorclsGlobal_definst)
                SynchTool.ParentForm(FrmMain)
                SynchTool.Sync(ElriDorclsGlobal_definst.ADOGlobalConn.ConnectionString, False, My.Application.Info.DirectoryPath, My.Application.Info.Title, ElriDorclsGlobal_definst.StatusBar, ElriDorclsGlobal_definst.ProgressBar)
                ' Static data is unloaded and reloaded after syncing, and EnableButtons reloads
                ' settings before checking lock-down again.
                ElriDorclsGlobal_definst.UnloadStaticData()
                ElriDorclsGlobal_definst.LoadStaticData()
                EnableButtons()
                ' Open forms are matched by their Name string and cast to the class of that name,
                ' then told to refresh.
                For Each frm As Form In OpenForms
                    If frm.Name = "FrmUsers" Then
                        CType(frm, FrmUsers).RefreshGrid()
                    ElseIf frm.Name = "FrmFarms" Then
                        CType(frm, FrmFarms).RefreshGrid()
                    ElseIf frm.Name = "FrmYears" Then
                        CType(frm, FrmYears).RefreshGrid(False)
                    ElseIf frm.Name = "FrmMainMenu" Then
                        frm.Refresh()
                    End If
                Next
                FrmMain.Activate()
            Case Commands.ecOPtns
                FrmOptions.ShowDialog()
            Case Commands.ecAExit
                ' Checking the backing field first avoids creating a default FrmMain instance just
                ' to close it.
                If My.Forms.m_FrmMain IsNot Nothing Then
                    FrmMain.mainMenuClose = True
                    FrmMain.Close()
                    My.Forms.FrmMain = Nothing
                End If
        End Select
    End Sub

    Private Sub frmMainMenu_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        If Visible Then
            ' Passes a default position that centres the form across MainForm and puts it a third
            ' of the way down. For example, widths of 12000 and 6000 twips give 3000, and heights
            ' of 9000 and 3000 give 2000.
            ClsSettings.LoadFormSettings(My.Application.Info.Title, Me, CInt((PixelsToTwipsX(MainForm.Width) - PixelsToTwipsX(Me.Width)) / 2), CInt((PixelsToTwipsY(MainForm.Height) - PixelsToTwipsY(Me.Height)) / 3), -1, -1)
        End If

        TranslateMainMenuText()

        EnableButtons()
        ' Only the first open form named FrmMain has its menus retranslated, then the handler
        ' returns.
        For Each frm As Form In OpenForms
            If frm.Name = "FrmMain" Then
                CType(frm, FrmMain).TranslateFileMenusText()
                Exit Sub
            End If
        Next
    End Sub

    Private Sub TranslateMainMenuText()
        _cmdCommands_0.Text = TranslateIfNecessary(_cmdCommands_0.Text)
        _cmdCommands_1.Text = TranslateIfNecessary(_cmdCommands_1.Text)
        _cmdCommands_2.Text = TranslateIfNecessary(_cmdCommands_2.Text)
        _cmdCommands_3.Text = TranslateIfNecessary(_cmdCommands_3.Text)
        _cmdCommands_4.Text = TranslateIfNecessary(_cmdCommands_4.Text)
        _cmdCommands_5.Text = TranslateIfNecessary(_cmdCommands_5.Text)
        _cmdCommands_6.Text = TranslateIfNecessary(_cmdCommands_6.Text)
        ' The caption is trimmed before translation.
        Me.Text = TranslateIfNecessary(Me.Text.Trim)
    End Sub

    Private Sub frmMainMenu_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ClsSettings.SaveFormSettings(My.Application.Info.Title, Me)
    End Sub

    Public Sub ClickSynch()
        ' Runs the synchronise branch of the click handler as if its button had been pressed.
        CmdCommands_Click(CmdCommands(Commands.ecSynch), New System.EventArgs)
    End Sub

    '=======================================================
    'Name: EnableButtons
    'Sub: Pub
    'Action: Enables/Disables buttons if necessary
    'Created: 27/05/07 (3.7.4)
    '=======================================================
    Public Sub EnableButtons()
        ElriDorclsGlobal_definst.Settings.Load()
        ' Only a LockDown value of 0 counts as unlocked. Any other value disables five buttons,
        ' while Synch and Exit stay enabled.
        Dim Enabled As Boolean = (ElriDorclsGlobal_definst.Settings.LockDown = 0)

        'Disable Years, Farms, FGrps, Users and Options
        'when locked down
        CmdCommands(Commands.ecYears).Enabled = Enabled
        CmdCommands(Commands.ecFarms).Enabled = Enabled
        CmdCommands(Commands.ecFGrps).Enabled = Enabled
        CmdCommands(Commands.ecUsers).Enabled = Enabled
        CmdCommands(Commands.ecOPtns).Enabled = Enabled
    End Sub


    '============================================================================
    ' Function: ReTranslateMainMenuTextFromOptions
    ' Notes   : Needed because if trialled users change language to english, the
    '		  : form is completely re-written and translated during form load.
    '============================================================================
    Public Sub ReTranslateMainMenuTextFromOptions()
        ' Clearing and rebuilding restores the designer captions, so the load handler translates
        ' fresh text rather than text that is already translated.
        Controls.Clear()
        InitializeComponent()
        InitializeCmdCommands()
        ' The load handler ignores its arguments. It repositions the form when it is visible, then
        ' translates it and updates the buttons.
        frmMainMenu_Load(VariantType.Null, Nothing)
    End Sub

End Class
