Imports Mono.Data.Sqlite

' The tests share the settings file and the open windows, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A local database and the server replacement's database (FARMSYNC_DATA), both made from the
''' program's SQL files, a ClsGlobal on the local one whose Settings.Server names the server, and
''' a timer that answers the windows the sync opens: by default it ticks every farm and year and
''' presses OK; message boxes are closed and their texts kept in Messages.
''' </summary>
Public MustInherit Class SyncTestBase
    Implements IDisposable

    Private Shared msProgramData As String

    Protected ReadOnly Glob As ElriDor.ClsGlobal
    Protected ReadOnly LocalFile As String
    Protected ReadOnly ServerFile As String
    Protected ReadOnly ServerFolder As String
    Protected ReadOnly Messages As New List(Of String)

    Private ReadOnly mAnswers As New Dictionary(Of String, Action(Of Form))
    Private ReadOnly mAnswered As New HashSet(Of Form)
    Private WithEvents mTimer As New Timer With {.Interval = 100}

    Protected Sub New()
        If msProgramData Is Nothing Then
            msProgramData = Path.Combine(Path.GetTempPath(), "PelreNorTests" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(Path.Combine(msProgramData, "BrisaLin", "Grids"))
            File.WriteAllText(Path.Combine(msProgramData, "BrisaLin", "Error.txt"), "")
            Environment.SetEnvironmentVariable("PROGRAMDATA", msProgramData)
        End If
        Dim folder As String = Path.Combine(msProgramData, Guid.NewGuid().ToString("N"))
        ServerFolder = Path.Combine(folder, "Server")
        Directory.CreateDirectory(ServerFolder)
        Environment.SetEnvironmentVariable("FARMSYNC_DATA", ServerFolder)

        LocalFile = Path.Combine(folder, "BrisaLin.mdb")
        ServerFile = Path.Combine(ServerFolder, "FarmSync.Example.mdb")
        Exec(LocalFile, DatabaseSql("BrisaLin", "Database", "Schema.sql") & DatabaseSql("BrisaLin", "Database", "Queries.sql") & DatabaseSql("BrisaLin", "Database", "StaticData.sql"))
        File.Copy(LocalFile, ServerFile)
        Exec(ServerFile, DatabaseSql("stubs", "FarmSync", "Server.sql"))

        ' The progress window shows the program's Images\Connect.gif.
        Directory.CreateDirectory(Path.Combine(folder, "Images"))
        Using gif As New Drawing.Bitmap(16, 16)
            gif.Save(Path.Combine(folder, "Images", "Connect.gif"), Drawing.Imaging.ImageFormat.Gif)
        End Using

        Glob = New ElriDor.ClsGlobal
        Glob.AppPath = folder
        Glob.Settings.Server = "FarmSync.Example"
        Glob.Settings.LockDown = 0
        Glob.Settings.Save()
        Glob.ADOGlobalConn.Provider = "Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password="
        Glob.ADOGlobalConn.Open(LocalFile)

        Answer("FrmFarmsSynchronise", Sub(f)
                                          CType(f, FrmFarmsSynchronise).SelectAll(True)
                                          CType(f, FrmFarmsSynchronise).CmdOk.PerformClick()
                                      End Sub)
        Answer("FrmYearsSynchronise", Sub(f)
                                          CType(f, FrmYearsSynchronise).SelectAll(True)
                                          CType(f, FrmYearsSynchronise).CmdOk.PerformClick()
                                      End Sub)
        Answer("FrmLicense", Sub(f)
                                 CType(f, FrmLicense).CboLocale.SelectedIndex = 0
                                 CType(f, FrmLicense).CmdOk.PerformClick()
                             End Sub)
        mTimer.Start()
    End Sub

    ''' <summary>
    ''' What to do when the window of this class opens.
    ''' </summary>
    Protected Sub Answer(ByVal sForm As String, ByVal action As Action(Of Form))
        mAnswers(sForm) = action
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        ' Only the window on top can take a click: the last one opened.
        Dim frm As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible)
        If frm Is Nothing OrElse mAnswered.Contains(frm) Then Exit Sub
        If mAnswers.ContainsKey(frm.GetType().Name) Then
            mAnswered.Add(frm)
            mAnswers(frm.GetType().Name)(frm)
        ElseIf frm.GetType().Name = "MessageBoxForm" Then
            mAnswered.Add(frm)
            Dim text As Reflection.FieldInfo = frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Messages.Add(If(text Is Nothing, frm.Text, CStr(text.GetValue(frm))))
            frm.Close()
        End If
    End Sub

    ''' <summary>
    ''' The synchronisation as the program calls it: a new ClsSynchronise on the global, then Sync.
    ''' </summary>
    Protected Function Sync(ByVal staticOnly As Boolean) As ElriDor.ClsGlobal.ESynchronise
        Dim synch As New ClsSynchronise(Glob)
        synch.ParentForm(Nothing)
        Return synch.Sync(Glob.ADOGlobalConn.ConnectionString, staticOnly, Glob.AppPath, "BrisaLin", Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Runs SQL on a database file outside the program (the global connection sees it at once).
    ''' </summary>
    Protected Shared Sub Exec(ByVal sFile As String, ByVal sql As String)
        Using conn As New SqliteConnection("Data Source=" & sFile)
            conn.Open()
            Using cmd As New SqliteCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Protected Shared Function Scalar(ByVal sFile As String, ByVal sql As String) As Object
        Using conn As New SqliteConnection("Data Source=" & sFile)
            conn.Open()
            Using cmd As New SqliteCommand(sql, conn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' One of the repository's SQL files, found by walking up from the test assembly.
    ''' </summary>
    Private Shared Function DatabaseSql(ByVal ParamArray parts() As String) As String
        Dim dir As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Dim sRelative As String = Path.Combine(parts)
        While Not File.Exists(Path.Combine(dir.FullName, sRelative))
            dir = dir.Parent
        End While
        Return File.ReadAllText(Path.Combine(dir.FullName, sRelative)) & vbLf
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Stop()
        If Glob.ADOGlobalConn.State = 1 Then Glob.ADOGlobalConn.Close()
    End Sub

End Class
