Imports System.Globalization
Imports System.Threading
Imports Mono.Data.Sqlite

' The tests share GlobalObj, the settings file and the culture, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A private application data folder (PROGRAMDATA\BrisaLin\) for the tests, a ClsGlobal as
''' GlobalObj, and a small SQLite database opened on its connection.
''' </summary>
Friend Module TestEnvironment

    Private msProgramData As String

    Friend ReadOnly Property AppDataFolder() As String
        Get
            Return Path.Combine(msProgramData, "BrisaLin")
        End Get
    End Property

    Friend ReadOnly Property SettingsFile() As String
        Get
            Return Path.Combine(AppDataFolder, "Settings.xml")
        End Get
    End Property

    ''' <summary>
    ''' Sets up the folder once per run; the Error.txt placeholder keeps GetAppDataPath from
    ''' reporting an empty folder.
    ''' </summary>
    Friend Sub UseAppDataFolder()
        If msProgramData Is Nothing Then
            msProgramData = Path.Combine(Path.GetTempPath(), "ElriDorTests" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(Path.Combine(msProgramData, "BrisaLin"))
            File.WriteAllText(Path.Combine(msProgramData, "BrisaLin", "Error.txt"), "")
            Environment.SetEnvironmentVariable("PROGRAMDATA", msProgramData)
        End If
    End Sub

    ''' <summary>
    ''' A new ClsGlobal (which becomes GlobalObj) on the test folder, with settings defaults.
    ''' </summary>
    Friend Function NewGlobal() As ClsGlobal
        UseAppDataFolder()
        If File.Exists(SettingsFile) Then File.Delete(SettingsFile)
        Return New ClsGlobal()
    End Function

    ''' <summary>
    ''' Creates a SQLite database from the given statements and opens it on the global connection.
    ''' </summary>
    Friend Sub OpenDatabase(ByVal glob As ClsGlobal, ByVal ParamArray sql() As String)
        Dim sFile As String = Path.Combine(AppDataFolder, "Test" & Guid.NewGuid().ToString("N") & ".mdb")
        Using conn As New SqliteConnection("Data Source=" & sFile)
            conn.Open()
            For Each s As String In sql
                Using cmd As New SqliteCommand(s, conn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        glob.ADOGlobalConn.Provider = "Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password="
        glob.ADOGlobalConn.Open(sFile)
    End Sub

    ''' <summary>
    ''' The text of one of the program's database SQL files (BrisaLin/Database), found by
    ''' walking up from the test assembly to the repository.
    ''' </summary>
    Friend Function DatabaseSql(ByVal sFile As String) As String
        Dim dir As DirectoryInfo = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not File.Exists(Path.Combine(dir.FullName, "BrisaLin", "Database", sFile))
            dir = dir.Parent
        End While
        Return File.ReadAllText(Path.Combine(dir.FullName, "BrisaLin", "Database", sFile))
    End Function

    ''' <summary>
    ''' Runs a test body under another current (display) culture.
    ''' </summary>
    Friend Sub WithCulture(ByVal sCulture As String, ByVal body As Action)
        Dim old As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = CultureInfo.GetCultureInfo(sCulture)
        Try
            body()
        Finally
            Thread.CurrentThread.CurrentCulture = old
        End Try
    End Sub

End Module
