' Edits the program's shared settings object through a tabbed options dialog. Load copies each
' setting into its control, then configureControls locks or unlocks controls from the admin flag
' and the saved settings, and translateText relabels the form last. saveOptions copies the
' controls back and saves. Apply saves and reruns Load, Cancel reloads the settings and closes,
' and OK saves, updates any open year window, reconnects when a new database file was browsed,
' then closes every MDI child and shows the main menu. Option Strict Off lets numbers and text
' pass between settings and controls by implicit conversion.
Option Strict Off
Option Explicit On

Imports ElriDor

''' <summary>
''' One instance holds one editing session; the fields below and _databaseChange live only as long
''' as the form, so a new instance starts with no pending database change.
''' </summary>
Friend Class FrmOptions
    Inherits System.Windows.Forms.Form

#Region "Local variables"
    ''' <summary>
    ''' Year start read from the settings in Load and written back unchanged in saveOptions; no
    ''' control on this form edits it, so the value only round-trips.
    ''' </summary>
    Private miYearStart As Integer
    ''' <summary>
    ''' Carried the same way as miYearStart, so saving the dialog writes back the opening balance it
    ''' loaded.
    ''' </summary>
    Private mdOpeningBalance As Double
#End Region


    ''' <summary>
    ''' Indices into the ChkHideTabs control array; saveOptions uses the literal indices 0, 1 and 2
    ''' while Load uses these names, so renumbering must change both places.
    ''' </summary>
    Private Enum eHideTabsCheckbox
        Financials = 0
        BalanceRoll = 1
        BalanceMarket = 2
    End Enum

    ''' <summary>
    ''' Only eicbBrisaLinSpecialImport (1) has a checkbox behind it. The ChkImport slots for the
    ''' other values are Nothing and must not be read.
    ''' </summary>
    Private Enum eImportsCheckbox
        eicbMYOBExports = 0
        eicbBrisaLinSpecialImport = 1
        eicbAPS = 2
        eicbSol6 = 3
    End Enum

#Region "Properties"
#End Region


#Region "Events"


    ''' <summary>
    ''' Asks for a login and acts on the chosen user: the admin user turns on the global GodMode
    ''' flag, the debug user flips the debug checkbox without saving it, and the reports user
    ''' changes nothing here. configureControls runs whether or not the login succeeded, so the lock
    ''' state matches the current GodMode flag.
    ''' </summary>
    Private Sub CmdAdminMode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdminMode.Click
        On Error GoTo L2

        Dim oldCursor As System.Windows.Forms.Cursor = Cursor
        'what level of password do we require

        txtDatabase.Enabled = (UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn Is Nothing)
        Dim frm As FrmOptionsLogin = New FrmOptionsLogin
        frm.ShowDialog()
        If frm.OK Then

            Select Case frm.UserName
                Case FrmOptionsLogin.UserNames.reports
                Case FrmOptionsLogin.UserNames.admin
                    UpgradeSupport.ElriDorclsGlobal_definst.GodMode = True
                Case FrmOptionsLogin.UserNames.debug
                    ' Only the checkbox changes; the setting itself is stored when Apply or OK
                    ' calls saveOptions.
                    chkDebug.Checked = Not chkDebug.Checked
            End Select

        End If
        ' configureControls reads the debug flag from the saved settings, so toggling chkDebug
        ' here does not yet show chkDebugSkipSynchDetails; that happens after Apply reruns Load.
        configureControls()

        frm.Close()


L1:
        Cursor = oldCursor
        Exit Sub
