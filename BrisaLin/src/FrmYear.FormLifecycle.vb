Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports ElriDor
Imports ElriDor.ClsGlobal
Imports ElriDor.ClsSettings


Partial Friend Class FrmYear
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        On Error GoTo Err_Renamed

        ' Grid data is reloaded only when SaveRoutine returns True. The steps after this run
        ' whether or not the save succeeded: disabling OK, raising Saved, refreshing the year list
        ' and resizing.
        If ucYearControl.SaveRoutine = True Then
            loadupGridData()
        End If
        'UPGRADE_WARNING: Couldn't resolve default property of object Me.cmdOK.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cmdOK.Enabled = False
        'UPGRADE_WARNING: Couldn't resolve default property of object Me.tprYear.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If tprYear.Visible Then
            'UPGRADE_WARNING: Couldn't resolve default property of object Me.tprYear.SetFocus. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            tprYear.Focus()
        End If
        RaiseEvent Saved(mlYearID)

        Dim fm As Form
        For Each fm In System.Windows.Forms.Application.OpenForms
            ' The open list is found by its Name string, and only the first match is refreshed.
            ' Closing refreshes every match and passes True instead of False.
            If fm.Name = "FrmYears" Then
                CType(fm, FrmYears).RefreshGrid(False)
                Exit For
            End If
        Next fm

        'UPGRADE_WARNING: Couldn't resolve default property of object Me.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me.Text = "Edit Year '" & ucYearControl.TxtFields(0).Text & "'"

        ' Tab 0 holds the year control and has no category strip, so captions are set for indexes
        ' 0 to TabCount-2. For example, 7 year tabs give calls for 0 to 5, matching the six
        ' strips.
        For loopctrl = 0 To tprYear.TabCount - 2
            setCategoryTabCaptions(loopctrl)
        Next

        Call frmYear_Resize(Me, New System.EventArgs())

Exit_Renamed:
        Exit Sub

