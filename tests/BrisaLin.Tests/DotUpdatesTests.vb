''' <summary>
''' Help > Check for DOT Report Updates: frmDOTUpdates downloads DOTReportList.txt (lines "file name,modified date
''' UTC") and lists the reports that are missing from, or newer than those in, the DotReports folder under the start
''' folder (here the test runner's).
''' </summary>
Public Class DotUpdatesTests
    Implements IDisposable

    Private Const ListAddress As String = "http://www.reports.example/file/application/dot/DOTReportList.txt"

    Private ReadOnly _server As New TestDownloadServer
    Private ReadOnly _reports As String = Path.Combine(Application.StartupPath, "DotReports")
    Private ReadOnly _madeReports As Boolean = Not Directory.Exists(_reports)
    Private ReadOnly _name As String = Guid.NewGuid().ToString("N")
    Private ReadOnly _written As New List(Of String)

    ''' <summary>
    ''' The program's global, whose settings (here their defaults) the translations read.
    ''' PROGRAMDATA is set in this method and the global first touched in another: Mono runs a module's
    ''' initialiser when it compiles a method that uses the module.
    ''' </summary>
    Private Shared Sub UseProgramGlobal()
        If Not Directory.Exists(Path.Combine(If(Environment.GetEnvironmentVariable("PROGRAMDATA"), ""), "BrisaLin")) Then
            Dim sProgramData As String = Path.Combine(Path.GetTempPath(), "BrisaLinDotTests" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(Path.Combine(sProgramData, "BrisaLin"))
            ' The settings file as make-data.sh writes it; the start looks for a file in the folder.
            File.WriteAllText(Path.Combine(sProgramData, "BrisaLin", "Settings.xml"), "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<Settings />" & vbLf)
            Environment.SetEnvironmentVariable("PROGRAMDATA", sProgramData)
        End If
        TouchProgramGlobal()
    End Sub

    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Shared Sub TouchProgramGlobal()
        Assert.NotNull(Global.BrisaLin.UpgradeSupport.ElriDorclsGlobal_definst)
    End Sub

    Private Sub WriteLocalReport(ByVal fileName As String, ByVal modifiedUtc As Date)
        Dim sFile As String = Path.Combine(_reports, fileName)
        File.WriteAllText(sFile, "<Ratios />")
        File.SetLastWriteTimeUtc(sFile, modifiedUtc)
        _written.Add(sFile)
    End Sub

    <Fact>
    Public Sub ListsNewerAndMissingReportsButNotUpToDateOnes()
        UseProgramGlobal()
        Directory.CreateDirectory(_reports)
        WriteLocalReport(_name & "-uptodate.rdr", New Date(2024, 7, 1))
        WriteLocalReport(_name & "-older.rdr", New Date(2024, 5, 1))
        _server.Files(ListAddress) = _name & "-uptodate.rdr,2024-06-01 00:00:00" & vbCrLf &
                                     _name & "-older.rdr,2024-06-01 00:00:00" & vbCrLf &
                                     _name & "-missing.rdr,2024-06-01 00:00:00" & vbCrLf

        Dim completed As Boolean?
        Using form As New Global.BrisaLin.frmDOTUpdates
            AddHandler form.DownloadComplete, Sub(hasReports) completed = hasReports
            Dim until As Date = Now.AddSeconds(30)
            Do Until completed.HasValue OrElse Now > until
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop

            Assert.True(completed, "no reports to download were reported")
            Assert.Equal(3, form.dotGrid.Rows)
            Assert.Equal(_name & "-older.rdr", form.dotGrid.TextMatrix(1, 0))
            Assert.Equal(_name & "-missing.rdr", form.dotGrid.TextMatrix(2, 0))
            Assert.Equal("2024-06-01 00:00:00", form.dotGrid.TextMatrix(2, 1))
            Assert.Equal("Queued", form.dotGrid.TextMatrix(2, 2))
            Assert.True(form.cmdUpdate.Enabled)
        End Using
        Assert.False(File.Exists(Path.Combine(_reports, "DOTReportList.txt")))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _server.Dispose()
        For Each sFile As String In _written
            File.Delete(sFile)
        Next
        If _madeReports AndAlso Directory.Exists(_reports) AndAlso Directory.GetFileSystemEntries(_reports).Length = 0 Then Directory.Delete(_reports)
    End Sub
End Class
