#Region "Imports"
Imports ADODB
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports System.Math
Imports System.Reflection
Imports ElriDor.ClsGlobal
Imports ElriDor.TokenExchange
Imports BrisaLin.UpgradeSupport
#End Region

Partial Friend Class FrmYear
    Inherits System.Windows.Forms.Form


#Region "Constants and Variables"

    ' keeps track of which tab number any side tab is pointing to

#End Region


#Region "Methods"
    ''' <summary>
    ''' Rebuilds the top (category) tabs for one grid. index is the 0-based grid index, so it is one
    ''' less than the year tab.
    ''' </summary>
    Private Function setCategoryTabCaptions( _
        ByVal index As Integer) As Boolean

        Dim lcurMousePointer As System.Windows.Forms.Cursor
        Dim s As String
        Dim r As Recordset
        Dim rsFinished As Recordset
        Dim catID As Integer
        Dim oCmd As Command
        Dim vParams As Object
        Dim vararr As Object
        Dim tabpos As Integer

        On Error GoTo ErrHandler

        ' The cursor in use is saved so the exit path can put it back.
        lcurMousePointer = Me.Cursor
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        s = ""

        ' create recordset object
        r = New Recordset
        rsFinished = New Recordset

        'delete all the side tabs for the tab (index)
        With TabStripTop(index)

            .TabPages.Clear()

            'if stock, flag (dairy) is set
            ' if not then control the tabs to show
            If index = 4 Or index = 5 Then
                s = ""
            Else
                ' Add the notes tab here
                .TabPages.Add("Notes")
                s = .TabPages.Item(0).Text
            End If

            ' Each icon is fetched once per caption and then reused from the image list.
            If mbYearTabsShowIcons And Not topImageList.Images.ContainsKey(s) Then
                Dim iii As System.Drawing.Image
                iii = ElriDorclsGlobal_definst.GetPicture(s)

                If Not iii Is Nothing Then topImageList.Images.Add(s, iii)
            End If

            oCmd = New Command
            oCmd.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
            oCmd.CommandText = "DynamicCategory_Get"

            ' The first argument of Command.Execute is the records-affected output, so
            ' Missing.Value is passed there. The parameter values go in vararr, in the stored
            ' procedure's positional order.
            vParams = Missing.Value
            ' The section number passed is 1-based (grid index + 1). The order of the presence
            ' flags must match DynamicCategory_Get's parameters.
            vararr = New Object() {index + 1, _
                                   mADOrs.Fields("DairyPresent"), _
                                   mADOrs.Fields("SheepPresent"), _
                                   mADOrs.Fields("BeefPresent"), _
                                   mADOrs.Fields("OtherPresent"), _
                                   mADOrs.Fields("Other2Present"), _
                                   mADOrs.Fields("CropPresent"), _
                                   mADOrs.Fields("UseStockreconciliation")}
            r = oCmd.Execute(vParams, vararr)
            oCmd = Nothing

            'Category|Name|ID|ReportSource

            Do While Not r.EOF

                ' Appending "" turns a null caption into an empty string.
                s = r.Fields("Category").Value & ""

                ' Debug mode shows the raw captions without token substitution.
                If Not ElriDorclsGlobal_definst.Settings.DebugMode Then

                    s = ElriDorclsGlobal_definst.SubstituteTokens(s, ucYearControl.OtherName, ucYearControl.Other2Name, CShort(r.Fields("StockTypeID").Value))

                    ' this is to allow entry of name of category for dairy or deer or cattle or crops and
                    ' to have them have a unique tab name for the yearID.
                    s = s.Replace("&&", "&")

                End If

                ' Empty captions only get this far in debug mode. Otherwise a category whose
                ' caption is empty after token substitution gets no tab at all.
                If ElriDorclsGlobal_definst.Settings.DebugMode Or s > "" Then

                    catID = r.Fields("ID").Value

                    ' These three categories are left out entirely when the matching report
                    ' setting hides them.
                    If (catID = 57 And ElriDorclsGlobal_definst.Settings.HideReportFinancials) _
                        Or (catID = 54 And ElriDorclsGlobal_definst.Settings.HideReportBalanceRoll) _
                        Or (catID = 55 And ElriDorclsGlobal_definst.Settings.HideReportBalanceMarket) Then
                        ' skip this set of tabs altogether
                    Else
                        ' tabpos is the index the new tab will get. For grids with a Notes tab at
                        ' position 0 the first category tab is 1; for grids 4 and 5 it is 0.
                        tabpos = .TabCount() ' save current TabCount before adding

                        .TabPages.Add(s)

                        ' keep a hash table of tab id and field category
                        If s.Length = 0 Then
                            ' Empty captions can't be told apart by text, so they are keyed by
                            ' position. setSubCategoryTabCaptions looks them up with
                            ' SelectedIndex, which is the same number as tabpos here.
                            If Not htTabID.ContainsKey(index.ToString & "ZeroLength" & tabpos.ToString) Then htTabID.Add(index.ToString & "ZeroLength" & tabpos.ToString, catID)
                        Else
                            If Not htTabID.ContainsKey(index.ToString & s) Then htTabID.Add(index.ToString & s, catID)
                        End If

                        If mbYearTabsShowIcons And Not topImageList.Images.ContainsKey(s) Then
                            Dim iii As System.Drawing.Image
                            iii = ElriDorclsGlobal_definst.GetPicture(s)

                            If Not iii Is Nothing Then topImageList.Images.Add(s, iii)
                        End If

                        oCmd = New Command
                        oCmd.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
                        oCmd.CommandText = "DynamicFieldCategoryYear_Get"

                        vararr = New Object() {mlYearID, catID}
                        rsFinished = oCmd.Execute(vParams, vararr)
                        oCmd = Nothing

                        ' No row for this category and year means not finished.
                        If rsFinished.EOF Then
                            finishedStatusForTopTabs((index), False, tabpos)
                        Else
                            finishedStatusForTopTabs((index), CBool(rsFinished.Fields("Finished").Value), tabpos)
                        End If

                        rsFinished.Close()
                    End If
                End If

                r.MoveNext()
            Loop
            r.Close()

            If mlTabStripSide.GetUpperBound(1) < .TabCount - 1 Then
                ' ReDim Preserve can only resize the last dimension, so the first bound must stay
                ' equal to the array's current first upper bound. The bounds are upper bounds:
                ' with 6 grids and 8 top tabs this gives (6, 8), one slot more than the tabs need.
                ReDim Preserve mlTabStripSide(TabStripTop.Length, .TabCount)

            End If

        End With

