' Exposes a year record's settings to the host form and keeps the control's lock state, help text
' and farm-type labels in step with the database. getFarmDetails copies a farm recordset into
' marrdata, looks up two farm-type names through the shared ADO connection, and raises AfterEdit
' when the farm's area or presence values differ from the year recordset in mADOrs. The YearRecord
' property supplies mADOrs, which getFarmDetails, validatePassword and toggleLocked then read.
' Most routines use On Error handlers that reset the cursor, log through RecordError and resume at
' a common exit, so failures are logged instead of reaching the caller.
Imports ElriDor
Imports ElriDor.ClsGlobal
Imports ElriDor.ClsGlobal.EmEditMode
Imports ElriDor.TranslationHelper
Partial Public Class YearControl
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Fills marrdata from the farm recordset, sets HasSheepBeef and SheepBeefPercent from the
    ''' entries at indices 38 and 36, and builds the two picklist queries from the entries at
    ''' indices 9 and 20. aors is only read here, even though it is passed ByRef.
    ''' </summary>
    Private Sub getFarmDetails(ByRef aors As ADODB.Recordset)
        On Error GoTo LocalError
        Dim waitcsr As Cursor
        Dim sql As String
        Dim ors As ADODB.Recordset
        Dim trs As ADODB.Recordset
        ' The cursor is saved so that ErrExit can restore it on both the normal path and the error
        ' path.
        waitcsr = Cursor.Current

        ' ors points to the same recordset as aors, and the comparison below reads the farm's
        ' fields through it.
        ors = aors
        FillFarmOrYearArray(aors, marrdata)

        HasSheepBeef = marrdata(38)
        SheepBeefPercent = marrdata(36)

        ' The query text ends with "GroupingID = ", so the marrdata value appended at each Open
        ' call completes the filter. The same prefix serves both lookups.
        sql = "SELECT Picklist.PicklistEntry FROM PicklistHeader LEFT JOIN Picklist ON PicklistHeader.ID = Picklist.PicklistID " &
            "Where PicklistHeader.PicklistName = 'OTHERFARMTYPE'  AND GroupingID = "

        trs = New ADODB.Recordset
        trs.Open(sql & marrdata(9), UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, , , ADODB.CommandTypeEnum.adCmdText)
        ' When no picklist row matches, msOtherName keeps whatever value it already had.
        If Not trs.EOF Then msOtherName = trs(0).Value
        trs.Close()

        ' trs is reopened after Close, so one Recordset object serves both lookups.
        trs.Open(sql & marrdata(20), UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn, , , ADODB.CommandTypeEnum.adCmdText)
        If Not trs.EOF Then msOther2Name = trs(0).Value
        trs.Close()
        LblOther.Text = TranslateIfNecessary(msOtherName)
        LblOther2.Text = TranslateIfNecessary(msOther2Name)

        ' The farm-versus-year comparison runs only while checkbox 3 is unchecked.
        If ChkCheckboxes(3).CheckState <> CheckState.Checked Then
            Select Case True
                ' Select Case True runs the first Case that has a True expression, and it tests
                ' the expressions of a list in order. The State and EOF checks therefore come
                ' before any field of mADOrs is read. Each value goes through Val(x & ""), so a
                ' Null becomes 0. For example, Null against 0 counts as equal, while 12.5 against
                ' 12 counts as a change.
                Case mADOrs.State = 0, mADOrs.EOF,
                      Val(ors.Fields("AreaDairy").Value & "") <> Val(mADOrs.Fields("AreaDairy").Value & ""),
                      Val(ors.Fields("AreaDairyYoung").Value & "") <> Val(mADOrs.Fields("AreaDairyYoung").Value & ""),
                      Val(ors.Fields("AreaSheep").Value & "") <> Val(mADOrs.Fields("AreaSheep").Value & ""),
                      Val(ors.Fields("AreaBeef").Value & "") <> Val(mADOrs.Fields("AreaBeef").Value & ""),
                      Val(ors.Fields("AreaOther").Value & "") <> Val(mADOrs.Fields("AreaOther").Value & ""),
                      Val(ors.Fields("AreaOtherNonEffective").Value & "") <> Val(mADOrs.Fields("AreaOtherNonEffective").Value & ""),
                      Val(ors.Fields("AreaOtherTypeID").Value & "") <> Val(mADOrs.Fields("AreaOtherTypeID").Value & ""),
                      Val(ors.Fields("DairyPresent").Value & "") <> Val(mADOrs.Fields("DairyPresent").Value & ""),
                      Val(ors.Fields("SheepPresent").Value & "") <> Val(mADOrs.Fields("SheepPresent").Value & ""),
                      Val(ors.Fields("BeefPresent").Value & "") <> Val(mADOrs.Fields("BeefPresent").Value & ""),
                      Val(ors.Fields("OtherPresent").Value & "") <> Val(mADOrs.Fields("OtherPresent").Value & "")
                    mbAreasmbChangeFlag = True
                Case Val(ors.Fields("AreaDairyNonEffective").Value & "") <> Val(mADOrs.Fields("AreaDairyNonEffective").Value & "")
                    mbAreasmbChangeFlag = True
                Case Val(ors.Fields("AreaSheepNonEffective").Value & "") <> Val(mADOrs.Fields("AreaSheepNonEffective").Value & ""),
                     Val(ors.Fields("AreaBeefNonEffective").Value & "") <> Val(mADOrs.Fields("AreaBeefNonEffective").Value & "")
                    mbAreasmbChangeFlag = True
            End Select
            ' This method sets mbAreasmbChangeFlag but never clears it, so a True left from an
            ' earlier call raises AfterEdit even when no field differs this time.
            If mbAreasmbChangeFlag Then
                RaiseEvent AfterEdit(Me, Nothing)
            End If
        End If

        ors = Nothing

ErrExit:
        Cursor.Current = waitcsr
        Exit Sub
LocalError:
        Cursor.Current = Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: GetFarmDetails " & Err.Source, vbCritical)
        ' Closes the lookup recordset if the error left it open. ErrExit then puts back the cursor
        ' saved at entry, replacing the Default cursor set above.
        If Not trs Is Nothing AndAlso trs.State <> ADODB.ObjectStateEnum.adStateClosed Then trs.Close()
        Resume ErrExit
        Resume Next
    End Sub
    ''' <summary>
    ''' Shows or hides the help text box according to the ShowHelpText setting. The text is read
    ''' from the database only while the box is empty, so the first successful load is cached for
    ''' later calls.
    ''' </summary>
    Private Sub showHelpTips()
        On Error GoTo ErrHandler
        Dim ors As ADODB.Recordset
        Dim ocmd As ADODB.Command
        If UpgradeSupport.ElriDorclsGlobal_definst.Settings.ShowHelpText Then
            TxtHelpText.Visible = True
            If TxtHelpText.Text = "" Then
                ocmd = New ADODB.Command
                ocmd.ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
                ' The doubled quotes put quotation marks around General Help Text inside the SQL.
                ocmd.CommandText = "Select [Help Text] From [HelpText] " & _
                                "Where Description = ""General Help Text"" "
                ors = ocmd.Execute
                If Not ors.EOF Then TxtHelpText.Text = TranslateIfNecessary(ors(0).Value & "")
                ors.Close()
                ors = Nothing
            End If
        Else
            ' Hiding the box keeps its text, so turning the setting back on needs no new query.
            TxtHelpText.Visible = False
        End If
        Refresh()
