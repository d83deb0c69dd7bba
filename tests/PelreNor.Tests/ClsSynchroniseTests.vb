''' <summary>
''' ClsSynchronise against the server replacement, as File > Refresh Static Data, Synchronise,
''' Help > Clear Me, the new-login check and Retrieve Farmer/Client call it.
''' </summary>
Public Class ClsSynchroniseTests
    Inherits SyncTestBase

    ' Farmer/client "ann" with farm Hill (in her BrisaLin Account group) and year 2023, synchronised
    ' before, so on both sides.
    Private Const SharedUser As String =
        "INSERT INTO User_ (ID, Username, Fullname, Password, Modified) VALUES (1, 'ann', 'Ann Smith', 'pw', '2024-01-01 00:00:00');" &
        "INSERT INTO Farm (ID, UserID, Name, Consultant, LicenseExpiry, Modified) VALUES (1, 1, 'Hill', 'Old', '2099-01-01 00:00:00', '2024-01-01 00:00:00');" &
        "INSERT INTO Group_ (ID, FullName, GroupTypeID, Modified) VALUES (1, 'Ann Account', 8, '2024-01-01 00:00:00');" &
        "INSERT INTO FarmGroup (FarmID, GroupID, FarmOK, GroupOK, Modified) VALUES (1, 1, 1, 1, '2024-01-01 00:00:00');" &
        "INSERT INTO [Year] (ID, FarmID, Name, [Year], Modified, LSModified) VALUES (1, 1, '2023', 2023, '2024-01-01 00:00:00', '2024-01-01 00:00:00');"

    ''' <summary>
    ''' Runs after the base constructor has built both databases from the same SQL files, so both
    ''' sides now hold the same farmer/client rows and the tests start from an already synchronised
    ''' state. xUnit builds a new instance for each test, so every test gets its own pair of
    ''' database files.
    ''' </summary>
    Public Sub New()
        Exec(LocalFile, SharedUser)
        Exec(ServerFile, SharedUser)
    End Sub

    <Fact>
    Public Sub StaticRefresh_ReplacesTheStaticTablesWithTheServersAndKeepsTheYearData()
        ' These three changes exist only on the server. The assertions below expect a static
        ' refresh to copy each of them down: a renamed section, a new group type and a changed
        ' setting value.
        Exec(ServerFile, "UPDATE DynamicFieldSection SET Name = 'Physical (server)' WHERE ID = 1;" &
                         "INSERT INTO GroupType (ID, Description) VALUES (9, 'Breeders');" &
                         "UPDATE Settings SET Value = '24' WHERE Description = 'MONTHS_PER_LICENSE';")
        ' These are local-only year data and a clock adjustment. After the static-only sync, the
        ' year value must survive, and the adjustment is expected back at 0.
        Exec(LocalFile, "INSERT INTO DynamicFieldYear (YearID, DynamicFieldID, Value) VALUES (1, 306, 'Hill');" &
                        "UPDATE [DateTime] SET ClientAdjustment = 90;")
        ' This is set to 2 so that the assertion at the end can show that a successful sync resets
        ' the counter to 0.
        Glob.Settings.LockDown = 2

        ' True asks for a static-only sync, the path used by Refresh Static Data.
        Assert.Equal(ElriDor.ClsGlobal.ESynchronise.eSYNC_OK, Sync(True))

        Assert.Equal("Physical (server)", Scalar(LocalFile, "SELECT Name FROM DynamicFieldSection WHERE ID = 1"))
        Assert.Equal("Breeders", Scalar(LocalFile, "SELECT Description FROM GroupType WHERE ID = 9"))
        Assert.Equal("24", Scalar(LocalFile, "SELECT Value FROM Settings WHERE Description = 'MONTHS_PER_LICENSE'"))
        ' Comparing row counts checks the whole DynamicField table, not just one row.
        Assert.Equal(Scalar(ServerFile, "SELECT Count(*) FROM DynamicField"), Scalar(LocalFile, "SELECT Count(*) FROM DynamicField"))
        Assert.Equal("Hill", Scalar(LocalFile, "SELECT Value FROM DynamicFieldYear WHERE YearID = 1"))
        ' SQLite returns integers as Int64, which is why the expected values in these tests are
        ' written as Long (0L, 1L).
        Assert.Equal(0L, Scalar(LocalFile, "SELECT ClientAdjustment FROM [DateTime]"))
        Assert.Equal(0, Glob.Settings.LockDown)
        ' An empty Messages list means no message box opened during the sync.
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub FullSync_SendsNewLocalDataAndBringsBackTheServersChanges()
        ' A new farmer/client "bea" and a new year of ann's farm on this computer; on the server a
        ' later change to ann's farm.
        Exec(LocalFile, "INSERT INTO User_ (ID, Username, Fullname, Password, Modified) VALUES (2, 'bea', 'Bea Jones', 'pw2', '2024-05-01 00:00:00');" &
                        "INSERT INTO Farm (ID, UserID, Name, LicenseExpiry, Modified) VALUES (2, 2, 'Vale', '2099-01-01 00:00:00', '2024-05-01 00:00:00');" &
                        "INSERT INTO Group_ (ID, FullName, GroupTypeID, Modified) VALUES (2, 'Bea Account', 8, '2024-05-01 00:00:00');" &
                        "INSERT INTO FarmGroup (FarmID, GroupID, FarmOK, GroupOK, Modified) VALUES (2, 2, 1, 1, '2024-05-01 00:00:00');" &
                        "INSERT INTO [Year] (ID, FarmID, Name, [Year], Modified, LSModified) VALUES (2, 1, '2024', 2024, '2024-07-01 00:00:00', NULL);" &
                        "INSERT INTO DynamicFieldYear (ID, YearID, DynamicFieldID, Value) VALUES (5, 2, 306, 'Hill 2024');" &
                        "INSERT INTO DynamicFieldYearMonth (DynamicFieldYearID, Month1, Month13) VALUES (5, 1.5, 7);")
        ' The server's Modified date is later than the 2024-01-01 both sides share, and the test
        ' expects the server's 'New' consultant to reach this computer.
        Exec(ServerFile, "UPDATE Farm SET Consultant = 'New', Modified = '2024-06-01 00:00:00' WHERE Name = 'Hill';")
        Glob.Settings.LockDown = 1

        ' False runs the full sync. The base class timer answers the farm and year lists by
        ' ticking every entry and pressing OK.
        Assert.Equal(ElriDor.ClsGlobal.ESynchronise.eSYNC_OK, Sync(False))

        Assert.Equal("Bea Jones", Scalar(ServerFile, "SELECT Fullname FROM User_ WHERE Username = 'bea'"))
        ' The rows are looked up by names rather than by local IDs, and the joins check that the
        ' user, farm, farm-group link and group all arrived together.
        Assert.Equal(1L, Scalar(ServerFile, "SELECT Count(*) FROM Farm INNER JOIN User_ ON User_.ID = Farm.UserID INNER JOIN FarmGroup ON FarmGroup.FarmID = Farm.ID INNER JOIN Group_ ON Group_.ID = FarmGroup.GroupID WHERE Username = 'bea' AND Farm.Name = 'Vale' AND Group_.FullName = 'Bea Account'"))
        ' This follows the new year through its field row to its month row, so the 1.5 proves that
        ' all three levels were sent.
        Assert.Equal(1.5, Scalar(ServerFile, "SELECT Month1 FROM [Year] INNER JOIN Farm ON Farm.ID = [Year].FarmID INNER JOIN DynamicFieldYear ON DynamicFieldYear.YearID = [Year].ID INNER JOIN DynamicFieldYearMonth ON DynamicFieldYearMonth.DynamicFieldYearID = DynamicFieldYear.ID WHERE Farm.Name = 'Hill' AND [Year].Name = '2024' AND DynamicFieldYear.Value = 'Hill 2024'"))
        Assert.Equal("New", Scalar(LocalFile, "SELECT Consultant FROM Farm WHERE ID = 1"))
        ' The year sent is no longer offered as changed; no licence was bought for the licensed farms.
        Assert.Equal(0L, Scalar(LocalFile, "SELECT Count(*) FROM YearsAvailableForSynch WHERE ID = 2"))
        ' Both farms have a 2099 licence expiry, so the sync must not record any licence purchase
        ' on the server.
        Assert.Equal(0L, Scalar(ServerFile, "SELECT Count(*) FROM LicensePurchase"))
        Assert.Equal(0, Glob.Settings.LockDown)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub FullSync_CancelledInTheFarmList_SendsNothingAndKeepsCountingTheLockDown()
        ' This is a new local user that a completed sync would have sent to the server.
        Exec(LocalFile, "INSERT INTO User_ (Username, Fullname, Modified) VALUES ('bea', 'Bea Jones', '2024-05-01 00:00:00');")
        Glob.Settings.LockDown = 1
        ' This replaces the default answer for the farm list, so the sync is cancelled at that
        ' window.
        Answer("FrmFarmsSynchronise", Sub(f) CType(f, FrmFarmsSynchronise).Cmdcancel.PerformClick())

        Assert.Equal(ElriDor.ClsGlobal.ESynchronise.eSYNC_CANCELLED, Sync(False))

        ' The counter goes from 1 to 2 on cancel. Reloading the settings next shows that the new
        ' value was saved, not only held in memory.
        Assert.Equal(2, Glob.Settings.LockDown)
        Glob.Settings.Load()
        Assert.Equal(2, Glob.Settings.LockDown)
        ' Cancelling before the farm list is confirmed sends nothing, so the new user is absent
        ' from the server.
        Assert.Equal(0L, Scalar(ServerFile, "SELECT Count(*) FROM User_ WHERE Username = 'bea'"))
    End Sub

    <Fact>
    Public Sub FullSync_FarmWithoutLicence_AsksToBuyAndTheServerRefuses()
        ' The local expiry is in the past, and a local change dated after the shared one makes the
        ' farm part of the sync.
        Exec(LocalFile, "UPDATE Farm SET LicenseExpiry = '2020-01-01 00:00:00', Consultant = 'Local', Modified = '2024-08-01 00:00:00' WHERE ID = 1;")

        ' The sync still reports OK even though the licence purchase is refused.
        Assert.Equal(ElriDor.ClsGlobal.ESynchronise.eSYNC_OK, Sync(False))

        ' The server replacement marks the single purchase request as Refused, and one licence is
        ' asked for the single expired farm.
        Assert.Equal("Refused", Scalar(ServerFile, "SELECT Status FROM LicensePurchase"))
        Assert.Equal(1L, Scalar(ServerFile, "SELECT Licences FROM LicensePurchase"))
        ' After the refusal, neither side's expiry changes: this computer keeps 2020 and the
        ' server keeps 2099.
        Assert.Equal(New Date(2020, 1, 1), Scalar(LocalFile, "SELECT LicenseExpiry FROM Farm WHERE ID = 1"))
        Assert.Equal(New Date(2099, 1, 1), Scalar(ServerFile, "SELECT LicenseExpiry FROM Farm WHERE Name = 'Hill'"))
        ' The refusal reaches the user as a message box, whose text the base class timer captures.
        Assert.Contains(Messages, Function(m) m.StartsWith("No licences were bought"))
    End Sub

    <Fact>
    Public Sub UserExists_AnswersWhetherTheServerHasTheLogin()
        ' ClsValidate passes the new login as a quoted literal.
        Dim synch As New ClsSynchronise(Glob)

        ' The return value is 1 when the server has the login and 0 when it does not. Once the
        ' server file is deleted, the call returns -1 and shows one message box.
        Assert.Equal(1, synch.UserExists(Glob.ADOGlobalConn.ConnectionString, "'ann'", Glob.AppPath, "BrisaLin", Nothing, Nothing))
        Assert.Equal(0, synch.UserExists(Glob.ADOGlobalConn.ConnectionString, "'zoe'", Glob.AppPath, "BrisaLin", Nothing, Nothing))
        File.Delete(ServerFile)
        Assert.Equal(-1, synch.UserExists(Glob.ADOGlobalConn.ConnectionString, "'ann'", Glob.AppPath, "BrisaLin", Nothing, Nothing))
        Assert.Single(Messages, Function(m) m.StartsWith("Cannot connect to the server FarmSync.Example"))
    End Sub

    <Fact>
    Public Sub Sync_ServerUnreachable_ChangesNoSetting()
        ' This setting is saved to disk so that the reload at the end can show a failed sync
        ' leaves it unchanged.
        Glob.Settings.RefreshStaticDue = True
        Glob.Settings.Save()
        ' Without its database file, the server replacement cannot be reached.
        File.Delete(ServerFile)

        ' Refresh Static Data: the error goes to the caller, which reports it and keeps the refresh due.
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() Sync(True))
        ' A static-only sync raises the connection error to its caller instead of showing a
        ' message box, so Messages stays empty.
        Assert.StartsWith("Cannot connect to the server FarmSync.Example", ex.Message)
        Assert.Empty(Messages)
        ' Synchronise: reported here, no error raised.
        Assert.Equal(ElriDor.ClsGlobal.ESynchronise.eSYNC_ERROR, Sync(False))
        ' A full sync reports the same error in a single message box and returns eSYNC_ERROR.
        Assert.Single(Messages, Function(m) m.StartsWith("Cannot connect to the server FarmSync.Example"))

        ' The reload reads the saved settings file: the counter stays 0 and the static refresh is
        ' still due.
        Glob.Settings.Load()
        Assert.Equal(0, Glob.Settings.LockDown)
        Assert.True(Glob.Settings.RefreshStaticDue)
    End Sub

    <Fact>
    Public Sub ClearMe_EmptiesTheStagingTablesOnlyWhenTheServerAnswers()
        ' These are rows in two staging tables that ClearMe is expected to empty.
        Exec(LocalFile, "INSERT INTO User_Temp (ID, Username) VALUES (7, 'ann'); INSERT INTO Year_Temp (ID, Name) VALUES (7, '2023');")
        Dim synch As New ClsSynchronise(Glob)
        ' Pointing the server data folder at a folder that does not exist makes the server
        ' unreachable without deleting its file.
        Environment.SetEnvironmentVariable("FARMSYNC_DATA", Path.Combine(ServerFolder, "missing"))

        ' With no server, ClearMe returns False and leaves the staging rows in place.
        Assert.False(synch.ClearMe(Glob.ADOGlobalConn.ConnectionString, False, Glob.AppPath, "BrisaLin", Nothing, Nothing))
        Assert.Equal(1L, Scalar(LocalFile, "SELECT Count(*) FROM User_Temp"))

        Environment.SetEnvironmentVariable("FARMSYNC_DATA", ServerFolder)
        ' Once the folder is restored, ClearMe succeeds and both staging tables are empty.
        Assert.True(synch.ClearMe(Glob.ADOGlobalConn.ConnectionString, False, Glob.AppPath, "BrisaLin", Nothing, Nothing))
        Assert.Equal(0L, Scalar(LocalFile, "SELECT Count(*) FROM User_Temp"))
        Assert.Equal(0L, Scalar(LocalFile, "SELECT Count(*) FROM Year_Temp"))
    End Sub

    <Fact>
    Public Sub RetrieveUser_CopiesTheFarmerClientWithTheRightPassword()
        ' This farmer/client exists only on the server, with one farm, one year and one field
        ' value to retrieve.
        Exec(ServerFile, "INSERT INTO User_ (ID, Username, Fullname, Password) VALUES (5, 'cid', 'Cid Brown', 'secret');" &
                         "INSERT INTO Farm (ID, UserID, Name) VALUES (5, 5, 'Dale');" &
                         "INSERT INTO [Year] (ID, FarmID, Name) VALUES (5, 5, '2022');" &
                         "INSERT INTO DynamicFieldYear (YearID, DynamicFieldID, Value) VALUES (5, 306, 'Dale');")
        Dim synch As New ClsSynchronise(Glob)

        ' A wrong password is refused. The same login with the right password succeeds, and
        ' retrieving it a second time fails because it now exists locally.
        Assert.Equal(ElriDor.ClsGlobal.ErResult.erFAIL_PWD_INCORRECT, synch.RetrieveUser(Glob.ADOGlobalConn.ConnectionString, "cid", "wrong", Glob.AppPath, "BrisaLin", Nothing, Nothing))
        Assert.Equal(ElriDor.ClsGlobal.ErResult.erOK, synch.RetrieveUser(Glob.ADOGlobalConn.ConnectionString, "cid", "secret", Glob.AppPath, "BrisaLin", Nothing, Nothing))
        Assert.Equal(ElriDor.ClsGlobal.ErResult.erFAIL_USER_EXISTS_LOCALLY, synch.RetrieveUser(Glob.ADOGlobalConn.ConnectionString, "cid", "secret", Glob.AppPath, "BrisaLin", Nothing, Nothing))

        ' The join proves the whole chain was copied: user, farm, year and field value.
        Assert.Equal("Dale", Scalar(LocalFile, "SELECT DynamicFieldYear.Value FROM User_ INNER JOIN Farm ON Farm.UserID = User_.ID INNER JOIN [Year] ON [Year].FarmID = Farm.ID INNER JOIN DynamicFieldYear ON DynamicFieldYear.YearID = [Year].ID WHERE Username = 'cid' AND Farm.Name = 'Dale' AND [Year].Name = '2022'"))
    End Sub

End Class
