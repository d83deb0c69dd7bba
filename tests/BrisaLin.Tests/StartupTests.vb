Imports ElriDor

''' <summary>
''' The start: BasStartup.Main as FrmMain's constructor runs it, ConnectToDB, and the menus that
''' EnableMenus locks while a synchronise is incomplete.
''' </summary>
Public Class StartupTests

    ''' <summary>
    ''' The program's shared ClsGlobal default instance; every test here reads and changes its
    ''' connection and settings, so whatever one test leaves there the next one sees.
    ''' </summary>
    Private Shared ReadOnly Property Glob() As ClsGlobal
        Get
            Return Global.BrisaLin.UpgradeSupport.ElriDorclsGlobal_definst
        End Get
    End Property

    ''' <summary>
    ''' The database ConnectToDB falls back to when the Database setting names a file that does not
    ''' exist.
    ''' </summary>
    Private Shared ReadOnly Property DefaultDatabase() As String
        Get
            Return ClsGlobal.GetAppDataPath() & "Database\BrisaLin.mdb"
        End Get
    End Property

    ''' <summary>
    ''' Closes the global connection and gives it a new one, as Options does before it calls
    ''' ConnectToDB again.
    ''' </summary>
    Private Shared Sub NewConnection()
        ' Closing first and then assigning an unopened Connection gives ConnectToDB a closed
        ' global connection to open, as at the start.
        Glob.ADOGlobalConn.Close()
        Glob.ADOGlobalConn = New ADODB.Connection
    End Sub

    <Fact>
    Public Sub Start_OpensTheLocalDatabaseShowsItAndTheMainMenu()
        ' StartedMain starts BrisaLin only once per test run, so all tests share this FrmMain and
        ' must put back any setting or row they change.
        Dim frm As Global.BrisaLin.FrmMain = TestProgram.StartedMain
        ' Control.Invoke runs the body on the window's thread and rethrows its exceptions here, so
        ' a failed assertion fails the test.
        TestProgram.OnUi(Sub()
                             Assert.Equal(ADODB.ObjectStateEnum.adStateOpen, CType(Glob.ADOGlobalConn.State, ADODB.ObjectStateEnum))
                             ' StartStatus was captured right after the start: panel 1 holds the
                             ' database version and the default database path.
                             Assert.Equal("Database v.5.03.08 " & TestProgram.StartDatabase, TestProgram.StartStatus(1))
                             ' No BrisaLinDev on the command line: the server is forced.
                             Assert.Equal("FarmSync.Example", TestProgram.StartStatus(2))
                             Assert.Equal("Ready", TestProgram.StartStatus(0))
                             ' The menu form is looked up by name among the open forms; it must be
                             ' a visible MDI child of the started FrmMain.
                             Dim menu As Form = Application.OpenForms("FrmMainMenu")
                             Assert.NotNull(menu)
                             Assert.True(menu.Visible)
                             Assert.Same(frm, menu.MdiParent)
                         End Sub)
    End Sub

    <Fact>
    Public Sub ConnectToDB_DatabaseSettingNamesAMissingFile_OpensTheDefaultDatabase()
        Dim frm As Global.BrisaLin.FrmMain = TestProgram.StartedMain
        TestProgram.OnUi(Sub()
                             Dim bMessageShown As Boolean
                             NewConnection()
                             ' A new Guid in the folder name means the folder, and so the file,
                             ' never exists.
                             Glob.Settings.Database = Path.Combine(Path.GetTempPath(), "NoSuchFolder" & Guid.NewGuid().ToString("N"), "BrisaLin.mdb")
                             ' The first argument is the BrisaLinDev flag; the second is set to
                             ' tell whether a message was shown, and here none should be.
                             Assert.True(Global.BrisaLin.BasStartup.ConnectToDB(False, bMessageShown))
                             Assert.False(bMessageShown)
                             Assert.Equal(DefaultDatabase, Glob.Settings.Database)
                             Assert.Equal(ADODB.ObjectStateEnum.adStateOpen, CType(Glob.ADOGlobalConn.State, ADODB.ObjectStateEnum))
                         End Sub)
    End Sub

    <Fact>
    Public Sub ConnectToDB_DevFlag_KeepsTheServerSetting()
        Dim frm As Global.BrisaLin.FrmMain = TestProgram.StartedMain
        TestProgram.OnUi(Sub()
                             Dim bMessageShown As Boolean
                             Try
                                 NewConnection()
                                 Glob.Settings.Server = "LocalTest"
                                 ' With the flag set, the server setting is kept rather than
                                 ' forced, and panel 2 shows it.
                                 Assert.True(Global.BrisaLin.BasStartup.ConnectToDB(True, bMessageShown))
                                 Assert.Equal("LocalTest", Glob.Settings.Server)
                                 Assert.Equal("LocalTest", frm.SbStatusBar.Items(2).Text)
                             Finally
                                 ' Reconnecting without the flag forces the server again, as the
                                 ' start did, for the tests that follow.
                                 NewConnection()
                                 Global.BrisaLin.BasStartup.ConnectToDB(False, bMessageShown)
                             End Try
                         End Sub)
    End Sub

    <Fact>
    Public Sub ConnectToDB_DatabaseOlderThanTheProgram_AsksAndCancelStopsTheStart()
        Dim frm As Global.BrisaLin.FrmMain = TestProgram.StartedMain
        TestProgram.OnUi(Sub()
                             Dim bStop As Boolean
                             Try
                                 ' A Version row older than the program makes the database look
                                 ' older, so ConnectToDB asks whether to go on.
                                 Glob.ADOGlobalConn.Execute("Insert Into [Version] (Version) Values ('5.03.07')")
                                 NewConnection()
                                 Using answers As New DialogAnswers With {.PreferredButton = "Cancel"}
                                     ' Cancel makes ConnectToDB return False and set bStop, which
                                     ' stops the start.
                                     Assert.False(Global.BrisaLin.BasStartup.ConnectToDB(False, bStop))
                                     Assert.True(bStop)
                                     Assert.Contains("not compatable", answers.Messages.Single())
                                 End Using
                             Finally
                                 ' Removing the row and reconnecting leaves the database as the
                                 ' start opened it.
                                 Glob.ADOGlobalConn.Execute("Delete From [Version] Where Version = '5.03.07'")
                                 NewConnection()
                                 Global.BrisaLin.BasStartup.ConnectToDB(False, bStop)
                             End Try
                         End Sub)
    End Sub

    <Fact>
    Public Sub EnableMenus_LockDown_DisablesTheDataMenusAndOffersClearMe()
        Dim frm As Global.BrisaLin.FrmMain = TestProgram.StartedMain
        TestProgram.OnUi(Sub()
                             Try
                                 ' A positive count locks the data menus, keeps synchronise
                                 ' available and shows Clear Me.
                                 Glob.Settings.LockDown = 3
                                 frm.EnableMenus()
                                 For Each item As ToolStripMenuItem In {frm.MnuFileOpenUsers, frm.MnuFileOpenFarms, frm.MnuFileOpenGroups, frm.MnuFileOpenYears, frm.MnuFileStatic, frm.MnuDeleteGridColumnSettings, frm.MnuFileUserPassword, frm.MnuViewOptions}
                                     Assert.False(item.Enabled, item.Name)
                                 Next
                                 Assert.True(frm.MnuClearMe.Available)
                                 Assert.True(frm.MnuFileSync.Enabled)

                                 ' A negative count also locks the menus but does not offer Clear Me.
                                 Glob.Settings.LockDown = -1
                                 frm.EnableMenus()
                                 Assert.False(frm.MnuFileOpenUsers.Enabled)
                                 Assert.False(frm.MnuClearMe.Available)
                             Finally
                                 ' Zero unlocks again; the checks after Finally confirm
                                 ' EnableMenus restores the menus and hides Clear Me.
                                 Glob.Settings.LockDown = 0
                                 frm.EnableMenus()
                             End Try
                             Assert.True(frm.MnuFileOpenUsers.Enabled)
                             Assert.False(frm.MnuClearMe.Available)
                         End Sub)
    End Sub

End Class