ErrExit:
        Exit Sub
ErrHandler:
        Cursor.Current = Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: ShoweHelptips " & Err.Source, vbCritical)
        Resume ErrExit
    End Sub

    ''' <summary>
    ''' Reads the locale row named by msLocaleID through a parameterised command and shows its
    ''' OpportunityCostOfCapital in TxtFields(6) as a percentage.
    ''' </summary>
    Private Sub loadOpportunityCostGroupTax()
        On Error GoTo ErrHandler

        Dim ocmd As ADODB.Command
        Dim ors As ADODB.Recordset

        ocmd = New ADODB.Command
        ocmd.ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
        ocmd.CommandText = "Select GroupTaxRate, OpportunityCostOfCapital From Locale Where Name =  ?"
        ' msLocaleID & "" turns a Nothing locale into an empty string before it is bound to the
        ' 255-character parameter.
        ocmd.Parameters.Append(ocmd.CreateParameter("Name", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, msLocaleID & ""))

        ors = ocmd.Execute

        ' When no locale row matches, TxtFields(6) keeps its current text.
        If Not ors.EOF Then
            ' A Null rate becomes an empty string, which CDbl rejects, so control moves to
            ' ErrHandler and the error is logged.
            TxtFields(6).Text = String.Format(ConstFormatProviderForDisplay, ConstFMT_Percent, CDbl(ors.Fields("OpportunityCostOfCapital").Value & ""))
        End If
        ors.Close()
        ors = Nothing


