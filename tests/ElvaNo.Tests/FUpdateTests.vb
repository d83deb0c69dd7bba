''' <summary>
''' FUpdate, when first shown, downloads Version.txt (line 1 the updater's version, line 2 the program's) and offers
''' the update only when line 2 is newer than the installed BrisaLin.exe, comparing the parts major, minor and
''' revision. The updater's folder is the start folder (here the test runner's), so BrisaLin.exe is put there.
''' </summary>
Public Class FUpdateTests
    Implements IDisposable

    Private Const VersionAddress As String = "http://www.vendor.example/file/application/update/Version.txt"

    Private ReadOnly _server As New TestDownloadServer
    Private ReadOnly _brisaLin As String = Path.Combine(Application.StartupPath, "BrisaLin.exe")
    Private ReadOnly _placedBrisaLin As Boolean

    Public Sub New()
        ' The installed program: ElvaNo.exe itself has the build's four-part file version (5.3.0.8).
        If Not File.Exists(_brisaLin) Then
            File.Copy(GetType(FUpdate).Assembly.Location, _brisaLin)
            _placedBrisaLin = True
        End If
    End Sub

    ''' <summary>Shows a new FUpdate with the given Version.txt served and waits until it has compared the versions.</summary>
    Private Function ShowWithVersionFile(ByVal updaterVersion As String, ByVal programVersion As String) As FUpdate
        ' The updater's own version is given as 0.0.0.0 so that it never asks to update itself.
        _server.Files(VersionAddress) = updaterVersion & vbCrLf & programVersion & vbCrLf
        Dim form As New FUpdate
        form.Show()
        Dim until As Date = Now.AddSeconds(30)
        Do Until form.btnStartBrisaLin.Enabled OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(form.btnStartBrisaLin.Enabled, "FUpdate did not finish its version check")
        Return form
    End Function

    <Fact>
    Public Sub NewerRevisionOfTheProgramIsOffered()
        Using form As FUpdate = ShowWithVersionFile("0.0.0.0", "5.3.0.9")
            Assert.Equal("Current Version: 5.03.08", form.lblCurrVersion.Text)
            Assert.Equal("Updated Version: 5.03.09", form.lblUpdateVersion.Text)
            Assert.True(form.btnUpdate.Enabled)
            Assert.True(form.UpdateToolStripMenuItem.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SameVersionIsReportedUpToDate()
        Using form As FUpdate = ShowWithVersionFile("0.0.0.0", "5.3.0.8")
            Assert.False(form.btnUpdate.Enabled)
            Assert.EndsWith("You have the most up-to-date version of BrisaLin.", form.lblDetails.Text)
        End Using
    End Sub

    <Fact>
    Public Sub OlderMinorVersionWithHigherRevisionIsNotOffered()
        Using form As FUpdate = ShowWithVersionFile("0.0.0.0", "5.2.0.9")
            Assert.False(form.btnUpdate.Enabled)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _server.Dispose()
        If _placedBrisaLin Then File.Delete(_brisaLin)
    End Sub
End Class
