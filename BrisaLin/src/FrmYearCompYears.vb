' Lets the user choose which other years are compared with one source year, using two grids: years
' still available on the left and chosen comparison years on the right. On load, a stored query is
' run with the source year ID, and its rows are split by their Checked column into the two grids.
' Buttons and double-clicks move rows between the grids through ClsGrid wrappers. OK rewrites the
' YearComparisonYears rows for the source year from the comparison grid, saves both grid layouts
' and hides the form; Cancel saves only the layouts. Callers set YearID before the form loads and
' read Cancelled after it hides.
Imports ElriDor

Friend Class FrmYearCompYears
	'UPGRADE_NOTE: DefInt A-Z statement was removed. Variables were explicitly declared as type Integer. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="92AFB1A6-2BE2-480B-A7A7-0394D5AC6C25"'
	
	'UPGRADE_NOTE: Event CmdCommand.Click was upgraded to CmdCommand_Click. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
	'UPGRADE_NOTE: Event VsflexComparison.DblClick was upgraded to VsflexComparison_DblClick. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
	'UPGRADE_NOTE: When a control is accessed through the collection, events cannot be handled. If events are used, add a separate variable declared WithEvents. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="9B7D5ADB-D8FE-4819-A36C-6DEDAF088CC7"'
	
	Private Enum Controls_Renamed
		''' <summary>
		''' Values are positions in the CmdCommand array (eAddYr = 0 through eCmdCn = 5), so the
		''' index that CmdCommand_Click finds by reference can be compared with them directly.
		''' </summary>
		eAddYr
		eAddAl
		eRemYr
		eRemAl
		eCmdOk
		eCmdCn
	End Enum
	
	''' <summary>
	''' Positions in both VsflexComparison and Lbl: 0 is the available grid, 1 is the comparison
	''' grid. The label loop in the resize handler depends on these matching.
	''' </summary>
	Private Enum grids
		eGRDAvail
		eGRDCprsn
	End Enum
	
	
	'***************************************************************************
	'***************************************************************************
	'Module Name:       frmYearCompYears
	'Date Created:      12 October 1999
	'Date Modified:     20 October 1999
	'Table(s) Use:      YearComparisonYears
	'                   RPTData
	'Files:
	'Screens:
	'Reports:
	'Called from:       Year Comparison Report
	'Description:       Form to modify the Year Comparison Years
	'***************************************************************************
	'***************************************************************************
	
	Private Const C_GRID_AVAL As String = "Grids\Grid_AvailableYears.xml"
	''' <summary>
	''' Both paths are appended to GetAppDataPath. The layouts are loaded during initialisation and
	''' written back on both OK and Cancel.
	''' </summary>
	Private Const C_GRID_COMP As String = "Grids\Grid_ComparisonYears.xml"
	
	''' <summary>
	''' The minimum is enforced only while the window is neither minimised nor maximised.
	''' </summary>
	Private Const MIN_WINDOW_WIDTH As Integer = 333
	Private Const MIN_WINDOW_HEIGHT As Integer = 333
	Private mGridAvailable As ElriDor.ClsGrid
	Private mGridComparisn As ElriDor.ClsGrid
	
	''' <summary>
	''' The source year whose comparison set is edited. It is passed to the stored query and used in
	''' the delete and select SQL.
	''' </summary>
	Private mlYearID As Integer 'local copy
	''' <summary>
	''' Set to False by commandOK and to True by commandCancel, just before the form hides.
	''' </summary>
	Private mbCancelled As Boolean 'local copy
	
    Private Sub ReleaseResources(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        Dispose(True)
    End Sub

    ''' <summary>
    ''' True only while InitializeComponent runs, so the Resize handler returns before it touches
    ''' control arrays that are not filled yet.
    ''' </summary>
    Private isInitializingComponent As Boolean
	Public Sub New()
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		isInitializingComponent = True
		InitializeComponent()
		isInitializingComponent = False
		' The arrays must be filled before Form_Initialize_Renamed, which reaches the grids
		' through VsflexComparison.
		InitializeLbl()
		InitializeVsflexComparison()
		InitializeCmdCommand()
		
		Form_Initialize_Renamed()
	End Sub

    Public Sub InitializeLbl()
        Me.Lbl(1) = _lbl_1
        Me.Lbl(0) = _lbl_0
    End Sub

    Public Sub InitializeVsflexComparison()
        Me.VsflexComparison(0) = _vsflexComparison_0
        Me.VsflexComparison(1) = _vsflexComparison_1
    End Sub

    Public Sub InitializeCmdCommand()
        Me.CmdCommand(5) = _cmdCommand_5
        Me.CmdCommand(4) = _cmdCommand_4
        Me.CmdCommand(3) = _cmdCommand_3
        Me.CmdCommand(2) = _cmdCommand_2
        Me.CmdCommand(1) = _cmdCommand_1
        Me.CmdCommand(0) = _cmdCommand_0
    End Sub


    ''' <summary>
    ''' The sender is looked up by reference in CmdCommand, and its position selects the action. The
    ''' two add buttons move rows from the available grid into the comparison grid, and the two
    ''' remove buttons move them back; the eAddAl and eRemAl buttons pass True to select MoveRows'
    ''' other mode.
    ''' </summary>
    Private Sub CmdCommand_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmdCommand_5.Click, _cmdCommand_4.Click, _cmdCommand_3.Click, _cmdCommand_2.Click, _cmdCommand_1.Click, _cmdCommand_0.Click
        Dim Index As Integer = Array.IndexOf(Me.CmdCommand, eventSender)

        Select Case Index

            Case Controls_Renamed.eAddYr
                mGridAvailable.MoveRows(mGridComparisn)
            Case Controls_Renamed.eAddAl
                mGridAvailable.MoveRows(mGridComparisn, True)
            Case Controls_Renamed.eRemYr
                mGridComparisn.MoveRows(mGridAvailable)
            Case Controls_Renamed.eRemAl
                mGridComparisn.MoveRows(mGridAvailable, True)
            Case Controls_Renamed.eCmdOk
                ' The cursor is restored in Finally, so an error while saving does not leave the
                ' wait cursor showing.
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                Try
                    commandOK()
                Finally
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                End Try
            Case Controls_Renamed.eCmdCn
                commandCancel()
        End Select
    End Sub

    ''' <summary>
    ''' The wrappers are bound to the grids before any grid data exists. The saved layouts are then
    ''' loaded, and the column structure is forced afterwards, so a layout file cannot change the
    ''' column count or the hidden state of column 0 or columns 4 to 7.
    ''' </summary>
    Private Sub Form_Initialize_Renamed()

        Dim sFile As String

        mGridAvailable = New ElriDor.ClsGrid
        mGridComparisn = New ElriDor.ClsGrid

        sFile = ""

        mGridAvailable.Grid = VsflexComparison(grids.eGRDAvail)
        mGridComparisn.Grid = VsflexComparison(grids.eGRDCprsn)

        ' Not Visible is true during construction, so the saved form position is restored, with
        ' defaults of 12000 by 8000.
        If Not Visible Then
            ClsSettings.LoadFormSettings(My.Application.Info.Title, Me, 0, 0, 12000, 8000)


        End If

        'Load the grids
        sFile = ElriDor.ClsGlobal.GetAppDataPath & C_GRID_AVAL
        ElriDor.ClsGlobal.LoadGrid(VsflexComparison(grids.eGRDAvail), "", sFile)
        sFile = ElriDor.ClsGlobal.GetAppDataPath & C_GRID_COMP
        ElriDor.ClsGlobal.LoadGrid(VsflexComparison(grids.eGRDCprsn), "", sFile)


        ' Rows = 1 keeps only the header row. Column 0 stays hidden but holds the year ID that
        ' saveGroupMembers reads back; only columns 1 to 3 are shown.
        With VsflexComparison(grids.eGRDCprsn)
            .Rows = 1
            .Cols = 8

            .set_ColHidden(0, True)
            .set_ColHidden(1, False)
            .set_ColHidden(2, False)
            .set_ColHidden(3, False)
            .set_ColHidden(4, True)
            .set_ColHidden(5, True)
            .set_ColHidden(6, True)
            .set_ColHidden(7, True)

            .set_TextMatrixFixed(0, 1, TranslationHelper.TranslateIfNecessary("Year"))
            .set_TextMatrixFixed(0, 2, TranslationHelper.TranslateIfNecessary("Farm"))
            .set_TextMatrixFixed(0, 3, TranslationHelper.TranslateIfNecessary("Farmer/Client"))
            .set_TextMatrixFixed(0, 4, TranslationHelper.TranslateIfNecessary("Password"))
            .set_TextMatrixFixed(0, 5, TranslationHelper.TranslateIfNecessary("Remember"))
        End With

        ' Mirrors the comparison grid so both grids share the column count, widths of columns 1 to
        ' 3, hidden flags and header text. The headers are copied after they were translated
        ' above, so they are not translated twice.
        With VsflexComparison(grids.eGRDAvail)
            .Rows = VsflexComparison(grids.eGRDCprsn).Rows
            .Cols = VsflexComparison(grids.eGRDCprsn).Cols

            .set_ColWidth(1, VsflexComparison(grids.eGRDCprsn).get_ColWidth(1))
            .set_ColWidth(2, VsflexComparison(grids.eGRDCprsn).get_ColWidth(2))
            .set_ColWidth(3, VsflexComparison(grids.eGRDCprsn).get_ColWidth(3))
            .set_ColHidden(0, VsflexComparison(grids.eGRDCprsn).get_ColHidden(0))
            .set_ColHidden(4, VsflexComparison(grids.eGRDCprsn).get_ColHidden(4))
            .set_ColHidden(5, VsflexComparison(grids.eGRDCprsn).get_ColHidden(5))
            .set_ColHidden(6, VsflexComparison(grids.eGRDCprsn).get_ColHidden(6))
            .set_ColHidden(7, VsflexComparison(grids.eGRDCprsn).get_ColHidden(7))

            .set_TextMatrixFixed(0, 1, VsflexComparison(grids.eGRDCprsn).get_TextMatrix(0, 1))
            .set_TextMatrixFixed(0, 2, VsflexComparison(grids.eGRDCprsn).get_TextMatrix(0, 2))
            .set_TextMatrixFixed(0, 3, VsflexComparison(grids.eGRDCprsn).get_TextMatrix(0, 3))
            .set_TextMatrixFixed(0, 4, VsflexComparison(grids.eGRDCprsn).get_TextMatrix(0, 4))
            .set_TextMatrixFixed(0, 5, VsflexComparison(grids.eGRDCprsn).get_TextMatrix(0, 5))
        End With

        ' The help box is shown only when the user setting asks for it, and it is editable only in
        ' GodMode.
        If UpgradeSupport.ElriDorclsGlobal_definst.Settings.ShowHelpText Then
            showHelpTips()
        End If

        Me.TxtComparisonYearsHelp.ReadOnly = Not UpgradeSupport.ElriDorclsGlobal_definst.GodMode

    End Sub

    Private Sub FrmYearCompYears_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid data is loaded before the resize call, and the resize handler is called
        ' directly so the layout is set before the form first shows.
        LoadComparisonYearGrid()
        Call translateFormIfNecessary()
        Call frmYearCompYears_Resize(Me, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' One execution of the stored query supplies both grids. Setting Filter again replaces the
    ''' earlier filter, so the Checked rows go to the comparison grid and the unchecked rows go to
    ''' the available grid. An empty subset leaves only the header row. The query's column order has
    ''' to match the grids, with the ID in column 0.
    ''' </summary>
    Public Sub LoadComparisonYearGrid()
        Dim oCmd As New ADODB.Command
        Dim oRs As ADODB.Recordset

        With oCmd
            .ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
            .CommandText = "YearComparisonYear_Checked"

            oRs = .Execute(, New Object() {mlYearID})

            oRs.Filter = "Checked = True"
            If Not oRs.EOF Then
                Call ClsGlobal.LoadArray(oRs.GetRows(), VsflexComparison(grids.eGRDCprsn))
            Else
                VsflexComparison(grids.eGRDCprsn).Rows = 1
            End If
            oRs.Filter = "Checked = False"

            If Not oRs.EOF Then
                Call ClsGlobal.LoadArray(oRs.GetRows(), VsflexComparison(grids.eGRDAvail))
            Else
                VsflexComparison(grids.eGRDAvail).Rows = 1
            End If
            'UPGRADE_NOTE: Object oRs may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
            oRs.Close()
            oRs = Nothing
        End With
    End Sub

    Private Sub translateFormIfNecessary()
        Me.Text = TranslationHelper.TranslateIfNecessary(Me.Text)

        _lbl_0.Text = TranslationHelper.TranslateIfNecessary(_lbl_0.Text)
        _lbl_1.Text = TranslationHelper.TranslateIfNecessary(_lbl_1.Text)
        _cmdCommand_0.Text = TranslationHelper.TranslateIfNecessary(_cmdCommand_0.Text)
        _cmdCommand_1.Text = TranslationHelper.TranslateIfNecessary(_cmdCommand_1.Text)
        _cmdCommand_2.Text = TranslationHelper.TranslateIfNecessary(_cmdCommand_2.Text)
        _cmdCommand_3.Text = TranslationHelper.TranslateIfNecessary(_cmdCommand_3.Text)
        _cmdCommand_4.Text = TranslationHelper.TranslateIfNecessary(_cmdCommand_4.Text)
        _cmdCommand_5.Text = TranslationHelper.TranslateIfNecessary(_cmdCommand_5.Text)
    End Sub

    ''' <summary>
    ''' Saving first deletes every row for the source year, then opens the now-empty set for that
    ''' year and adds one record per comparison-grid row. Because of MoveFirst, each Find searches
    ''' from the first record, so a repeated ID updates the record already added instead of adding
    ''' another. For example, grid IDs 7, 9 and 7 leave two records: 9 with Order_ 2 and 7 with
    ''' Order_ 3.
    ''' </summary>
    Private Sub saveGroupMembers()
        Dim sSql As String
        Dim lMbrID As Integer
        Dim oRs As ADODB.Recordset
        Dim lCount As Integer

        sSql = ""
        oRs = New ADODB.Recordset

        sSql = "Delete * From YearComparisonYears " & " Where SourceYearID = " & mlYearID
        ' Option 1 is adCmdText, so the DELETE runs as plain SQL text through Recordset.Open.
        oRs.Open(sSql, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic, 1)

        sSql = "Select * " & " From YearComparisonYears " & " Where SourceYearID = " & mlYearID
        oRs.Open(sSql, UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic, 1)

        With mGridComparisn
            ' Row 0 is the header. Rows whose column-0 value is not positive are skipped, and
            ' Order_ stores the row's position, so the on-screen order is saved.
            For lCount = 1 To .Grid.Rows - 1
                If .Grid.get_ValueMatrixFixed(lCount, 0) > 0 Then
                    lMbrID = CInt(.Grid.get_ValueMatrixFixed(lCount, 0))
                    oRs.Find("SelectionYearID = " & lMbrID)
                    If oRs.EOF Then
                        oRs.AddNew()
                    End If
                    oRs.Fields("SourceYearID").Value = mlYearID
                    oRs.Fields("SelectionYearID").Value = lMbrID
                    oRs.Fields("Order_").Value = lCount
                    oRs.UpdateBatch()
                    oRs.MoveFirst()
                End If
            Next lCount
        End With

        oRs.Close()
        oRs = Nothing

    End Sub

    ''' <summary>
    ''' Both grid layouts are written back to the same files they were loaded from.
    ''' </summary>
    Private Sub setColFileSettings()
        Dim sFile As String


        sFile = ElriDor.ClsGlobal.GetAppDataPath & C_GRID_AVAL
        Call ElriDor.ClsGlobal.SaveGrid(VsflexComparison(grids.eGRDAvail), "", sFile)
        sFile = ElriDor.ClsGlobal.GetAppDataPath & C_GRID_COMP
        Call ElriDor.ClsGlobal.SaveGrid(VsflexComparison(grids.eGRDCprsn), "", sFile)
    End Sub

    Private Sub showHelpTips()
        Me.TxtComparisonYearsHelp.Visible = True
        ' The help text is queried only while the box is empty, so later calls do not hit the
        ' database again. Appending "" turns a Null field into an empty string before translation.
        If Me.TxtComparisonYearsHelp.Text = "" Then
            Dim myADOCmd As New ADODB.Command
            Dim myADORs As ADODB.Recordset

            myADOCmd.ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn

            myADOCmd.CommandText = "Select [Help Text] From [HelpText] Where Description = ""Comparison Years Help Text"" "

            myADORs = myADOCmd.Execute()
            If Not myADORs.EOF Then
                Me.TxtComparisonYearsHelp.Text = TranslationHelper.TranslateIfNecessary(myADORs.Fields(0).Value & "")
            End If
            myADORs.Close()
            myADORs = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The save happens before Hide. Hide, rather than Close, keeps the instance alive so the
    ''' caller can read Cancelled.
    ''' </summary>
    Private Sub commandOK()

        saveGroupMembers()

        setColFileSettings()

        mbCancelled = False
        Hide()

    End Sub

    ''' <summary>
    ''' The table is left untouched, but column layout changes are still saved.
    ''' </summary>
    Private Sub commandCancel()


        setColFileSettings()
        mbCancelled = True

        Hide()
    End Sub

    ''' <summary>
    ''' Must be set before the Load event, because LoadComparisonYearGrid reads it there.
    ''' </summary>
    Public Property YearID() As Integer
        Get
            YearID = mlYearID
        End Get
        Set(ByVal Value As Integer)
            mlYearID = Value
        End Set
    End Property

    Public ReadOnly Property Cancelled() As Boolean
        Get
            Cancelled = mbCancelled
        End Get
    End Property

    Private Sub frmYearCompYears_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Saves the form position under the application title; the constructor restores it from
        ' there.
        ClsSettings.SaveFormSettings(My.Application.Info.Title, Me)
    End Sub
    ''' <summary>
    ''' Places two equal-width grids side by side and centres a column of four buttons in the gap
    ''' between them. For example, with width 9000, grid left 120, button width 1200 and gap 120:
    ''' grid width is (9000 - 240 - 1200 - 360) / 2 = 3600, the comparison grid's left is 9000 -
    ''' 3600 - 240 = 5160, and the button left is (1440 / 2 - 600) + 3720 = 3840.
    ''' </summary>
    Private Sub frmYearCompYears_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If isInitializingComponent Then
            Exit Sub
        End If
        On Error GoTo eFrmYearCompYears_Resize
        Dim iTempWidth As Integer


        ' The width is taken before any clamping and raised to the minimum, so the layout never
        ' works from a width below 333, even while minimised.
        iTempWidth = Math.Max(Me.Width, MIN_WINDOW_WIDTH)

        If Me.WindowState <> System.Windows.Forms.FormWindowState.Minimized And Me.WindowState <> System.Windows.Forms.FormWindowState.Maximized Then
            If Me.Width < MIN_WINDOW_WIDTH Then Me.Width = MIN_WINDOW_WIDTH
            If Me.Height < MIN_WINDOW_HEIGHT Then Me.Height = MIN_WINDOW_HEIGHT
        End If

        VsflexComparison(grids.eGRDAvail).Width = (iTempWidth - (VsflexComparison(grids.eGRDAvail).Left * 2) - CmdCommand(Controls_Renamed.eAddYr).Width - (3 * ClsGlobal.StandardControlGap)) / 2

        ' Math.Max keeps the height from going negative when the help box sits above the grid's
        ' top.
        VsflexComparison(grids.eGRDAvail).Height = Math.Max(0, (Me.TxtComparisonYearsHelp.Top - ClsGlobal.StandardControlGap) - VsflexComparison(grids.eGRDAvail).Top)


        VsflexComparison(grids.eGRDCprsn).SetBounds(iTempWidth - VsflexComparison(grids.eGRDAvail).Width - (2 * ClsGlobal.StandardControlGap), VsflexComparison(grids.eGRDAvail).Top, VsflexComparison(grids.eGRDAvail).Width, VsflexComparison(grids.eGRDAvail).Height)


        Dim lCount As Integer
        For lCount = 0 To 1
            Lbl(lCount).Left = VsflexComparison(lCount).Left
            Lbl(lCount).Width = VsflexComparison(lCount).Width
        Next lCount

        With CmdCommand(Controls_Renamed.eAddYr)
            .Left = (((VsflexComparison(grids.eGRDCprsn).Left - (VsflexComparison(grids.eGRDAvail).Left + VsflexComparison(grids.eGRDAvail).Width)) / 2) - (.Width / 2)) + VsflexComparison(grids.eGRDAvail).Left + VsflexComparison(grids.eGRDAvail).Width

            CmdCommand(Controls_Renamed.eAddAl).Left = .Left
            CmdCommand(Controls_Renamed.eRemYr).Left = .Left
            CmdCommand(Controls_Renamed.eRemAl).Left = .Left
        End With

        ' The first button starts two button heights above the grid's vertical middle, and each
        ' following button sits one height plus a gap below the previous one.
        CmdCommand(Controls_Renamed.eAddYr).Top = (VsflexComparison(grids.eGRDAvail).Height / 2) + VsflexComparison(grids.eGRDAvail).Top - (2 * CmdCommand(Controls_Renamed.eAddYr).Height)
        CmdCommand(Controls_Renamed.eAddAl).Top = CmdCommand(Controls_Renamed.eAddYr).Top + CmdCommand(Controls_Renamed.eAddYr).Height + ClsGlobal.StandardControlGap
        CmdCommand(Controls_Renamed.eRemYr).Top = CmdCommand(Controls_Renamed.eAddAl).Top + CmdCommand(Controls_Renamed.eAddAl).Height + ClsGlobal.StandardControlGap
        CmdCommand(Controls_Renamed.eRemAl).Top = CmdCommand(Controls_Renamed.eRemYr).Top + CmdCommand(Controls_Renamed.eRemYr).Height + ClsGlobal.StandardControlGap

        Exit Sub

eFrmYearCompYears_Resize:
        ' Any layout error is reported through RecordError and the handler exits, leaving the
        ' controls where they were.
        ClsGlobal.RecordError((Err.Description & vbNewLine & "Source: " & Err.Source), MsgBoxStyle.Critical)
        Exit Sub
        Resume Next

    End Sub
    Private Sub frmYearCompYears_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        ' Releases the wrappers when the form closes; the other Closed handler disposes the form.
        mGridAvailable = Nothing
        mGridComparisn = Nothing
    End Sub

    Private Sub VsflexComparison_DblClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles _vsflexComparison_0.DoubleClick, _vsflexComparison_1.DoubleClick
        Dim iIndex As Integer = Array.IndexOf(Me.VsflexComparison, eventSender)

        With VsflexComparison(iIndex)

            ' MouseRow 0 is the header, so only double-clicks on data rows act. Each acts like the
            ' single-row add or remove button for that grid.
            If .MouseRow >= 1 Then
                If iIndex = grids.eGRDAvail Then
                    CmdCommand_Click(CmdCommand(Controls_Renamed.eAddYr), New System.EventArgs())
                Else
                    CmdCommand_Click(CmdCommand(Controls_Renamed.eRemYr), New System.EventArgs())
                End If
            End If
        End With
    End Sub
End Class
