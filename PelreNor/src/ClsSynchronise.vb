''' <summary>
''' Synchronises the local database with the server named by Settings.Server. Refresh Static Data
''' fetches the static tables in the eleven steps that FrmSynchronise shows. A full sync then
''' exchanges the farmers/clients, the farms ticked in FrmFarmsSynchronise with their groups, and
''' the years ticked in FrmYearsSynchronise with their data: rows are matched by login, farm, group
''' and year name, and the side with the later Modified wins.
''' </summary>
Public Class ClsSynchronise

    ' The static tables fetched in each step, in the order of FrmSynchronise's labels.
    Private Shared ReadOnly StaticSteps As String()() = {
        New String() {"StockType", "ValidationType"},
        New String() {"DynamicFieldSection"},
        New String() {"DynamicFieldCategory"},
        New String() {"DynamicFieldSubCategory"},
        New String() {"DynamicField"},
        New String() {"DynamicFieldDependancy"},
        New String() {"CalculationDynamicField"},
        New String() {"Settings", "HelpText", "Translation"},
        New String() {"GroupType"},
        New String() {"Locale", "Location"},
        New String() {"PicklistHeader", "Picklist", "SalarySteps", "FertiliserProducts", "LicenseSettings", "Token"}}

    ' The tables that hang off a year, copied whole with it.
    Private Shared ReadOnly YearTables As String() = {"DynamicFieldCategoryYear", "DynamicFieldSubCategoryYear"}

    ' The licence values of a farm are the server's: they come down, they are never sent.
    Private Shared ReadOnly ServerOwned As String() = {"LicenseExpiry", "FreeAreaAllowance"}

    Private mParent As Form
    Private mLocal As ADODB.Connection
    Private mServer As ADODB.Connection
    Private mProgress As FrmSynchronise
    Private mStatusBar As StatusStrip
    Private mProgressBar As ProgressBar
    Private mConnectError As String

    Public Sub New(ByVal glob As ElriDor.ClsGlobal)
        ElriDorclsGlobal_definst = glob
    End Sub

    Public Sub ParentForm(ByVal frm As Form)
        mParent = frm
    End Sub

    ''' <summary>
    ''' Settings.LockDown counts the syncs that did not finish: it goes up when a sync starts, once
    ''' the server answers, and back to 0 only when one completes. When the server cannot be reached,
    ''' Refresh Static Data (staticOnly) raises the connection error, which its caller reports while
    ''' the refresh stays due; a full sync reports it and returns.
    ''' </summary>
    Public Function Sync(ByVal conn As String, ByVal staticOnly As Boolean, ByVal appPath As String, ByVal appTitle As String, ByVal sb As StatusStrip, ByVal pb As ProgressBar) As ElriDor.ClsGlobal.ESynchronise
        Dim settings As ElriDor.ClsSettings = ElriDorclsGlobal_definst.Settings
        Dim result As ElriDor.ClsGlobal.ESynchronise = ElriDor.ClsGlobal.ESynchronise.eSYNC_ERROR
        Dim stepNo As Integer

        mStatusBar = sb
        mProgressBar = pb
        ElriDorclsGlobal_definst.SynchroniseCancel = False
        If Not OpenServer(Not staticOnly) Then
            If staticOnly Then Err.Raise(vbObjectError + 1, "ClsSynchronise", mConnectError)
            Return result
        End If
        settings.LockDown = settings.LockDown + 1
        settings.Save()
        Try
            mProgress = New FrmSynchronise
            mProgress.Show(mParent)
            mProgress.UpdateProgressBarMaximum(StaticSteps.Length)
            For stepNo = 0 To StaticSteps.Length - 1
                mProgress.UpdateBoldLabel(stepNo, FrmSynchronise.LabelState.Doing)
                ShowStatus(mProgress.LblProgress(stepNo).Text.Replace("&&", "&"))
                For Each table As String In StaticSteps(stepNo)
                    CopyTable(table)
                    If Cancelled() Then Return ElriDor.ClsGlobal.ESynchronise.eSYNC_CANCELLED
                Next
                mProgress.UpdateBoldLabel(stepNo, FrmSynchronise.LabelState.Done)
                mProgress.UpdateProgressBarValue(stepNo + 1)
            Next
            If Not staticOnly Then
                mProgress.UpdateShown(False)
                If Not SyncUserData() Then Return ElriDor.ClsGlobal.ESynchronise.eSYNC_CANCELLED
            End If
            ' The server's clock is this machine's, so there is no adjustment to keep.
            mLocal.Execute("Update [DateTime] Set ClientAdjustment = 0")
            ElriDorclsGlobal_definst.GotServerTime = False
            settings.LockDown = 0
            settings.Save()
            ShowStatus(ElriDor.TranslationHelper.TranslateIfNecessary("Synchronise complete"))
            result = ElriDor.ClsGlobal.ESynchronise.eSYNC_OK
        Catch ex As Exception
            ElriDor.ClsGlobal.RecordError("Synchronise: " & ex.Message, MsgBoxStyle.Critical)
        Finally
            If mProgress IsNot Nothing Then mProgress.Close()
            CloseServer()
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Clears what an unfinished sync left behind, the staging tables, once the server answers.
    ''' </summary>
    Public Function ClearMe(ByVal conn As String, ByVal showProgress As Boolean, ByVal appPath As String, ByVal appTitle As String, ByVal sb As StatusStrip, ByVal pb As ProgressBar) As Boolean
        Try
            If Not OpenServer() Then Return False
            For Each table As String In New String() {"User_Temp", "Farm_Temp", "Group_Temp", "FarmGroup_Temp", "Year_Temp", "Year2_Temp", "DynamicFieldYear_Temp", "DynamicFieldCategoryYear_Temp", "DynamicFieldSubCategoryYear_Temp", "DynamicFieldYearMonth_Temp"}
                If TableExists(mLocal, table) Then mLocal.Execute("Delete From [" & table & "]")
            Next
            Return True
        Catch ex As Exception
            ElriDor.ClsGlobal.RecordError("ClearMe: " & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            CloseServer()
        End Try
    End Function

    ''' <summary>
    ''' Whether the server holds the login that ClsValidate passes as its SQL, a quoted literal
    ''' ('name'): 1 when it does, 0 when not, -1 when the server cannot be asked.
    ''' </summary>
    Public Function UserExists(ByVal conn As String, ByVal sql As String, ByVal appPath As String, ByVal appTitle As String, ByVal sb As StatusStrip, ByVal pb As ProgressBar) As Integer
        Dim loginName As String = sql
        If loginName.Length >= 2 AndAlso loginName.StartsWith("'") AndAlso loginName.EndsWith("'") Then loginName = loginName.Substring(1, loginName.Length - 2)
        Try
            If Not OpenServer() Then Return -1
            Return If(Query(mServer, "Select ID From User_ Where Username = ?", loginName).EOF, 0, 1)
        Catch
            Return -1
        Finally
            CloseServer()
        End Try
    End Function

    ''' <summary>
    ''' Copies a farmer/client kept on the server, with their farms, groups and years, into the
    ''' local database when the login and password match.
    ''' </summary>
    Public Function RetrieveUser(ByVal conn As String, ByVal loginName As String, ByVal password As String, ByVal appPath As String, ByVal appTitle As String, ByVal sb As StatusStrip, ByVal pb As ProgressBar) As ElriDor.ClsGlobal.ErResult
        Dim serverUser As ADODB.Recordset
        Dim localID As Integer
        mStatusBar = sb
        Try
            If Not OpenServer() Then Return ElriDor.ClsGlobal.ErResult.erFAIL_RETRIEVE_USER
            serverUser = Query(mServer, "Select * From User_ Where Username = ?", loginName)
            If serverUser.EOF Then Return ElriDor.ClsGlobal.ErResult.erFAIL_USER_DOESNT_EXIST
            If CStr(serverUser.Fields("Password").Value & "") <> password Then Return ElriDor.ClsGlobal.ErResult.erFAIL_PWD_INCORRECT
            If Not Query(mLocal, "Select ID From User_ Where Username = ?", loginName).EOF Then Return ElriDor.ClsGlobal.ErResult.erFAIL_USER_EXISTS_LOCALLY
            localID = InsertRow(mLocal, "User_", serverUser, Nothing, 0)
            SyncFarms(localID, CInt(serverUser.Fields("ID").Value), False)
            Return ElriDor.ClsGlobal.ErResult.erOK
        Catch ex As Exception
            ElriDor.ClsGlobal.RecordError("Retrieve: " & ex.Message, MsgBoxStyle.Critical)
            Return ElriDor.ClsGlobal.ErResult.erFAIL_RETRIEVE_USER
        Finally
            CloseServer()
        End Try
    End Function

    ' The farmers/clients, then the ticked farms with their groups and the ticked years.
    Private Function SyncUserData() As Boolean
        Dim frmFarms As New FrmFarmsSynchronise
        Dim frmYears As New FrmYearsSynchronise
        Dim users As ADODB.Recordset
        Dim serverUser As ADODB.Recordset
        Dim localID, serverID As Integer

        frmFarms.ShowDialog(mParent)
        If Cancelled() Then Return False
        CheckLicences()
        frmYears.MblnNormalMode = True
        frmYears.ShowDialog(mParent)
        If Cancelled() Then Return False

        users = Query(mLocal, "Select * From User_")
        Do While Not users.EOF
            ShowStatus(ElriDor.TranslationHelper.TranslateIfNecessary("Synchronising") & " " & users.Fields("Username").Value)
            serverUser = Query(mServer, "Select * From User_ Where Username = ?", users.Fields("Username").Value)
            localID = CInt(users.Fields("ID").Value)
            MatchRows("User_", users, serverUser, Nothing, 0, 0, localID, serverID)
            SyncFarms(localID, serverID, True)
            If Cancelled() Then Return False
            users.MoveNext()
        Loop
        Return True
    End Function

    ' The farms of one farmer/client on both sides: ticked local farms go up, farms on the server
    ' come down; with each farm its groups and years.
    Private Sub SyncFarms(ByVal localUser As Integer, ByVal serverUser As Integer, ByVal sendLocal As Boolean)
        Dim farms As ADODB.Recordset
        Dim other As ADODB.Recordset
        Dim localID, serverID As Integer

        If sendLocal Then
            farms = Query(mLocal, "Select * From Farm Where UserID = ? And Purchase = ?", localUser, True)
            Do While Not farms.EOF
                other = Query(mServer, "Select * From Farm Where UserID = ? And Name = ?", serverUser, farms.Fields("Name").Value)
                localID = CInt(farms.Fields("ID").Value)
                MatchRows("Farm", farms, other, "UserID", localUser, serverUser, localID, serverID)
                SyncFarmData(localID, serverID, True)
                farms.MoveNext()
            Loop
        End If
        farms = Query(mServer, "Select * From Farm Where UserID = ?", serverUser)
        Do While Not farms.EOF
            If Query(mLocal, "Select ID From Farm Where UserID = ? And Name = ?", localUser, farms.Fields("Name").Value).EOF Then
                serverID = CInt(farms.Fields("ID").Value)
                MatchRows("Farm", Nothing, farms, "UserID", localUser, serverUser, localID, serverID)
                SyncFarmData(localID, serverID, False)
            End If
            farms.MoveNext()
        Loop
    End Sub

    ' The groups a farm belongs to and its years.
    Private Sub SyncFarmData(ByVal localFarm As Integer, ByVal serverFarm As Integer, ByVal sendLocal As Boolean)
        Dim rows As ADODB.Recordset
        Dim other As ADODB.Recordset
        Dim localID, serverID, localGroup, serverGroup As Integer

        ' Groups, then the farm's membership of each.
        For Each side As ADODB.Connection In If(sendLocal, New ADODB.Connection() {mLocal, mServer}, New ADODB.Connection() {mServer})
            rows = Query(side, "Select FarmGroup.*, Group_.FullName From FarmGroup Inner Join Group_ On Group_.ID = FarmGroup.GroupID Where FarmGroup.FarmID = ?", If(side Is mLocal, localFarm, serverFarm))
            Do While Not rows.EOF
                Dim groupName As Object = rows.Fields("FullName").Value
                Dim localGroups As ADODB.Recordset = Query(mLocal, "Select * From Group_ Where FullName = ?", groupName)
                Dim serverGroups As ADODB.Recordset = Query(mServer, "Select * From Group_ Where FullName = ?", groupName)
                localGroup = If(localGroups.EOF, 0, CInt(localGroups.Fields("ID").Value))
                serverGroup = If(serverGroups.EOF, 0, CInt(serverGroups.Fields("ID").Value))
                MatchRows("Group_", If(localGroups.EOF, Nothing, localGroups), If(serverGroups.EOF, Nothing, serverGroups), Nothing, 0, 0, localGroup, serverGroup)
                Dim localLink As ADODB.Recordset = Query(mLocal, "Select * From FarmGroup Where FarmID = ? And GroupID = ?", localFarm, localGroup)
                Dim serverLink As ADODB.Recordset = Query(mServer, "Select * From FarmGroup Where FarmID = ? And GroupID = ?", serverFarm, serverGroup)
                MatchRows("FarmGroup", If(localLink.EOF, Nothing, localLink), If(serverLink.EOF, Nothing, serverLink), "FarmID", localFarm, serverFarm, localID, serverID, "GroupID", localGroup, serverGroup)
                rows.MoveNext()
            Loop
        Next

        ' Years: the ticked local ones go up, the server's come down.
        If sendLocal Then
            rows = Query(mLocal, "Select * From [Year] Where FarmID = ? And Calculate = ?", localFarm, True)
            Do While Not rows.EOF
                other = Query(mServer, "Select * From [Year] Where FarmID = ? And Name = ?", serverFarm, rows.Fields("Name").Value)
                localID = CInt(rows.Fields("ID").Value)
                SyncYear(rows, If(other.EOF, Nothing, other), localFarm, serverFarm, localID)
                rows.MoveNext()
            Loop
        End If
        rows = Query(mServer, "Select * From [Year] Where FarmID = ?", serverFarm)
        Do While Not rows.EOF
            other = Query(mLocal, "Select * From [Year] Where FarmID = ? And Name = ?", localFarm, rows.Fields("Name").Value)
            If other.EOF OrElse Not sendLocal OrElse Not CBool(other.Fields("Calculate").Value) Then
                localID = If(other.EOF, 0, CInt(other.Fields("ID").Value))
                SyncYear(If(other.EOF, Nothing, other), rows, localFarm, serverFarm, localID)
            End If
            rows.MoveNext()
        Loop
    End Sub

    ' One year row, and its data copied whole to the side that took the row.
    Private Sub SyncYear(ByVal local As ADODB.Recordset, ByVal server As ADODB.Recordset, ByVal localFarm As Integer, ByVal serverFarm As Integer, ByVal localID As Integer)
        Dim serverID As Integer = If(server Is Nothing, 0, CInt(server.Fields("ID").Value))
        Select Case MatchRows("Year", local, server, "FarmID", localFarm, serverFarm, localID, serverID)
            Case 1
                CopyYearData(mLocal, localID, mServer, serverID)
            Case -1
                CopyYearData(mServer, serverID, mLocal, localID)
        End Select
        ' Years_get shows LSModified as the year's last synchronisation.
        Execute(mLocal, "Update [Year] Set LSModified = ? Where ID = ?", Now, localID)
        Execute(mServer, "Update [Year] Set LSModified = ? Where ID = ?", Now, serverID)
    End Sub

    ' Replaces the year's data on the destination with the source's.
    Private Sub CopyYearData(ByVal source As ADODB.Connection, ByVal sourceYear As Integer, ByVal destination As ADODB.Connection, ByVal destinationYear As Integer)
        Dim fields As ADODB.Recordset
        Dim months As ADODB.Recordset
        Dim newID As Integer

        Execute(destination, "Delete From DynamicFieldYearMonth Where DynamicFieldYearID In (Select ID From DynamicFieldYear Where YearID = ?)", destinationYear)
        Execute(destination, "Delete From DynamicFieldYear Where YearID = ?", destinationYear)
        fields = Query(source, "Select * From DynamicFieldYear Where YearID = ?", sourceYear)
        Do While Not fields.EOF
            newID = InsertRow(destination, "DynamicFieldYear", fields, "YearID", destinationYear)
            months = Query(source, "Select * From DynamicFieldYearMonth Where DynamicFieldYearID = ?", fields.Fields("ID").Value)
            Do While Not months.EOF
                InsertRow(destination, "DynamicFieldYearMonth", months, "DynamicFieldYearID", newID)
                months.MoveNext()
            Loop
            fields.MoveNext()
        Loop
        For Each table As String In YearTables
            If TableExists(source, table) AndAlso TableExists(destination, table) Then
                Execute(destination, "Delete From [" & table & "] Where YearID = ?", destinationYear)
                fields = Query(source, "Select * From [" & table & "] Where YearID = ?", sourceYear)
                Do While Not fields.EOF
                    InsertRow(destination, table, fields, "YearID", destinationYear)
                    fields.MoveNext()
                Loop
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes one row the same on both sides. A row on one side only is copied to the other; when
    ''' both hold it, the one with the later Modified overwrites the other. Returns 1 when the local
    ''' row went to the server, -1 when the server's came down, 0 when they were already alike.
    ''' </summary>
    Private Function MatchRows(ByVal table As String, ByVal local As ADODB.Recordset, ByVal server As ADODB.Recordset, ByVal parentColumn As String, ByVal localParent As Integer, ByVal serverParent As Integer, ByRef localID As Integer, ByRef serverID As Integer, Optional ByVal parent2Column As String = Nothing, Optional ByVal localParent2 As Integer = 0, Optional ByVal serverParent2 As Integer = 0) As Integer
        Dim localTime, serverTime As Date
        If server IsNot Nothing AndAlso server.EOF Then server = Nothing
        If local Is Nothing Then
            localID = InsertRow(mLocal, table, server, parentColumn, localParent, parent2Column, localParent2)
            Return -1
        ElseIf server Is Nothing Then
            serverID = InsertRow(mServer, table, local, parentColumn, serverParent, parent2Column, serverParent2)
            Return 1
        End If
        serverID = CInt(server.Fields("ID").Value)
        localTime = ModifiedOf(local)
        serverTime = ModifiedOf(server)
        If localTime > serverTime Then
            UpdateRow(mServer, table, serverID, local, parentColumn, serverParent, parent2Column, serverParent2)
            Return 1
        ElseIf serverTime > localTime Then
            UpdateRow(mLocal, table, localID, server, parentColumn, localParent, parent2Column, localParent2)
            Return -1
        End If
        Return 0
    End Function

    Private Shared Function ModifiedOf(ByVal rs As ADODB.Recordset) As Date
        If Not HasField(rs, "Modified") OrElse IsDBNull(rs.Fields("Modified").Value) Then Return Date.MinValue
        Return CDate(rs.Fields("Modified").Value)
    End Function

    ' Fetches one static table from the server in place of the local one.
    Private Sub CopyTable(ByVal table As String)
        Dim rows As ADODB.Recordset
        If Not TableExists(mServer, table) OrElse Not TableExists(mLocal, table) Then Exit Sub
        rows = Query(mServer, "Select * From [" & table & "]")
        mLocal.BeginTrans()
        Try
            ' The rows that refer to this table (categories to sections, groups to group types)
            ' are checked at the commit, once the rows are back under the same IDs.
            mLocal.Execute("PRAGMA defer_foreign_keys = ON")
            mLocal.Execute("Delete From [" & table & "]")
            Do While Not rows.EOF
                InsertRow(mLocal, table, rows, Nothing, 0, keepID:=True)
                rows.MoveNext()
            Loop
            mLocal.CommitTrans()
        Catch
            mLocal.RollbackTrans()
            Throw
        End Try
    End Sub

    ' Farms ticked for the sync whose licence has run out need licences bought from the server.
    Private Sub CheckLicences()
        Dim count As Integer = 0
        Dim farms As ADODB.Recordset = Query(mLocal, "Select LicenseExpiry From Farm Where Purchase = ?", True)
        Do While Not farms.EOF
            If IsDBNull(farms.Fields("LicenseExpiry").Value) OrElse CDate(farms.Fields("LicenseExpiry").Value) < Now Then count += 1
            farms.MoveNext()
        Loop
        If count > 0 AndAlso Not BuyLicences(count) Then
            MessageBox.Show(ElriDor.TranslationHelper.TranslateIfNecessary("No licences were bought. The farms keep the licences they have."), ElriDor.TranslationHelper.TranslateIfNecessary("PelreNor"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Shows the charge in FrmLicense and, when the user accepts it, asks the server to sell the
    ''' licences. True only when the server's answer to the request is Granted.
    ''' </summary>
    Friend Function BuyLicences(ByVal count As Integer) As Boolean
        Dim frm As New FrmLicense
        Dim answer As ADODB.Recordset
        frm.TxtDetails(0).Text = count.ToString(ElriDor.ClsGlobal.ConstFormatProviderForDisplay)
        frm.ShowDialog(mParent)
        If frm.BlnCancelled Then Return False
        Execute(mServer, "PurchaseLicences", count)
        answer = Query(mServer, "Select Status From LicensePurchase Where ID = (Select Max(ID) From LicensePurchase)")
        Return Not answer.EOF AndAlso CStr(answer.Fields("Status").Value) = "Granted"
    End Function

    Private Function OpenServer(Optional ByVal report As Boolean = True) As Boolean
        mLocal = ElriDorclsGlobal_definst.ADOGlobalConn
        mServer = New ADODB.Connection
        Try
            mServer.Open("Provider=SQLOLEDB;Data Source=" & ElriDorclsGlobal_definst.Settings.Server & ";User ID=" & ElriDorclsGlobal_definst.Settings.UserID)
            Return True
        Catch ex As Exception
            mServer = Nothing
            mConnectError = ElriDor.TranslationHelper.TranslateIfNecessary("Cannot connect to the server") & " " & ElriDorclsGlobal_definst.Settings.Server & vbNewLine & ex.Message
            If report Then ElriDor.ClsGlobal.RecordError(mConnectError, MsgBoxStyle.Exclamation)
            Return False
        End Try
    End Function

    Private Sub CloseServer()
        If mServer IsNot Nothing AndAlso mServer.State = ADODB.ObjectStateEnum.adStateOpen Then mServer.Close()
        mServer = Nothing
    End Sub

    Private Function Cancelled() As Boolean
        Application.DoEvents()
        Return ElriDorclsGlobal_definst.SynchroniseCancel
    End Function

    Private Sub ShowStatus(ByVal text As String)
        If mProgress IsNot Nothing Then mProgress.UpdateStatusBarText(text)
        If mStatusBar IsNot Nothing AndAlso mStatusBar.Items.Count > 0 Then mStatusBar.Items(0).Text = text
    End Sub

    Private Shared Function TableExists(ByVal conn As ADODB.Connection, ByVal table As String) As Boolean
        Dim cat As New ADOX.Catalog
        cat.ActiveConnection = conn
        Return cat.Tables(table) IsNot Nothing
    End Function

    Private Shared Function Query(ByVal conn As ADODB.Connection, ByVal sql As String, ByVal ParamArray values() As Object) As ADODB.Recordset
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = conn
        cmd.CommandText = sql
        Return cmd.Execute(, values)
    End Function

    Private Shared Sub Execute(ByVal conn As ADODB.Connection, ByVal sql As String, ByVal ParamArray values() As Object)
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = conn
        cmd.CommandText = sql
        cmd.Execute(, values, ADODB.ExecuteOptionEnum.adExecuteNoRecords)
    End Sub

    Private Shared Function HasField(ByVal rs As ADODB.Recordset, ByVal name As String) As Boolean
        For i As Integer = 0 To rs.Fields.Count - 1
            If String.Compare(rs.Fields(i).Name, name, True) = 0 Then Return True
        Next
        Return False
    End Function

    ' The columns of the destination table that the source row also holds, with their values;
    ' the parent columns take the destination's ids.
    Private Function RowValues(ByVal conn As ADODB.Connection, ByVal table As String, ByVal source As ADODB.Recordset, ByVal keepID As Boolean, ByVal parents As Dictionary(Of String, Object)) As Dictionary(Of String, Object)
        Dim values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Dim columns As ADODB.Recordset = Query(conn, "Select * From [" & table & "] Where 1 = 0")
        Dim name As String
        For i As Integer = 0 To columns.Fields.Count - 1
            name = columns.Fields(i).Name
            If parents.ContainsKey(name) Then
                values(name) = parents(name)
            ElseIf (keepID OrElse String.Compare(name, "ID", True) <> 0) AndAlso HasField(source, name) AndAlso Not (conn Is mServer AndAlso ServerOwned.Contains(name, StringComparer.OrdinalIgnoreCase)) Then
                values(name) = source.Fields(name).Value
            End If
        Next
        Return values
    End Function

    Private Shared Function Parents(ByVal column As String, ByVal id As Integer, ByVal column2 As String, ByVal id2 As Integer) As Dictionary(Of String, Object)
        Dim result As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        If column IsNot Nothing Then result(column) = id
        If column2 IsNot Nothing Then result(column2) = id2
        Return result
    End Function

    ' Inserts the source row into the table and returns the new row's ID.
    Private Function InsertRow(ByVal conn As ADODB.Connection, ByVal table As String, ByVal source As ADODB.Recordset, ByVal parentColumn As String, ByVal parentID As Integer, Optional ByVal parent2Column As String = Nothing, Optional ByVal parent2ID As Integer = 0, Optional ByVal keepID As Boolean = False) As Integer
        Dim values As Dictionary(Of String, Object) = RowValues(conn, table, source, keepID, Parents(parentColumn, parentID, parent2Column, parent2ID))
        Dim newID As ADODB.Recordset
        Execute(conn, "Insert Into [" & table & "] ([" & String.Join("], [", values.Keys) & "]) Values (" & String.Join(", ", values.Keys.Select(Function(k) "?")) & ")", values.Values.ToArray())
        If keepID Then Return 0
        newID = Query(conn, "Select Max(ID) From [" & table & "]")
        Return CInt(newID.Fields(0).Value)
    End Function

    Private Sub UpdateRow(ByVal conn As ADODB.Connection, ByVal table As String, ByVal id As Integer, ByVal source As ADODB.Recordset, ByVal parentColumn As String, ByVal parentID As Integer, Optional ByVal parent2Column As String = Nothing, Optional ByVal parent2ID As Integer = 0)
        Dim values As Dictionary(Of String, Object) = RowValues(conn, table, source, False, Parents(parentColumn, parentID, parent2Column, parent2ID))
        Dim args As New List(Of Object)(values.Values)
        args.Add(id)
        Execute(conn, "Update [" & table & "] Set [" & String.Join("] = ?, [", values.Keys) & "] = ? Where ID = ?", args.ToArray())
    End Sub

End Class
