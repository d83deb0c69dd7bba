Imports System.ComponentModel
Imports System.IO


''' <summary>
''' Checks a remote list of DOT reports against the local DotReports folder and lets the user
''' download the ones that are newer or missing. Construction starts a background worker that
''' fetches the comma-separated list, compares it with the local .rdr files and fills the grid with
''' queued rows. Its ProgressChanged handler either grows the grid or finishes the check. Update, or
''' StartDownload, then starts a second worker that downloads each queued row. Both workers reach
''' the grid only through the marshalling helpers at the bottom.
''' </summary>
Public Class frmDOTUpdates
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Base address shared by the list file and every report, so each report's URL is this prefix
    ''' plus the name shown in grid column 0.
    ''' </summary>
    Private Const downloadLocation As String = "http://www.reports.example/file/application/dot/"
    Private Const remoteList As String = downloadLocation & "DOTReportList.txt"
    Private WithEvents backgroundListDownloader As BackgroundWorker
    Private WithEvents backgroundReportDownloader As BackgroundWorker

    'Delegate for thread-safe calls
    Private Delegate Sub CloseFormCallback()
    ''' <summary>
    ''' Used with Invoke so the Close button can be re-enabled from the download worker's thread.
    ''' </summary>
    Private Delegate Sub SetCloseEnabledCallback(newBool As Boolean)

    Public Sub New()
        InitializeComponent()

        TranslateIfNecessary()

        ' The list check starts as soon as the form is constructed, before it is shown, which is
        ' why ProgressChanged checks Visible before showing a message.
        StartCheckForUpdates()
    End Sub

    ''' <summary>
    ''' Raised once the list is processed, with True when at least one report was queued.
    ''' </summary>
    Public Event DownloadComplete(hasReportsToDownload As Boolean)

    Private Sub TranslateIfNecessary()
        Text = ElriDor.TranslationHelper.TranslateIfNecessary(Text)
        cmdClose.Text = ElriDor.TranslationHelper.TranslateIfNecessary(cmdClose.Text)
        cmdUpdate.Text = ElriDor.TranslationHelper.TranslateIfNecessary(cmdUpdate.Text)
    End Sub

    Private Sub StartCheckForUpdates()
        ExtensionMethods.set_TextMatrixFixed(dotGrid, 0, 0, ElriDor.TranslationHelper.TranslateIfNecessary("DOT Report Name"))
        ExtensionMethods.set_TextMatrixFixed(dotGrid, 0, 1, ElriDor.TranslationHelper.TranslateIfNecessary("Modified Date (UTC)"))
        ExtensionMethods.set_TextMatrixFixed(dotGrid, 0, 2, ElriDor.TranslationHelper.TranslateIfNecessary("Download Progress"))
        ' Row 0 is the header, so 49 data rows fit before the worker must ask for more.
        dotGrid.Rows = 50
        backgroundListDownloader = New BackgroundWorker()
        backgroundListDownloader.WorkerReportsProgress = True
        backgroundListDownloader.WorkerSupportsCancellation = True
        backgroundListDownloader.RunWorkerAsync()
    End Sub

    Private Sub backgroundDownloader_DoWork(sender As Object, e As DoWorkEventArgs) Handles backgroundListDownloader.DoWork
        Dim filePath As String = Application.StartupPath & "\DotReports\" & "DOTReportList.txt"
        If IO.File.Exists(filePath) Then
            IO.File.Delete(filePath)
        End If

        Dim attempt As Integer = 0
        ' On each failed call the count goes up, and the worker gives up when a call fails with
        ' attempt already at 5, which is the sixth call. Reporting 1 then shrinks the grid to its
        ' header, and the form reads that as nothing to update.
        Do While Not tryDownloadFile(remoteList, filePath)
            If attempt = 5 Then MessageBox.Show(String.Format(ElriDor.TranslationHelper.TranslateIfNecessary("Failed to download {0} 5 times."), remoteList), ElriDor.TranslationHelper.TranslateIfNecessary("BrisaLin Update"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) : backgroundListDownloader.ReportProgress(1) : Exit Sub
            attempt += 1
        Loop

        Dim reportFile As New IO.StreamReader(filePath)
        Dim localBaseDI As New DirectoryInfo(Application.StartupPath & "\DotReports\")
        Dim values As String()
        Dim localFiles As FileInfo() = localBaseDI.GetFiles("*.rdr")
        Dim row As Integer = 1
        Try
            Do While Not reportFile.EndOfStream
                ' Each line is expected to hold the file name, then a date that CDate can parse.
                values = reportFile.ReadLine.Split(","c)
                Dim foundMatch As Boolean = False
                For Each f As FileInfo In localFiles
                    If values(0) = f.Name Then 'match found
                        ' A listed report whose date is newer than the local file's last UTC write
                        ' time is queued; an older or equal one is skipped but still counts as
                        ' matched.
                        If CDate(values(1)) > f.LastWriteTimeUtc Then
                            ' The grid can only be resized on the UI thread. Passing True as
                            ' UserState makes ProgressChanged resize it without finishing the
                            ' check, and this thread polls until the new size appears. For
                            ' example, at row 50 it asks for 100 rows.
                            If row >= GetGridRows() Then
                                backgroundListDownloader.ReportProgress(row + 50, True)
                                Do While GetGridRows() < (row + 50)
                                    Threading.Thread.Sleep(100)
                                Loop
                            End If
                            SetGridText(row, 0, values(0))
                            SetGridText(row, 1, values(1))
                            SetGridText(row, 2, ElriDor.TranslationHelper.TranslateIfNecessary("Queued"))
                            row += 1
                        End If
                        foundMatch = True
                        Exit For
                    End If
                Next

                ' Reports with no local file of the same name are always queued.
                If Not foundMatch Then
                    If row >= GetGridRows() Then
                        backgroundListDownloader.ReportProgress(row + 50, True)
                        Do While GetGridRows() < (row + 50)
                            Threading.Thread.Sleep(100)
                        Loop
                    End If
                    SetGridText(row, 0, values(0))
                    SetGridText(row, 1, values(1))
                    SetGridText(row, 2, ElriDor.TranslationHelper.TranslateIfNecessary("Queued"))
                    row += 1
                End If
            Loop
        Finally
            reportFile.Close()
        End Try
        ' The downloaded list is only a temporary copy and is removed once read.
        IO.File.Delete(filePath)

        ' Sends the final row count, queued reports plus the header. Three queued reports send 4.
        ' A Nothing UserState makes CBool return False, which marks this report as final.
        backgroundListDownloader.ReportProgress(row)
    End Sub

    Private Sub backgroundDownloader_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles backgroundListDownloader.ProgressChanged
        dotGrid.Rows = e.ProgressPercentage
        ' Only the final report, or the failure report, gets past this check. Growth requests only
        ' resize the grid.
        If Not CBool(e.UserState) Then
            dotGrid.AutoSizeCols()
            cmdUpdate.Enabled = (e.ProgressPercentage > 1)
            RaiseEvent DownloadComplete(e.ProgressPercentage > 1)
            ' A count of 1 means only the header row exists, so nothing was queued or the list
            ' download failed.
            If e.ProgressPercentage < 2 Then
                If Me.Visible Then MessageBox.Show(ElriDor.TranslationHelper.TranslateIfNecessary("There are no updates available at this time."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Me.Close()
            End If
        End If
    End Sub

    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click
        ' Both buttons stay disabled while the download runs. The worker re-enables Close when it
        ' finishes.
        cmdUpdate.Enabled = False
        cmdClose.Enabled = False
        backgroundReportDownloader = New BackgroundWorker()
        backgroundReportDownloader.WorkerReportsProgress = True
        backgroundReportDownloader.WorkerSupportsCancellation = True
        backgroundReportDownloader.RunWorkerAsync()
    End Sub

    Private Sub backgroundReportDownloader_DoWork(sender As Object, e As DoWorkEventArgs) Handles backgroundReportDownloader.DoWork
        Dim filePath As String
        Dim urlPath As String
        Dim attempt As Integer = 0
        Dim cancelSetting As Boolean
        ' Walks every data row of the grid. The list worker trimmed the grid to the queued rows,
        ' so this covers exactly those.
        For row As Integer = 1 To GetGridRows() - 1
            SetGridText(row, 2, ElriDor.TranslationHelper.TranslateIfNecessary("Downloading..."))
            filePath = (Application.StartupPath & "\DotReports\") & GetGridText(row, 0)
            urlPath = downloadLocation & GetGridText(row, 0)
            ' Names from the remote list are joined onto the local folder. Any name that resolves
            ' outside it, such as one beginning with "..\", is marked failed and never downloaded.
            If Not IsInsideFolder(Application.StartupPath & "\DotReports\", filePath) Then
                SetGridText(row, 2, ElriDor.TranslationHelper.TranslateIfNecessary("Download Failed!"))
                cancelSetting = True
                Continue For
            End If
            If IO.File.Exists(filePath) Then IO.File.Delete(filePath)
            attempt = 0
            Do While Not tryDownloadFile(urlPath, filePath)
                If attempt = 5 Then
                    SetGridText(row, 2, ElriDor.TranslationHelper.TranslateIfNecessary("Download Failed!"))
                    cancelSetting = True
                    Exit Do
                End If
                attempt += 1
            Loop
            ' Failure is detected by reading back the translated status text that was written for
            ' this row.
            If Not GetGridText(row, 2) = ElriDor.TranslationHelper.TranslateIfNecessary("Download Failed!") Then
                SetGridText(row, 2, ElriDor.TranslationHelper.TranslateIfNecessary("Download Complete"))
            End If
        Next

        ' After an error the form stays open so the failed rows stay visible. On full success it
        ' closes.
        If cancelSetting Then
            MessageBox.Show(ElriDor.TranslationHelper.TranslateIfNecessary("Download complete with errors."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Else
            MessageBox.Show(ElriDor.TranslationHelper.TranslateIfNecessary("Download complete."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            CloseFormTry()
        End If

        ' If the form has already closed, Invoke throws inside UpdateCloseEnabled and the error is
        ' ignored.
        UpdateCloseEnabled(True)
    End Sub

    ''' <summary>
    ''' Lets callers start the download as if the user had pressed Update.
    ''' </summary>
    Public Sub StartDownload()
        cmdUpdate_Click(Me, New EventArgs())
    End Sub

    ''' <summary>
    ''' Both paths are made absolute. The base gets a trailing separator so that a sibling folder
    ''' whose name merely starts with "DotReports" does not match. The length check rejects the
    ''' folder itself. Paths that GetFullPath cannot resolve count as outside.
    ''' </summary>
    Private Shared Function IsInsideFolder(baseFolder As String, candidate As String) As Boolean
        Try
            Dim basePath As String = Path.GetFullPath(baseFolder)
            If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then basePath &= Path.DirectorySeparatorChar
            Dim fullPath As String = Path.GetFullPath(candidate)
            Return fullPath.Length > basePath.Length AndAlso fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub SetGridText(row As Integer, col As Integer, value As String)
        ' Calls from a worker thread are sent to the UI thread. Before the window handle exists
        ' there is nothing to invoke on, so the grid is written directly.
        If Me.InvokeRequired AndAlso Me.IsHandleCreated Then
            Me.Invoke(New Action(Of Integer, Integer, String)(AddressOf SetGridText), row, col, value)
        Else
            ExtensionMethods.set_TextMatrixFixed(dotGrid, row, col, value)
        End If
    End Sub

    Private Function GetGridText(row As Integer, col As Integer) As String
        ' Reads the value on the UI thread and returns it to the worker that asked.
        If Me.InvokeRequired AndAlso Me.IsHandleCreated Then Return CStr(Me.Invoke(New Func(Of Integer, Integer, String)(AddressOf GetGridText), row, col))
        Return dotGrid.TextMatrix(row, col)
    End Function

    Private Function GetGridRows() As Integer
        If Me.InvokeRequired AndAlso Me.IsHandleCreated Then Return CInt(Me.Invoke(New Func(Of Integer)(AddressOf GetGridRows)))
        Return dotGrid.Rows
    End Function

    ''' <summary>
    ''' Closes the form from the worker thread. Any exception from Invoke, for example when the form
    ''' is already disposed, is ignored.
    ''' </summary>
    Private Sub CloseFormTry()
        Dim d As New CloseFormCallback(AddressOf CloseForm)

        Try
            Me.Invoke(d)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Always goes through Invoke, so it needs the window handle to exist. Otherwise the exception
    ''' is ignored and the button stays as it was.
    ''' </summary>
    Public Sub UpdateCloseEnabled(newBool As Boolean)
        Dim d As New SetCloseEnabledCallback(AddressOf SetCloseEnabled)

        Try
            Me.Invoke(d, newBool)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SetCloseEnabled(newBool As Boolean)
        cmdClose.Enabled = newBool
    End Sub

    Private Sub CloseForm()
        Me.Close()
    End Sub
End Class
