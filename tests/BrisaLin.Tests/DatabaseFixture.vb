' The tests share the program's one ClsGlobal (UpgradeSupport) and its connection, so they run one
' at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A data folder made by BrisaLin/Database/make-data.sh (as the start command makes it), with
''' PROGRAMDATA pointing at it, and the program's global connection opened on a fresh copy of its
''' database.
''' </summary>
Friend Module DatabaseFixture

    Private msProgramData As String

    ''' <summary>The repository root: the first parent folder holding BrisaLin/Database.</summary>
    Friend Function RepoRoot() As String
        Dim dir As New DirectoryInfo(Path.GetDirectoryName(New Uri(System.Reflection.Assembly.GetExecutingAssembly().CodeBase).LocalPath))
        Do While dir IsNot Nothing AndAlso Not File.Exists(Path.Combine(dir.FullName, "BrisaLin", "Database", "make-data.sh"))
            dir = dir.Parent
        Loop
        Return dir.FullName
    End Function

    ''' <summary>Runs make-data.sh on a new folder and returns the folder.</summary>
    Friend Function MakeDataFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "BrisaLinDbTests" & Guid.NewGuid().ToString("N"))
        Dim info As New ProcessStartInfo("sh", """" & Path.Combine(RepoRoot(), "BrisaLin", "Database", "make-data.sh") & """ """ & folder & """")
        info.UseShellExecute = False
        info.RedirectStandardError = True
        Using p As Process = Process.Start(info)
            Dim sErr As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New Exception("make-data.sh failed: " & sErr)
        End Using
        Return folder
    End Function

    ''' <summary>
    ''' Opens the program's global connection on a new database made by make-data.sh (the first call
    ''' also points PROGRAMDATA at that data folder) and returns the database file.
    ''' </summary>
    Friend Function OpenNewDatabase() As String
        Dim folder As String = MakeDataFolder()
        If msProgramData Is Nothing Then
            msProgramData = folder
            Environment.SetEnvironmentVariable("PROGRAMDATA", folder)
        End If
        Dim sFile As String = Path.Combine(folder, "BrisaLin", "Database", "BrisaLin.mdb")
        OpenGlobalConnection(sFile)
        Return sFile
    End Function

    ''' <summary>
    ''' Kept apart from OpenNewDatabase: Mono may run UpgradeSupport's initializer (a new ClsGlobal,
    ''' which reads the data folder) when it compiles a method that uses it, so PROGRAMDATA must be
    ''' set before such a method is entered.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Sub OpenGlobalConnection(ByVal sFile As String)
        With UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
            If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Provider = "Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password="
            .Open(sFile)
        End With
    End Sub

    Friend Function Conn() As ADODB.Connection
        Return UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
    End Function

    ''' <summary>Runs a saved query by name with positional parameters, as the program's callers do.</summary>
    Friend Function RunQuery(ByVal sName As String, ByVal ParamArray args() As Object) As ADODB.Recordset
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = Conn()
        cmd.CommandText = sName
        Return cmd.Execute(, args)
    End Function

    ''' <summary>A farmer/client with one farm (locale NZ) and one dairy year; returns the year id.</summary>
    Friend Function AddDairyYear() As Integer
        Conn().Execute("INSERT INTO User_ (Username, Fullname, Password) VALUES ('jsmith', 'John Smith', 'pw')")
        Conn().Execute("INSERT INTO Farm (UserID, Name, LocaleID, LocationID) VALUES ((SELECT MAX(ID) FROM User_), 'Hillside', 'NZ', 'Waikato')")
        Conn().Execute("INSERT INTO [Year] (FarmID, Name, [Year], Actual, DairyPresent) VALUES ((SELECT MAX(ID) FROM Farm), '2025 Actual', 2025, 1, 1)")
        Return CInt(Conn().Execute("SELECT MAX(ID) FROM [Year]").Fields(0).Value)
    End Function

End Module