' Error path: logs through the shared error recorder, then leaves via L1 so the cursor is
' restored.
L2:
        Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L1
        Resume Next

    End Sub


    ''' <summary>
    ''' Saves without closing, then reruns the Load handler so every control, lock state and caption
    ''' is rebuilt from the stored values; a numeric box left empty reappears as 0, because
    ''' saveOptions read it through Val.
    ''' </summary>
    Private Sub CmdApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdApply.Click
        On Error GoTo L1

        Dim oldCursor As System.Windows.Forms.Cursor = Cursor
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        saveOptions()
        frmOptions_Load(Me, New System.EventArgs())

L0:
        Cursor = oldCursor
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
    End Sub


    ''' <summary>
    ''' Reloads the shared settings before closing so the in-memory values match what Load reads;
    ''' values already stored by an earlier Apply are kept because Apply called Save.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        UpgradeSupport.ElriDorclsGlobal_definst.Settings.Load()
        Me.Close()
    End Sub


    ''' <summary>
    ''' Lets the user pick a database file and, when the dialog returns OK, sets _databaseChange so
    ''' CmdOK_Click reconnects.
    ''' </summary>
    Private Sub CmdLocationDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLocationDB.Click
        On Error GoTo L1

        'Display the common dialog
        Dim oOpenFileDialog As New System.Windows.Forms.OpenFileDialog
        Const sFilter As String = "Microsoft Access (.mdb)|*.mdb"
        ' Folder part of the current path, including the trailing backslash. For
        ' 'C:\data\farm.mdb' (length 16) the last backslash is at index 7, so this takes the first
        ' 8 characters, 'C:\data\'. An empty box gives '', and so does a name with no backslash,
        ' since LastIndexOf returns -1 and -1 + 1 is 0.
        Dim sInitDir As String = txtDatabase.Text.Substring(0, Math.Min(txtDatabase.Text.Length, If(txtDatabase.Text = "", 0, txtDatabase.Text.LastIndexOf("\") + 1)))
        ' File-name part: the start index works out to the folder length. For 'C:\data\farm.mdb'
        ' it is 16 - min(16, 16 - 8) = 8, giving 'farm.mdb'; with no backslash the start is 0 and
        ' the whole text is kept.
        Dim sFileName As String = txtDatabase.Text.Substring(txtDatabase.Text.Length - Math.Min(txtDatabase.Text.Length, txtDatabase.Text.Length - If(txtDatabase.Text = "", 0, txtDatabase.Text.LastIndexOf("\") + 1)))
        Dim sDefaultExt As String = txtDatabase.Text

        With oOpenFileDialog
            .Title = "Select Database"
            .Filter = sFilter
            .InitialDirectory = sInitDir
            .FileName = sFileName
            If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' Only the text box changes here; the path is written to the settings by
                ' saveOptions when OK or Apply is pressed.
                txtDatabase.Text = .FileName
                ' Read only by CmdOK_Click; Apply saves the new path but leaves the reconnect to
                ' OK.
                _databaseChange = True
            End If
        End With

L0:
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
    End Sub

    ''' <summary>
    ''' Set True by the database browse button and not cleared anywhere in this form, so once a file
    ''' is chosen, OK reconnects even if Apply already saved the path.
    ''' </summary>
    Private _databaseChange As Boolean
    ''' <summary>
    ''' Saves, pushes the new settings to an open year window, reconnects when a different database
    ''' file was browsed, then closes this dialog and every MDI child and shows the main menu.
    ''' Errors are logged and control still passes to L0, which resets the status bar and cursor.
    ''' </summary>
    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ' Set by ConnectToDB when it has already shown its own failure message, so the generic
        ' message below is not shown a second time.
        Dim bMessageShown As Boolean
        On Error GoTo L1

        Cursor = System.Windows.Forms.Cursors.WaitCursor
        saveOptions()

        Dim oMainMenu As FrmMainMenu

        ' redraw the year to reflect the change
        For Each frm As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
            ' Forms are matched by their Name text; only the first FrmYear found gets
            ' ApplySettings.
            If frm.Name = "FrmYear" Then
                CType(frm, FrmYear).ApplySettings()
                Exit For
            End If
        Next

        If _databaseChange Then
            ' Order matters: static data cached from the old database is dropped first, the old
            ' connection is closed and released, and a fresh connection object is created before
            ' ConnectToDB opens the new file. LoadStaticData and BuildDynamicFieldDataStructures
            ' then run against the new database.
            UpgradeSupport.ElriDorclsGlobal_definst.UnloadStaticData()
            UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.Close()

            ' DoEvents lets pending window messages run between closing the connection and
            ' replacing it.
            System.Windows.Forms.Application.DoEvents()
            UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn = Nothing

            System.Windows.Forms.Application.DoEvents()
            UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn = New ADODB.Connection

            ' A failed reconnect ends the whole process with exit code 0; the old connection is
            ' already closed and released at this point, so there is no earlier state to return
            ' to.
            If Not ConnectToDB(True, bMessageShown) Then
                If Not bMessageShown Then
                    System.Windows.Forms.MessageBox.Show(TranslationHelper.TranslateIfNecessary("Could Not connect to the local database"), System.Windows.Forms.Application.ProductName)
                End If
                System.Environment.Exit(0)
            End If
            ' The status bar texts below show while the static data loads; each Refresh makes the
            ' text paint before the long call starts.
            FrmMain.ResizeStatusBar()
            FrmMain.sbStatusBar.Refresh()

            ' Give the user something to look at.
            FrmMain.sbStatusBar.Items(0).Text = TranslationHelper.TranslateIfNecessary("Load static data...")
            FrmMain.sbStatusBar.Refresh()

            UpgradeSupport.ElriDorclsGlobal_definst.LoadStaticData()
            FrmMain.sbStatusBar.Items(0).Text = TranslationHelper.TranslateIfNecessary("Build BrisaLin data structures...")
            FrmMain.sbStatusBar.Refresh()
            BuildDynamicFieldDataStructures()
        End If
        ' The dialog closes first; then every MDI child is closed, the file menus are retranslated
        ' for the saved language choice, and the main menu is shown again.
        Me.Close()
        FrmMain.CloseAllMDIForms(True)

        ' reset tranlation of main window.
        For Each frm As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
            If frm.Name = "FrmMain" Then
                CType(frm, FrmMain).ReTranslateFileMenusTextFromOptions()
                Exit For
            End If
        Next

        ' The main menu is reached through its default form instance.
        oMainMenu = FrmMainMenu
        oMainMenu.Show()
L0:
        ' Reached both on success and after an error, so the status bar and cursor are reset
        ' either way.
        FrmMain.sbStatusBar.Items(0).Text = TranslationHelper.TranslateIfNecessary("Ready")
        FrmMain.sbStatusBar.Refresh()
        Cursor = System.Windows.Forms.Cursors.Default

        Exit Sub
L1:
        ' Adds the procedure name and Erl to the logged message, which the shorter handlers in
        ' this form do not include.
        ClsGlobal.RecordError(Err.Description & Chr(13) & Chr(13) & "Source: " & Err.Source & "cmdOK_Click" & Chr(13) & "Line Number: " & Erl(), MsgBoxStyle.Critical)

        Resume L0
        Resume Next

    End Sub

#End Region


#Region "Private Methods"

    ''' <summary>
    ''' Copies every editable control into the shared settings object and saves it. A checkbox
    ''' counts as on only when its CheckState is 1 (Checked), so an Indeterminate state saves as
    ''' False. Numeric boxes go through Val, so an empty box stores 0.
    ''' </summary>
    Private Sub saveOptions()
        Dim oSettings As ClsSettings = UpgradeSupport.ElriDorclsGlobal_definst.Settings

        ' Set all the options into memory.
        oSettings.PickUpWorkTables = True
        oSettings.CompressDB = (chkCompress.CheckState = 1)
        oSettings.ShowSplash = (chkShowSplashScreen.CheckState = 1)
        oSettings.HideBreedType2 = (chkHideBreedType2.CheckState = 1)
        oSettings.Reserved = (chkReserved.CheckState = 1)
        oSettings.Advanced = (chkAdvancedUser.CheckState = 1)
        oSettings.TwoPassMethod = (chkTwoPassCalculations.CheckState = 1)
        oSettings.YearTabsShowIcons = (chkYearTabsShowIcons.CheckState = 1)
        oSettings.YearTabsEquiSpaced = (chkYearTabsEquiSpaced.CheckState = 1)
        oSettings.ShowAnimation = (chkShowAnimation.CheckState = 1)
        oSettings.DebugMode = (chkDebug.CheckState = 1)
        oSettings.BrisaLinSpecialImport = (ChkImport(eImportsCheckbox.eicbBrisaLinSpecialImport).CheckState = 1)
        ' The import menu item in the main window follows the setting at once, both enabled and
        ' shown.
        FrmMain.mnuBrisaLinImport.Enabled = oSettings.BrisaLinSpecialImport
        FrmMain.mnuBrisaLinImport.Available = oSettings.BrisaLinSpecialImport
        oSettings.ImmediateCalculations = (chkImmediateCalulations.CheckState = 1)
        oSettings.CalculationDepth = Val(txtCalculationDepth.Text)
        oSettings.TopmostTabHeight = Val(txtTopmostTabheight.Text)
        oSettings.TopmostTabHeightIcons = Val(txtTopmostTabheightIcons.Text)
        oSettings.SecondRowTabHeight = Val(txtSecondRowTabheight.Text)
        oSettings.SecondRowTabHeightIcons = Val(txtSecondRowTabheightIcons.Text)
        oSettings.SideRowTabHeight = Val(txtSideRowTabHeight.Text)
        ' Colour boxes hold text written by Str in Load, for example ' 255' with a leading space,
        ' and are assigned here as text, leaving any conversion to the settings property.
        oSettings.TopmostTabActiveColour = TxtTopmostColour(0).Text
        oSettings.TopmostTabInActiveColour = TxtTopmostColour(1).Text
        oSettings.SecondRowTabActiveColour = TxtSecondRowColour(0).Text
        oSettings.SecondRowTabInActiveColour = TxtSecondRowColour(1).Text
        oSettings.SideRowTabActiveColour = TxtSideTabColour(0).Text
        oSettings.SideRowTabInActiveColour = TxtSideTabColour(1).Text
        ' These two colours go through Val instead, so ' 255' becomes 255 and an empty box becomes
        ' 0.
        oSettings.FinancialOnlyColour = Val(txtFinancialOnlyColour.Text)
        oSettings.PhysicalColour = Val(txtPhysicalColour.Text)
        oSettings.Database = txtDatabase.Text
        oSettings.DebugSkipSynchDetails = (chkDebugSkipSynchDetails.CheckState = 1)
        oSettings.HideCashFlowMilkProdScreen = (chkHideCashFlowMilkProdScreen.CheckState = 1)
        oSettings.Server = txtServer.Text
        oSettings.UserID = txtUserID.Text
        ' Any state other than the optAccess button checked saves as the server database type.
        If optAccess.Checked Then
            oSettings.DatabaseType = ClsSettings.EDatabaseType.eDbAccess
        Else
            oSettings.DatabaseType = ClsSettings.EDatabaseType.eDbSQLServer
        End If
        ' Year start and opening balance are written back exactly as Load read them.
        oSettings.YearStart = miYearStart
        oSettings.OpeningBalance = mdOpeningBalance

        oSettings.LogoPath = txtLogo.Text

        oSettings.CheckForUpdates = chkUpdates.Checked
        ' Literal indices follow eHideTabsCheckbox: 0 financials, 1 balance roll, 2 balance
        ' market.
        oSettings.HideReportFinancials = ChkHideTabs(0).Checked
        oSettings.HideReportBalanceRoll = ChkHideTabs(1).Checked
        oSettings.HideReportBalanceMarket = ChkHideTabs(2).Checked
        ' Both language flags are stored from their radio buttons; CmdOK_Click then retranslates
        ' the main window's file menus from these settings.
        oSettings.EnglishTranslation = rdbLanEnglish.Checked
        oSettings.SpanishTranslation = rdbLanSpanish.Checked
        ' Save the settings.
        oSettings.Save()
        oSettings = Nothing

    End Sub

    ''' <summary>
    ''' Same browse pattern as CmdLocationDB_Click, with the same folder and file-name split of the
    ''' current text, but it only updates txtLogo and does not flag a reconnect; the path is saved
    ''' with the other options.
    ''' </summary>
    Private Sub CmdLocationLogo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLocationLogo.Click
        On Error GoTo L1

        Dim oOpenFileDialog As New System.Windows.Forms.OpenFileDialog

        'Display the common dialog
        Const sFilter As String = "Image Files|*.bmp;*.gif;*.jpg;*.png"
        Dim sInitDir As String = txtLogo.Text.Substring(0, Math.Min(txtLogo.Text.Length, If(txtLogo.Text = "", 0, txtLogo.Text.LastIndexOf("\") + 1)))
        Dim sFileName As String = txtLogo.Text.Substring(txtLogo.Text.Length - Math.Min(txtLogo.Text.Length, txtLogo.Text.Length - If(txtLogo.Text = "", 0, txtLogo.Text.LastIndexOf("\") + 1)))


        With oOpenFileDialog
            .InitialDirectory = sInitDir
            .FileName = sFileName
            .Filter = sFilter
            .Title = "Select Logo File"
            If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                txtLogo.Text = .FileName
            End If
        End With
L0:
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
    End Sub

    ''' <summary>
    ''' Fills every control from the shared settings, then sets the lock state through
    ''' configureControls and translates captions last. CmdApply_Click also reruns it after a save,
    ''' so it has to leave an already shown form correct.
    ''' </summary>
    Private Sub frmOptions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo L1
        Dim oldCursor As System.Windows.Forms.Cursor = Cursor
        Dim oSettings As ClsSettings = UpgradeSupport.ElriDorclsGlobal_definst.Settings

        ' redraw all settings from source.
        chkShowSplashScreen.CheckState = If(oSettings.ShowSplash, CheckState.Checked, CheckState.Unchecked)
        chkYearTabsShowIcons.CheckState = If(oSettings.YearTabsShowIcons, CheckState.Checked, CheckState.Unchecked)
        chkYearTabsEquiSpaced.CheckState = If(oSettings.YearTabsEquiSpaced, CheckState.Checked, CheckState.Unchecked)
        chkShowAnimation.CheckState = If(oSettings.ShowAnimation, CheckState.Checked, CheckState.Unchecked)
        chkHideBreedType2.CheckState = If(oSettings.HideBreedType2, CheckState.Checked, CheckState.Unchecked)
        chkReserved.CheckState = If(oSettings.Reserved, CheckState.Checked, CheckState.Unchecked)
        chkAdvancedUser.CheckState = If(oSettings.Advanced, CheckState.Checked, CheckState.Unchecked)
        chkTwoPassCalculations.CheckState = If(oSettings.TwoPassMethod, CheckState.Checked, CheckState.Unchecked)
        chkDebug.CheckState = If(oSettings.DebugMode, CheckState.Checked, CheckState.Unchecked)
        ChkImport(eImportsCheckbox.eicbBrisaLinSpecialImport).CheckState = If(oSettings.BrisaLinSpecialImport, CheckState.Checked, CheckState.Unchecked)
        chkImmediateCalulations.CheckState = If(oSettings.ImmediateCalculations, CheckState.Checked, CheckState.Unchecked)
        chkDebugSkipSynchDetails.CheckState = If(oSettings.DebugSkipSynchDetails, CheckState.Checked, CheckState.Unchecked)
        chkHideCashFlowMilkProdScreen.CheckState = If(oSettings.HideCashFlowMilkProdScreen, CheckState.Checked, CheckState.Unchecked)

        ' Integer settings go into Text by implicit conversion; the KeyPress handlers below keep
        ' later typing numeric.
        txtCalculationDepth.Text = oSettings.CalculationDepth
        txtTopmostTabheight.Text = oSettings.TopmostTabHeight
        txtTopmostTabheightIcons.Text = oSettings.TopmostTabHeightIcons
        txtSecondRowTabheight.Text = oSettings.SecondRowTabHeight
        txtSecondRowTabheightIcons.Text = oSettings.SecondRowTabHeightIcons
        txtSideRowTabHeight.Text = oSettings.SideRowTabHeight

        ' Str leaves a leading space for non-negative values, so 255 shows as ' 255'.
        TxtTopmostColour(0).Text = Str(oSettings.TopmostTabActiveColour)
        TxtTopmostColour(1).Text = Str(oSettings.TopmostTabInActiveColour)
        TxtSecondRowColour(0).Text = Str(oSettings.SecondRowTabActiveColour)
        TxtSecondRowColour(1).Text = Str(oSettings.SecondRowTabInActiveColour)
        TxtSideTabColour(0).Text = Str(oSettings.SideRowTabActiveColour)
        TxtSideTabColour(1).Text = Str(oSettings.SideRowTabInActiveColour)
        txtFinancialOnlyColour.Text = Str(oSettings.FinancialOnlyColour)
        txtPhysicalColour.Text = Str(oSettings.PhysicalColour)
        ' The compress checkbox reflects the setting only for the eDbAccess type; otherwise it is
        ' cleared, so saving with the server type stores CompressDB as False.
        If oSettings.DatabaseType = ClsSettings.EDatabaseType.eDbAccess Then
            optAccess.Checked = True
            chkCompress.CheckState = If(oSettings.CompressDB, CheckState.Checked, CheckState.Unchecked)
        Else
            optAccess.Checked = False
            chkCompress.CheckState = 0
        End If
        txtDatabase.Text = oSettings.Database
        txtServer.Text = oSettings.Server
        txtUserID.Text = oSettings.UserID
        ' Not shown on the form; kept in fields only so saveOptions can write them back.
        mdOpeningBalance = oSettings.OpeningBalance
        miYearStart = oSettings.YearStart

        txtLogo.Text = oSettings.LogoPath

        ' License figures are shown only; saveOptions does not read these boxes back.
        txtDaysPerAnnualLicense.Text = oSettings.DAYS_PER_ANNUALREPORT_LICENSE
        txtDaysPerUpgradeToPhysical.Text = oSettings.DAYS_PER_UPGRADETOPHYSICAL_LICENSE
        txtMonthsThatUpgradeAllowed.Text = oSettings.MONTHS_THAT_UPGRADE_ALLOWED
        txtMonthsPerFullLicense.Text = oSettings.MONTHS_PER_LICENSE
        txtFreeAreasPerFullLicense.Text = oSettings.FREE_AREAS_PER_LICENSE
        chkUpdates.Checked = oSettings.CheckForUpdates

        ChkHideTabs(eHideTabsCheckbox.Financials).Checked = oSettings.HideReportFinancials
        ChkHideTabs(eHideTabsCheckbox.BalanceRoll).Checked = oSettings.HideReportBalanceRoll
        ChkHideTabs(eHideTabsCheckbox.BalanceMarket).Checked = oSettings.HideReportBalanceMarket
        rdbLanEnglish.Checked = oSettings.EnglishTranslation
        rdbLanSpanish.Checked = oSettings.SpanishTranslation
        'release the settings object
        oSettings = Nothing

        ' Configure the controls, activating ones that should be activated.
        configureControls()

        ' Running this again on Apply does not double-translate, because each caption is first
        ' converted back to English.
        translateText()

L0:
        Cursor = oldCursor
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
    End Sub

    ''' <summary>
    ''' Relabels each caption by turning its current text back to English and then translating it
    ''' into the active language. Going through English first means a caption already translated by
    ''' an earlier run, such as the Load before an Apply, is neither translated twice nor left in
    ''' the previous language.
    ''' </summary>
    Private Sub translateText()
        TabPage1.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(TabPage1.Text))
        GroupBox1.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(GroupBox1.Text))
        _chkHideTabs_2.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(_chkHideTabs_2.Text))
        _chkHideTabs_1.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(_chkHideTabs_1.Text))
        _chkHideTabs_0.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(_chkHideTabs_0.Text))
        chkUpdates.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(chkUpdates.Text))
        _chkImport_1.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(_chkImport_1.Text))
        chkHideBreedType2.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(chkHideBreedType2.Text))
        chkDebugSkipSynchDetails.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(chkDebugSkipSynchDetails.Text))
        chkTwoPassCalculations.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(chkTwoPassCalculations.Text))
        chkReserved.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(chkReserved.Text))
        chkAdvancedUser.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(chkAdvancedUser.Text))
        cmdAdminMode.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(cmdAdminMode.Text))
        cmdLocationDB.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(cmdLocationDB.Text))
        cmdLocationLogo.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(cmdLocationLogo.Text))
        optAccess.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(optAccess.Text))
        optSQLServer.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(optSQLServer.Text))
        chkShowSplashScreen.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(chkShowSplashScreen.Text))
        chkCompress.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(chkCompress.Text))
        chkDebug.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(chkDebug.Text))
        chkHideCashFlowMilkProdScreen.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(chkHideCashFlowMilkProdScreen.Text))
        Label16.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label16.Text))
        Label4.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label4.Text))
        Label1.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label1.Text))
        lblFinancialOnlyColour.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(lblFinancialOnlyColour.Text))
        Label25.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label25.Text))
        TabPage2.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(TabPage2.Text))
        Frame3.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Frame3.Text))
        Label24.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label24.Text))
        Label23.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label23.Text))
        Label10.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label10.Text))
        Frame2.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Frame2.Text))
        Label22.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label22.Text))
        Label20.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label20.Text))
        Label9.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label9.Text))
        Label8.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label8.Text))
        Frame1.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Frame1.Text))
        Label21.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label21.Text))
        Label19.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label19.Text))
        Label6.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label6.Text))
        Label7.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label7.Text))
        chkShowAnimation.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(chkShowAnimation.Text))
        chkImmediateCalulations.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(chkImmediateCalulations.Text))
        chkYearTabsEquiSpaced.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(chkYearTabsEquiSpaced.Text))
        chkYearTabsShowIcons.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(chkYearTabsShowIcons.Text))
        Label5.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label5.Text))
        TabPage3.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(TabPage3.Text))
        Frame7.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Frame7.Text))
        Label26.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label26.Text))
        Label27.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label27.Text))
        Label28.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label28.Text))
        Label29.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label29.Text))
        Label30.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label30.Text))
        Label31.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Label31.Text))
        cmdApply.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(cmdApply.Text))
        cmdCancel.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(cmdCancel.Text))
        cmdOK.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(cmdOK.Text))
        GroupBox2.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(GroupBox2.Text))
        rdbLanEnglish.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(rdbLanEnglish.Text))
        rdbLanSpanish.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(rdbLanSpanish.Text))
        ' The window title is handled the same way as the controls.
        Me.Text = TranslationHelper.TranslateIfNecessary(TranslationHelper.TranslateBackToEnglish(Me.Text))
    End Sub

    ''' <summary>
    ''' Each numeric box passes the typed key through ClsGlobal.NumericKey. A result of 0 marks the
    ''' event handled so the TextBox drops the key; any other result is written back into KeyChar,
    ''' so NumericKey may change the character as well as reject it. The handlers below repeat this
    ''' for the other numeric boxes.
    ''' </summary>
    Private Sub TxtCalculationDepth_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCalculationDepth.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        KeyAscii = ClsGlobal.NumericKey(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        eventArgs.KeyChar = Convert.ToChar(KeyAscii)
    End Sub
    Private Sub TxtTopmostTabheight_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTopmostTabheight.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        KeyAscii = ClsGlobal.NumericKey(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        eventArgs.KeyChar = Convert.ToChar(KeyAscii)
    End Sub
    Private Sub TxtTopmostTabheightIcons_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTopmostTabheightIcons.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        KeyAscii = ClsGlobal.NumericKey(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        eventArgs.KeyChar = Convert.ToChar(KeyAscii)
    End Sub
    Private Sub TxtSecondRowTabheight_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSecondRowTabheight.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        KeyAscii = ClsGlobal.NumericKey(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        eventArgs.KeyChar = Convert.ToChar(KeyAscii)
    End Sub
    Private Sub TxtSecondRowTabheightIcons_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSecondRowTabheightIcons.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        KeyAscii = ClsGlobal.NumericKey(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        eventArgs.KeyChar = Convert.ToChar(KeyAscii)
    End Sub
    Private Sub TxtSideRowTabHeight_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSideRowTabHeight.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        KeyAscii = ClsGlobal.NumericKey(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        eventArgs.KeyChar = Convert.ToChar(KeyAscii)
    End Sub

    ''' <summary>
    ''' Shared by both topmost colour boxes through the Handles list, with the same NumericKey
    ''' filter.
    ''' </summary>
    Private Sub TxtTopmostColour_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtTopmostColour_1.KeyPress, _txtTopmostColour_0.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        KeyAscii = ClsGlobal.NumericKey(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        eventArgs.KeyChar = Convert.ToChar(KeyAscii)
    End Sub

    ''' <summary>
    ''' Same filter, shared by both second-row colour boxes.
    ''' </summary>
    Private Sub TxtSecondRowColour_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtSecondRowColour_1.KeyPress, _txtSecondRowColour_0.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        KeyAscii = ClsGlobal.NumericKey(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        eventArgs.KeyChar = Convert.ToChar(KeyAscii)
    End Sub

    ''' <summary>
    ''' Sets which controls can be edited. GodMode, set by the admin login, unlocks the server
    ''' option, user ID, debug box, colour boxes, tab heights and server name; otherwise these are
    ''' disabled or read-only, and the colour boxes get the Menu background so they look inactive.
    ''' Settings are read from the saved object, not from the current control states.
    ''' </summary>
    Private Sub configureControls()
        On Error GoTo L1

        Dim oldCursor As System.Windows.Forms.Cursor = Cursor
        Dim oSettings As ClsSettings = UpgradeSupport.ElriDorclsGlobal_definst.Settings

        ' Based on the saved database type, so switching the radio button does not change this
        ' until the options are saved and Load reruns.
        chkCompress.Enabled = (oSettings.DatabaseType = ClsSettings.EDatabaseType.eDbAccess)
        If UpgradeSupport.ElriDorclsGlobal_definst.GodMode Then
            optSQLServer.Enabled = True
            txtUserID.Enabled = True
            chkDebug.Enabled = True

            ' Colour boxes are locked with ReadOnly rather than Enabled, so their text can still
            ' be selected while locked.
            TxtTopmostColour(0).ReadOnly = False
            TxtTopmostColour(1).ReadOnly = False
            TxtSecondRowColour(0).ReadOnly = False
            TxtSecondRowColour(1).ReadOnly = False
            TxtSideTabColour(0).ReadOnly = False
            TxtSideTabColour(1).ReadOnly = False

            TxtTopmostColour(0).BackColor = System.Drawing.SystemColors.Window
            TxtTopmostColour(1).BackColor = System.Drawing.SystemColors.Window
            TxtSecondRowColour(0).BackColor = System.Drawing.SystemColors.Window
            TxtSecondRowColour(1).BackColor = System.Drawing.SystemColors.Window
            TxtSideTabColour(0).BackColor = System.Drawing.SystemColors.Window
            TxtSideTabColour(1).BackColor = System.Drawing.SystemColors.Window

            txtTopmostTabheight.Enabled = True
            txtTopmostTabheightIcons.Enabled = True
            txtSecondRowTabheight.Enabled = True
            txtSecondRowTabheightIcons.Enabled = True
            txtSideRowTabHeight.Enabled = True

            txtServer.ReadOnly = False
            txtServer.Enabled = True

        Else
            optSQLServer.Enabled = False
            txtUserID.Enabled = False
            chkDebug.Enabled = False

            TxtTopmostColour(0).ReadOnly = True
            TxtTopmostColour(1).ReadOnly = True
            TxtSecondRowColour(0).ReadOnly = True
            TxtSecondRowColour(1).ReadOnly = True
            TxtSideTabColour(0).ReadOnly = True
            TxtSideTabColour(1).ReadOnly = True

            TxtTopmostColour(0).BackColor = System.Drawing.SystemColors.Menu
            TxtTopmostColour(1).BackColor = System.Drawing.SystemColors.Menu
            TxtSecondRowColour(0).BackColor = System.Drawing.SystemColors.Menu
            TxtSecondRowColour(1).BackColor = System.Drawing.SystemColors.Menu
            TxtSideTabColour(0).BackColor = System.Drawing.SystemColors.Menu
            TxtSideTabColour(1).BackColor = System.Drawing.SystemColors.Menu

            txtTopmostTabheight.Enabled = False
            txtTopmostTabheightIcons.Enabled = False
            txtSecondRowTabheight.Enabled = False
            txtSecondRowTabheightIcons.Enabled = False
            txtSideRowTabHeight.Enabled = False

            txtServer.ReadOnly = True
            txtServer.Enabled = False
        End If
        oSettings = Nothing

        ' These controls dont work and are too confusing....
        chkShowAnimation.Enabled = False
        chkShowAnimation.Visible = False
        chkYearTabsEquiSpaced.Enabled = False
        chkYearTabsEquiSpaced.Visible = False
        chkImmediateCalulations.Enabled = False
        chkImmediateCalulations.Visible = False
        txtCalculationDepth.Enabled = False
        txtCalculationDepth.Visible = False

        ' The skip-synch option appears only when debug mode is already saved on; a toggled
        ' chkDebug shows it only after Apply reruns Load.
        chkDebugSkipSynchDetails.Enabled = UpgradeSupport.ElriDorclsGlobal_definst.Settings.DebugMode
        chkDebugSkipSynchDetails.Visible = UpgradeSupport.ElriDorclsGlobal_definst.Settings.DebugMode

L0:

        Cursor = oldCursor
        Exit Sub

L1:

        Cursor = System.Windows.Forms.Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
    End Sub

#End Region

End Class
