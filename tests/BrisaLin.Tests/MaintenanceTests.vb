Imports System.Reflection
Imports Mono.Data.Sqlite
Imports BrisaLin
Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' The maintenance jobs of the started program: farmers/clients, farms, groups, options and the
''' main window, through their forms' own buttons, with a timer answering the dialogs they open.
''' </summary>
Public Class MaintenanceTests

    ''' <summary>
    ''' Folder that holds the sync server's data, created once per test process and shared by every
    ''' test. Being Shared, it keeps its value when xUnit builds a new instance for each test, so
    ''' the Nothing check below runs the script only once.
    ''' </summary>
    Private Shared msServer As String

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test: it makes sure the
    ''' server folder exists, points the program at it, and puts the database connection back in
    ''' order.
    ''' </summary>
    Public Sub New()
        Dim frm As FrmMain = TestProgram.StartedMain
        ' The sync replacement's server, for the login name check on the server.
        If msServer Is Nothing Then
            ' The "N" format gives 32 hex digits with no dashes, so each run gets its own folder
            ' name, for example BrisaLinServer followed by 32 hex digits under the temp directory.
            msServer = Path.Combine(Path.GetTempPath(), "BrisaLinServer" & Guid.NewGuid().ToString("N"))
            ' Runs make-server.sh through sh with the folder as its argument. Each path is wrapped
            ' in double quotes so a space in the repository or temp path stays inside one
            ' argument. UseShellExecute False starts sh directly rather than through the shell.
            Using p As Process = Process.Start(New ProcessStartInfo("sh", """" & Path.Combine(DatabaseFixture.RepoRoot(), "stubs", "FarmSync", "make-server.sh") & """ """ & msServer & """") With {.UseShellExecute = False})
                ' Waits for the script to finish so the folder and its database exist before any
                ' test reads or writes them.
                p.WaitForExit()
            End Using
        End If
        ' Set on every construction, so code in this process that reads FARMSYNC_DATA finds the
        ' folder made above.
        Environment.SetEnvironmentVariable("FARMSYNC_DATA", msServer)
        ' If an earlier test left the shared connection closed, it is opened again on the start
        ' database and the static data is reloaded. This is done on the program's window thread,
        ' like all the form work in these tests.
        TestProgram.OnUi(Sub()
                             If Conn().State <> ADODB.ObjectStateEnum.adStateOpen Then
                                 Conn().Open(TestProgram.StartDatabase)
                                 UpgradeSupport.ElriDorclsGlobal_definst.LoadStaticData()
                             End If
                         End Sub)
    End Sub

    ''' <summary>
    ''' Appends the first 8 hex digits of a new GUID to the prefix, for example "new" becomes
    ''' "new3f9a0c1b". All tests share one database, so each test's rows get names no other test
    ''' uses, and lookups by name find only its own rows.
    ''' </summary>
    Private Shared Function NewName(ByVal sPrefix As String) As String
        Return sPrefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>
    ''' Runs the query on the program's connection and returns the first column of the first row, or
    ''' Nothing when there are no rows. Assert.Null on this result is how the tests prove a row was
    ''' deleted.
    ''' </summary>
    Private Shared Function Value(ByVal sql As String) As Object
        Dim rs As ADODB.Recordset = Conn().Execute(sql)
        If rs.EOF Then Return Nothing
        Return rs.Fields(0).Value
    End Function

    ''' <summary>
    ''' Inserts a user whose Fullname is "Full " followed by the login, with Remember stored as 1 or
    ''' 0. The new ID is read back as the table's highest ID. Passing True for bRemember lets Edit
    ''' skip the login prompt, which most tests depend on.
    ''' </summary>
    Private Shared Function AddUser(ByVal sLogin As String, ByVal sPassword As String, ByVal bRemember As Boolean) As Integer
        Conn().Execute("INSERT INTO User_ (Username, Fullname, Password, Remember) VALUES ('" & sLogin & "', 'Full " & sLogin & "', '" & sPassword & "', " & If(bRemember, 1, 0) & ")")
        Return CInt(Value("SELECT MAX(ID) FROM User_"))
    End Function

    ''' <summary>
    ''' Inserts a farm for the given user with LocaleID 'NZ' and returns the highest Farm ID as the
    ''' new farm's ID.
    ''' </summary>
    Private Shared Function AddFarm(ByVal iUser As Integer, ByVal sName As String) As Integer
        Conn().Execute("INSERT INTO Farm (UserID, Name, LocaleID) VALUES (" & iUser & ", '" & sName & "', 'NZ')")
        Return CInt(Value("SELECT MAX(ID) FROM Farm"))
    End Function

    ''' <summary>
    ''' Starts at row 1 because row 0 holds the column headings; a later test reads "Name" from row
    ''' 0. Selects the first row whose text in the column matches exactly. If no row matches, it
    ''' throws, so a missing entry fails the test instead of leaving Edit or Delete to act on
    ''' whatever row was already selected.
    ''' </summary>
    Private Shared Sub SelectRow(ByVal grid As C1FlexGridClassic, ByVal col As Integer, ByVal sText As String)
        For r As Integer = 1 To grid.Rows - 1
            If grid.get_TextMatrix(r, col) = sText Then grid.Row = r : Exit Sub
        Next
        Throw New Exception(sText & " is not in the list")
    End Sub

    ''' <summary>
    ''' Calls a form's non-public instance event handler by name with the given sender and
    ''' arguments, for events that a button's PerformClick cannot raise. If the name is wrong,
    ''' GetMethod returns Nothing and the Invoke call throws. An exception thrown inside the handler
    ''' arrives wrapped in a TargetInvocationException.
    ''' </summary>
    Private Shared Sub RaiseHandler(ByVal target As Object, ByVal sHandler As String, ByVal sender As Object, ByVal e As EventArgs)
        target.GetType().GetMethod(sHandler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {sender, e})
    End Sub

    ''' <summary>
    ''' Registers the answer for the change-password dialog: the same text goes into both the
    ''' password and confirm boxes, then OK is pressed. An empty string is allowed and is used where
    ''' the password does not matter.
    ''' </summary>
    Private Shared Sub AnswerNewPassword(ByVal answers As DialogAnswers, ByVal sPassword As String)
        answers.Answer("FrmChangePassword", Sub(f)
                                                Dim c As FrmChangePassword = CType(f, FrmChangePassword)
                                                c.TxtPassword.Text = sPassword
                                                c.TxtConfirm.Text = sPassword
                                                c.CmdOK.PerformClick()
                                            End Sub)
    End Sub

    ''' <summary>
    ''' Answers are registered before the button click because the click does not return until the
    ''' dialogs it opens are closed. The timer answers them while they are open. Answers are keyed
    ''' by form class, so the order in which the dialogs appear does not matter.
    ''' </summary>
    <Fact>
    Public Sub FarmerClient_NewEditDelete_WriteTheUserTable()
        ' Creates a farmer/client, edits it and deletes it through FrmUsers' buttons, checking the
        ' User_ row after each step.
        TestProgram.OnUi(Sub()
                             Dim sLogin As String = NewName("new")
                             Using answers As New DialogAnswers
                                 answers.Answer("FrmUser", Sub(f)
                                                               Dim u As FrmUser = CType(f, FrmUser)
                                                               u.TxtUserName.Text = sLogin
                                                               u.TxtFields(0).Text = "New Farmer"
                                                               u.CmdOK.PerformClick()
                                                           End Sub)
                                 answers.Answer("FrmLicenseAgree", Sub(f) CType(f, FrmLicenseAgree).CmdAgree.PerformClick())
                                 AnswerNewPassword(answers, "pw1")
                                 Dim users As New FrmUsers
                                 users.CmdNew.PerformClick()
                                 ' By this point New has returned, so every dialog it opened has
                                 ' been answered and the row is already written.
                                 Assert.Equal("New Farmer", Value("SELECT Fullname FROM User_ WHERE Username = '" & sLogin & "'"))
                                 Assert.Equal("pw1", Value("SELECT Password FROM User_ WHERE Username = '" & sLogin & "'"))

                                 ' A new farmer/client is remembered, so Edit asks for no password.
                                 answers.Answer("FrmUser", Sub(f)
                                                               ' Registering FrmUser again replaces the earlier
                                                               ' action. From here on, the dialog only changes the
                                                               ' full name.
                                                               CType(f, FrmUser).TxtFields(0).Text = "Edited Farmer"
                                                               CType(f, FrmUser).CmdOK.PerformClick()
                                                           End Sub)
                                 ' Column 1 holds the login, so this selects the new farmer/client
                                 ' before Edit.
                                 SelectRow(users.VsflexUsers, 1, sLogin)
                                 users.CmdEdit.PerformClick()
                                 Assert.Equal("Edited Farmer", Value("SELECT Fullname FROM User_ WHERE Username = '" & sLogin & "'"))

                                 ' Delete also opens FrmUser, which is confirmed with OK. The
                                 ' confirmation message box then gets Yes, the default button, and
                                 ' its text is recorded in Messages.
                                 answers.Answer("FrmUser", Sub(f) CType(f, FrmUser).CmdOK.PerformClick())
                                 SelectRow(users.VsflexUsers, 1, sLogin)
                                 users.CmdDelete.PerformClick()
                                 Assert.Null(Value("SELECT ID FROM User_ WHERE Username = '" & sLogin & "'"))
                                 ' Messages holds whole message texts, so a substring test is used
                                 ' here.
                                 Assert.Contains(answers.Messages, Function(m) m.Contains("Delete this Farmer/Client"))
                                 users.Close()
                             End Using
                         End Sub)
    End Sub

    <Fact>
    Public Sub FarmerClient_BlankLocalServerTakenOrUnlicensedNames_AreNotCreated()
        ' Tries four new names, one at a time, and checks that the User_ row count ends where it
        ' started.
        TestProgram.OnUi(Sub()
                             Dim sLocal As String = NewName("loc")
                             Dim sServer As String = NewName("srv")
                             Dim sUnagreed As String = NewName("lic")
                             ' A local login with Remember set. Further down it is offered again
                             ' in upper case, so the duplicate check has to ignore case to refuse
                             ' it.
                             AddUser(sLocal, "", True)
                             ' Writes the server's login straight into the server folder's
                             ' database file with SQLite. The name then exists only on the server,
                             ' not in the local User_ table.
                             Using conn As New SqliteConnection("Data Source=" & Path.Combine(msServer, "FarmSync.Example.mdb"))
                                 conn.Open()
                                 Using cmd As New SqliteCommand("INSERT INTO User_ (Username) VALUES ('" & sServer & "')", conn)
                                     cmd.ExecuteNonQuery()
                                 End Using
                             End Using
                             ' Taken after the local row is added, so an unchanged count at the
                             ' end means none of the four attempts created a row.
                             Dim iUsers As Integer = CInt(Value("SELECT COUNT(*) FROM User_"))
                             Using answers As New DialogAnswers
                                 ' The license answer below reads this variable each time the
                                 ' dialog shows, so the loop can switch it: Disagree is pressed
                                 ' only for the unagreed name, and Agree for all the others.
                                 Dim bAgree As Boolean = True
                                 answers.Answer("FrmLicenseAgree", Sub(f)
                                                                       If bAgree Then CType(f, FrmLicenseAgree).CmdAgree.PerformClick() Else CType(f, FrmLicenseAgree).CmdDisagree.PerformClick()
                                                                   End Sub)
                                 ' An empty password is entered if any attempt gets as far as the
                                 ' change-password dialog.
                                 AnswerNewPassword(answers, "")
                                 Dim users As New FrmUsers
                                 ' In order: a blank name, the local login in upper case, the
                                 ' login that exists only on the server, and a name whose license
                                 ' is refused.
                                 For Each sLogin As String In New String() {"", sLocal.ToUpper(), sServer, sUnagreed}
                                     ' A copy made for each pass so the dialog action uses this
                                     ' pass's name.
                                     Dim sName As String = sLogin
                                     bAgree = sName <> sUnagreed
                                     answers.Answer("FrmUser", Sub(f)
                                                                   Dim u As FrmUser = CType(f, FrmUser)
                                                                   u.TxtUserName.Text = sName
                                                                   u.TxtFields(0).Text = "Someone"
                                                                   u.CmdOK.PerformClick()
                                                                   ' When OK is refused, the dialog stays open. Cancel
                                                                   ' closes it so that CmdNew returns and the next name
                                                                   ' can be tried.
                                                                   If u.Visible Then u.CmdCancel.PerformClick()
                                                               End Sub)
                                     users.CmdNew.PerformClick()
                                 Next
                                 users.Close()
                                 Assert.Equal(iUsers, CInt(Value("SELECT COUNT(*) FROM User_")))
                                 ' The unlicensed name is not checked for a message; it is covered
                                 ' only by the unchanged row count.
                                 Assert.Contains("'Login Name' cannot be blank.", answers.Messages)
                                 Assert.Contains("This Login Name already exists. Please create a unique name.", answers.Messages)
                                 Assert.Contains("Another user has already chosen this Login Name. Please create a unique name.", answers.Messages)
                             End Using
                         End Sub)
    End Sub

    <Fact>
    Public Sub FarmerClient_EditWithRememberTicked_OpensTheEditDialogAndRemembers()
        ' The user is stored with Remember off and a password, so Edit first asks for a login. The
        ' login answer types the password and ticks Remember, which should then be saved.
        TestProgram.OnUi(Sub()
                             Dim sLogin As String = NewName("rem")
                             AddUser(sLogin, "secret", False)
                             Using answers As New DialogAnswers
                                 answers.Answer("FrmLogin", Sub(f)
                                                                Dim l As ElriDor.FrmLogin = CType(f, ElriDor.FrmLogin)
                                                                l.TxtPassword.Text = "secret"
                                                                l.ChkRemember.Checked = True
                                                                l.CmdOK.PerformClick()
                                                            End Sub)
                                 answers.Answer("FrmUser", Sub(f)
                                                               CType(f, FrmUser).TxtFields(0).Text = "Remembered"
                                                               CType(f, FrmUser).CmdOK.PerformClick()
                                                           End Sub)
                                 Dim users As New FrmUsers
                                 SelectRow(users.VsflexUsers, 1, sLogin)
                                 users.CmdEdit.PerformClick()
                                 users.Close()
                             End Using
                             Assert.Equal("Remembered", Value("SELECT Fullname FROM User_ WHERE Username = '" & sLogin & "'"))
                             ' Proves that the Remember tick from the login prompt was written to
                             ' the user's row, along with the edited name.
                             Assert.True(CBool(Value("SELECT Remember FROM User_ WHERE Username = '" & sLogin & "'")))
                         End Sub)
    End Sub

    <Fact>
    Public Sub FarmerClient_CardFields_TakeOnlyNumericKeys()
        ' The key handler is called directly, with TxtFields(3) as the sender. A handled letter
        ' means it was refused; an unhandled digit means it was let through.
        TestProgram.OnUi(Sub()
                             Dim u As New FrmUser
                             Dim letter As New KeyPressEventArgs("a"c)
                             Dim digit As New KeyPressEventArgs("5"c)
                             RaiseHandler(u, "TxtFields_KeyPress", u.TxtFields(3), letter)
                             RaiseHandler(u, "TxtFields_KeyPress", u.TxtFields(3), digit)
                             Assert.True(letter.Handled)
                             Assert.False(digit.Handled)
                             ' The form is never shown, so it is disposed here rather than closed.
                             u.Dispose()
                         End Sub)
    End Sub

    <Fact>
    Public Sub Farm_NewEditDelete_WriteTheFarmTable()
        ' Creates a farm through FrmFarms, edits its franchise and deletes it, checking the Farm
        ' row after each step and checking the owner shown in the list.
        TestProgram.OnUi(Sub()
                             Dim sOwner As String = NewName("own")
                             Dim iUser As Integer = AddUser(sOwner, "", True)
                             Dim sFarm As String = NewName("Farm ")
                             Using answers As New DialogAnswers
                                 answers.Answer("FrmFarm", Sub(f)
                                                               Dim d As FrmFarm = CType(f, FrmFarm)
                                                               d.TxtFields(0).Text = sFarm
                                                               ' Finds the owner in the first combo by matching
                                                               ' each item's Id to the new user's ID. The item's
                                                               ' place in the list is not relied on.
                                                               For i As Integer = 0 To d.CboFields(0).Items.Count - 1
                                                                   If CType(d.CboFields(0).Items(i), ElriDor.ClsListItem).Id = iUser Then d.CboFields(0).SelectedIndex = i
                                                               Next
                                                               ' Selects the "NZ" entry in the second combo. If
                                                               ' "NZ" were missing, IndexOf would return -1 and
                                                               ' nothing would be selected.
                                                               d.CboFields(1).SelectedIndex = d.CboFields(1).Items.IndexOf("NZ")
                                                               d.CmdOK.PerformClick()
                                                           End Sub)
                                 Dim farms As New FrmFarms
                                 farms.CmdNew.PerformClick()
                                 Assert.Equal(iUser, CInt(Value("SELECT UserID FROM Farm WHERE Name = '" & sFarm & "'")))
                                 Assert.Equal("NZ", Value("SELECT LocaleID FROM Farm WHERE Name = '" & sFarm & "'"))
                                 ' The list shows the owner.
                                 SelectRow(farms.VsflexFarms, 1, sFarm)
                                 ' Column 2 shows the owner's full name, which AddUser stored as
                                 ' "Full " followed by the login.
                                 Assert.Equal("Full " & sOwner, farms.VsflexFarms.get_TextMatrix(farms.VsflexFarms.Row, 2))

                                 ' No SelectRow is needed before this Edit: the farm's row is
                                 ' still selected from the owner check above.
                                 answers.Answer("FrmFarm", Sub(f)
                                                               CType(f, FrmFarm).TxtFields(1).Text = "Franchise A"
                                                               CType(f, FrmFarm).CmdOK.PerformClick()
                                                           End Sub)
                                 farms.CmdEdit.PerformClick()
                                 Assert.Equal("Franchise A", Value("SELECT Franchise FROM Farm WHERE Name = '" & sFarm & "'"))

                                 ' The delete path opens FrmFarm, which is confirmed with OK. Its
                                 ' confirmation message box gets the default Yes.
                                 answers.Answer("FrmFarm", Sub(f) CType(f, FrmFarm).CmdOK.PerformClick())
                                 SelectRow(farms.VsflexFarms, 1, sFarm)
                                 farms.CmdDelete.PerformClick()
                                 Assert.Null(Value("SELECT ID FROM Farm WHERE Name = '" & sFarm & "'"))
                                 farms.Close()
                             End Using
                         End Sub)
    End Sub

    <Fact>
    Public Sub Farm_BlankName_IsNotSaved()
        ' OK is pressed on an empty farm form. Because the blank name is refused and the dialog
        ' stays open, Cancel follows so that New can return.
        TestProgram.OnUi(Sub()
                             Dim iFarms As Integer = CInt(Value("SELECT COUNT(*) FROM Farm"))
                             Using answers As New DialogAnswers
                                 answers.Answer("FrmFarm", Sub(f)
                                                               CType(f, FrmFarm).CmdOK.PerformClick()
                                                               CType(f, FrmFarm).CmdCancel.PerformClick()
                                                           End Sub)
                                 Dim farms As New FrmFarms
                                 farms.CmdNew.PerformClick()
                                 farms.Close()
                                 Assert.Contains("'Farm Name' cannot be blank.", answers.Messages)
                             End Using
                             ' An unchanged Farm count shows that the refused form saved nothing.
                             Assert.Equal(iFarms, CInt(Value("SELECT COUNT(*) FROM Farm")))
                         End Sub)
    End Sub

    <Fact>
    Public Sub Farm_JoinGroups_WritesTheFarmsRequest()
        ' Creates a farm, its owner and a group directly in the database. The Join Groups dialog
        ' then adds every available group and saves.
        TestProgram.OnUi(Sub()
                             Dim sFarm As String = NewName("Join ")
                             Dim iFarm As Integer = AddFarm(AddUser(NewName("jn"), "", True), sFarm)
                             ' A group with an empty password, Remember set and type 1, so it can
                             ' be joined without a login prompt.
                             Conn().Execute("INSERT INTO Group_ (FullName, Password, Remember, GroupTypeID) VALUES ('" & NewName("Grp ") & "', '', 1, 1)")
                             Dim iGroup As Integer = CInt(Value("SELECT MAX(ID) FROM Group_"))
                             Using answers As New DialogAnswers
                                 answers.Answer("FrmFarmGroup", Sub(f)
                                                                    CType(f, FrmFarmGroup).CmdAddAll.PerformClick()
                                                                    CType(f, FrmFarmGroup).CmdOK.PerformClick()
                                                                End Sub)
                                 Dim farms As New FrmFarms
                                 SelectRow(farms.VsflexFarms, 1, sFarm)
                                 farms.CmdJoinGroups.PerformClick()
                                 farms.Close()
                             End Using
                             ' Joining from the farm's side is recorded as FarmOK on the FarmGroup
                             ' row for this farm and group.
                             Assert.True(CBool(Value("SELECT FarmOK FROM FarmGroup WHERE FarmID = " & iFarm & " AND GroupID = " & iGroup)))
                         End Sub)
    End Sub

    <Fact>
    Public Sub Group_NewEditDelete_WriteTheGroupAndItsFarms()
        ' Creates a group with every farm added, checks that Delete is refused while farms are
        ' attached, removes the farms through Edit, and then deletes the group.
        TestProgram.OnUi(Sub()
                             Dim iFarm As Integer = AddFarm(AddUser(NewName("gu"), "", True), NewName("GFarm "))
                             Dim sGroup As String = NewName("Group ")
                             Using answers As New DialogAnswers
                                 answers.Answer("FrmGroup", Sub(f)
                                                                Dim g As FrmGroup = CType(f, FrmGroup)
                                                                g.TxtFields(0).Text = sGroup
                                                                ' Index 0 selects the first group type, so the type
                                                                ' is never left unselected.
                                                                g.CboFields(0).SelectedIndex = 0
                                                                g.CmdAddAll.PerformClick()
                                                                g.CmdOK.PerformClick()
                                                            End Sub)
                                 ' The new group's password is set to "gpw" in the change-password
                                 ' dialog. The login answer further down uses the same text.
                                 AnswerNewPassword(answers, "gpw")
                                 Dim groups As New FrmGroups
                                 groups.CmdNew.PerformClick()
                                 Dim iGroup As Integer = CInt(Value("SELECT ID FROM Group_ WHERE FullName = '" & sGroup & "'"))
                                 Assert.Equal("gpw", Value("SELECT Password FROM Group_ WHERE ID = " & iGroup))
                                 ' Adding farms from the group's side is recorded as GroupOK on
                                 ' the FarmGroup row.
                                 Assert.True(CBool(Value("SELECT GroupOK FROM FarmGroup WHERE GroupID = " & iGroup & " AND FarmID = " & iFarm)))
                                 ' Checks that no message box text so far contains "Source:".
                                 Assert.DoesNotContain(answers.Messages, Function(m) m.Contains("Source:"))

                                 ' A group with farms is not deleted.
                                 answers.Answer("FrmLogin", Sub(f)
                                                                ' This login answer stays registered for the rest of
                                                                ' the test, so later Edit and Delete calls on this
                                                                ' group are answered with "gpw" as well.
                                                                CType(f, ElriDor.FrmLogin).TxtPassword.Text = "gpw"
                                                                CType(f, ElriDor.FrmLogin).CmdOK.PerformClick()
                                                            End Sub)
                                 ' Delete opens FrmGroup first. If OK leaves it open, Cancel
                                 ' closes it so that Delete can return.
                                 answers.Answer("FrmGroup", Sub(f)
                                                                CType(f, FrmGroup).CmdOK.PerformClick()
                                                                If f.Visible Then CType(f, FrmGroup).CmdCancel.PerformClick()
                                                            End Sub)
                                 SelectRow(groups.VsflexGroups, 1, sGroup)
                                 groups.CmdDelete.PerformClick()
                                 Assert.Contains("Unable to delete this group because it has attached Farms.", answers.Messages)
                                 ' The group row is still there after the refused delete.
                                 Assert.NotNull(Value("SELECT ID FROM Group_ WHERE ID = " & iGroup))

                                 ' Edit: the farm leaves the group.
                                 answers.Answer("FrmGroup", Sub(f)
                                                                ' Every farm is removed from the group, then the
                                                                ' change is saved.
                                                                CType(f, FrmGroup).CmdRemoveAll.PerformClick()
                                                                CType(f, FrmGroup).CmdOK.PerformClick()
                                                            End Sub)
                                 SelectRow(groups.VsflexGroups, 1, sGroup)
                                 groups.CmdEdit.PerformClick()
                                 ' The FarmGroup row is still present, with GroupOK cleared, since
                                 ' Value finds it and returns the flag. After this, the Delete
                                 ' below succeeds.
                                 Assert.False(CBool(Value("SELECT GroupOK FROM FarmGroup WHERE GroupID = " & iGroup & " AND FarmID = " & iFarm)))

                                 answers.Answer("FrmGroup", Sub(f) CType(f, FrmGroup).CmdOK.PerformClick())
                                 SelectRow(groups.VsflexGroups, 1, sGroup)
                                 groups.CmdDelete.PerformClick()
                                 Assert.Null(Value("SELECT ID FROM Group_ WHERE ID = " & iGroup))
                                 groups.Close()
                             End Using
                         End Sub)
    End Sub

    <Fact>
    Public Sub Group_BlankOrDuplicateName_IsNotSaved()
        ' Seeds one group, then offers a blank name and a lower-case copy of the seeded name
        ' through New; the group count must not change.
        TestProgram.OnUi(Sub()
                             Dim sGroup As String = NewName("Dup ")
                             Conn().Execute("INSERT INTO Group_ (FullName, Password, Remember, GroupTypeID) VALUES ('" & sGroup & "', '', 1, 1)")
                             Dim iGroups As Integer = CInt(Value("SELECT COUNT(*) FROM Group_"))
                             Using answers As New DialogAnswers
                                 Dim groups As New FrmGroups
                                 ' NewName("Dup ") gives, for example, "Dup 3f9a0c1b", and ToLower
                                 ' turns it into "dup 3f9a0c1b". So the duplicate check has to
                                 ' ignore case to refuse it.
                                 For Each sName As String In New String() {"", sGroup.ToLower()}
                                     Dim s As String = sName
                                     answers.Answer("FrmGroup", Sub(f)
                                                                    Dim g As FrmGroup = CType(f, FrmGroup)
                                                                    g.TxtFields(0).Text = s
                                                                    g.CboFields(0).SelectedIndex = 0
                                                                    g.CmdOK.PerformClick()
                                                                    ' A refused name leaves the dialog open, and Cancel
                                                                    ' closes it so the loop can go on.
                                                                    If g.Visible Then g.CmdCancel.PerformClick()
                                                                End Sub)
                                     groups.CmdNew.PerformClick()
                                 Next
                                 groups.Close()
                                 Assert.Contains("'Name' cannot be blank.", answers.Messages)
                                 Assert.Contains("This Name already exists. Please create a unique name.", answers.Messages)
                             End Using
                             Assert.Equal(iGroups, CInt(Value("SELECT COUNT(*) FROM Group_")))
                         End Sub)
    End Sub

    <Fact>
    Public Sub Group_GetsReportsTick_IsSaved()
        ' Seeds a FarmGroup row with UserGetsReports 0, ticks the reports cell in the group's farm
        ' grid, and checks that the tick is saved.
        TestProgram.OnUi(Sub()
                             Dim iFarm As Integer = AddFarm(AddUser(NewName("rp"), "", True), NewName("RFarm "))
                             Dim sGroup As String = NewName("Rep ")
                             Conn().Execute("INSERT INTO Group_ (FullName, Password, Remember, GroupTypeID) VALUES ('" & sGroup & "', '', 1, 1)")
                             Dim iGroup As Integer = CInt(Value("SELECT MAX(ID) FROM Group_"))
                             Conn().Execute("INSERT INTO FarmGroup (FarmID, GroupID, FarmOK, GroupOK, UserGetsReports) VALUES (" & iFarm & ", " & iGroup & ", 1, 1, 0)")
                             Using answers As New DialogAnswers
                                 answers.Answer("FrmGroup", Sub(f)
                                                                Dim g As FrmGroup = CType(f, FrmGroup)
                                                                ' Ticks the check box in row 1, column 6 of the
                                                                ' first grid, which is the only farm in the group.
                                                                g.VSFlexGrid1(0).set_Cell(CellPropertySettings.flexcpChecked, 1, 6, CellCheckedSettings.flexChecked)
                                                                ' set_Cell is a change made by code, not an edit
                                                                ' made by the user, so the after-edit handler is
                                                                ' called by hand to let the form register the
                                                                ' change.
                                                                RaiseHandler(g, "VSFlexGrid1_AfterEdit", g.VSFlexGrid1(0), New C1.Win.C1FlexGrid.RowColEventArgs(1, 6))
                                                                g.CmdOK.PerformClick()
                                                            End Sub)
                                 Dim groups As New FrmGroups
                                 SelectRow(groups.VsflexGroups, 1, sGroup)
                                 groups.CmdEdit.PerformClick()
                                 groups.Close()
                             End Using
                             ' The group has only the one seeded FarmGroup row, so filtering on
                             ' GroupID alone is enough.
                             Assert.True(CBool(Value("SELECT UserGetsReports FROM FarmGroup WHERE GroupID = " & iGroup)))
                         End Sub)
    End Sub

    <Fact>
    Public Sub Options_OK_SavesTheSettingsLoadsThemBackAndReopensOneMainMenu()
        ' Stores YearStart 7 first. Options must save its own changes without overwriting that
        ' value, and reopening Options must show the saved values.
        TestProgram.OnUi(Sub()
                             Dim settings As ElriDor.ClsSettings = UpgradeSupport.ElriDorclsGlobal_definst.Settings
                             Dim bCompress As Boolean = settings.CompressDB
                             Dim iYearStart As Integer = settings.YearStart
                             settings.YearStart = 7
                             settings.Save()
                             Dim opts As New FrmOptions
                             ' The form is shown so its load code fills the controls from the
                             ' current settings.
                             opts.Show()
                             Assert.Equal(bCompress, opts.chkCompress.Checked)
                             opts.chkCompress.Checked = Not bCompress
                             ' Typed as text, this should come back from a fresh Load as the
                             ' number 255.
                             opts.txtFinancialOnlyColour.Text = "255"
                             opts.cmdOK.PerformClick()
                             ' Lets queued window messages run before the settings are read back
                             ' and the windows are counted.
                             Application.DoEvents()

                             ' A new settings object read from storage, so the checks see what was
                             ' saved rather than what is in memory.
                             Dim saved As New ElriDor.ClsSettings
                             saved.Load()
                             Assert.Equal(Not bCompress, saved.CompressDB)
                             Assert.Equal(255, saved.FinancialOnlyColour)
                             Assert.Equal(7, saved.YearStart)
                             Dim opts2 As New FrmOptions
                             opts2.Show()
                             Assert.Equal(Not bCompress, opts2.chkCompress.Checked)
                             opts2.cmdCancel.PerformClick()
                             ' Counts open forms named FrmMainMenu. Exactly one shows that OK and
                             ' Cancel reopen the menu without leaving a second copy.
                             Assert.Equal(1, Application.OpenForms.Cast(Of Form)().Count(Function(f) f.Name = "FrmMainMenu"))
                             ' Puts back the compression and year-start values this test changed,
                             ' so later tests start from the same settings.
                             settings.CompressDB = bCompress
                             settings.YearStart = iYearStart
                             settings.Save()
                         End Sub)
    End Sub

    <Fact>
    Public Sub Options_AdminMode_IsRefusedWithOrWithoutAPasswordRow()
        ' Without a Godmode2 row, and with one whose stored value is the very text typed: nothing decodes it.
        For Each bRow As Boolean In {False, True}
            ' The second pass adds a Godmode2 row whose value is exactly the text the test types.
            If bRow Then Conn().Execute("INSERT INTO Settings (Description, Value) VALUES ('Godmode2', 'guess')")
            ' The Finally removes the row after each pass, whatever the outcome, so the next pass
            ' and later tests never see it.
            Try
                TestProgram.OnUi(Sub()
                                     Using answers As New DialogAnswers
                                         answers.Answer("FrmOptionsLogin", Sub(f)
                                                                               CType(f, FrmOptionsLogin).TxtPassword.Text = "guess"
                                                                               CType(f, FrmOptionsLogin).CmdOK.PerformClick()
                                                                               ' If the password is refused and the dialog stays
                                                                               ' open, Cancel closes it so that the admin-mode
                                                                               ' click can return.
                                                                               If f.Visible Then CType(f, FrmOptionsLogin).CmdCancel.PerformClick()
                                                                           End Sub)
                                         Dim opts As New FrmOptions
                                         opts.Show()
                                         opts.cmdAdminMode.PerformClick()
                                         opts.cmdCancel.PerformClick()
                                     End Using
                                     ' Checked after the options window has closed: admin mode
                                     ' must not be on in either pass.
                                     Assert.False(UpgradeSupport.ElriDorclsGlobal_definst.GodMode)
                                 End Sub)
            Finally
                Conn().Execute("DELETE FROM Settings WHERE Description = 'Godmode2'")
            End Try
        Next
    End Sub

    <Fact>
    Public Sub Year_CloseBoxWithUnsavedChanges_NoKeepsTheEditorOpen()
        ' Loads a year into an editor that is never shown, changes a field, and closes it twice.
        ' Answering No keeps the editor; answering Yes lets it close and be disposed.
        TestProgram.OnUi(Sub()
                             Dim iFarm As Integer = AddFarm(AddUser(NewName("yr"), "", True), NewName("YFarm "))
                             ' A single year row for a new farm, so MAX(ID) below finds this row.
                             Conn().Execute("INSERT INTO [Year] (FarmID, Name, [Year], Actual, DairyPresent) VALUES (" & iFarm & ", '2025 Actual', 2025, 1, 1)")
                             ProvideProgramImages()
                             Using answers As New DialogAnswers
                                 ' FrmYears' Edit.
                                 Dim frm As New FrmYear
                                 ' RefreshTab is called before LoadRecord. The record loaded is
                                 ' the newest Year row, the one inserted above.
                                 frm.RefreshTab()
                                 frm.LoadRecord(CInt(Value("SELECT MAX(ID) FROM [Year]")))
                                 ' The change that makes closing ask about unsaved work.
                                 frm.ucYearControl.TxtFields(0).Text = "2025 Changed"
                                 ' The confirmation message box gets No, so the close is cancelled
                                 ' and the form stays alive.
                                 answers.PreferredButton = "No"
                                 frm.Close()
                                 Assert.Contains("Close This Document without saving?", answers.Messages)
                                 Assert.False(frm.IsDisposed)
                                 ' Same question again; this time Yes lets Close finish, and that
                                 ' disposes the form.
                                 answers.PreferredButton = "Yes"
                                 frm.Close()
                                 Assert.True(frm.IsDisposed)
                             End Using
                         End Sub)
    End Sub

    <Fact>
    Public Sub MainWindow_ResetGridColumns_DeletesTheSavedWidthsAndClosesTheLists()
        ' Saves the farms grid's column widths to a file, then runs the main window's reset
        ' command. The file must be gone afterwards, and the open lists must be closed.
        TestProgram.OnUi(Sub()
                             ' The program builds this path with backslashes. Each check swaps
                             ' them for forward slashes before calling File.Exists.
                             Dim sGrid As String = ElriDor.ClsGlobal.GetAppDataPath() & "Grids\Grid_VsflexFarms.xml"
                             Dim farms As New FrmFarms
                             Dim users As New FrmUsers
                             ' Writes the file first, so its removal below shows that the reset
                             ' command deleted it.
                             ElriDor.ClsGlobal.SaveGrid(farms.VsflexFarms)
                             Assert.True(File.Exists(sGrid.Replace("\", "/")))
                             Using answers As New DialogAnswers
                                 ' The menu handler is called directly. The answers object closes
                                 ' any message box it shows.
                                 TestProgram.StartedMain.MnuDeleteGridColumnSettings_Click(Nothing, EventArgs.Empty)
                             End Using
                             Assert.False(File.Exists(sGrid.Replace("\", "/")))
                             Assert.True(farms.IsDisposed)
                             Assert.True(users.IsDisposed)
                         End Sub)
    End Sub

    <Fact>
    Public Sub MainWindow_CloseNonMDIForms_ClosesTheWindowsOutsideTheMainWindow()
        ' A plain form named FrmStockReconcil is closed by the call, while the FrmUsers list and
        ' the main window stay open.
        TestProgram.OnUi(Sub()
                             Dim loose As New Form With {.Name = "FrmStockReconcil"}
                             loose.Show()
                             Dim users As New FrmUsers
                             TestProgram.StartedMain.CloseNonMDIForms("FrmStockReconcil")
                             Assert.True(loose.IsDisposed)
                             Assert.False(users.IsDisposed)
                             Assert.False(TestProgram.StartedMain.IsDisposed)
                             users.Close()
                         End Sub)
    End Sub

    <Fact>
    Public Sub MainWindow_Exit_EmptiesTheTempTablesAndCompactsTheDatabase()
        ' Opens the database by its forward-slash path, fills both temp tables, turns compression
        ' on, and runs the main window's closing handler. Then it checks the compacted copy, the
        ' emptied tables and the saved window position, and reconnects so later tests can go on.
        TestProgram.OnUi(Sub()
                             Dim main As FrmMain = TestProgram.StartedMain
                             Dim settings As ElriDor.ClsSettings = UpgradeSupport.ElriDorclsGlobal_definst.Settings
                             Dim sDb As String = TestProgram.StartDatabase.Replace("\", "/")
                             ' Created before the closing handler runs, so message boxes shown
                             ' during exit are answered. It is disposed only at the end of the
                             ' test, after the restart steps.
                             Dim answers As New DialogAnswers
                             ' Reopens the connection on the same path the settings will hold, so
                             ' the exit work acts on that file.
                             If Conn().State = ADODB.ObjectStateEnum.adStateOpen Then Conn().Close()
                             Conn().Open(sDb)
                             Conn().Execute("INSERT INTO User_Temp (ID, Username) VALUES (1, 'temp')")
                             Conn().Execute("INSERT INTO Farm_Temp (ID, Name) VALUES (1, 'temp')")
                             settings.CompressDB = True
                             settings.Database = sDb
                             settings.Save()
                             ' Raising the handler runs the closing work without calling Close on
                             ' the main window, which other tests still use.
                             RaiseHandler(main, "frmMain_FormClosing", main, New FormClosingEventArgs(CloseReason.UserClosing, False))

                             ' The compacted copy sits next to the database with "_Compact" before
                             ' the extension, for example start.mdb gives start_Compact.mdb.
                             Assert.True(File.Exists(sDb.Replace(".mdb", "_Compact.mdb")))
                             ' A separate SQLite connection reads the file directly, independent
                             ' of the program's own connection.
                             Using c As New SqliteConnection("Data Source=" & sDb)
                                 c.Open()
                                 Using cmd As New SqliteCommand("SELECT (SELECT COUNT(*) FROM User_Temp) + (SELECT COUNT(*) FROM Farm_Temp)", c)
                                     ' Both counts are added in one query, so 0 means both temp
                                     ' tables were emptied.
                                     Assert.Equal(0L, CLng(cmd.ExecuteScalar()))
                                 End Using
                             End Using
                             ' The window's place is kept for the next start.
                             Assert.Contains("Key=""BrisaLin\FrmMain""", File.ReadAllText(ElriDor.ClsGlobal.GetAppDataPath().Replace("\", "/") & "Settings.xml"))

                             ' The program carries on for the other tests.
                             settings.CompressDB = False
                             ' Compression is turned off again so later exits and tests do not
                             ' compact.
                             settings.Save()
                             ' A fresh connection object replaces the one used during exit before
                             ' ConnectToDB runs.
                             UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn = New ADODB.Connection
                             ' ConnectToDB must report success here, or the tests that follow
                             ' would have no database.
                             Assert.True(BasStartup.ConnectToDB(False, False))
                             UpgradeSupport.ElriDorclsGlobal_definst.LoadStaticData()
                             ' The main menu is shown again, as it would be after a normal start.
                             Global.BrisaLin.My.MyProject.Forms.FrmMainMenu.Show()
                             answers.Dispose()
                         End Sub)
    End Sub

    <Fact>
    Public Sub Farm_JoinGroups_RemoveOnOpening_MovesTheFirstGroupAcross()
        ' The farm already belongs to one group. Remove is pressed with nothing chosen, and the
        ' dialog is read and then cancelled, so nothing is saved.
        TestProgram.OnUi(Sub()
                             Dim sFarm As String = NewName("Rem ")
                             Dim sGroup As String = NewName("Grp ")
                             Dim iFarm As Integer = AddFarm(AddUser(NewName("rm"), "", True), sFarm)
                             Conn().Execute("INSERT INTO Group_ (FullName, Password, Remember, GroupTypeID) VALUES ('" & sGroup & "', '', 1, 1)")
                             ' Marks the farm as joined from both sides, so the group opens in the
                             ' farm's group list.
                             Conn().Execute("INSERT INTO FarmGroup (FarmID, GroupID, FarmOK, GroupOK) VALUES (" & iFarm & ", " & CInt(Value("SELECT MAX(ID) FROM Group_")) & ", 1, 1)")
                             Dim sInGroup As String = Nothing
                             Dim bAvailable As Boolean
                             Using answers As New DialogAnswers
                                 answers.Answer("FrmFarmGroup", Sub(f)
                                                                    Dim g As FrmFarmGroup = CType(f, FrmFarmGroup)
                                                                    g.CmdRemove.PerformClick()
                                                                    ' Row 0 of the joined-groups grid is its heading
                                                                    ' row; its column 1 text is expected to be "Name".
                                                                    sInGroup = g.VsFarmGroups(0).get_TextMatrix(0, 1)
                                                                    ' Range(1, Rows - 1) covers the data rows 1 to Rows
                                                                    ' - 1. For example, with Rows = 3 it checks rows 1
                                                                    ' and 2 of the available-groups grid for the group's
                                                                    ' name.
                                                                    bAvailable = Enumerable.Range(1, g.VsFarmGroups(1).Rows - 1).Any(Function(r) g.VsFarmGroups(1).get_TextMatrix(r, 1) = sGroup)
                                                                    ' Cancel leaves the stored FarmGroup row as it was.
                                                                    g.CmdCancel.PerformClick()
                                                                End Sub)
                                 Dim farms As New FrmFarms
                                 SelectRow(farms.VsflexFarms, 1, sFarm)
                                 farms.CmdJoinGroups.PerformClick()
                                 farms.Close()
                             End Using
                             Assert.Equal("Name", sInGroup)
                             Assert.True(bAvailable)
                         End Sub)
    End Sub

    <Fact>
    Public Sub Farms_Reopened_ComeBackAtTheSizeTheyWereClosed()
        ' The size is set and the form is closed without being shown. A new FrmFarms must come
        ' back at that size as soon as it is constructed.
        TestProgram.OnUi(Sub()
                             Dim farms As New FrmFarms
                             farms.Size = New Drawing.Size(700, 420)
                             farms.Close()
                             farms = New FrmFarms
                             Assert.Equal(New Drawing.Size(700, 420), farms.Size)
                             farms.Close()
                         End Sub)
    End Sub

End Class

''' <summary>
''' Answers the windows the jobs open, on the thread of the program's windows: a window of a class
''' given to Answer gets its action once each time it shows; a message box is closed with its Yes
''' or OK button and its text kept in Messages.
''' </summary>
Friend Class DialogAnswers
    Implements IDisposable

    ''' <summary>
    ''' The text of each message box answered, in the order they appeared.
    ''' </summary>
    Friend ReadOnly Messages As New List(Of String)
    ' The message-box button pressed when it is there; else Yes, then OK.
    Friend PreferredButton As String = "Yes"
    ''' <summary>
    ''' One action per form class, keyed by the class's short name, so ElriDor.FrmLogin is
    ''' registered as "FrmLogin". Registering a name again replaces its action.
    ''' </summary>
    Private ReadOnly mAnswers As New Dictionary(Of String, Action(Of Form))
    ''' <summary>
    ''' The windows already handled while they stay visible, so a window is answered only once each
    ''' time it shows. Windows drop out of this set once they are hidden.
    ''' </summary>
    Private ReadOnly mAnswered As New HashSet(Of Form)
    ''' <summary>
    ''' Ticks every 100 ms through the message loop of the thread that creates it. So it must be
    ''' created on the windows' thread, and it also ticks while a modal dialog's loop is running.
    ''' </summary>
    Private WithEvents mTimer As New Timer With {.Interval = 100}

    ''' <summary>
    ''' Starts at once. Answers must still be registered before the click that opens a dialog,
    ''' because the click does not return until that dialog closes.
    ''' </summary>
    Friend Sub New()
        mTimer.Start()
    End Sub

    ''' <summary>
    ''' Registers or replaces the action for a form class. The change takes effect from the next
    ''' tick.
    ''' </summary>
    Friend Sub Answer(ByVal sForm As String, ByVal action As Action(Of Form))
        mAnswers(sForm) = action
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        ' Forgets windows that have been hidden, so a form instance shown again is answered again.
        mAnswered.RemoveWhere(Function(f) Not f.Visible)
        ' Picks the last visible modal window in OpenForms. When one dialog opens another, the
        ' inner dialog is the one answered.
        Dim frm As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f.Modal)
        ' Returns when no modal window is open, or when the current one has already been answered
        ' and is still showing.
        If frm Is Nothing OrElse mAnswered.Contains(frm) Then Exit Sub
        If mAnswers.ContainsKey(frm.GetType().Name) Then
            ' Marked before its action runs, so ticks that happen while the action is running
            ' leave the window alone.
            mAnswered.Add(frm)
            ' Run after the tick: a window the action opens needs the timer to tick again.
            Dim action As Action(Of Form) = mAnswers(frm.GetType().Name)
            frm.BeginInvoke(Sub() action(frm))
        ElseIf frm.GetType().Name = "MessageBoxForm" Then
            ' A message box is answered straight away within the tick.
            mAnswered.Add(frm)
            ' Reads the message text from the non-public field msgbox_text when the message box
            ' type has it; otherwise it falls back to the window's caption.
            Dim text As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Messages.Add(If(text Is Nothing, frm.Text, CStr(text.GetValue(frm))))
            Dim buttons As List(Of Button) = frm.Controls.OfType(Of Button)().ToList()
            ' Button texts are compared without the "&" access-key marker, so "&No" matches "No".
            ' PreferredButton is tried first.
            Dim yes As Button = buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = PreferredButton)
            If yes Is Nothing Then yes = buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
            If yes Is Nothing Then yes = buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = "OK")
            ' Falls back to Yes, then OK. If none of these buttons is found, the message box is
            ' closed without a click.
            If yes Is Nothing Then frm.Close() Else yes.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Stops the timer and releases it. After this, any dialog that opens is left for the code
    ''' under test to handle.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Stop()
        mTimer.Dispose()
    End Sub

End Class