Err_Renamed:
        'UPGRADE_WARNING: Couldn't resolve default property of object Me.MousePointer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Call RecordError(Err.Description & vbCrLf & "Source: cmdOk_Click " & Err.Source, MsgBoxStyle.Critical)
        Resume Exit_Renamed
        Resume Next
    End Sub


    Private Sub CmdRunall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRunall.Click
        Dim iStart As Integer

        Dim bIncludeStockRecon As Boolean
        ' The question is asked only for years that use stock reconciliation. No is the default
        ' button, so pressing Enter leaves it out.
        If CBool(mADOrs.Fields("UseStockreconciliation").Value) = True AndAlso MessageBox.Show(TranslationHelper.TranslateIfNecessary("Include Stock Reconciliation"), System.Windows.Forms.Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            bIncludeStockRecon = True
        End If
        Dim calcBalancesImportAndLSU As Boolean
        calcBalancesImportAndLSU = False
        ' Balances, import and LSU calculation is always off when run from this button.
        RunAllCalculations(mlYearID, msLocaleID, CBool(mADOrs.Fields("DairyPresent").Value), CBool(mADOrs.Fields("SheepPresent").Value), CBool(mADOrs.Fields("BeefPresent").Value), CBool(mADOrs.Fields("OtherPresent").Value), CBool(mADOrs.Fields("Other2Present").Value), CBool(mADOrs.Fields("CropPresent").Value), bIncludeStockRecon, calcBalancesImportAndLSU, False, "")
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        FrmMain.SbStatusBar.Items(0).Text = TranslationHelper.TranslateIfNecessary("Loading grid data into memory...")
        FrmMain.SbStatusBar.Refresh()
        ' iStart is rounded to whole seconds since midnight, so the time shown can be off by up to
        ' half a second. For example, a start at 3600.7 s rounds to 3601, and an end at 3603.2 s
        ' shows 2.2 though 2.5 s passed.
        iStart = CInt(Date.Now.TimeOfDay.TotalSeconds)
        ' Only grid 0's RsGridData is requeried after the calculations.
        UcPasswordGrid(0).RsGridData.Requery()
        FrmMain.SbStatusBar.Items(0).Text = String.Format(TranslationHelper.TranslateIfNecessary("Time to load grid data: {0}"), Date.Now.TimeOfDay.TotalSeconds - iStart)
        FrmMain.SbStatusBar.Refresh()

        'UPGRADE_WARNING: Couldn't resolve default property of object Me.MousePointer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub


    Private Sub Form_Initialize_Renamed()
        On Error GoTo Form_Initialize_Error

        Dim nCursor As Cursor
        ' The cursor is saved here and restored at Form_Initialize_Exit on both the normal and the
        ' error path.
        nCursor = Cursor 'hourglass during the load
        Cursor = Cursors.WaitCursor

        Call UpgradeSupport.ElriDorclsGlobal_definst.SetHelpText(ToolTip1)
        _UcPasswordGrid_0.CreateCellStyles()
        _UcPasswordGrid_5.CreateChartPrintPreview()
        htTabID = New Hashtable()
        ' These menus stay disabled while the form is open. frmYear_Closed enables the same six
        ' again, so both lists must be kept in step.
        tprYear.Enabled = False
        FrmMain.MnuViewOptions.Enabled = False
        FrmMain.MnuFileStatic.Enabled = False
        FrmMain.MnuFileSync.Enabled = False
        FrmMain.MnuFileUserPassword.Enabled = False
        FrmMain.MnuGenerateImport.Enabled = False
        FrmMain.MnuImport.Enabled = False
        mbResizeFlag = False
        mADOrs = New ADODB.Recordset

        Call LoadFormSettings(My.Application.Info.Title, Me, 0, 0, 12000, 8000)
        ' The colour settings are OLE colour values, hence FromOle.
        tprYearColorActive = System.Drawing.ColorTranslator.FromOle(UpgradeSupport.ElriDorclsGlobal_definst.Settings.TopmostTabActiveColour)
        tprYearColorNormal = System.Drawing.ColorTranslator.FromOle(UpgradeSupport.ElriDorclsGlobal_definst.Settings.TopmostTabInActiveColour)
        topColorActive = System.Drawing.ColorTranslator.FromOle(UpgradeSupport.ElriDorclsGlobal_definst.Settings.SecondRowTabActiveColour)
        topColorNormal = System.Drawing.ColorTranslator.FromOle(UpgradeSupport.ElriDorclsGlobal_definst.Settings.SecondRowTabInActiveColour)
        sideColorActive = System.Drawing.ColorTranslator.FromOle(UpgradeSupport.ElriDorclsGlobal_definst.Settings.SideRowTabActiveColour)
        sideColorNormal = System.Drawing.ColorTranslator.FromOle(UpgradeSupport.ElriDorclsGlobal_definst.Settings.SideRowTabInActiveColour)
        ' Sizes are in pixels and fixed here, not taken from settings. Only the active top and
        ' side fonts are bold.
        tprYearFontActive = New System.Drawing.Font("Arial", 12.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        tprYearFontNormal = New System.Drawing.Font("Arial", 12.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        topFontActive = New System.Drawing.Font("Arial", 12.0F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        topFontNormal = New System.Drawing.Font("Arial", 12.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        sideFontActive = New System.Drawing.Font("Arial", 11.0F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        sideFontNormal = New System.Drawing.Font("Arial", 11.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)

        tprYearFontColor = System.Drawing.Color.White
        topFontColor = System.Drawing.Color.Black
        sideFontColor = System.Drawing.Color.Black
        mbYearTabsShowIcons = UpgradeSupport.ElriDorclsGlobal_definst.Settings.YearTabsShowIcons
        tprYearImageList = New ImageList
        tprYearImageList.ImageSize = New Size(32, 32)
        tprYearImageList.Images.Clear()
        Dim iconImage As Drawing.Image
        If mbYearTabsShowIcons Then
            For i = 0 To tprYear.TabCount - 1
                ' The picture key is the tab text with the '&' mnemonic markers removed and
                ' trimmed. A tab with no picture gets no image-list entry.
                iconImage = UpgradeSupport.ElriDorclsGlobal_definst.GetPicture(tprYear.TabPages(i).Text.Replace("&", "").Trim)
                If iconImage IsNot Nothing Then
                    tprYearImageList.Images.Add((tprYear.TabPages(i).Text.Replace("&", "").Trim), iconImage)
                End If
            Next i
        End If
        topImageList = New ImageList
        topImageList.ImageSize = New Size(32, 32)
        topImageList.Images.Clear()
        sideCheckmrk = UpgradeSupport.ElriDorclsGlobal_definst.GetPicture("SideCheckmrk")
        ' Silver grey, RGB(192,192,192), in the checkmark picture is drawn as transparent.
        Call sideCheckmrk.MakeTransparent(System.Drawing.ColorTranslator.FromOle(RGB(192, 192, 192)))
        Call tprYear.SelectTab(0)
        ' A closed global connection is reported to the user and then reopened before any query
        ' uses it.
        If UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.State <> ADODB.ObjectStateEnum.adStateOpen Then
            MessageBox.Show("Connection Closed - Form_Load", System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.Open()
        End If
        ' ApplySettings runs before mbResizeFlag is set True, so the resize it calls sees the flag
        ' still False.
        ApplySettings()
        mrsReportName = New ADOR.Recordset
        mrsReportName.Open("Select ID, ReportName, Monthly, StockTypeId From DynamicFieldSubCategory", UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, ADOR.CursorTypeEnum.adOpenDynamic, ADOR.LockTypeEnum.adLockReadOnly, ADODB.CommandTypeEnum.adCmdText)
        mrsReportName.ActiveConnection = Nothing
        showHelpTips()
        mbResizeFlag = True
        For cnt As Integer = 0 To UcPasswordGrid.Length - 1
            UcPasswordGrid(cnt).Resizeable = True
        Next
        ' The bounds are inclusive, so 6 side strips give a 7 by 2 array (0 to 6, 0 to 1).
        ReDim mlTabStripSide(TabStripSide.Length, 1)

        ' After SelectTab(0) the control is already on tab 0, so its Selecting handler is called
        ' directly to load that tab.
        tprYear_Selecting(tprYear, New System.Windows.Forms.TabControlCancelEventArgs(tprYear.TabPages(0), 0, False, System.Windows.Forms.TabControlAction.Selecting))
        ' Translation runs last and works on the current texts. A second call would translate
        ' already translated captions.
        TranslateFormIfNecessary()

Form_Initialize_Exit:
        'UPGRADE_WARNING: Couldn't resolve default property of object Me.MousePointer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Cursor = nCursor

        Exit Sub

Form_Initialize_Error:
        'UPGRADE_WARNING: Couldn't resolve default property of object Me.MousePointer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me.Cursor = Cursors.Default
        Call RecordError(Err.Description & vbCrLf & "Source: Form_Initialise " & Err.Source, MsgBoxStyle.Critical)
        Resume Form_Initialize_Exit
    End Sub

    Private Sub TranslateFormIfNecessary()
        TabPage1.Text = TranslationHelper.TranslateIfNecessary(TabPage1.Text)
        cmdRunall.Text = TranslationHelper.TranslateIfNecessary(cmdRunall.Text)
        cmdOK.Text = TranslationHelper.TranslateIfNecessary(cmdOK.Text)
        cmdCancel.Text = TranslationHelper.TranslateIfNecessary(cmdCancel.Text)
        TabPage2.Text = TranslationHelper.TranslateIfNecessary(TabPage2.Text)
        TabPage14.Text = TranslationHelper.TranslateIfNecessary(TabPage14.Text)
        TabPage8.Text = TranslationHelper.TranslateIfNecessary(TabPage8.Text)
        TabPage3.Text = TranslationHelper.TranslateIfNecessary(TabPage3.Text)
        TabPage15.Text = TranslationHelper.TranslateIfNecessary(TabPage15.Text)
        TabPage9.Text = TranslationHelper.TranslateIfNecessary(TabPage9.Text)
        TabPage4.Text = TranslationHelper.TranslateIfNecessary(TabPage4.Text)
        TabPage16.Text = TranslationHelper.TranslateIfNecessary(TabPage16.Text)
        TabPage10.Text = TranslationHelper.TranslateIfNecessary(TabPage10.Text)
        TabPage5.Text = TranslationHelper.TranslateIfNecessary(TabPage5.Text)
        TabPage17.Text = TranslationHelper.TranslateIfNecessary(TabPage17.Text)
        TabPage11.Text = TranslationHelper.TranslateIfNecessary(TabPage11.Text)
        TabPage6.Text = TranslationHelper.TranslateIfNecessary(TabPage6.Text)
        TabPage18.Text = TranslationHelper.TranslateIfNecessary(TabPage18.Text)
        TabPage12.Text = TranslationHelper.TranslateIfNecessary(TabPage12.Text)
        TabPage7.Text = TranslationHelper.TranslateIfNecessary(TabPage7.Text)
        TabPage19.Text = TranslationHelper.TranslateIfNecessary(TabPage19.Text)
        TabPage13.Text = TranslationHelper.TranslateIfNecessary(TabPage13.Text)
        Text = TranslationHelper.TranslateIfNecessary(Text)
    End Sub

    Public Sub SelectFirstTabInSection()
        ' Year tab N uses strip N-1. Calling this while tab 0 is selected indexes strip -1.
        TabStripTop(tprYear.SelectedIndex - 1).SelectedIndex = 0
        TabStripSide(tprYear.SelectedIndex - 1).SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Moves to the next side tab. Past the last side tab it moves to side tab 0 of the next top
    ''' tab. For example, side index 3 of 4 tabs gives 4, which wraps to side 0 and top+1. Past the
    ''' last top tab it returns False and changes nothing.
    ''' </summary>
    Public Function SelectNextTabInSection() As Boolean
        Dim iTop As Integer = TabStripTop(tprYear.SelectedIndex - 1).SelectedIndex
        Dim iSide As Integer = TabStripSide(tprYear.SelectedIndex - 1).SelectedIndex + 1

        If iSide >= TabStripSide(tprYear.SelectedIndex - 1).TabCount Then 'Special case

            iSide = 0
            iTop = iTop + 1
            If iTop >= TabStripTop(tprYear.SelectedIndex - 1).TabCount Then
                Return False
            End If
        End If
        ' The top tab is set only when it changes, and before the side tab, so the side index
        ' lands on the strip as it is after the top change.
        If iTop <> TabStripTop(tprYear.SelectedIndex - 1).SelectedIndex Then
            TabStripTop(tprYear.SelectedIndex - 1).SelectedIndex = iTop
        End If
        TabStripSide(tprYear.SelectedIndex - 1).SelectedIndex = iSide
        Return True
    End Function

    Private Sub showHelpTips()
        On Error GoTo err_showHelpText
        ' This local named Cursor hides the form's Cursor property, so Me.Cursor is used for the
        ' form.
        Dim Cursor As Cursor
        Cursor = Me.Cursor
        'UPGRADE_WARNING: Couldn't resolve default property of object Me.MousePointer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me.Cursor = Cursors.WaitCursor
        If UpgradeSupport.ElriDorclsGlobal_definst.Settings.ShowHelpText Then
            For i As Integer = 0 To UcPasswordGrid.Length - 1
                UcPasswordGrid(i).ShowHelpTips = True
            Next i
        Else
            For i As Integer = 0 To UcPasswordGrid.Length - 1
                UcPasswordGrid(i).ShowHelpTips = False
            Next i
        End If
exit_showHelpText:
        'UPGRADE_WARNING: Couldn't resolve default property of object Me.MousePointer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me.Cursor = Cursor 'hourglass during the load
        Exit Sub

err_showHelpText:
        'UPGRADE_WARNING: Couldn't resolve default property of object Me.MousePointer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me.Cursor = Cursors.Default
        Call RecordError(Err.Description & vbCrLf & "Source: ShowHelpTips" & Err.Source, MsgBoxStyle.Critical)
        Resume exit_showHelpText
    End Sub

    Public Function ApplySettings() As Boolean
        On Error GoTo err_applySettings
        Dim Cursor As Cursor
        Cursor = Me.Cursor
        'UPGRADE_WARNING: Couldn't resolve default property of object Me.MousePointer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me.Cursor = Cursors.WaitCursor
        mbYearTabsShowIcons = UpgradeSupport.ElriDorclsGlobal_definst.Settings.YearTabsShowIcons
        If mbYearTabsShowIcons Then
            'UPGRADE_WARNING: Couldn't resolve default property of object tprYear.Height. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            tprYear.ItemSize = New Size(tprYear.ItemSize.Width, CInt(Compatibility.VB6.Support.TwipsToPixelsX(UpgradeSupport.ElriDorclsGlobal_definst.Settings.TopmostTabHeightIcons)))
            TabStripTop(0).ItemSize = New Size(TabStripTop(0).ItemSize.Width, CInt(Compatibility.VB6.Support.TwipsToPixelsX(UpgradeSupport.ElriDorclsGlobal_definst.Settings.SecondRowTabHeightIcons)))
            ' The strip is 10 pixels taller than its tabs. For example, a 25-pixel tab gives a
            ' 35-pixel strip.
            TabStripTop(0).Height = TabStripTop(0).ItemSize.Height + 10
            TabStripSide(0).ItemSize = New Size(TabStripSide(0).ItemSize.Width, CInt(Compatibility.VB6.Support.TwipsToPixelsX(UpgradeSupport.ElriDorclsGlobal_definst.Settings.SideRowTabHeight)))
            TabStripSide(0).Height = TabStripSide(0).ItemSize.Height + 10
        Else
            'UPGRADE_WARNING: Couldn't resolve default property of object tprYear.Height. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            tprYear.ItemSize = New Size(tprYear.ItemSize.Width, CInt(Compatibility.VB6.Support.TwipsToPixelsX(UpgradeSupport.ElriDorclsGlobal_definst.Settings.TopmostTabHeight)))
            TabStripTop(0).ItemSize = New Size(TabStripTop(0).ItemSize.Width, CInt(Compatibility.VB6.Support.TwipsToPixelsX(UpgradeSupport.ElriDorclsGlobal_definst.Settings.SecondRowTabHeight)))
            TabStripTop(0).Height = TabStripTop(0).ItemSize.Height + 10
            TabStripSide(0).ItemSize = New Size(TabStripSide(0).ItemSize.Width, CInt(Compatibility.VB6.Support.TwipsToPixelsX(UpgradeSupport.ElriDorclsGlobal_definst.Settings.SideRowTabHeight)))
            TabStripSide(0).Height = TabStripSide(0).ItemSize.Height + 10
        End If
        ' Strips 1 to 5 copy strip 0's sizes, so six strips, 0 to 5, must exist.
        For loopcnt = 1 To 5
            TabStripTop(loopcnt).ItemSize = TabStripTop(0).ItemSize
            TabStripTop(loopcnt).Height = TabStripTop(0).Height
            TabStripSide(loopcnt).ItemSize = TabStripSide(0).ItemSize
            TabStripSide(loopcnt).Height = TabStripSide(0).Height
        Next loopcnt
        ' Settings can change while the form is open, so help tips and the year control are
        ' refreshed and the layout redone.
        showHelpTips()
        ucYearControl.ApplySettings()
        Call frmYear_Resize(Me, New System.EventArgs())
exit_applySettings:
        'UPGRADE_WARNING: Couldn't resolve default property of object Me.MousePointer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me.Cursor = Cursor 'hourglass during the load
        Exit Function

err_applySettings:
        'UPGRADE_WARNING: Couldn't resolve default property of object Me.MousePointer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me.Cursor = Cursors.Default
        Call RecordError(Err.Description & vbCrLf & "Source: ApplySettings" & Err.Source, MsgBoxStyle.Critical)
        Resume exit_applySettings
    End Function

    Public Sub CancelQuit()
        CmdCancel_Click(Nothing, New System.EventArgs())
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        On Error GoTo Err_Renamed

        ' Cancel while InCalculations is set only clears that global flag and returns. The form
        ' stays open and nothing else is reset.
        If UpgradeSupport.ElriDorclsGlobal_definst.InCalculations Then
            UpgradeSupport.ElriDorclsGlobal_definst.InCalculations = False
            Exit Sub
        Else
            mbInCancel_Click = True
            oldTprYearTab = tprYear.SelectedIndex

            ' oldTprYearTab keeps the tab that was showing before the tab-0 selection handler
            ' runs. The handler is called with Nothing as sender.
            Call tprYear_Selecting(Nothing, New System.Windows.Forms.TabControlCancelEventArgs(tprYear.TabPages(0), 0, False, System.Windows.Forms.TabControlAction.Selecting))

            ' Grid resizing is switched off before the unsaved-changes prompt. Initialize turns it
            ' back on.
            For cnt As Integer = 0 To UcPasswordGrid.Length - 1
                UcPasswordGrid(cnt).Resizeable = False
            Next
            If ucYearControl.HasChanged = True Then
                If MessageBox.Show(TranslationHelper.TranslateIfNecessary("Close This Document without saving?"), System.Windows.Forms.Application.ProductName, MessageBoxButtons.YesNo,
                               MessageBoxIcon.None, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                    mbInCancel_Click = False : isClosing = False
                    Exit Sub
                End If
            End If
        End If

        ' Run from frmYear_FormClosing (the close box) the form is already closing: closing it
        ' again from inside its closing events would dispose it under the closing code.
        If Not isClosing Then Me.Close()

Exit_Renamed:
        mbInCancel_Click = False
        'UPGRADE_WARNING: Couldn't resolve default property of object Me.MousePointer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me.Cursor = Cursors.Default
        Exit Sub

Err_Renamed:
        'UPGRADE_WARNING: Couldn't resolve default property of object Me.MousePointer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me.Cursor = Cursors.Default
        Call RecordError(Err.Description & vbCrLf & "Source: cmdCancel_Click " & Err.Source, MsgBoxStyle.Critical)
        Resume Exit_Renamed
    End Sub

    Private Sub frmYear_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim cmdTmp As New ADODB.Command
        Dim rsTmp As ADODB.Recordset

        ' isClosing is set before the duplicate cleanup and stays True from here on, unless the
        ' unsaved-changes prompt keeps the form open.
        isClosing = True
        ' CmdCancel_Click sets mbInCancel_Click before calling Me.Close, and this event fires
        ' during that Close. The flag stops the cancel logic from running a second time. Closing
        ' by any other route, such as the window's close box, runs it here, while the close can
        ' still be cancelled: No to its prompt clears isClosing and keeps the form open.
        If Not mbInCancel_Click Then
            Call CmdCancel_Click(cmdCancel, New System.EventArgs())
            If Not isClosing Then eventArgs.Cancel = True : Exit Sub
        End If
        'UPGRADE_WARNING: Couldn't resolve default property of object cmdTmp.ActiveConnection. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cmdTmp.ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
        'UPGRADE_WARNING: Couldn't resolve default property of object cmdTmp.CommandText. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cmdTmp.CommandText = "[Select Dups]"
        'UPGRADE_WARNING: Couldn't resolve default property of object cmdTmp.Parameters(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        rsTmp = cmdTmp.Execute(, New Object() {mlYearID})
        ' Starting at 0 means a first row whose DynamicFieldID is 0 is never deleted.
        Dim iLastDFID As Integer = 0
        Do While Not rsTmp.EOF
            ' Each DynamicFieldID is deleted once, on the first of its rows. Skipping repeats only
            ' works when rows with the same ID come one after another. The delete removes every
            ' DynamicFieldyear row for this year and field but the first (lowest ID), so later rows
            ' with the same ID need no further pass.
            If iLastDFID <> rsTmp.Fields("DynamicFieldID").Value Then
                'UPGRADE_WARNING: Couldn't resolve default property of object rsTmp.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.Execute("Delete * from DynamicFieldyear where YearId = " & mlYearID & " AND DynamicFieldID = " & CInt(rsTmp.Fields("DynamicFieldID").Value) & " AND ID > (Select Min(ID) From DynamicFieldyear Where YearId = " & mlYearID & " AND DynamicFieldID = " & CInt(rsTmp.Fields("DynamicFieldID").Value) & ")")
            End If
            'UPGRADE_WARNING: Couldn't resolve default property of object rsTmp.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            iLastDFID = rsTmp.Fields("DynamicFieldID").Value
            rsTmp.MoveNext()
        Loop
    End Sub

    Private Sub frmYear_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        On Error GoTo Err_Renamed

        FrmMain.MnuViewOptions.Enabled = True
        FrmMain.MnuFileStatic.Enabled = True
        FrmMain.MnuFileSync.Enabled = True
        FrmMain.MnuFileUserPassword.Enabled = True
        FrmMain.MnuGenerateImport.Enabled = True
        FrmMain.MnuImport.Enabled = True

        Call SaveFormSettings(My.Application.Info.Title, Me)
        Dim iIdx As Integer
        ' The count is read once, before the loop. Every open FrmYears is refreshed with True.
        Dim numforms As Integer = System.Windows.Forms.Application.OpenForms.Count
        iIdx = 0
        Do While iIdx < numforms
            If System.Windows.Forms.Application.OpenForms.Item(iIdx).Name = "FrmYears" Then
                CType(System.Windows.Forms.Application.OpenForms.Item(iIdx), FrmYears).RefreshGrid(True)
            End If
            iIdx = iIdx + 1
        Loop

        ' Once set to Nothing, mrsReportName and mADOrs must not be used after the form is closed.
        If Not mrsReportName Is Nothing Then mrsReportName.Close()
        'UPGRADE_WARNING: Couldn't resolve default property of object mrsReportName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        mrsReportName = Nothing
        'UPGRADE_NOTE: Object mADOrs may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
        mADOrs = Nothing
        Exit Sub

Err_Renamed:
        'UPGRADE_WARNING: Couldn't resolve default property of object Me.MousePointer. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me.Cursor = Cursors.Default
        Call RecordError(Str(Err.Number) & vbCrLf & Err.Description & vbCrLf & "Source: cmdOk_Click" & Err.Source, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    Private Sub TabStripSide_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TabStripSide_0.Enter, _TabStripSide_1.Enter, _TabStripSide_2.Enter, _TabStripSide_3.Enter, _TabStripSide_4.Enter, _TabStripSide_5.Enter
        'UPGRADE_WARNING: Couldn't resolve default property of object eventSender. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Dim Index As Integer = Array.IndexOf(TabStripSide, eventSender)
        On Error Resume Next

        UcPasswordGrid(Index).Focus()
    End Sub

    Private Sub TabStripTop_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TabStripTop_0.Enter, _TabStripTop_1.Enter, _TabStripTop_2.Enter, _TabStripTop_3.Enter, _TabStripTop_4.Enter, _TabStripTop_5.Enter
        'UPGRADE_WARNING: Couldn't resolve default property of object eventSender. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Dim Index As Integer = Array.IndexOf(TabStripTop, eventSender)

        On Error Resume Next

        UcPasswordGrid(Index).Focus()

    End Sub

    Private Sub tprYear_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tprYear.Enter

        On Error Resume Next

        ' -1 means no grid is tied to the current tab, so focus is left where it is.
        If miTPRTabIndex > -1 Then
            'UPGRADE_WARNING: Couldn't resolve default property of object UcPasswordGrid().Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If UcPasswordGrid(miTPRTabIndex).Visible Then
                'UPGRADE_WARNING: Couldn't resolve default property of object UcPasswordGrid().SetFocus. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                UcPasswordGrid(miTPRTabIndex).Focus()
            End If
        End If
    End Sub

    Private Sub ucPasswordGrid_AfterEdit(ByVal Sender As Object, ByVal e As PasswordGrid.AfterEditEventArgs) Handles _UcPasswordGrid_0.AfterEdit, _UcPasswordGrid_1.AfterEdit, _UcPasswordGrid_2.AfterEdit, _UcPasswordGrid_3.AfterEdit, _UcPasswordGrid_4.AfterEdit, _UcPasswordGrid_5.AfterEdit

        On Error Resume Next

        'UPGRADE_WARNING: Couldn't resolve default property of object Me.cmdOK.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cmdOK.Enabled = True

        'UPGRADE_WARNING: Couldn't resolve default property of object mADOrs.Fields().Value. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        mADOrs.Fields("Modified").Value = UpgradeSupport.ElriDorclsGlobal_definst.GetServerTime
        mADOrs.UpdateBatch()

    End Sub

    Private Sub ucPasswordGrid_ComparisonYearsChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles _UcPasswordGrid_0.ComparisonYearsChanged, _UcPasswordGrid_1.ComparisonYearsChanged, _UcPasswordGrid_2.ComparisonYearsChanged, _UcPasswordGrid_3.ComparisonYearsChanged, _UcPasswordGrid_4.ComparisonYearsChanged, _UcPasswordGrid_5.ComparisonYearsChanged

        loadupGridData()
        ' Must only run while a category tab (index 1 or more) is selected, since strips are
        ' indexed by SelectedIndex-1. The side selection is replayed only when the top strip is
        ' past its first tab or the year tab index is 5 or more. Otherwise the reload alone
        ' applies.
        If TabStripTop(tprYear.SelectedIndex - 1).SelectedIndex > 0 Or tprYear.SelectedIndex > 4 Then
            TabStripSide_Selecting(TabStripSide(tprYear.SelectedIndex - 1), New System.Windows.Forms.TabControlCancelEventArgs(TabStripSide(tprYear.SelectedIndex - 1).SelectedTab, _
                          TabStripSide(tprYear.SelectedIndex - 1).SelectedIndex, False, System.Windows.Forms.TabControlAction.Selecting))

        End If

    End Sub


End Class