ExitHandler:
        r = Nothing
        rsFinished = Nothing
        Me.Cursor = lcurMousePointer
        Exit Function

ErrHandler:
        '  only error we want to error out here is when we are refreshing the tabs when the next
        '  form displays
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' Errors are logged with this method's name and the function exits through ExitHandler.
        RecordError(Err.Description & vbCrLf & "Source: SetCategoryTabCaptions " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHandler
        Resume Next

    End Function

    ''' <summary>
    ''' Rebuilds the side (subcategory) tabs for the top tab selected on grid index.
    ''' </summary>
    Private Function setSubCategoryTabCaptions(ByVal index As Integer) As Boolean

        Dim r As Recordset
        Dim i As Integer
        Dim catID As Integer
        Dim lcurMousePointer As System.Windows.Forms.Cursor
        Dim oCmd As Command
        Dim vParams As Object
        Dim vararr As Object

        On Error GoTo ErrHandler

        ' Set while the side tabs are cleared and rebuilt.
        settingSubCaptions = True

        lcurMousePointer = Me.Cursor
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        r = New Recordset
        ' Year tab 0 has no grid, so there are no side tabs to build.
        If tprYear.SelectedIndex < 1 Then
            GoTo ExitHandler
        End If

        ' A closed shared connection is logged and reopened before the query.
        If ElriDorclsGlobal_definst.ADOGlobalConn.State <> ADODB.ObjectStateEnum.adStateOpen Then
            RecordError("Connection Closed - SetSubCategoryTab", MsgBoxStyle.Critical, True)
            ElriDorclsGlobal_definst.ADOGlobalConn.Open()
        End If

        oCmd = New Command
        oCmd.ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
        oCmd.CommandText = "DynamicFieldSubCategoryYear_GetFast"

        If TabStripTop(index).SelectedTab.Text.Length = 0 Then
            vParams = Missing.Value
            ' Parameter order here is category ID, presence flags, year ID, then stock
            ' reconciliation. The year sits before the last flag, unlike DynamicCategory_Get. The
            ' lookup key must match the "ZeroLength" key built in setCategoryTabCaptions. The
            ' Notes tab has no key, so its lookup yields Nothing.
            vararr = New Object() {htTabID(index.ToString & "ZeroLength" & CStr(TabStripTop(index).SelectedIndex)), _
                                   mADOrs.Fields("DairyPresent"), _
                                   mADOrs.Fields("SheepPresent"), _
                                   mADOrs.Fields("BeefPresent"), _
                                   mADOrs.Fields("OtherPresent"), _
                                   mADOrs.Fields("Other2Present"), _
                                   mADOrs.Fields("CropPresent"), _
                                   mlYearID, _
                                   mADOrs.Fields("UseStockreconciliation")}
            r = oCmd.Execute(vParams, vararr)
        Else
            vParams = Missing.Value
            vararr = New Object() {htTabID(index.ToString & TabStripTop(index).SelectedTab.Text), _
                                   mADOrs.Fields("DairyPresent"), _
                                   mADOrs.Fields("SheepPresent"), _
                                   mADOrs.Fields("BeefPresent"), _
                                   mADOrs.Fields("OtherPresent"), _
                                   mADOrs.Fields("Other2Present"), _
                                   mADOrs.Fields("CropPresent"), _
                                   mlYearID, _
                                   mADOrs.Fields("UseStockreconciliation")}
            r = oCmd.Execute(vParams, vararr)
        End If
        oCmd = Nothing

        TabStripSide(index).TabPages.Clear()
        i = 0

        Do While Not r.EOF

            ' With FinancialOnly, subcategories 2360 and 2370 get no tab. i is not advanced for
            ' them, so it always equals the index of the tab just added.
            If ucYearControl.FinancialOnly And (r.Fields("ID").Value = 2360 Or r.Fields("ID").Value = 2370) Then
                ' don't for these subcategories

            Else

                TabStripSide(index).TabPages.Add(r.Fields("Name").Value & "")

                If Not ElriDorclsGlobal_definst.Settings.DebugMode Then
                    TabStripSide(index).TabPages(i).Text = ElriDorclsGlobal_definst.SubstituteTokens(TabStripSide(index).TabPages(i).Text, ucYearControl.OtherName, ucYearControl.Other2Name, CShort(r.Fields("StockTypeID").Value))
                    TabStripSide(index).TabPages(i).Text = TabStripSide(index).TabPages(i).Text.Replace("&&", "&")
                End If

                ' Translation runs after token substitution, so the translated text is what ends
                ' up in the htTabID key.
                TabStripSide(index).TabPages(i).Text = ElriDor.TranslationHelper.TranslateIfNecessary(TabStripSide(index).TabPages(i).Text)

                catID = r.Fields("ID").Value

                ' This key is rebuilt in saveGridSettings from the same three parts. The caption
                ' used is the final text after substitution and translation.
                If Not htTabID.ContainsKey(index.ToString & TabStripTop(index).SelectedIndex.ToString & TabStripSide(index).TabPages(i).Text) Then htTabID.Add(index.ToString & TabStripTop(index).SelectedIndex.ToString & TabStripSide(index).TabPages(i).Text, catID)

                If r.EOF Then
                    finishedStatus(index, False, i)
                Else
                    finishedStatus(index, r.Fields("Finished").Value, i)
                End If

                i = i + 1

            End If
            r.MoveNext()

        Loop
        r.Close()

        If mlCategoryID = OP_PROFIT_STOCK_CATEGORY Then
            ' For this category, when exactly two side tabs come back, only the first is kept.
            If TabStripSide(index).TabCount = 2 Then
                TabStripSide(index).TabPages.RemoveAt(1)

            End If
        End If

        If index >= 0 Then
            If TabStripSide(index).TabCount = 2 Then
                ' The side tabs share the height left below the year tabs and the top strip.
                ' Example: client height 600, year tab 25, top strip 40 leaves 531. With 3 tabs
                ' that is 531 / 3 - 5 = 172. With 4 tabs, 531 / 4 - 3 = 129.75, which rounds to
                ' 130.
                TabStripSide(index).ItemSize = New System.Drawing.Size(CInt((ClientSize.Height - tprYear.ItemSize.Height - TabStripTop(index).Height - 4) / TabStripSide(index).TabCount - 5), TabStripSide(index).ItemSize.Height)
            ElseIf TabStripSide(index).TabCount = 3 Then
                TabStripSide(index).ItemSize = New System.Drawing.Size(CInt((ClientSize.Height - tprYear.ItemSize.Height - TabStripTop(index).Height - 4) / TabStripSide(index).TabCount - 5), TabStripSide(index).ItemSize.Height)
            Else
                ' Guards the division when no side tabs were added.
                If (TabStripSide(index).TabCount) > 0 Then
                    TabStripSide(index).ItemSize = New System.Drawing.Size(CInt((ClientSize.Height - tprYear.ItemSize.Height - TabStripTop(index).Height - 4) / TabStripSide(index).TabCount - 3), TabStripSide(index).ItemSize.Height)
                End If
            End If
        End If

ExitHandler:
        settingSubCaptions = False
        r = Nothing
        Me.Cursor = lcurMousePointer
        Exit Function

ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: SetSubCategoryTabcaptions " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHandler
        Resume Next

    End Function

    'Load the grid data from the database
    Private Sub loadDataArray()

        On Error GoTo ErrHandler

        Dim lcurMousePointer As System.Windows.Forms.Cursor
        Dim currPasswordGrid As Integer

        If tprYear.SelectedIndex < 1 Then Exit Sub

        lcurMousePointer = Me.Cursor
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' Year tab 0 has no grid, so grid index = year tab index - 1.
        currPasswordGrid = tprYear.SelectedIndex - 1

        UcPasswordGrid(currPasswordGrid).SetFirstHeading()

        ' With no side tab selected there is nothing to load; the cursor is reset before leaving.
        If TabStripSide(currPasswordGrid).SelectedIndex = -1 Then Me.Cursor = System.Windows.Forms.Cursors.Default : Exit Sub

        ' Finished_Renamed is assigned while TriggerFinished is False, and TriggerFinished is
        ' switched back on only afterwards. Keep this order.
        UcPasswordGrid(currPasswordGrid).TriggerFinished = False

        ' The finished state is read from the side tab's tooltip text; only the exact text
        ' "Finished" counts.
        UcPasswordGrid(currPasswordGrid).Finished_Renamed = TabStripSide(currPasswordGrid).SelectedTab.ToolTipText = "Finished"

        UcPasswordGrid(currPasswordGrid).TriggerFinished = True

        UcPasswordGrid(currPasswordGrid).SubCategoryID(mlSubCategoryID, mlCategoryID, True)

ExitHandler:
        Me.Cursor = lcurMousePointer
        Exit Sub

ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: LoadDataArray " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHandler
    End Sub

    ''' <summary>
    ''' The parameter hides the field of the same name, so the query uses the value passed in.
    ''' </summary>
    Private Function loadGridSettings(ByVal index As Integer, ByVal mlSubCategoryID As Integer) As Boolean
        ' load the grid settings.
        '   this involves basically setting the heading names and appending some fields.
        '
        ' returns true if succesful.


        loadGridSettings = False
        On Error GoTo ErrHandler
        Dim strQuery As String
        Dim lcurMousePointer As System.Windows.Forms.Cursor

        strQuery = ""

        lcurMousePointer = Me.Cursor
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        strQuery = GridTempSettingsPath(mlSubCategoryID)
        UcPasswordGrid(index).LoadGrid(strQuery)
        ' True only when LoadGrid returned without raising an error.
        loadGridSettings = True

        '  the load in routine in the grid should work out where to load automatically.

ExitHandler:
        Me.Cursor = lcurMousePointer
        Exit Function

ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: LoadGridSetttings " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHandler

    End Function

    Private Function saveGridSettings(ByVal index As Integer) As Boolean
        ' save the grid settings.
        On Error GoTo ErrHandler
        Dim lcurMousePointer As System.Windows.Forms.Cursor


        ' Nothing is saved when grids 0 to 3 (year tabs 1 to 4) show their Notes top tab, or when
        ' there are no side tabs; the function then returns False.
        If (TabStripTop(index).SelectedIndex = 0 And tprYear.SelectedIndex < 5) _
        OrElse (TabStripSide(index).TabPages.Count = 0) Then
            Exit Function ' same page 
        End If

        lcurMousePointer = Me.Cursor
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' The name is worked out only while msGridName is empty, so later saves reuse the first
        ' name. The key uses the side tab at mnUserResizedGrid_Index, not the selected side tab,
        ' and must match the format added in setSubCategoryTabCaptions.
        If msGridName = "" Then
            ' just set grid name in a generic way so we still get different settings for different temperatures
            msGridName = GridTempSettingsPath(htTabID(index.ToString & TabStripTop(index).SelectedIndex.ToString & TabStripSide(index).TabPages(mnUserResizedGrid_Index).Text))

        End If

        UcPasswordGrid(index).SaveGrid(msGridName)


ExitHandler:
        Me.Cursor = lcurMousePointer
        Exit Function

ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: SaveGridSettings " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHandler

    End Function

    ''' <summary>
    ''' Returns the category ID of a subcategory, or 0 when there is no such row.
    ''' </summary>
    Private Shared Function getCategoryFromSubCat( _
        ByVal iSubCatId As Integer) As Integer

        Dim rs As Recordset

        getCategoryFromSubCat = 0 ' default

        rs = New Recordset

        rs.Open("Select * From DynamicFieldSubCategory where ID = " &
                    iSubCatId,
                ElriDorclsGlobal_definst.ADOGlobalConn,
                CursorTypeEnum.adOpenForwardOnly,
                LockTypeEnum.adLockUnspecified)

        If Not rs.EOF Then

            getCategoryFromSubCat = rs.Fields("CategoryID").Value

        End If

        rs.Close()
        rs = Nothing

    End Function

    ''' <summary>
    ''' Loads one financial year into the form. Returns False only if an error occurs before the
    ''' grids are loaded.
    ''' </summary>
    Public Function LoadRecord( _
        ByVal iYearId As Integer) As Boolean


        Dim lcurMousePointer As System.Windows.Forms.Cursor
        Dim strSQL As String

        'write the settings to the grid.
        LoadRecord = False                                                                                                                                             'and EXIT if there are any errors other than debug

        On Error GoTo ErrHandler

        strSQL = ""

        lcurMousePointer = Me.Cursor
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ucYearControl.Resize_Renamed()

        ' save the current value in tokens for the
        ElriDorclsGlobal_definst.LoadDynamicFieldYearValues(iYearId)

        ' load all the generic year settings


        strSQL = YearSQL(iYearId)

        'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        mADOrs = New Recordset
        With mADOrs
            ' A keyset cursor with batch optimistic locking; the same recordset is handed to
            ' ucYearControl and read later for the presence flags.
            .Open(strSQL, ElriDorclsGlobal_definst.ADOGlobalConn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockBatchOptimistic, CommandTypeEnum.adCmdText)

            With ucYearControl
                ' IsLoading stays True while the year control is filled, and is cleared again at
                ' the end.
                .IsLoading = True
                .Mode = EmEditMode.emEdit
                'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                .YearRecord = mADOrs
                'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs.Fields . Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                .Locked = mADOrs.Fields("LockedS1").Value
            End With

            ' With no year row the passwords, notes and names are not set, but loading still goes
            ' on and returns True.
            If Not .EOF Then
                Me.Text = "Edit Year '" & .Fields("Name").Value & "'"
                'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs.Fields . Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                UcPasswordGrid(0).Password = .Fields("PasswordS1").Value & ""
                'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs.Fields . Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                UcPasswordGrid(1).Password = .Fields("PasswordS2").Value & ""
                'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs.Fields . Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                UcPasswordGrid(2).Password = .Fields("PasswordS2").Value & ""
                'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs.Fields . Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                UcPasswordGrid(3).Password = .Fields("PasswordS2").Value & ""
                'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs.Fields . Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                UcPasswordGrid(4).Password = .Fields("PasswordS2").Value & ""
                'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs.Fields . Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                UcPasswordGrid(5).Password = .Fields("PasswordS2").Value & ""

                'UPGRADE_WARNING: IsDbNull has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                UcPasswordGrid(0).HasCombined4YearMarket = IIf(IsDBNull(mADOrs.Fields("HasCombined4YearMarket").Value), False, mADOrs.Fields("HasCombined4YearMarket").Value) 'Int (5-yr Market=3-year Comparison)
                'UPGRADE_WARNING: IsDbNull has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                UcPasswordGrid(1).HasCombined4YearMarket = IIf(IsDBNull(mADOrs.Fields("HasCombined4YearMarket").Value), False, mADOrs.Fields("HasCombined4YearMarket").Value) 'Int (5-yr Market=3-year Comparison)
                'UPGRADE_WARNING: IsDbNull has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                UcPasswordGrid(2).HasCombined4YearMarket = IIf(IsDBNull(mADOrs.Fields("HasCombined4YearMarket").Value), False, mADOrs.Fields("HasCombined4YearMarket").Value) 'Int (5-yr Market=3-year Comparison)
                'UPGRADE_WARNING: IsDbNull has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                UcPasswordGrid(3).HasCombined4YearMarket = IIf(IsDBNull(mADOrs.Fields("HasCombined4YearMarket").Value), False, mADOrs.Fields("HasCombined4YearMarket").Value) 'Int (5-yr Market=3-year Comparison)
                'UPGRADE_WARNING: IsDbNull has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                UcPasswordGrid(4).HasCombined4YearMarket = IIf(IsDBNull(mADOrs.Fields("HasCombined4YearMarket").Value), False, mADOrs.Fields("HasCombined4YearMarket").Value) 'Int (5-yr Market=3-year Comparison)
                'UPGRADE_WARNING: IsDbNull has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                UcPasswordGrid(5).HasCombined4YearMarket = IIf(IsDBNull(mADOrs.Fields("HasCombined4YearMarket").Value), False, mADOrs.Fields("HasCombined4YearMarket").Value) 'Int (5-yr Market=3-year Comparison)

                UcPasswordGrid(0).GridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayNotes
                UcPasswordGrid(1).GridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayNotes
                UcPasswordGrid(2).GridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayNotes
                UcPasswordGrid(3).GridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayNotes
                UcPasswordGrid(4).GridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayNotes
                UcPasswordGrid(5).GridMode = PasswordGrid.EnumPasswordGridMode.gmDisplayNotes
                'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs.Fields . Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                UcPasswordGrid(0).Notes = .Fields("Notes1").Value & ""                                                                                                                'to get any notes.
                'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs.Fields . Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                UcPasswordGrid(1).Notes = .Fields("Notes2").Value & ""
                'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs.Fields . Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                UcPasswordGrid(2).Notes = .Fields("Notes3").Value & ""
                'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs.Fields . Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                UcPasswordGrid(3).Notes = .Fields("Notes4").Value & ""
                'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs.Fields . Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                UcPasswordGrid(4).Notes = .Fields("Notes5").Value & ""
                'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs.Fields . Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                UcPasswordGrid(5).Notes = .Fields("Notes6").Value & ""

                YearID = iYearId

                With ucYearControl
                    .YearID = YearID

                    .LoadRecord(YearID)
                    'UPGRADE_WARNING: Couldn't resolve default property of object ucYearControl.LocaleID. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    msLocaleID = .LocaleID

                    ' Loaded once the locale and the Other/Other2 names are known, and before any
                    ' tab captions are built.
                    ElriDorclsGlobal_definst.GetTokenExchangeTable(msLocaleID, ucYearControl.OtherName, ucYearControl.Other2Name)

                    .IsLoading = False
                End With


                With UcPasswordGrid(0)
                    'UPGRADE_WARNING: Couldn't resolve default property of object ucYearControl.YearName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .YearName = ucYearControl.YearName
                End With

                With UcPasswordGrid(1)
                    'UPGRADE_WARNING: Couldn't resolve default property of object ucYearControl.YearName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .YearName = ucYearControl.YearName
                End With

                With UcPasswordGrid(2)
                    'UPGRADE_WARNING: Couldn't resolve default property of object ucYearControl.YearName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .YearName = ucYearControl.YearName
                End With

                With UcPasswordGrid(3)
                    'UPGRADE_WARNING: Couldn't resolve default property of object ucYearControl.YearName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .YearName = ucYearControl.YearName
                End With

                With UcPasswordGrid(4)
                    'UPGRADE_WARNING: Couldn't resolve default property of object ucYearControl.YearName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .YearName = ucYearControl.YearName
                End With

                With UcPasswordGrid(5)
                    'UPGRADE_WARNING: Couldn't resolve default property of object ucYearControl.YearName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .YearName = ucYearControl.YearName
                End With

                'add Other format to each page - this allows the grid to be used to decide on a format of value to apply
                With UcPasswordGrid(0)
                    'UPGRADE_WARNING: Couldn't resolve default property of object ucYearControl.OtherName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .OtherName = ucYearControl.OtherName
                End With

                With UcPasswordGrid(1)
                    'UPGRADE_WARNING: Couldn't resolve default property of object ucYearControl.OtherName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .OtherName = ucYearControl.OtherName
                End With

                With UcPasswordGrid(2)
                    'UPGRADE_WARNING: Couldn't resolve default property of object ucYearControl.OtherName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .OtherName = ucYearControl.OtherName
                End With

                With UcPasswordGrid(3)
                    'UPGRADE_WARNING: Couldn't resolve default property of object ucYearControl.OtherName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .OtherName = ucYearControl.OtherName
                End With

                With UcPasswordGrid(4)
                    'UPGRADE_WARNING: Couldn't resolve default property of object ucYearControl.OtherName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .OtherName = ucYearControl.OtherName
                End With


                With UcPasswordGrid(5)
                    'UPGRADE_WARNING: Couldn't resolve default property of object ucYearControl.OtherName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .OtherName = ucYearControl.OtherName
                End With

                'add Other2 format to each page - this allows the grid to be used to decide on a format of value to apply
                With UcPasswordGrid(0)
                    'UPGRADE_WARNING: Couldn't resolve default property of object ucYearControl.Other2Name. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .Other2Name = ucYearControl.Other2Name
                End With

                With UcPasswordGrid(1)
                    'UPGRADE_WARNING: Couldn't resolve default property of object ucYearControl.Other2Name. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .Other2Name = ucYearControl.Other2Name
                End With

                With UcPasswordGrid(2)
                    'UPGRADE_WARNING: Couldn't resolve default property of object ucYearControl.Other2Name. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .Other2Name = ucYearControl.Other2Name
                End With

                With UcPasswordGrid(3)
                    'UPGRADE_WARNING: Couldn't resolve default property of object ucYearControl.Other2Name. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .Other2Name = ucYearControl.Other2Name
                End With

                With UcPasswordGrid(4)
                    'UPGRADE_WARNING: Couldn't resolve default property of object ucYearControl.Other2Name. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .Other2Name = ucYearControl.Other2Name
                End With


                With UcPasswordGrid(5)
                    'UPGRADE_WARNING: Couldn't resolve default property of object ucYearControl.Other2Name. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .Other2Name = ucYearControl.Other2Name
                End With

                ' All six grids receive the sheep/beef settings.
                UcPasswordGrid(0).HasSheepBeef = ucYearControl.HasSheepBeef
                UcPasswordGrid(1).HasSheepBeef = ucYearControl.HasSheepBeef
                UcPasswordGrid(2).HasSheepBeef = ucYearControl.HasSheepBeef
                UcPasswordGrid(3).HasSheepBeef = ucYearControl.HasSheepBeef
                UcPasswordGrid(4).HasSheepBeef = ucYearControl.HasSheepBeef
                UcPasswordGrid(5).HasSheepBeef = ucYearControl.HasSheepBeef
                UcPasswordGrid(0).SheepBeefPercent = ucYearControl.SheepBeefPercent
                UcPasswordGrid(1).SheepBeefPercent = ucYearControl.SheepBeefPercent
                UcPasswordGrid(2).SheepBeefPercent = ucYearControl.SheepBeefPercent
                UcPasswordGrid(3).SheepBeefPercent = ucYearControl.SheepBeefPercent
                UcPasswordGrid(4).SheepBeefPercent = ucYearControl.SheepBeefPercent
                UcPasswordGrid(5).SheepBeefPercent = ucYearControl.SheepBeefPercent

                'Assign Locked value - Change in Controls.Proj Ticket#803140
                If YearControl.licenseExpired(ucYearControl.LicenseExpiryDate) Then
                    ' An expired licence marks all six grids.
                    For myIndex As Integer = 0 To 5
                        UcPasswordGrid(myIndex).LicenseExpired = True
                    Next
                End If

            End If

        End With 'mADOrs

        With ucYearControl
            .HasChanged = False
            .IsLoading = False
            .Visible = True
        End With '.ucYearControl

        Me.Refresh()

        Call loadupGridData()

        tprYear.Enabled = True
        ' True is set before the captions are built; errors there are handled inside
        ' setCategoryTabCaptions and don't change this result.
        LoadRecord = True

        ' Builds the top tabs for every year tab except tab 0. Example: 7 year tabs give i = 0 to
        ' 5, one per grid. This runs after the token table is loaded, since the captions go
        ' through SubstituteTokens.
        For i As Integer = 0 To tprYear.TabCount - 2
            setCategoryTabCaptions(i)
        Next
        ' Lays out the rebuilt tabs for the current window size.
        frmYear_Resize(Me, New EventArgs)
        'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs.Fields . Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ucYearControl.Locked = mADOrs.Fields("LockedS1").Value


ExitHandler:
        Me.Cursor = lcurMousePointer
        Exit Function

ErrHandler:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: frmYear - LoadRecord" & Err.Source, MsgBoxStyle.Critical)
        Resume ExitHandler
        Resume Next

    End Function

#End Region

End Class
