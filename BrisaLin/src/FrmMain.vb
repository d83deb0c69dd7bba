' Acts as the application's main MDI window and the hub for its menus. The constructor hands the
' form to the startup module. Load builds the title and enables menus from the lockdown setting,
' and the menu handlers open child list forms, run synchronisation, reset grid layouts or start
' import dialogs. Closing runs in a fixed order: FormClosing closes child forms, saves window
' settings and, if configured, empties temp tables and compacts the Access database; FormClosed
' then starts the updater when requested and exits. Handlers share the global settings, the
' database connection, and the status bar panels (0 for messages, 3 and 4 for date and time).
Imports System.IO
Imports C1.C1Zip
Imports ElriDor
Imports ElriDor.ClsGlobal
Imports PelreNor
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
''' <summary>
''' Many handlers repeat one error pattern: save the cursor, and on error reset it to the default,
''' record the error and resume at the label that restores the saved cursor.
''' </summary>
Friend Class FrmMain
    Inherits System.Windows.Forms.Form
	'Variables used by this form
    Private mbGodMode As Boolean 'memory variable for top level read or write mode
    ''' <summary>
    ''' Backing field for SyncroniseCancel; both sync menu handlers reset it to False on the way
    ''' out, on the normal path and the error path alike.
    ''' </summary>
    Private mbSyncroniseCancel As Boolean 'CANCEL Syncronise command clicked
    Private mbCancelRollover As Boolean 'Used to determin If a SYnchronise Report is being Printed - or if a <LAST external
    'Printing Report> from a Selected Years Dynamic Field  Screen is being printed
	Public mainMenuClose As Boolean
    ''' <summary>
    ''' Starts True so the first InitialResize call runs the status bar layout; that call clears it,
    ''' and later InitialResize calls do nothing.
    ''' </summary>
    Private iniResize As Boolean = True 'Used to control playing with the window size before everything is up and running. We ignore the resize until such time as we have loaded all of
    'the internal tables into memory.

    Private fI As FrmImport

    ''' <summary>
    ''' This is read in FormClosed. When it is True, ElvaNo.exe is started with
    ''' _updateCommandLineArgs.
    ''' </summary>
    Private _startUpdateOnExit As Boolean
    ''' <summary>
    ''' Passed unchanged as the argument string of the updater process started in FormClosed; empty
    ''' means no arguments.
    ''' </summary>
    Private _updateCommandLineArgs As String = ""

    ''' <summary>
    ''' InitializeComponent runs first so the menus and status bar exist before startup code runs.
    ''' MainForm is set before Main so startup code can reach this form, and FormClosed later reads
    ''' its cursor through MainForm.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        BasStartup.MainForm = Me ' bas shared modules cannot have statements in the module code which perform anything more than declarations - 
        BasStartup.Main()        ' code needs to be in the form so that it gets instantiated when the application starts

    End Sub

    ''' <summary>
    ''' Runs on the Closed event, so the form's components are disposed once the window has closed.
    ''' </summary>
    Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        Dispose(True)
    End Sub

	Public Property CancelRollover() As Boolean
		Get
			CancelRollover = mbCancelRollover
			
		End Get
		Set(ByVal Value As Boolean)
			mbCancelRollover = Value
		End Set
	End Property
	'Keeps track of current toplevel for current UserID.
	Public Property GodMode() As Boolean
		Get
            'ErrorTrapHandler is accessing properties for Godmode
            'So we return the default method so as to prevent possible infinite loops
            Dim vrMouse As System.Windows.Forms.Cursor

            ' The cursor is saved before the flag is read; if the read fails, the handler restores
            ' the default cursor, records the error and resumes at L0, which puts the saved cursor
            ' back.
            On Error GoTo L1
            vrMouse = Cursor

            GodMode = mbGodMode


L0:
            Cursor = vrMouse
            Exit Property
L1:
            Cursor = System.Windows.Forms.Cursors.Default
            RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
            Resume L0
            Resume Next
        End Get
		Set(ByVal Value As Boolean)
			Dim vrMouse As System.Windows.Forms.Cursor

            ' Same save-cursor and resume-at-L0 error handling as the getter.
            On Error GoTo L1
            vrMouse = Cursor

            mbGodMode = Value
            ' The title is edited in place, not rebuilt. True appends " Top Level" and False
            ' removes each "Top Level" substring but not the space before it, so "App" becomes
            ' "App Top Level" and then "App ".
            If mbGodMode Then
                Text = Text & " Top Level"
            Else
                Text = Text.Replace("Top Level", "")
            End If
L0:
            Cursor = vrMouse
            Exit Property
L1:
            Cursor = System.Windows.Forms.Cursors.Default
            RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
            Resume L0
            Resume Next
        End Set
	End Property
	Public Property SyncroniseCancel() As Boolean
        Get
            ' Plain read of the shared cancel flag; no cursor or error handling, unlike GodMode.
            SyncroniseCancel = mbSyncroniseCancel


        End Get
        Set(ByVal Value As Boolean)
            mbSyncroniseCancel = Value


        End Set
    End Property

    Public Property StartUpdateOnExit() As Boolean
        Get
            ' Read only by the caller; FormClosed reads the backing field directly.
            StartUpdateOnExit = _startUpdateOnExit
        End Get
        Set(ByVal Value As Boolean)
            _startUpdateOnExit = Value
        End Set
    End Property

    Public Property UpdateCommandLineArgs() As String
        Get
            ' Changing this only matters before the form closes, because FormClosed reads the
            ' field at that point.
            UpdateCommandLineArgs = _updateCommandLineArgs
        End Get
        Set(ByVal Value As String)
            _updateCommandLineArgs = Value
        End Set
    End Property
    'Close all MDI FORMS INCLUDING MAIN MENU IF SENT TRUE
    ' ************************************************
	Public Sub CloseAllMDIForms(ByVal closemainmenuform As Boolean)
        ' Walks Application.OpenForms by index and moves the index on only when the form there is
        ' kept or its Close did not shrink the collection. A successful Close shifts the next form
        ' into the same slot. Example with [FrmMain, A, B]: index 0 is kept and becomes 1; closing
        ' A drops the count from 3 to 2 and B moves to index 1; closing B drops it to 1, and the
        ' loop ends because 1 >= 1.
        Dim vrMouse As System.Windows.Forms.Cursor
        Dim icount As Integer
        Dim ihold As Integer
        Dim ilastcount As Integer

        On Error GoTo L1
        vrMouse = Cursor

        icount = 0
        ihold = 0

        Do Until icount >= System.Windows.Forms.Application.OpenForms.Count

            'Use ihold - to decest count - while unloading forms because if
            'you remove a form from a list while stepping through the crement of
            'the array (the count) then you will not get everything unloaded that
            'you thought you did.. thanks - VB does weird things

            ihold = ihold + 1 'Simple incremental count starting at zero to determine loop knt


            ' Forms are matched by their Name property, so the main window and the main menu are
            ' recognised whatever their captions are.
            If System.Windows.Forms.Application.OpenForms.Item(icount).Name = "FrmMain" Then
                icount = icount + 1
            ElseIf System.Windows.Forms.Application.OpenForms.Item(icount).Name = "FrmMainMenu" Then
                ' With False the main menu form is kept, so it can stay open while every other
                ' child closes.
                If closemainmenuform = True Then
                    ' Comparing counts before and after Close is the only check that the form
                    ' really left; a form that cancels its own closing keeps the count the same,
                    ' and the loop then steps past it instead of retrying forever.
                    ilastcount = System.Windows.Forms.Application.OpenForms.Count
                    System.Windows.Forms.Application.OpenForms.Item(icount).Close()
                    If ilastcount = System.Windows.Forms.Application.OpenForms.Count Then 'count did not get reduced by 1
                        'so the close must have failed (prompt for save dialog not clicked OK
                        icount = icount + 1
                    End If
                Else
                    icount = icount + 1
                End If
            Else
                ilastcount = System.Windows.Forms.Application.OpenForms.Count
                System.Windows.Forms.Application.OpenForms.Item(icount).Close()
                If ilastcount = System.Windows.Forms.Application.OpenForms.Count Then 'count did not get reduced by 1
                    'so the close must have failed (prompt for save dialog not clicked OK
                    icount = icount + 1
                End If
            End If
        Loop
L0:
        Cursor = vrMouse
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next
    End Sub
	
	'Close all non MDI forms
    '- optional parameter specifies to leave this form open
    ' ************************************************
    '- optional parameter specifies to leave this form open
    '- optional parameter specifies to leave this form open
    '- optional parameter specifies to leave this form open
    Public Sub CloseNonMDIForms(Optional ByVal sformname As String = "")
        ' Uses the same index walk as CloseAllMDIForms but only closes top-level forms, those that
        ' are neither an MDI container nor an MDI child. A form not named FrmMain always passes
        ' the name test. A form named FrmMain passes only when sformname is empty or equals that
        ' name.
        Dim vrMouse As System.Windows.Forms.Cursor
		Dim icount As Integer
		Dim ihold As Integer
        On Error GoTo L1
        Dim ilastCount As Integer
        vrMouse = Cursor

        icount = 0
        ihold = 0


        Do Until icount >= System.Windows.Forms.Application.OpenForms.Count
            ihold = ihold + 1 'Simple incremental count starting at zero to determine loop knt

            ' An MDI container is never closed here, whatever its name.
            If Not System.Windows.Forms.Application.OpenForms.Item(icount).IsMdiContainer Then
                ' A form with an MdiParent is a child window, so it is skipped and left to
                ' CloseAllMDIForms.
                If System.Windows.Forms.Application.OpenForms.Item(icount).MdiParent Is Nothing Then
                    'Not part of our MDI forms so close it
                    If System.Windows.Forms.Application.OpenForms.Item(icount).Name <> "FrmMain" Or sformname = "" Or _
                    System.Windows.Forms.Application.OpenForms.Item(icount).Name = sformname Then
                        'MDIform for inputing Farmers client data
                        ilastCount = System.Windows.Forms.Application.OpenForms.Count
                        ' The count comparison below works the same way as in CloseAllMDIForms:
                        ' the index only moves on when the close did not take effect.
                        System.Windows.Forms.Application.OpenForms.Item(icount).Close()
                        If ilastCount = System.Windows.Forms.Application.OpenForms.Count Then 'count did not get reduced by 1
                            'so the close must have failed (prompt for save dialog not clicked OK
                            icount = icount + 1
                        End If
                    End If
                Else
                    icount = icount + 1 'skip over
                End If
            Else
                'normal MDI form - bypass it
                icount = icount + 1 'skip over
            End If

        Loop
L0:
        Cursor = vrMouse
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next
    End Sub

    ''' <summary>
    ''' On Error Resume Next makes each step run even if an earlier one fails, so a missing table
    ''' does not stop the other deletes or the compaction. The connection is closed before
    ''' CompressDb because that method skips compacting while the Access lock file is present.
    ''' UnloadAll runs last, after the database work is done.
    ''' </summary>
    Private Function compress()
        ' ************************************************
        On Error Resume Next
        ' False keeps the main menu open; FormClosing has already closed the child forms by the
        ' time this runs.
        CloseAllMDIForms(False)

        If Not ElriDorclsGlobal_definst.ADOGlobalConn Is Nothing Then
            ' State 1 is the ADO open state; any other state is opened so the deletes below can
            ' run.
            If ElriDorclsGlobal_definst.ADOGlobalConn.State <> 1 Then
                ElriDorclsGlobal_definst.ADOGlobalConn.Open()
            End If

            With ElriDorclsGlobal_definst.ADOGlobalConn
                ' Only these temp and import tables are emptied, and the rows go before compaction
                ' so the compacted file does not carry them.
                .Execute("Delete * From User_Temp")
                .Execute("Delete * From Farm_Temp")
                .Execute("Delete * From Group_Temp")
                .Execute("Delete * From FarmGroup_Temp")
                .Execute("Delete * From Year_Temp")
                .Execute("Delete * From Year2_Temp")
                .Execute("Delete * From DynamicFieldYear_Temp")
                .Execute("Delete * From DynamicFieldCategoryYear_Temp")
                .Execute("Delete * From DynamicFieldSubCategoryYear_Temp")
                .Execute("Delete * From DynamicFieldYearMonth_Temp")
                .Execute("Delete * From ImportDynamicFieldsTable")
                .Execute("Delete * From ImportedYearByBrisaLinCode")
            End With
            ' Closing here releases this connection's hold on the lock file that CompressDb checks
            ' for.
            ElriDorclsGlobal_definst.ADOGlobalConn.Close()

        End If

        ' Runs even when there is no global connection, so the database is compacted either way.
        CompressDb()
		ElriDorclsGlobal_definst.UnloadAll()
	End Function

    ' ************************************************
    Private Sub frmMain_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' ************************************************

        On Error GoTo L0
        ' Settings are reloaded every time the window is activated, so changes saved by other
        ' forms are picked up when focus returns.
        ElriDorclsGlobal_definst.Settings.Load()

        ' Start is called on each activation; the timer ticks to refresh the date and time panels.
        TimeTimer.Start()


        Exit Sub
L0:
        RecordError("MDIForm_Activate " & vbCrLf & Err.Description & vbCr & "Source: " & Err.Source & " " & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' ************************************************

        Dim sversion() As String

        On Error GoTo L0
        'if the settings file does not exist then this will default it 
        'and create the file.
        ClsSettings.LoadFormSettings(My.Application.Info.Title, Me, 1000, 1000, 12500, 8500)
        ' Debug mode forces the full menu level through GodMode, which also appends " Top Level"
        ' to the title.
        If ElriDorclsGlobal_definst.Settings.DebugMode Then
            GodMode = True 'This is to always put the whole menu on - the man level
            Text = Text & " DEBUG VERSION "
        End If

        sversion = System.Windows.Forms.Application.ProductVersion.Split(New Char() {"."c})
        Me.Text = Me.Text & " v" & String.Format("{0}.{1:00}.{2:00}", CInt(sversion(0)), CInt(sversion(1)), CInt(sversion(3)))

        If ElriDorclsGlobal_definst.Settings.DebugMode Then
            Text = Me.Text + " Build Date: " & BasStartup.ExeDateTime("")
        End If

        ' The menus are set from the lockdown state before Show, so the form never appears with
        ' the wrong items enabled.
        EnableMenus()
        Show()
        ' Sets the progress bar's range to 0 to 100.
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = 100

        Exit Sub
L0:
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source & ".frmMain.MDIForm_Load (Sub)" & vbCrLf & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    Private Sub frmMain_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' L0 is the end of the handler, so any error here silently stops the remaining steps; the
        ' close itself is not cancelled.
        On Error GoTo L0

        ' The wait cursor covers the closing of the child forms.
        Cursor = Cursors.WaitCursor

        ' mainMenuClose chooses whether the main menu form closes along with the other child
        ' forms.
        If mainMenuClose = True Then
            CloseAllMDIForms(False)
        Else
            CloseAllMDIForms(True)
        End If
        Cursor = Cursors.Default

        ' Window settings are saved after the children close and before the slow compaction.
        ClsSettings.SaveFormSettings(My.Application.Info.Title, Me)

        ' Temp-table clearing and compaction run only when the CompressDB setting is on.
        If ElriDorclsGlobal_definst.Settings.CompressDB = True Then
            compress()
        End If
L0:

    End Sub

    Private Sub FrmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Dim vrMouse As System.Windows.Forms.Cursor
        On Error GoTo L1
        ' The cursor is read through MainForm, the reference set in the constructor.
        vrMouse = MainForm.Cursor


        ' Set by the update menu before Close. The updater executable is named with no path, and
        ' _updateCommandLineArgs is passed as its arguments.
        If _startUpdateOnExit Then
            Dim newProcess As ProcessStartInfo
            newProcess = New ProcessStartInfo("ElvaNo.exe")
            newProcess.Arguments = _updateCommandLineArgs
            newProcess.WindowStyle = ProcessWindowStyle.Normal

            Process.Start(newProcess)
        End If

L0:
        ' The error path also resumes here, so Application.Exit is reached whether or not the
        ' updater started.
        MainForm.Cursor = vrMouse
        System.Windows.Forms.Application.Exit()
        Exit Sub
L1:
        Me.Cursor = Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next

    End Sub

    ' ************************************************
    Public Sub TranslateFileMenusText()
        ' Each caption is translated from its current text, so this should run on the designer
        ' captions; ReTranslateFileMenusTextFromOptions recreates the controls first for that
        ' reason.
        MnuFile.Text = TranslationHelper.TranslateIfNecessary(MnuFile.Text)
        MnuFileOpenYears.Text = TranslationHelper.TranslateIfNecessary(MnuFileOpenYears.Text)
        MnuFileOpenUsers.Text = TranslationHelper.TranslateIfNecessary(MnuFileOpenUsers.Text)
        MnuFileOpenFarms.Text = TranslationHelper.TranslateIfNecessary(MnuFileOpenFarms.Text)
        MnuFileOpenGroups.Text = TranslationHelper.TranslateIfNecessary(MnuFileOpenGroups.Text)
        MnuFileSync.Text = TranslationHelper.TranslateIfNecessary(MnuFileSync.Text)
        MnuFileStatic.Text = TranslationHelper.TranslateIfNecessary(MnuFileStatic.Text)
        MnuFileUserPassword.Text = TranslationHelper.TranslateIfNecessary(MnuFileUserPassword.Text)
        MnuDeleteGridColumnSettings.Text = TranslationHelper.TranslateIfNecessary(MnuDeleteGridColumnSettings.Text)
        MnuBrisaLinImport.Text = TranslationHelper.TranslateIfNecessary(MnuBrisaLinImport.Text)
        MnuImport.Text = TranslationHelper.TranslateIfNecessary(MnuImport.Text)
        MnuGenerateImport.Text = TranslationHelper.TranslateIfNecessary(MnuGenerateImport.Text)
        MnuFileExit.Text = TranslationHelper.TranslateIfNecessary(MnuFileExit.Text)
        MnuView.Text = TranslationHelper.TranslateIfNecessary(MnuView.Text)
        MnuViewMainMenu.Text = TranslationHelper.TranslateIfNecessary(MnuViewMainMenu.Text)
        MnuViewHelpTips.Text = TranslationHelper.TranslateIfNecessary(MnuViewHelpTips.Text)
        MnuViewStatusBar.Text = TranslationHelper.TranslateIfNecessary(MnuViewStatusBar.Text)
        MnuViewOptions.Text = TranslationHelper.TranslateIfNecessary(MnuViewOptions.Text)
        MnuWindow.Text = TranslationHelper.TranslateIfNecessary(MnuWindow.Text)
        MnuWindowCascade.Text = TranslationHelper.TranslateIfNecessary(MnuWindowCascade.Text)
        MnuWindowTileHorizontal.Text = TranslationHelper.TranslateIfNecessary(MnuWindowTileHorizontal.Text)
        MnuWindowTileVertical.Text = TranslationHelper.TranslateIfNecessary(MnuWindowTileVertical.Text)
        MnuWindowArrangeIcons.Text = TranslationHelper.TranslateIfNecessary(MnuWindowArrangeIcons.Text)
        MnuHelp.Text = TranslationHelper.TranslateIfNecessary(MnuHelp.Text)
        MnuHelpContents.Text = TranslationHelper.TranslateIfNecessary(MnuHelpContents.Text)
        CheckForUpdatesToolStripMenuItem.Text = TranslationHelper.TranslateIfNecessary(CheckForUpdatesToolStripMenuItem.Text)
        MnuClearMe.Text = TranslationHelper.TranslateIfNecessary(MnuClearMe.Text)
        MnuHelpAbout.Text = TranslationHelper.TranslateIfNecessary(MnuHelpAbout.Text)
        CheckForDOTUpdatesToolStripMenuItem.Text = TranslationHelper.TranslateIfNecessary(CheckForDOTUpdatesToolStripMenuItem.Text)
    End Sub

    Public Sub ReTranslateFileMenusTextFromOptions()
        ' Rebuilds the window so the captions start from the designer text again. The controls are
        ' cleared and re-created, the Load steps run again to rebuild the title, version text and
        ' menu states, and only then are the captions translated.
        Controls.Clear()
        ' Mono keeps the cleared MDI client as the form's client area; dropping it lets
        ' InitializeComponent make a new one, as .NET does after Clear.
        IsMdiContainer = False
        InitializeComponent()
        ' Load does not read its sender or arguments, so the placeholder values passed here have
        ' no effect; because InitializeComponent reset the title, the version suffix is added
        ' once, not twice.
        frmMain_Load(vbNull, Nothing)
        TranslateFileMenusText()
    End Sub

    ' ************************************************
    Public Sub CompressDb()


        ' Errors go to L0, which records them and resumes with the next statement, so a failed
        ' step does not stop the later ones.
        On Error GoTo L0

        'clear out the status bar
        SbStatusBar.Items.Item(0).Text = TranslationHelper.TranslateIfNecessary("Compressing database...")

        SbStatusBar.Refresh()

        Dim SDATABASE As String
        ' The database path comes from settings. An empty or missing path falls back to the
        ' default file in the app data folder.
        SDATABASE = ElriDorclsGlobal_definst.Settings.Database.Trim

        If SDATABASE = "" Then
            SDATABASE = GetAppDataPath() & "Database\BrisaLin.mdb"
        End If

        ' Dir returns an empty string when no file matches the path, which is how a stale
        ' configured path is caught.
        If Dir(SDATABASE) = "" Then
            SDATABASE = GetAppDataPath() & "Database\BrisaLin.mdb"
        End If

        ' DoEvents lets the status bar message paint before the file work starts.
        System.Windows.Forms.Application.DoEvents()

        ' Replace swaps every ".mdb" in the path. For example, C:\Data\BrisaLin.mdb becomes
        ' C:\Data\BrisaLin_Compact.mdb.
        Dim scompactDb As String = SDATABASE.Replace(".mdb", "_Compact.mdb")

        System.Windows.Forms.Application.DoEvents()

        ' The Access lock file sits next to the database with a .ldb extension; while it exists
        ' some connection still has the file open, and compaction is skipped.
        If Dir(SDATABASE.Replace(".mdb", ".ldb")) = "" Then
            'No processes running

            'If _Compact.mdb already exists then delete -  ATTEMPT TO - it should not exist at this point
            If Dir(scompactDb) <> "" Then Kill(scompactDb)


            ' The compact copy is written to a new file. On success the original is deleted and
            ' the copy is copied back over its name, so the compact file stays behind until the
            ' next run removes it.
            If CompactAndRepairDB(SDATABASE, scompactDb, "", "Admin", ElriDorclsGlobal_definst.Settings.AccessPassword) Then
                'Delete the original database and stay with Copy
                'Check original file is still there
                'If it is no longer there then compact was once
                'again unsuccessful (to COPY that is)
                If Dir(scompactDb) > "" Then
                    Kill(SDATABASE)
                    FileSystem.FileCopy(scompactDb, SDATABASE)
                End If
            End If

        Else

            If ElriDorclsGlobal_definst.Settings.DebugMode Then
                Windows.Forms.MessageBox.Show(TranslationHelper.TranslateIfNecessary("MS Access lock file is still open. Cannot compress database..."), System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk)
            End If
        End If

        On Error GoTo 0
        Exit Sub
L0:
        ' Resume Next goes on with the statement after the one that failed; for example, if
        ' deleting the original fails, the copy back is still tried.
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Information, ElriDorclsGlobal_definst.Settings.DebugMode)
        'clear out mouse on error then resume-
        Cursor = Cursors.Default
        Resume Next
        Exit Sub

    End Sub

    ' ************************************************
    Public Function CompactAndRepairDB(ByRef ssource As String, ByRef sdestination As String, Optional ByRef ssecurity As String = "", Optional ByRef suser As String = "Admin", Optional ByRef spassword As String = "", Optional ByRef ldestinationversion As Integer = 5) As Boolean
        Dim vrMouse As System.Windows.Forms.Cursor

        ' Returns True only when CompactDatabase finishes without raising; any error sets False
        ' and records the error. The wait cursor is shown during the compaction and restored at L0
        ' on both paths.
        On Error GoTo L1
        vrMouse = Cursor
        Cursor = System.Windows.Forms.Cursors.WaitCursor

        Dim sSourceConnection As String 'Connection string for the source database
        Dim sDestinationConnection As String 'Connection string for the database to create and compact into
        ' The source and destination strings use the same Jet OLE DB provider and the same
        ' database password, so the compacted file keeps the original password.
        sSourceConnection = "Provider=Microsoft.Jet.OLEDB.4.0"
        sSourceConnection = sSourceConnection & ";Data Source=" & ssource
        sSourceConnection = sSourceConnection & ";Jet OLEDB:Database Password=" & spassword

        sDestinationConnection = "Provider=Microsoft.Jet.OLEDB.4.0"
        sDestinationConnection = sDestinationConnection & ";Data Source = " & sdestination
        sDestinationConnection = sDestinationConnection & ";Jet OLEDB:Database Password=" & spassword

        ' With the default of 5 an engine type is always added; passing 0 leaves the engine type
        ' out of the destination string.
        If ldestinationversion <> 0 Then
            'from version 2.1 on you can specify that the destination version
            'upgrade the database to the version given in the version paramater
            sDestinationConnection = sDestinationConnection & ";Jet OLEDB:Engine Type=" & ldestinationversion
        End If

        Dim SystemDb As JRO.JetEngine
        SystemDb = New JRO.JetEngine()

        ' CompactDatabase reads the source and writes a compacted copy to the destination; the
        ' source file is not changed.
        SystemDb.CompactDatabase(sSourceConnection, sDestinationConnection)

        SystemDb = Nothing

        CompactAndRepairDB = True

L0:
        Cursor = vrMouse
        Exit Function
L1:
        CompactAndRepairDB = False
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Information, False)
        'clear out mouse on error then resume-
        Cursor = System.Windows.Forms.Cursors.Default
        Resume L0
        Resume Next
    End Function

    Public Sub MnuClearMe_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuClearMe.Click
        ' ********************************************
        Dim RedSkydb As ClsSynchronise

        ' Two OK/Cancel confirmations must both return OK before anything is done; Cancel at
        ' either one leaves the lockdown in place.
        If Windows.Forms.MessageBox.Show(TranslationHelper.TranslateIfNecessary("You must have tried to synchronise at least THREE TIMES and not succeeded in successfully completing a synchronisation before proceeding to clear the Synchronise Lockdown.") & vbCrLf & vbCrLf & TranslationHelper.TranslateIfNecessary("If you select OK and proceed to clear the Lockdown there is the possibility that some data could be lost from the Years being synchronised."), System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.OK Then
            If Windows.Forms.MessageBox.Show(TranslationHelper.TranslateIfNecessary("BrisaLin will now clear the Synchronise Lockdown when you click on OK.") & vbCrLf & TranslationHelper.TranslateIfNecessary("Select Cancel if you are at all unsure."), System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.OK Then

                RedSkydb = New ClsSynchronise(ElriDorclsGlobal_definst)

                ' ClearMe clears the lockdown on the server side. Only on success is the local
                ' LockDown setting reset to 0 and saved, which re-enables the menus on the next
                ' start through EnableMenus.
                If RedSkydb.ClearMe(ElriDorclsGlobal_definst.ADOGlobalConn.ConnectionString, False, My.Application.Info.DirectoryPath, My.Application.Info.Title, SbStatusBar, ProgressBar1) = True Then
                    'Successfully cleared lock down off server
                    'update the local copy...
                    ElriDorclsGlobal_definst.Settings.LockDown = 0
                    ElriDorclsGlobal_definst.Settings.Save()

                    Windows.Forms.MessageBox.Show(TranslationHelper.TranslateIfNecessary("Server lock has been cleared. BrisaLin will now end. Please restart to continue working."), System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                Else
                    'Error an clearing down the server - NOT CLEARED
                End If
                ' Once both confirmations are accepted the process ends here whether ClearMe
                ' succeeded or not, so the user must restart either way.
                System.Environment.Exit(0)
            End If
        End If
    End Sub

    Public Sub MnuDeleteGridColumnSettings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuDeleteGridColumnSettings.Click
        ' Restores the default column widths. The saved .xml layouts are removed, the default
        ' layouts are extracted from the zip, and the open grid forms are closed so they reopen
        ' with the defaults.
        On Error GoTo L1
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        If Windows.Forms.MessageBox.Show(TranslationHelper.TranslateIfNecessary("This will Reset your column-width settings for all grids."), "BrisaLin", System.Windows.Forms.MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.OK Then

            'remove existing grid settings XML files
            If System.IO.Directory.Exists(String.Concat(GetAppDataPath, "Grids\")) Then
                ' Only files ending in lowercase ".xml" are deleted, because EndsWith is
                ' case-sensitive here.
                Dim files() As String = System.IO.Directory.GetFiles(String.Concat(GetAppDataPath, "Grids\"))
                For Each ifile As String In files
                    If ifile.EndsWith(".xml") Then
                        System.IO.File.Delete(ifile)
                    End If
                Next

                'Copy over the default grid settings into our appdata folder
                If System.IO.File.Exists(String.Concat(GetAppDataPath, "Grids\DefaultGrids.zip")) Then
                    Dim zipFile As New C1ZipFile
                    zipFile.Open(String.Concat(GetAppDataPath, "Grids\DefaultGrids.zip"))
                    ' Each entry in the default zip is extracted by name; this step only runs when
                    ' the Grids folder exists.
                    For Each ze As C1ZipEntry In zipFile.Entries
                        zipFile.Entries.Extract(ze.FileName)
                    Next
                End If
            End If

            'Close all open forms that have grids
            Dim lCount As Integer = System.Windows.Forms.Application.OpenForms.Count
            ' Walks OpenForms by index with a cached count. After each close both the count and
            ' the index drop by one, so the form that shifts into the freed slot is checked next.
            ' Example: with [Main, FrmYears, FrmUsers], closing FrmYears at index 1 makes the
            ' count 2 and i 0; i then becomes 1 and FrmUsers is checked.
            Dim i As Integer = 0
            While i < lCount
                If System.Windows.Forms.Application.OpenForms.Item(i).Name = "FrmYear" Then
                    'avoid asking them if they want to save - will already be saved - ie we may need to close a year
                    '2000 after pressing reset columns from a year 2001 for example.
                    CType(System.Windows.Forms.Application.OpenForms.Item(i), FrmYear).CancelQuit()
                    ' FrmYear instances leave through CancelQuit rather than Close, with the same
                    ' index adjustment as the other grid forms.
                    lCount = lCount - 1 : i = i - 1
                ElseIf System.Windows.Forms.Application.OpenForms.Item(i).Name = "FrmYears" Or
                    System.Windows.Forms.Application.OpenForms.Item(i).Name = "FrmGroups" Or
                    System.Windows.Forms.Application.OpenForms.Item(i).Name = "FrmUsers" Or
                    System.Windows.Forms.Application.OpenForms.Item(i).Name = "FrmFarms" Then
                    ' The list forms close normally; the count adjustment assumes the form
                    ' actually left OpenForms.
                    System.Windows.Forms.Application.OpenForms.Item(i).Close()
                    lCount = lCount - 1 : i = i - 1
                End If
                i = i + 1
            End While

            SbStatusBar.Items.Item(0).Text = TranslationHelper.TranslateIfNecessary("Grid columns reset to defaults.")
            SbStatusBar.Refresh()
        End If
L0:
        Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next

    End Sub

    ' ************************************************
    Public Sub MnuFileExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuFileExit.Click
        ' ************************************************

        Dim vrMouse As System.Windows.Forms.Cursor
        On Error GoTo L1
        vrMouse = Cursor
        ' Close starts the FormClosing and FormClosed chain, which closes the child forms, may
        ' compact the database, and exits.
        Me.Close()
L0:
        Cursor = vrMouse
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next
    End Sub


    ' *******************************************
    Public Sub MnuFileOpenFarms_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuFileOpenFarms.Click
        ' *******************************************

        Dim vrMouse As System.Windows.Forms.Cursor


        On Error GoTo L1
        vrMouse = Cursor
        ' FrmFarms is the VB default instance, so repeat clicks reuse one window; Activate brings
        ' it to the front when it is already open.
        FrmFarms.Show()
        FrmFarms.Activate()
L0:
        Cursor = vrMouse
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next

    End Sub

    ' *******************************************
    Public Sub MnuFileOpenGroups_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuFileOpenGroups.Click
        ' *******************************************

        Dim vrMouse As System.Windows.Forms.Cursor


        On Error GoTo L1
        vrMouse = Cursor
        ' Same default-instance show-and-activate pattern as the farms list.
        FrmGroups.Show()
        FrmGroups.Activate()
L0:
        Cursor = vrMouse
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next

    End Sub

    Public Sub MnuFileOpenUsers_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuFileOpenUsers.Click
        ' ****************************************
        ' BRINGS UP THE SELECT USERS FORM IF NOT OPEN
        ' ****************************************

        Dim vrMouse As System.Windows.Forms.Cursor

        On Error GoTo L1
        vrMouse = Cursor
        ' Same default-instance show-and-activate pattern; the same instance is used by the
        ' password menu.
        FrmUsers.Show()
        FrmUsers.Activate()
L0:
        Cursor = vrMouse
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next

    End Sub

    ' *****************************************
    Public Sub MnuFileOpenYears_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuFileOpenYears.Click
        ' *****************************************
        ' OPENS THE YEARS LIST
        ' *****************************************


        Dim vrMouse As System.Windows.Forms.Cursor


        On Error GoTo L1
        vrMouse = Cursor
        ' Same default-instance show-and-activate pattern as the other list forms.
        FrmYears.Show()
        FrmYears.Activate()
L0:
        Cursor = vrMouse
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next

    End Sub

    ' copying the static makes it easier etc

    ' ************************************************
    Public Sub MnuFileStatic_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuFileStatic.Click
        ' ************************************************
        ' Runs the load and Static under control of the option Menu
        Dim vrMouse As System.Windows.Forms.Cursor
        Dim RedSkydb As ClsSynchronise
        Dim sstatus As String
        Dim lLenStatus As Integer
        ' Refreshes static data. Child forms close with the main menu kept open, a name-match-only
        ' sync runs, the refresh-due flag is cleared and saved, and static data is unloaded,
        ' reloaded and the dynamic field structures rebuilt, ending with the main menu shown.
        On Error GoTo L1
        vrMouse = Cursor

        'Close all MDI forms except the main menu
        'and update working variables from PC
        CloseAllMDIForms(False)

        'Copied from Frmmainmenu ClickSync.

        'Get everthing in the logon table that needs to be synchronised
        'perform sync on name match only
        'set it so Synch on Name match only ie DO NOT FULLY SYNCHRONISE
        RedSkydb = New ClsSynchronise(ElriDorclsGlobal_definst)
        ' The sync object is given this form as its parent before Sync runs, and Sync reports
        ' progress through the global status bar and progress bar.
        RedSkydb.ParentForm(Me)
        RedSkydb.Sync(ElriDorclsGlobal_definst.ADOGlobalConn.ConnectionString, True, My.Application.Info.DirectoryPath, My.Application.Info.Title, ElriDorclsGlobal_definst.StatusBar, ElriDorclsGlobal_definst.ProgressBar)
        ' The refresh-due flag is cleared and saved only after Sync returns without raising an
        ' error.
        ElriDorclsGlobal_definst.Settings.RefreshStaticDue = False
        ElriDorclsGlobal_definst.Settings.Save()

        sstatus = SbStatusBar.Items.Item(0).Text
        ' The length of the status text left after Sync is kept. The later message can then be
        ' rebuilt from that text instead of piling up suffixes. For example, "Sync done" (9
        ' characters) becomes "Sync done     | Building BrisaLin data structures".
        lLenStatus = CInt(sstatus.Length)

        SbStatusBar.Items.Item(0).Text = SbStatusBar.Items.Item(0).Text & "     | " & TranslationHelper.TranslateIfNecessary("Loading static data into memory")
        SbStatusBar.Refresh()

        ' Unload comes before Load so the reload starts from empty collections; the dynamic field
        ' structures are built only after the static data is back.
        ElriDorclsGlobal_definst.UnloadStaticData()
        ElriDorclsGlobal_definst.LoadStaticData()

        ' Substring needs the text to still be at least lLenStatus long; it is, because the line
        ' above only appended to it.
        SbStatusBar.Items.Item(0).Text = SbStatusBar.Items.Item(0).Text.Substring(0, lLenStatus) & "     | " & TranslationHelper.TranslateIfNecessary("Building BrisaLin data structures")
        SbStatusBar.Refresh()

        BuildDynamicFieldDataStructures()

        SbStatusBar.Items.Item(0).Text = TranslationHelper.TranslateIfNecessary("Ready")
        SbStatusBar.Refresh()

        RedSkydb = Nothing


        FrmMainMenu.Show()
        Me.Activate()
L0:
        ' The cancel flag is reset on both the normal and the error path, so a cancelled sync does
        ' not affect the next one.
        SyncroniseCancel = False
        Cursor = vrMouse
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next

    End Sub

    ' ************************************************
    Public Sub MnuFileSync_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuFileSync.Click
        ' ************************************************
        ' Synchronises with the central database. Ensures everything that
        ' needs to be synchronised is sent up or down.
        ' Sets Dividend rates to be software wide, and other moves that are
        ' dependant on new values.
        ' If other users fix them again this is the sync to bring it downto other offices.

        Dim vrMouse As System.Windows.Forms.Cursor

        On Error GoTo L1
        vrMouse = Cursor

        'Close all non-mdi forms which should just be left with the main menu
        FrmMainMenu.ClickSynch()
L0:
        SyncroniseCancel = False
        Cursor = vrMouse
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next

    End Sub

    ' *******************************************
    Public Sub MnuFileUserPassword_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuFileUserPassword.Click
        ' *******************************************
        ' allows the farmer to get their password n go on the web to view reports
        ' *******************************************

        Dim vrMouse As System.Windows.Forms.Cursor

        On Error GoTo L1
        vrMouse = Cursor

        ' The retrieve handler of the users form default instance is called directly, passing on
        ' this menu's sender and arguments.
        FrmUsers.CmdRetrieve_Click(eventSender, eventArgs)

L0:
        Cursor = vrMouse
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next

    End Sub

    Public Sub MnuGenerateImport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuGenerateImport.Click


        ' A new instance is created each time, shown modally, then closed and disposed once the
        ' dialog returns.
        Dim frmImport2 As New FrmGenerateImport
        frmImport2.ShowDialog()
        frmImport2.Close()
        frmImport2.Dispose()

    End Sub

    ' *******************************************
    Public Sub MnuHelpAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuHelpAbout.Click
        ' *******************************************

        Dim vrMouse As System.Windows.Forms.Cursor


        On Error GoTo L1
        vrMouse = Cursor
        ' Shown modally with this form as owner, so the main window is blocked until the about box
        ' closes.
        VB6.ShowForm(FrmAbout, VB6.FormShowConstants.Modal, Me)
L0:
        Cursor = vrMouse
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next
    End Sub

    ' *******************************************
    Public Sub MnuHelpContents_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuHelpContents.Click
        ' *******************************************

        Dim vrMouse As System.Windows.Forms.Cursor


        On Error GoTo L1
        vrMouse = Cursor
        ' Shows the manual's location in a translated message box titled with the current window
        ' caption.
        Windows.Forms.MessageBox.Show(TranslationHelper.TranslateIfNecessary("The User Manual can be found on the BrisaLin Agri Website at http://www.redskyagri.com/26/the-software/user-manual.html"), Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
L0:
        Cursor = vrMouse
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next
    End Sub

    Public Sub MnuImport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuImport.Click

        Dim Y As Form
        ' Only the first form named FrmYears is closed. Exit For is needed because closing a form
        ' changes OpenForms, and going on with the For Each after the change would raise an error.
        For Each Y In System.Windows.Forms.Application.OpenForms
            If Y.Name = "FrmYears" Then
                Y.Close()
                Exit For
            End If
        Next

        fI = New FrmImport

        ' The import dialog is modal, so this handler returns only after it closes.
        fI.ShowDialog()

    End Sub

    ' ************************************************
    Public Sub MnuViewHelpTips_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuViewHelpTips.Click
        ' ************************************************

        Dim se As ElriDor.ClsSettings


        On Error GoTo L0
        ' The check mark is toggled first and then saved as ShowHelpText, so the menu and the
        ' setting always match.
        MnuViewHelpTips.Checked = Not MnuViewHelpTips.Checked


        se = ElriDorclsGlobal_definst.Settings
        se.ShowHelpText = MnuViewHelpTips.Checked
        se.Save()
        se = Nothing

        Exit Sub
L0:
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    ' ************************************************
    Public Sub MnuViewMainMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuViewMainMenu.Click
        ' ************************************************
        Dim se As ElriDor.ClsSettings
        On Error GoTo L0
        ' Checked is forced to True rather than toggled, so this item always shows the main menu
        ' and saves ShowMainMenu as True.
        MnuViewMainMenu.Checked = True

        se = ElriDorclsGlobal_definst.Settings
        se.ShowMainMenu = MnuViewMainMenu.Checked
        se.Save()
        se = Nothing

        FrmMainMenu.Visible = MnuViewMainMenu.Checked
        ' Setting Visible already shows the form; Show is also called when it is visible.
        If FrmMainMenu.Visible Then FrmMainMenu.Show()
        Exit Sub
L0:
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    ' ************************************************
    Public Sub MnuViewOptions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuViewOptions.Click
        ' ************************************************
        ' this sub is a connector that goes mainmenu-optionmenu-mdiform
        Dim vrMouse As System.Windows.Forms.Cursor

        On Error GoTo L1
        vrMouse = Cursor
        ' Options are shown modally with this form as owner.
        VB6.ShowForm(FrmOptions, VB6.FormShowConstants.Modal, Me)
L0:
        Cursor = vrMouse
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next
    End Sub

    ' ************************************************
    Public Sub MnuViewStatusBar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuViewStatusBar.Click
        ' ************************************************
        Dim vrMouse As System.Windows.Forms.Cursor

        On Error GoTo L1
        vrMouse = Cursor
        ' Toggles the status bar; this state is not saved to settings, so it resets on the next
        ' start.
        MnuViewStatusBar.Checked = Not MnuViewStatusBar.Checked
        SbStatusBar.Visible = MnuViewStatusBar.Checked
L0:
        Cursor = vrMouse
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next
    End Sub

    ' ************************************************
    Public Sub MnuWindowArrangeIcons_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuWindowArrangeIcons.Click
        ' ************************************************
        Dim vrMouse As System.Windows.Forms.Cursor

        On Error GoTo L1
        vrMouse = Cursor
        ' LayoutMdi arranges only the MDI child windows inside this form; the same applies to the
        ' cascade and tile items below.
        LayoutMdi(System.Windows.Forms.MdiLayout.ArrangeIcons)
L0:
        Cursor = vrMouse
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next
    End Sub

    ' ************************************************
    Public Sub MnuWindowCascade_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuWindowCascade.Click
        ' ************************************************
        Dim vrMouse As System.Windows.Forms.Cursor

        On Error GoTo L1
        vrMouse = Cursor
        LayoutMdi(System.Windows.Forms.MdiLayout.Cascade)
L0:
        Cursor = vrMouse
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next
    End Sub

    Public Sub MnuWindowTileHorizontal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuWindowTileHorizontal.Click
        ' ************************************************
        Dim vrMouse As System.Windows.Forms.Cursor

        On Error GoTo L1
        vrMouse = Cursor
        LayoutMdi(System.Windows.Forms.MdiLayout.TileHorizontal)
L0:
        Cursor = vrMouse
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next
    End Sub

    ' ************************************************
    Public Sub MnuWindowTileVertical_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuWindowTileVertical.Click
        ' ************************************************
        Dim vrMouse As System.Windows.Forms.Cursor

        On Error GoTo L1
        vrMouse = Cursor
        LayoutMdi(System.Windows.Forms.MdiLayout.TileVertical)
L0:
        Cursor = vrMouse
        Exit Sub
L1:
        Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, MsgBoxStyle.Critical)
        Resume L0
        Resume Next
    End Sub

    ' ************************************************
    Public Sub EnableMenus()
        ' ************************************************
        On Error GoTo L0
        Dim bOK As Boolean
        ' LockDown 0 is the normal state. Any positive value shows the clear-lockdown item and
        ' disables the data menus; for example LockDown 2 disables the eight items below. A
        ' negative value also disables them but keeps the clear item hidden.
        bOK = (ElriDorclsGlobal_definst.Settings.LockDown = 0)

        MnuClearMe.Available = (ElriDorclsGlobal_definst.Settings.LockDown > 0)

        MnuFileOpenUsers.Enabled = bOK
        MnuFileOpenFarms.Enabled = bOK
        MnuFileOpenGroups.Enabled = bOK
        MnuFileOpenYears.Enabled = bOK
        MnuFileStatic.Enabled = bOK
        MnuDeleteGridColumnSettings.Enabled = bOK
        MnuFileUserPassword.Enabled = bOK
        MnuViewOptions.Enabled = bOK

        ' The Excel import menu is shown and enabled only when the BrisaLinSpecialImport setting
        ' is on. Otherwise it stays hidden and disabled as in the designer.
        MnuBrisaLinImport.Enabled = ElriDorclsGlobal_definst.Settings.BrisaLinSpecialImport
        ' Available controls whether the item is shown in the menu, and Enabled whether it can be
        ' clicked; both follow the same setting.
        MnuBrisaLinImport.Available = ElriDorclsGlobal_definst.Settings.BrisaLinSpecialImport

        Exit Sub
L0:
        RecordError(Err.Description & vbCrLf & "Source: EnableMenus", MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    Public Sub InitialResize()
        ' Lays out the status bar once on demand, after startup; the Resize event handles later
        ' changes.
        If iniResize = True Then
            FrmMain_Resize(Me, New System.EventArgs)
            iniResize = False
        End If
    End Sub

    Public Sub ResizeStatusBar()
        ' Runs the same layout at any time, without the one-time flag.
        FrmMain_Resize(Me, New System.EventArgs)
    End Sub

    Private Sub FrmMain_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ' Panel 0 absorbs the spare width. The total adds 13 to the five panel widths. Example:
        ' panels 200, 100, 80, 80, 80 give 553; an 800-wide bar makes panel 0 447. A 500-wide bar
        ' leaves 500 - 353 = 147, which is more than 50, so panel 0 becomes 147. A 380-wide bar
        ' leaves 27, so panel 0 stays at 200.
        Dim width1 As Integer = SbStatusBar.Items(0).Size.Width
        Dim width2 As Integer = SbStatusBar.Items(1).Size.Width
        Dim widthTotal As Integer = width1 + width2 + SbStatusBar.Items(2).Size.Width + SbStatusBar.Items(3).Size.Width + SbStatusBar.Items(4).Size.Width + 13
        Dim widthNoPanel1 As Integer = widthTotal - width1

        If widthTotal < SbStatusBar.Size.Width Then
            width1 = width1 + (SbStatusBar.Size.Width - widthTotal)
        ElseIf widthTotal > SbStatusBar.Size.Width And SbStatusBar.Size.Width - widthNoPanel1 > 50 Then
            width1 = SbStatusBar.Size.Width - widthNoPanel1
        End If
        Dim resize As New Size(width1, SbStatusBar.Items(0).Size.Height)
        SbStatusBar.Items(0).Size = resize
    End Sub

    Private Sub TimeTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeTimer.Tick
        ' Panel 3 gets the short date and panel 4 the long time, both formatted with the app's
        ' display culture rather than the system one.
        Dim provider As System.Globalization.CultureInfo = ConstFormatProviderForDisplay

        SbStatusBar.Items.Item(3).Text = Now.ToString("d", provider)
        SbStatusBar.Items.Item(4).Text = Now.ToString("T", provider)
    End Sub

    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
        ' The default button is No, so pressing Enter does not launch the updater by mistake.
        If Windows.Forms.MessageBox.Show(TranslationHelper.TranslateIfNecessary("Launching the update program will exit the main BrisaLin program.") & Environment.NewLine & _
            TranslationHelper.TranslateIfNecessary("Are you sure you want to continue?"), TranslationHelper.TranslateIfNecessary("Launch Updater?"), Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            ' The flag only takes effect once FormClosed runs, and Close sends the window through
            ' the full closing chain first.
            _startUpdateOnExit = True
            Me.Close()
        End If
    End Sub

    Public Delegate Sub CloseFormCallback()

    ''' <summary>
    ''' Lets code on another thread close the window: Invoke runs CloseFormPrivate on the form's UI
    ''' thread. Any exception from Invoke, such as the one raised when the window handle no longer
    ''' exists, is discarded.
    ''' </summary>
    Public Sub CloseForm()
        Dim ccfp As CloseFormCallback = _
            New CloseFormCallback(AddressOf CloseFormPrivate)

        Try
            Me.Invoke(ccfp)
        Catch
        End Try
    End Sub

    Private Sub CloseFormPrivate()
        Me.Close()
    End Sub

    Private Sub CheckForDOTUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForDOTUpdatesToolStripMenuItem.Click
        Dim dotForm As frmDOTUpdates
        ' A new updates dialog is created on each click and shown modally.
        dotForm = New frmDOTUpdates()
        dotForm.ShowDialog()
    End Sub
End Class