ErrExit:
        Exit Sub
ErrHandler:
        Cursor.Current = Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: LoadOpportunityCostGroupTax" & Err.Source, vbCritical)
        If Not ors Is Nothing AndAlso ors.State <> ADODB.ObjectStateEnum.adStateClosed Then ors.Close()
        Resume ErrExit
    End Sub

    ''' <summary>
    ''' ReDim marrdata(39) creates 40 slots, indices 0 to 39, which covers every index read in
    ''' getFarmDetails.
    ''' </summary>
    Private Sub userControl_Initialize()
        On Error GoTo ErrHandler

        ReDim marrdata(39)


        ' The colour is applied only when the global Settings object exists.
        If Not UpgradeSupport.ElriDorclsGlobal_definst.Settings Is Nothing Then TxtHelpText.BackColor = ColorTranslator.FromOle(UpgradeSupport.ElriDorclsGlobal_definst.Settings.SideRowTabActiveColour)

        ' The expiry date starts at initialLicenseExpiryDate, a value licenseExpired never treats
        ' as expired.
        mdLicenseExpiryDate = initialLicenseExpiryDate
        UpgradeSupport.ElriDorclsGlobal_definst.SetHelpText(Me, ToolTip1, GetEnglishSpanishTranslations)

ErrExit:
        Exit Sub
ErrHandler:
        Cursor.Current = Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: YearControl - Initialize" & Err.Source, vbCritical)
        Resume ErrExit
        Resume Next
    End Sub

    <System.ComponentModel.Browsable(False)> WriteOnly Property IsLoading() As Boolean
        Set(ByVal Value As Boolean)
            mbLoading = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)> Property YearID() As Integer
        Get
            YearID = mlYearID
        End Get
        Set(ByVal Value As Integer)
            mlYearID = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> WriteOnly Property Enable() As Boolean
        Set(ByVal Value As Boolean)
            Enabled = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting emNew also calls LoadRecord(0). Any other mode is only stored.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> Property Mode() As EmEditMode
        Get
            Mode = mEditMode
        End Get
        Set(ByVal Value As EmEditMode)
            mEditMode = Value
            Select Case mEditMode
                Case EmEditMode.emNew
                    LoadRecord(0)
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Stores the recordset reference that getFarmDetails, validatePassword and toggleLocked read
    ''' and userControl_Terminate releases.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> WriteOnly Property YearRecord() As ADODB.Recordset
        Set(ByVal Value As ADODB.Recordset)
            mADOrs = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)> Property HasChanged() As Boolean
        Get
            HasChanged = mbChangeFlag
        End Get
        Set(ByVal Value As Boolean)
            mbChangeFlag = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> ReadOnly Property YearName() As String
        Get
            YearName = TxtFields(0).Text
        End Get
    End Property
    <System.ComponentModel.Browsable(True)> Property YearYear() As String
        Get
            YearYear = UpYear.Value
        End Get
        Set(ByVal Value As String)
            UpYear.Value = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> ReadOnly Property FarmName() As String
        Get
            FarmName = CboFields(1).Text
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> ReadOnly Property OwnerName() As String
        Get
            OwnerName = CboFields(0).Text
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> ReadOnly Property LocaleID() As String
        Get
            LocaleID = msLocaleID
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> ReadOnly Property FinancialOnly() As Boolean
        Get
            FinancialOnly = OptPhysFinancial(1).Checked
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> ReadOnly Property StockRec() As Boolean
        Get
            StockRec = ChkCheckboxes(8).Checked
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> ReadOnly Property TheControls() As Global.System.Windows.Forms.Control.ControlCollection
        Get
            TheControls = Me.Controls
        End Get
    End Property
    <System.ComponentModel.Browsable(True)> Property RegisteredFlag() As Boolean
        Get
            RegisteredFlag = mbRegisteredFlag
        End Get
        Set(ByVal Value As Boolean)
            mbRegisteredFlag = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> ReadOnly Property LicenseExpiryDate() As Date
        Get
            LicenseExpiryDate = mdLicenseExpiryDate
        End Get
    End Property
    <System.ComponentModel.Browsable(True)> Property Password() As String
        Get
            Password = msPassword
        End Get
        Set(ByVal Value As String)
            msPassword = Value
        End Set
    End Property


    ''' <summary>
    ''' Sets the lock images and CmdLock text, then calls toggleLocked. toggleLocked writes
    ''' CmdLock.Text again as Lock or Unlock, so the text set here is replaced once that step runs.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> WriteOnly Property Locked() As Boolean
        Set(ByVal Value As Boolean)
            On Error GoTo LocalError

            mbLocked = Value
            ImgLocked.Visible = Value
            ImgUnlocked.Visible = Not Value
            If Value Then
                CmdLock.Text = TranslateIfNecessary("Un&lock...")
            Else
                CmdLock.Text = TranslateIfNecessary("&Lock...")
            End If

            toggleLocked(Value)

