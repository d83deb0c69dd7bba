Imports System.Globalization
Imports System.IO
Imports System.Net
Imports C1.C1Zip
Imports System.Text

Public Class FUpdate
    ''' <summary>
    ''' Remote sources for the update. Each local file name is taken from the text after the last
    ''' "/" of its address, so a changed address also changes the file name written to disk.
    ''' </summary>
    Const versionText As String = "http://www.vendor.example/file/application/update/Version.txt"
    Const updateZip As String = "http://www.vendor.example/file/application/update/BrisaLin.zip"
    Const updateSetup As String = "http://www.vendor.example/file/application/update/BrisaLinSetup.msi"
    ''' <summary>
    ''' The {0} placeholder is filled with the trimmed contents of InstallLanguage.txt; for example
    ''' "French" gives a file name ending in "_French.msi".
    ''' </summary>
    Const updateSetupLanguageSpecific As String = "http://www.vendor.example/file/application/update/BrisaLinSetup_{0}.msi"
    Const updaterZip As String = "http://www.vendor.example/file/application/update/ElvaNor.zip"

    ''' <summary>
    ''' Chosen in btnUpdate_Click and read again by the download-completed handler and
    ''' StartSetupUpdater, so it must not change between starting the download and launching the
    ''' installer.
    ''' </summary>
    Dim updateSetupToUse As String = String.Empty
    ''' <summary>
    ''' Program folder with a trailing backslash, set in the Load handler. Every local path except
    ''' the installer download is built by plain concatenation onto it, so it must be set before any
    ''' download, log or version check runs.
    ''' </summary>
    Dim downloadTo As String = String.Empty
    ''' <summary>
    ''' Folder under the user's TEMP directory that receives the installer and the install script;
    ''' btnUpdate_Click creates it when it is missing.
    ''' </summary>
    Dim downloadToSetup As String = String.Empty
    ''' <summary>
    ''' Set only when the installer download completes without error or cancellation; the closing
    ''' handler uses it to decide whether to launch the install script.
    ''' </summary>
    Dim isInstalling As Boolean
    ''' <summary>
    ''' Shared failure flag for the updater self-update. updateUpdater clears it, unzipAllFiles and
    ''' MakeBat set it, and updateUpdater checks it after each of those steps.
    ''' </summary>
    Dim updateStepFailed As Boolean

    ''' <summary>
    ''' Passed to every message box so that right-to-left UI cultures get right-aligned, RTL-reading
    ''' dialogs.
    ''' </summary>
    Dim localizedOptions As MessageBoxOptions

    Private Sub frmUpdate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Both base paths are set here because the Shown handler, which runs later, depends on
        ' them for its first file checks.
        downloadTo = Application.StartupPath & "\"
        downloadToSetup = Environment.GetEnvironmentVariable("TEMP") & "\BrisaLin\"
        If CultureInfo.CurrentUICulture.TextInfo.IsRightToLeft Then
            localizedOptions = MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading
        Else
            ' Zero means no MessageBoxOptions flags, giving the default left-to-right dialog.
            localizedOptions = 0
        End If

        TranslateIfNecessary()
    End Sub
    Private Sub TranslateIfNecessary()
        FileToolStripMenuItem.Text = TranslationHelper.TranslateIfNecessary("File")
        UpdateToolStripMenuItem.Text = TranslationHelper.TranslateIfNecessary("Update")
        StopToolStripMenuItem.Text = TranslationHelper.TranslateIfNecessary("Stop")
        ExitToolStripMenuItem.Text = TranslationHelper.TranslateIfNecessary("Exit")
        AboutToolStripMenuItem.Text = TranslationHelper.TranslateIfNecessary("About")

        ' These labels will be filled in later but just in case they are being relied upon here is an empty translation
        lblCurrVersion.Text = String.Format(TranslationHelper.TranslateIfNecessary("Current Version: {0}"), "")
        btnUpdate.Text = TranslationHelper.TranslateIfNecessary("Update")
        btnStop.Text = TranslationHelper.TranslateIfNecessary("Stop")
        lblUpdateVersion.Text = String.Format(TranslationHelper.TranslateIfNecessary("Updated Version: {0}"), "")
        lblDetails.Text = TranslationHelper.TranslateIfNecessary("Ready")
        btnStartBrisaLin.Text = TranslationHelper.TranslateIfNecessary("Start BrisaLin")
        StartBrisaLinToolStripMenuItem.Text = TranslationHelper.TranslateIfNecessary("Start BrisaLin")
        Me.Text = TranslationHelper.TranslateIfNecessary("BrisaLin Updater")
    End Sub
    ''' <summary>
    ''' Appends a separator line, a timestamp and the text to UpdaterLog.txt in the program folder;
    ''' the user-facing errors point the user to this file.
    ''' </summary>
    Private Sub recordError(ByVal text As String)
        Try
            Dim errorWriter As StreamWriter = New StreamWriter(downloadTo & "UpdaterLog.txt", True)
            errorWriter.WriteLine("=======================================================================================")
            errorWriter.WriteLine("                             " & Now)
            errorWriter.WriteLine(text)
            errorWriter.Close()
        Catch ex As Exception
            ' Logging itself failed, so the exception is shown directly instead of being written
            ' to the log.
            MessageBox.Show(TranslationHelper.TranslateIfNecessary("Error in recordError() - Detailed Error log:") & Environment.NewLine & ex.ToString(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, localizedOptions)
        End Try
    End Sub
    ''' <summary>
    ''' Performs a synchronous download and turns any exception into a logged False, which lets
    ''' callers retry in a loop without handling exceptions themselves.
    ''' </summary>
    Private Function tryDownloadFile(ByVal address As String, ByVal filename As String) As Boolean
        Try
            WebClient1.DownloadFile(address, filename)
            Return True
        Catch ex As Exception
            recordError(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Busy-waits for roughly dblSecs seconds while pumping window messages, so the form stays
    ''' responsive during the retry pauses.
    ''' </summary>
    Private Shared Sub Delay(ByVal dblSecs As Double)
        Dim endTime As Date

        Dim dblWaitTil As Date = Now
        dblWaitTil.AddSeconds(1.15740740740741E-05)
        dblWaitTil = Now
        dblWaitTil = dblWaitTil.AddSeconds(1.15740740740741E-05)

        endTime = dblWaitTil.AddSeconds(dblSecs)

        ' Loop until time is up.
        Do While Now <= endTime
            ' Without DoEvents the UI thread would freeze for the whole wait.
            Application.DoEvents() ' Yield to other processes.
        Loop
    End Sub
    ''' <summary>
    ''' A missing file is not an error. A failed delete is logged and reported, but the caller
    ''' carries on regardless.
    ''' </summary>
    Private Sub deleteFile(ByVal filename As String)
        Try
            If File.Exists(filename) Then
                File.Delete(filename)
            End If
        Catch ex As Exception
            recordError(ex.ToString)
            MessageBox.Show(String.Format(TranslationHelper.TranslateIfNecessary("Error deleting {0}"), filename) & Environment.NewLine & TranslationHelper.TranslateIfNecessary("Check ""UpdaterLog.txt"" for detailed error messages."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, localizedOptions)
        End Try
    End Sub
    ''' <summary>
    ''' Self-update sequence: download the updater zip with retries, extract it over the program
    ''' folder, write updater.bat, start it hidden, then exit so the batch can replace the running
    ''' executable.
    ''' </summary>
    Private Sub updateUpdater()

        lblDetails.Text = TranslationHelper.TranslateIfNecessary("Updating Updater...")
        updateStepFailed = False
        btnUpdate.Enabled = False
        UpdateToolStripMenuItem.Enabled = False
        ' The file name is taken from the last address segment, here "ElvaNor.zip"; any stale copy
        ' is removed first so a failed download cannot leave an old archive behind.
        deleteFile(downloadTo & updaterZip.Substring(updaterZip.LastIndexOf("/", StringComparison.Ordinal) + 1))
        Dim counter As Integer = 0
        ' The counter is checked before it is incremented. Attempts 1 to 5 each fail, bump the
        ' counter and wait 5 seconds; the 6th failure sees counter = 5 and gives up. That makes
        ' six attempts in total.
        Do While Not (tryDownloadFile(updaterZip, downloadTo & updaterZip.Substring(updaterZip.LastIndexOf("/", StringComparison.Ordinal) + 1)))
            If counter = 5 Then
                lblDetails.Text = String.Format(TranslationHelper.TranslateIfNecessary("Failed to download {0}"), updaterZip.Substring(updaterZip.LastIndexOf("/", StringComparison.Ordinal) + 1))
                MessageBox.Show(String.Format(TranslationHelper.TranslateIfNecessary("Failed to download {0} 5 times."), updaterZip) & Environment.NewLine & TranslationHelper.TranslateIfNecessary("Please try again later or check ""UpdaterLog.txt"" for detailed error messages."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, localizedOptions)
                Return
            End If
            counter += 1
            Delay(5)
        Loop

        unzipAllFiles(downloadTo & updaterZip.Substring(updaterZip.LastIndexOf("/", StringComparison.Ordinal) + 1))
        deleteFile(downloadTo & updaterZip.Substring(updaterZip.LastIndexOf("/", StringComparison.Ordinal) + 1))
        ' The zip is deleted even when extraction failed; only after that cleanup does a failure
        ' stop the update.
        If updateStepFailed Then Return

        'Create updater.bat
        Dim EXEName As String = My.Application.Info.AssemblyName & ".exe"

        ' The batch file needs the executable's own name so it can delete and rename it.
        MakeBat(EXEName)
        If updateStepFailed Then Return

        Dim info As ProcessStartInfo = New ProcessStartInfo()
        info.Arguments = "/C updater.bat"
        info.WindowStyle = ProcessWindowStyle.Hidden
        info.CreateNoWindow = True
        info.FileName = "cmd.exe"
        ' cmd runs updater.bat from the process's current directory, which is the same relative
        ' location MakeBat wrote it to.
        startProcess(info)

        ' The process must exit, because updater.bat keeps looping until it can delete this
        ' executable's file.
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Builds a batch script that swaps in the ".UPDATE" copies of the executable and the C1Zip
    ''' library. It expects those files to have come out of the updater zip.
    ''' </summary>
    Private Sub MakeBat(ByVal EXEName As String)
        Dim sb As New StringBuilder
        sb.AppendLine("@echo off")
        sb.AppendLine(":loopb")
        ' Output is sent to nul; while the updater is still running the delete fails and the loop
        ' repeats.
        sb.AppendLine("del " & EXEName & " > nul")
        sb.AppendLine("del C1.C1Zip.2.dll > nul")
        ' The script keeps retrying the delete until the old executable is gone, which happens
        ' once this process has exited.
        sb.AppendLine("IF EXIST " & EXEName & " goto loopb")
        sb.AppendLine("ren " & EXEName & ".UPDATE " & EXEName)
        sb.AppendLine("ren C1.C1Zip.2.dll.UPDATE C1.C1Zip.2.dll")
        ' Restarts the freshly renamed updater, then the script deletes itself.
        sb.AppendLine(EXEName)
        sb.AppendLine("del updater.bat")
        Try
            ' A relative path, so the file lands in the current working directory rather than
            ' necessarily in downloadTo.
            My.Computer.FileSystem.WriteAllText("updater.bat", sb.ToString(), False)
        Catch ex As Exception
            recordError(ex.ToString)
            MessageBox.Show(String.Format(TranslationHelper.TranslateIfNecessary("Error writing {0}"), "updater.bat") & Environment.NewLine & TranslationHelper.TranslateIfNecessary("Check ""UpdaterLog.txt"" for detailed error messages."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, localizedOptions)
            updateStepFailed = True
        End Try
    End Sub
    ''' <summary>
    ''' Startup check: confirm the main executable exists, fetch Version.txt (unless told it is
    ''' already present), then compare versions. A newer updater is installed first; otherwise
    ''' Update is enabled only if the main program is older.
    ''' </summary>
    Private Sub frmUpdate_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'The first time the form is shown
        Dim alreadyDownloaded As Boolean

        'Validate BrisaLin install
        For Each commandLineArg As String In Environment.GetCommandLineArgs()
            ' A caller passes this argument when Version.txt is already in the program folder, so
            ' the download step is skipped.
            If commandLineArg = "AlreadyDownloaded" Then
                alreadyDownloaded = True
            End If
        Next
        If Not File.Exists(downloadTo & "BrisaLin.exe") Then
            MessageBox.Show(downloadTo & TranslationHelper.TranslateIfNecessary("BrisaLin.exe is missing.") & Environment.NewLine & TranslationHelper.TranslateIfNecessary("Please reinstall BrisaLin using the latest install file found at http://www.vendor.example"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, localizedOptions)
            Application.Exit()
            Exit Sub
        End If

        If Not alreadyDownloaded Then lblDetails.Text = TranslationHelper.TranslateIfNecessary("Downloading Updated Version Info...")
        'Download Version.txt
        Dim versionFile As String = String.Empty  'The filename of the downloaded version info
        Dim updateVersion As String = String.Empty 'The version copied from Version.txt
        Dim currVersion As String = String.Empty 'The version of BrisaLin installed
        Dim updaterVersion As String = String.Empty 'The version copied from Version.txt

        'Set up filenames and get current version
        versionFile = versionText.Substring(versionText.LastIndexOf("/", StringComparison.Ordinal) + 1)

        currVersion = FileVersionInfo.GetVersionInfo(downloadTo & "BrisaLin.exe").FileVersion
        Dim curVersionSplit() As String = currVersion.Split(New Char() {"."c})
        lblCurrVersion.Text = String.Format(TranslationHelper.TranslateIfNecessary("Current Version: {0}"), String.Format(CultureInfo.CurrentCulture, "{0}.{1:00}.{2:00}", CType(curVersionSplit(0), Integer), CType(curVersionSplit(1), Integer), CType(curVersionSplit(3), Integer)))
        If Not alreadyDownloaded Then
            deleteFile(downloadTo & versionFile)
            Dim counter As Integer = 0
            ' The same six-attempt retry scheme as in updateUpdater is used here.
            Do While Not (tryDownloadFile(versionText, downloadTo & versionFile))
                If counter = 5 Then
                    lblDetails.Text = String.Format(TranslationHelper.TranslateIfNecessary("Failed to download {0}"), versionFile)
                    MessageBox.Show(String.Format(TranslationHelper.TranslateIfNecessary("Failed to download {0} 5 times."), versionText) & Environment.NewLine & TranslationHelper.TranslateIfNecessary("Please try again later or check ""UpdaterLog.txt"" for detailed error messages."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, localizedOptions)
                    Return
                End If
                counter += 1
                Delay(5)
            Loop
        End If
        lblDetails.Text = TranslationHelper.TranslateIfNecessary("Updated Version Info Downloaded.")
        Try
            ' Expected layout of Version.txt: the first line is the updater's version and the
            ' second is the main program's version.
            Dim verReader As StreamReader = File.OpenText(downloadTo & versionFile)
            updaterVersion = verReader.ReadLine()
            updateVersion = verReader.ReadLine()
            verReader.Close()
        Catch ex As Exception
            recordError(ex.ToString)
            MessageBox.Show(String.Format(TranslationHelper.TranslateIfNecessary("Error reading {0}"), downloadTo & versionFile) & Environment.NewLine & TranslationHelper.TranslateIfNecessary("Check ""UpdaterLog.txt"" for detailed error messages."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, localizedOptions)
            Return
        End Try

        ' The file is removed after reading, so a later run with "AlreadyDownloaded" needs a fresh
        ' copy put in place.
        deleteFile(downloadTo & versionFile)

        Dim upVersionSplit() As String = updateVersion.Split(New Char() {"."c})
        lblUpdateVersion.Text = String.Format(TranslationHelper.TranslateIfNecessary("Updated Version: {0}"), String.Format(CultureInfo.CurrentCulture, "{0}.{1:00}.{2:00}", CType(upVersionSplit(0), Integer), CType(upVersionSplit(1), Integer), CType(upVersionSplit(3), Integer)))

        Dim OldVersionSplit() As String = Application.ProductVersion.Split(New Char() {"."c})
        Dim updaterVersionSplit() As String = updaterVersion.Split(New Char() {"."c})

        If CInt(updaterVersionSplit(0)) > CInt(OldVersionSplit(0)) Or (CInt(updaterVersionSplit(0)) = CInt(OldVersionSplit(0)) And CInt(updaterVersionSplit(1)) > CInt(OldVersionSplit(1))) Or (CInt(updaterVersionSplit(0)) = CInt(OldVersionSplit(0)) And CInt(updaterVersionSplit(1)) = CInt(OldVersionSplit(1)) And CInt(updaterVersionSplit(3)) > CInt(OldVersionSplit(3))) Then
            If MessageBox.Show(TranslationHelper.TranslateIfNecessary("BrisaLin Updater needs updating.") & Environment.NewLine & TranslationHelper.TranslateIfNecessary("Press Ok to update or Cancel to exit this updater."), Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, localizedOptions) = Windows.Forms.DialogResult.OK Then
                updateUpdater()
            Else
                Application.Exit()
            End If
        Else
            ' The same variables are reused with the same three-part test, now comparing the main
            ' program's installed FileVersion against the second line of Version.txt.
            OldVersionSplit = currVersion.Split(New Char() {"."c})
            updaterVersionSplit = updateVersion.Split(New Char() {"."c})
            btnStartBrisaLin.Enabled = True
            StartBrisaLinToolStripMenuItem.Enabled = True
            ' The button's text doubles as its mode: btnStop_Click closes the form when it reads
            ' "Exit" and cancels the download otherwise.
            btnStop.Text = TranslationHelper.TranslateIfNecessary("Exit")
            btnStop.Enabled = True
            If CInt(updaterVersionSplit(0)) > CInt(OldVersionSplit(0)) Or (CInt(updaterVersionSplit(0)) = CInt(OldVersionSplit(0)) And CInt(updaterVersionSplit(1)) > CInt(OldVersionSplit(1))) Or (CInt(updaterVersionSplit(0)) = CInt(OldVersionSplit(0)) And CInt(updaterVersionSplit(1)) = CInt(OldVersionSplit(1)) And CInt(updaterVersionSplit(3)) > CInt(OldVersionSplit(3))) Then
                btnUpdate.Enabled = True
                UpdateToolStripMenuItem.Enabled = True
            Else
                lblDetails.Text = lblDetails.Text & Environment.NewLine & TranslationHelper.TranslateIfNecessary("You have the most up-to-date version of BrisaLin.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Locks the controls, picks the installer for the installed language, and starts an
    ''' asynchronous download into the temp folder. Installation is triggered later by the
    ''' completion handler, not here.
    ''' </summary>
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click, UpdateToolStripMenuItem.Click
        btnUpdate.Enabled = False
        UpdateToolStripMenuItem.Enabled = False
        btnStartBrisaLin.Enabled = False
        StartBrisaLinToolStripMenuItem.Enabled = False
        btnStop.Text = TranslationHelper.TranslateIfNecessary("Stop")
        btnStop.Enabled = True
        StopToolStripMenuItem.Enabled = True

        Dim setupLanguage As String = getInstalledLanguage()

        ' A missing file, empty text or "English" all select the default installer; any other
        ' value is put into the file name.
        If Not String.IsNullOrEmpty(setupLanguage) AndAlso setupLanguage <> "English" Then
            updateSetupToUse = String.Format(updateSetupLanguageSpecific, setupLanguage)
        Else
            updateSetupToUse = updateSetup
        End If

        Dim setupFilename As String = updateSetupToUse.Substring(updateSetupToUse.LastIndexOf("/", StringComparison.Ordinal) + 1)
        If Not Directory.Exists(downloadToSetup) Then
            Directory.CreateDirectory(downloadToSetup)
        End If
        deleteFile(downloadToSetup & setupFilename)
        Try
            ' The async download raises the progress and completion events. The DoEvents loop
            ' keeps this handler from returning until the client is idle, while still letting
            ' those events and the Stop button run.
            WebClient1.DownloadFileAsync(New Uri(updateSetupToUse), downloadToSetup & setupFilename)
            While WebClient1.IsBusy
                Application.DoEvents()
            End While
        Catch ex As WebException
            MessageBox.Show(String.Format(TranslationHelper.TranslateIfNecessary("Error accessing {0}"), updateSetupToUse) & Environment.NewLine & TranslationHelper.TranslateIfNecessary("Please check your internet connection and try again."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, localizedOptions)
        Catch ex As InvalidOperationException
            MessageBox.Show(String.Format(TranslationHelper.TranslateIfNecessary("Error downloading to {0}"), downloadToSetup & setupFilename) & Environment.NewLine & TranslationHelper.TranslateIfNecessary("A file may already exist and be in use."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, localizedOptions)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the trimmed language text, or Nothing when the file is missing or cannot be read.
    ''' Either way, btnUpdate_Click then falls back to the default installer.
    ''' </summary>
    Private Function getInstalledLanguage() As String
        Dim installLanguageFilename As String = downloadTo & "InstallLanguage.txt"

        Try
            If Not File.Exists(installLanguageFilename) Then
                Return Nothing
            Else
                Return File.ReadAllText(installLanguageFilename).Trim()
            End If
        Catch ex As Exception
            recordError(ex.ToString)
            MessageBox.Show(String.Format(TranslationHelper.TranslateIfNecessary("Error reading {0}"), installLanguageFilename) & Environment.NewLine & TranslationHelper.TranslateIfNecessary("Check ""UpdaterLog.txt"" for detailed error messages."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, localizedOptions)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Extracts every entry in the archive, filling the upper half of the progress bar. Any
    ''' exception stops the whole extraction, and the failure is recorded in updateStepFailed.
    ''' </summary>
    Private Sub unzipAllFiles(ByVal zipFileName As String)
        Dim ZipFile1 As C1ZipFile = New C1ZipFile()
        Dim counter As Integer = 1
        Dim total As Integer
        Dim entry As C1ZipEntry
        Try
            ZipFile1.Open(zipFileName)
            total = ZipFile1.Entries.Count
            For Each entry In ZipFile1.Entries
                ' Maps entries onto the 50 to 100 range. For example, with total = 4 the values
                ' are CInt(62.5) = 62, 75, CInt(87.5) = 88 and 100.
                ProgressBar1.Value = CInt(50 / total * counter + 50)
                ' An entry with zero compressed bytes is treated as a folder and created under
                ' downloadTo.
                If entry.SizeCompressed = 0 Then 'It's a directory
                    If Not Directory.Exists(downloadTo & entry.FileName) Then 'Just in case it already exists for some reason
                        Directory.CreateDirectory(downloadTo & entry.FileName)
                    End If
                ElseIf entry.FileName.Split(New [Char]() {"/"c}).Length > 1 Then
                    ' Entries with a "/" in their name get an explicit destination under
                    ' downloadTo; top-level entries use the single-argument Extract overload.
                    ZipFile1.Entries.Extract(entry.FileName, downloadTo & entry.FileName)
                Else
                    ZipFile1.Entries.Extract(entry.FileName)
                End If
                counter += 1
            Next
        Catch ex As Exception
            recordError(ex.ToString())
            MessageBox.Show(TranslationHelper.TranslateIfNecessary("Error in unzipAllFiles()") & Environment.NewLine & TranslationHelper.TranslateIfNecessary("Check ""UpdaterLog.txt"" for detailed error messages."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, localizedOptions)
            updateStepFailed = True
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the async installer download ends. A cancellation or an error restores the idle
    ''' controls and removes the partial file; success marks installation pending and closes the
    ''' form.
    ''' </summary>
    Private Sub WebClient1_DownloadFileCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles WebClient1.DownloadFileCompleted
        If e.Cancelled Then
            btnUpdate.Enabled = True
            UpdateToolStripMenuItem.Enabled = True
            btnStartBrisaLin.Enabled = True
            StartBrisaLinToolStripMenuItem.Enabled = True
            btnStop.Text = TranslationHelper.TranslateIfNecessary("Exit")
            StopToolStripMenuItem.Enabled = False
            lblDetails.Text = TranslationHelper.TranslateIfNecessary("Download cancelled.  Update was not completed.")
            ' A cancelled download can leave a partial installer, so it is deleted to keep a later
            ' attempt from seeing a stale file.
            deleteFile(downloadToSetup & updateSetupToUse.Substring(updateSetupToUse.LastIndexOf("/", StringComparison.Ordinal) + 1))
        ElseIf e.Error IsNot Nothing Then
            recordError(e.Error.ToString)
            lblDetails.Text = String.Format(TranslationHelper.TranslateIfNecessary("Failed to download {0}"), updateSetupToUse.Substring(updateSetupToUse.LastIndexOf("/", StringComparison.Ordinal) + 1))
            btnUpdate.Enabled = True
            UpdateToolStripMenuItem.Enabled = True
            btnStartBrisaLin.Enabled = True
            StartBrisaLinToolStripMenuItem.Enabled = True
            btnStop.Text = TranslationHelper.TranslateIfNecessary("Exit")
            StopToolStripMenuItem.Enabled = False
            MessageBox.Show(String.Format(TranslationHelper.TranslateIfNecessary("Failed to download {0}"), updateSetupToUse) & Environment.NewLine & TranslationHelper.TranslateIfNecessary("Please try again later or check ""UpdaterLog.txt"" for detailed error messages."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, localizedOptions)
            deleteFile(downloadToSetup & updateSetupToUse.Substring(updateSetupToUse.LastIndexOf("/", StringComparison.Ordinal) + 1))
        Else
            ' This flag must be set before Close, because the closing handler reads it to decide
            ' whether to start the installer script.
            isInstalling = True
            btnStop.Enabled = False
            StopToolStripMenuItem.Enabled = False
            lblDetails.Text = TranslationHelper.TranslateIfNecessary("Download Complete.  Now installing...")
            ProgressBar1.Value = 0
            Me.Close()
        End If


    End Sub

    ''' <summary>
    ''' Drives the progress bar and the status text while the installer downloads.
    ''' </summary>
    Private Sub WebClient1_DownloadProgressChanged(ByVal sender As System.Object, ByVal e As System.Net.DownloadProgressChangedEventArgs) Handles WebClient1.DownloadProgressChanged
        ProgressBar1.Value = e.ProgressPercentage
        ' Byte counts are divided by 1048576 to give megabytes; for example 5242880 bytes received
        ' shows as "5.00".
        lblDetails.Text = TranslationHelper.TranslateIfNecessary("Downloading...") & Environment.NewLine & (e.BytesReceived / 1048576).ToString("f2", CultureInfo.CurrentCulture) & "MB of " & (e.TotalBytesToReceive / 1048576).ToString("f2", CultureInfo.CurrentCulture) & "MB receieved."
    End Sub

    ''' <summary>
    ''' When a download has completed, the installer script is launched here, so every path that
    ''' closes the form after success starts the install. A download still in progress is cancelled
    ''' instead.
    ''' </summary>
    Private Sub frmUpdate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If isInstalling Then StartSetupUpdater()

        If WebClient1.IsBusy Then
            WebClient1.CancelAsync()
        End If
    End Sub

    ''' <summary>
    ''' The mode is read from the button's translated text, so any change to the "Exit"/"Stop"
    ''' labels must keep these strings in step.
    ''' </summary>
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click, StopToolStripMenuItem.Click
        If btnStop.Text = TranslationHelper.TranslateIfNecessary("Exit") Then
            Me.Close()
        ElseIf WebClient1.IsBusy Then
            WebClient1.CancelAsync()
        End If

    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        ' Reads the C1Zip library's version from the DLL in the program folder.
        MessageBox.Show(String.Format(TranslationHelper.TranslateIfNecessary("BrisaLin Updater Version: {0}"), Application.ProductVersion) & Environment.NewLine & String.Format(TranslationHelper.TranslateIfNecessary("C1.C1Zip.2 Version: {0}"), FileVersionInfo.GetVersionInfo(downloadTo & "C1.C1Zip.2.dll").FileVersion), TranslationHelper.TranslateIfNecessary("About BrisaLin Updater"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, localizedOptions)
    End Sub

    Private Sub btnStartBrisaLin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartBrisaLin.Click, StartBrisaLinToolStripMenuItem.Click
        ' Started by a relative file name, so it is resolved against the current working
        ' directory, not downloadTo.
        Dim info As ProcessStartInfo = New ProcessStartInfo("BrisaLin.exe")
        info.WindowStyle = ProcessWindowStyle.Normal
        startProcess(info)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes a two-line batch file next to the downloaded installer and runs it hidden. The script
    ''' installs the package into the program folder and then starts the main executable.
    ''' </summary>
    Private Sub StartSetupUpdater()
        Dim batFilename As String = downloadToSetup & "ElvaNo.bat"
        deleteFile(batFilename)

        Dim installScriptStream As StreamWriter = New StreamWriter(batFilename)
        ' msiexec /i installs the package with a basic progress UI (/qb), and TARGETDIR points it
        ' at this program's folder.
        installScriptStream.WriteLine("msiexec /i """ & downloadToSetup & updateSetupToUse.Substring(updateSetupToUse.LastIndexOf("/", StringComparison.Ordinal) + 1) & """ /qb TARGETDIR=""" & Application.StartupPath & "\""")
        ' The main executable is started only after msiexec returns, because batch lines run in
        ' sequence.
        installScriptStream.WriteLine("""" & Application.StartupPath & "\BrisaLin.exe""")
        installScriptStream.Close()

        Dim info As ProcessStartInfo = New ProcessStartInfo()
        info.WindowStyle = ProcessWindowStyle.Hidden
        info.CreateNoWindow = True
        info.FileName = "cmd.exe"
        info.Arguments = "/C """ & batFilename & """"
        startProcess(info)
    End Sub

    ''' <summary>
    ''' Shared launcher: a failure to start the process is logged and shown to the user, and the
    ''' caller carries on regardless.
    ''' </summary>
    Private Sub startProcess(ByVal info As ProcessStartInfo)
        Try
            Diagnostics.Process.Start(info)
        Catch ex As Exception
            recordError(ex.ToString)
            MessageBox.Show(String.Format(TranslationHelper.TranslateIfNecessary("Error starting {0}"), info.FileName) & Environment.NewLine & TranslationHelper.TranslateIfNecessary("Check ""UpdaterLog.txt"" for detailed error messages."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, localizedOptions)
        End Try
    End Sub
End Class