ErrExit:
            Exit Property

LocalError:
            Cursor.Current = Cursors.Default
            RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, vbCritical)
            Resume ErrExit

        End Set
    End Property
    ''' <summary>
    ''' As the default property, this lets callers index the control directly. For example,
    ''' control(42) returns "Select * From Year_WithLicenseType where [Year].ID =42".
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Default ReadOnly Property YearSQL(ByVal lyearid As Integer) As String
        Get
            Return "Select * From Year_WithLicenseType where [Year].ID =" & lyearid

        End Get
    End Property

    ''' <summary>
    ''' Returns a query for the dynamic field row with ID 11352, with its Value column aliased to
    ''' the trimmed C_RSFldLicenseType name. Str puts a leading space before positive numbers, so
    ''' the text ends with "= 11352" plus that space.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> ReadOnly Property LicenseTypeSQL(ByVal lyearid As Integer) As String
        Get
            Return "Select d.DynamicFieldID, d.YearID, d.Value" _
                & " as [" & C_RSFldLicenseType.Trim _
                & "] From DynamicFieldYear d" _
                & " where YearID =" & lyearid _
                & " AND d.DynamicFieldID = " & Str(11352)
        End Get
    End Property

    ''' <summary>
    ''' Builds the same kind of query as LicenseTypeSQL, for dynamic field 11355, aliasing Value to
    ''' the trimmed C_RSFldHasCombined4YearMarket name.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> ReadOnly Property HasCombined4YearMarketSQL(ByVal lyearid As Integer) As String
        Get
            Return "Select d.DynamicFieldID, d.YearID, d.Value" _
                & " as [" & C_RSFldHasCombined4YearMarket.Trim _
                & "] From DynamicFieldYear d" _
                & " where YearID =" & lyearid _
                & " AND d.DynamicFieldID = " & Str(11355)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> ReadOnly Property LicenseType() As String
        Get
            Return msLicenseType
        End Get
    End Property

    ''' <summary>
    ''' The setter turns a 1-based value into the combo's zero-based index, so 1 selects index 0.
    ''' mbLoading stays True only while the index changes.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> Property YearStart() As Integer
        Get
        End Get
        Set(ByVal Value As Integer)
            mbLoading = True
            CboCFYearStart.SelectedIndex = Value - 1
            mbLoading = False
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> Property HasCombined4YearMarket() As Boolean
        Get
            Return mbHasCombined4YearMarket
        End Get
        Set(ByVal Value As Boolean)
            mbHasCombined4YearMarket = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> Property CurrencyConversionRate() As Decimal
        Get
            Return mdCurrencyConversionRate
        End Get
        Set(ByVal Value As Decimal)
            mdCurrencyConversionRate = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)> Property HasSheepBeef() As Boolean
        Get
            Return mbHasSheepBeef
        End Get
        Set(ByVal Value As Boolean)
            mbHasSheepBeef = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> Property SheepBeefPercent() As Double
        Get
            Return mdSheepBeefPercent
        End Get
        Set(ByVal Value As Double)
            mdSheepBeefPercent = Value
        End Set
    End Property

    ''' <summary>
    ''' When the field is empty and the label has text, the label text is stored in msOtherName and
    ''' returned. It may already be translated, because getFarmDetails sets the label through
    ''' TranslateIfNecessary.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> Property OtherName() As String
        Get
            If msOtherName = "" And LblOther.Text <> "" Then msOtherName = LblOther.Text
            OtherName = msOtherName
        End Get
        Set(ByVal Value As String)
            msOtherName = Value
        End Set
    End Property

    ''' <summary>
    ''' Works like OtherName, using LblOther2 and msOther2Name.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> Property Other2Name() As String
        Get
            If msOther2Name = "" And LblOther2.Text <> "" Then msOther2Name = LblOther2.Text
            Other2Name = msOther2Name
        End Get
        Set(ByVal Value As String)
            msOther2Name = Value
        End Set
    End Property

    Public Function HWnd() As Integer
        HWnd = Handle.ToInt32
    End Function

    ''' <summary>
    ''' Runs the control's Resize handler directly, with empty event arguments.
    ''' </summary>
    Sub Resize_Renamed()
        On Error GoTo LocalError
        YearControl_Resize(Me, New EventArgs())

ErrExit:
        Exit Sub

LocalError:
        Cursor.Current = Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: resize " & Err.Source, vbCritical)
        Resume ErrExit
        Resume Next

    End Sub
    ''' <summary>
    ''' Re-checks the ShowHelpText setting so the help box can be shown or hidden after the settings
    ''' change.
    ''' </summary>
    Public Sub ApplySettings()
        showHelpTips()
    End Sub
    Private Sub userControl_Terminate()
        On Error GoTo LocalError

        mADOrs = Nothing


ErrExit:
        Exit Sub

LocalError:
        Cursor.Current = Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: terminate " & Err.Source, vbCritical)
        Resume ErrExit

    End Sub

    ''' <summary>
    ''' Returns False for the initial sentinel date and for any date at or after the current moment,
    ''' and True otherwise. The check compares time of day as well, so an expiry earlier today at
    ''' 09:00, checked at 10:00, counts as expired.
    ''' </summary>
    Public Shared Function licenseExpired(ByVal license As Date) As Boolean
        licenseExpired = False

        On Error GoTo LocalError
        licenseExpired = Not (license = initialLicenseExpiryDate Or license >= Date.Now)


ErrExit:
        Exit Function

LocalError:
        Cursor.Current = Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: [LicenseExpired] - " & Err.Source, vbCritical)
        GoTo ErrExit
        Resume Next

    End Function

    ''' <summary>
    ''' Compares TxtPassword with the PasswordS1 field of mADOrs. It returns False when no recordset
    ''' has been supplied and also when an error is logged.
    ''' </summary>
    Private Function validatePassword() As Boolean
        validatePassword = False

        On Error GoTo LocalError

        If Not mADOrs Is Nothing Then
            validatePassword = (TxtPassword.Text = mADOrs.Fields("PasswordS1").Value)
        Else
            validatePassword = False
        End If


ErrExit:
        Exit Function

LocalError:
        Cursor.Current = Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, vbCritical)
        Resume ErrExit
        Resume Next

    End Function

    ''' <summary>
    ''' Clears the password box and enables frame 5 and the three edit fields only when unlocked. It
    ''' shows CmdArea(0) when locked and CmdArea(1) when unlocked, then saves the state to LockedS1.
    ''' </summary>
    Private Sub toggleLocked(ByVal bLocked As Boolean)
        On Error GoTo LocalError

        TxtPassword.Text = ""

        FraFrames(5).Enabled = Not bLocked

        If FraFrames(5).Enabled Then
            CmdLock.Text = TranslateIfNecessary("Lock")
        Else
            CmdLock.Text = TranslateIfNecessary("Unlock")
        End If

        ImgLocked.Visible = bLocked
        ImgUnlocked.Visible = Not bLocked

        TxtFields(0).Enabled = FraFrames(5).Enabled
        UpYear.Enabled = FraFrames(5).Enabled
        TxtFields(4).Enabled = FraFrames(5).Enabled

        CmdArea(0).Visible = bLocked
        CmdArea(1).Visible = Not bLocked

        ' The screen is updated before this write, so if the write or UpdateBatch fails, the
        ' controls already show the new state while the error is logged.
        mADOrs.Fields("LockedS1").Value = bLocked
        mADOrs.UpdateBatch()

ErrExit:
        Exit Sub

LocalError:
        Cursor.Current = Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: " & Err.Source, vbCritical)
        Resume ErrExit
        Resume Next

    End Sub

End Class
