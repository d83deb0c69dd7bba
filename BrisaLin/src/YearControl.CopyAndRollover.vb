Imports ADODB
Imports ElriDor

Partial Public Class YearControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Queues a fixed set of calculation IDs plus the year's split IDs, then runs them all in a
    ''' single DoCalculation. Errors are logged and not passed to the caller.
    ''' </summary>
    Private Sub calculateArea(ByRef ocalculation As ClsCalculation)
        On Error GoTo ErrHandler

        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(317, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(313, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(312, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(329, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(304, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(318, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(320, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(321, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(323, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(324, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(328, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(100323, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(100324, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(328, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(200323, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(200324, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(328, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(327, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(314, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(316, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(319, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(322, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(325, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(326, BasDynamicField.EmCalculationType.emStandard, "")
        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs.Add(6291, BasDynamicField.EmCalculationType.emStandard, "")


        Dim oCmd As New ADODB.Command
        Dim oRs As Recordset

        With oCmd
            .ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
            .CommandText = "SheepBeefSplitIds"
            ' SheepBeefSplitIds is filtered by the current year. Each returned row adds two
            ' calculation IDs, from its first and second columns.
            oRs = .Execute(, New Object() {mlYearID})
            While Not oRs.EOF
                'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                ocalculation.CalculationIDs.Add(oRs.Fields(0).Value, BasDynamicField.EmCalculationType.emStandard, "")
                'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                ocalculation.CalculationIDs.Add(oRs.Fields(1).Value, BasDynamicField.EmCalculationType.emStandard, "")
                oRs.MoveNext()
            End While
            oRs.Close()
            oRs = Nothing

            oCmd = Nothing
        End With

        'UPGRADE_WARNING: Couldn't resolve default property of object oCalculation.DoCalculation. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.DoCalculation(False, Nothing, False, 0)

ExitProc:
        Exit Sub

ErrHandler:
        Cursor.Current = Cursors.Default
        ' Errors are only logged, so the caller carries on with whatever the calculation left
        ' behind.
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: calculateArea " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitProc
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns True only when the whole copy succeeds. On error it logs and returns False, and any
    ''' steps already executed are not undone.
    ''' </summary>
    Private Function copyYear(ByVal iYearId As Integer, Optional ByVal sCopyMode As String = "Copy") As Boolean
        'NOTE: The ID passed to this procedure is the ID of the year which the Year Data
        'is copied from - not the new ID number!


        Dim lNewYearID As Integer
        Dim lTmp As Integer
        Dim sOldCursor As System.Windows.Forms.Cursor

        On Error GoTo ErrHandler
        ' The error handler resumes at ExitProc, so the saved cursor is restored on both the
        ' success and the error path.
        sOldCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Dim oCmdYr As New ADODB.Command

        With oCmdYr
            .ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
            .CommandText = "Year_Copy"
            .Execute(, New Object() {iYearId, sCopyMode, ElriDorclsGlobal_definst.GetServerTime})
        End With

        oCmdYr = Nothing

        Refresh()

        ' The new year's ID is taken as the highest year ID. This relies on Year_Copy having just
        ' inserted the row with the highest ID.
        Dim oCmdMaxYearID As New Command
        Dim oRs As Recordset
        With oCmdMaxYearID
            .ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
            .CommandText = "Year_MaxID"
            oRs = .Execute
            If oRs.EOF Then
                MessageBox.Show(ElriDor.TranslationHelper.TranslateIfNecessary("Failed to Copy"), Application.ProductName)
            Else
                lNewYearID = oRs.Fields(0).Value
            End If
            oRs.Close()
            oRs = Nothing
            oCmdMaxYearID = Nothing
        End With

        'Now copy the dynamic fields...
        Dim oCmd As New Command
        With oCmd
            .ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
            .CommandText = "DynamicFieldYear_Copy"
            ' Both dynamic field copies take the source year first and the new year second.
            ' adExecuteNoRecords stops ADO from building a recordset.
            .Execute(, New Object() {iYearId, lNewYearID, ElriDorclsGlobal_definst.GetServerTime}, ExecuteOptionEnum.adExecuteNoRecords)
            .CommandText = "DynamicFieldYearMonth_Copy"
            .Execute(, New Object() {iYearId, lNewYearID, ElriDorclsGlobal_definst.GetServerTime}, ExecuteOptionEnum.adExecuteNoRecords)
        End With
        oCmd = Nothing

        'reset the change flags for this record...

        Dim oCalcClass As New ClsCalculation

        ' Order matters in this block: field 11353 receives 11352's current value before 11352 may
        ' be cleared, so the previous value survives in 11353.
        With oCalcClass
            .YearID = lNewYearID
            .LocaleID = msLocaleID

            ' Only plain copies set field 11354. A rollover leaves it as Year_Copy wrote it. lTmp
            ' is an Integer, so the double from field 309 is rounded (12.5 becomes 12). Str puts a
            ' leading space before non-negative numbers, so Trim turns " 12" into "12".
            If sCopyMode = "Copy" Then
                If Me.LicenseType = "ANNUAL REPORT" Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object oCalcClass.DynamicFieldValueAsDouble(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    lTmp = .DynamicFieldValueAsDouble(309, False)
                    'UPGRADE_WARNING: Couldn't resolve default property of object oCalcClass.SaveDynamicFieldData. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .SaveDynamicFieldData(11354, Str(lTmp).Trim, False)
                Else
                    'UPGRADE_WARNING: Couldn't resolve default property of object oCalcClass.SaveDynamicFieldData. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .SaveDynamicFieldData(11354, "", False)
                End If
            End If

            'UPGRADE_WARNING: Couldn't resolve default property of object oCalcClass.DynamicFieldValue(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object oCalcClass.SaveDynamicFieldData. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            .SaveDynamicFieldData(11353, .DynamicFieldValue(11352, False), False)

            'UPGRADE_WARNING: Couldn't resolve default property of object oCalcClass.DynamicFieldValue(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If .DynamicFieldValue(11352, False) = "UPGRADE TO FULL" Then
                'UPGRADE_WARNING: Couldn't resolve default property of object oCalcClass.SaveDynamicFieldData. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                .SaveDynamicFieldData(11352, "", False)
            End If
        End With

        ' scalarFunction reads mlOldYearID both for the source year's name and for
        ' FrmRollover.OldYearID, so it must be captured here before YearID moves to the new year.
        mlOldYearID = mlYearID   ' Fault 11278 - Multi year changes.  Set to old year id before making new year id (bug 11226 - farm complete crop area coblanket)
        'UPGRADE_WARNING: Me.YearID has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="RUN1067"'
        YearID = lNewYearID     ' Fault 11278 - Multi year changes
        copyYear = True

        ' After a copy, the control holds the new year, as if opened for editing: a new-year Mode would
        ' reload it as a blank year (YearID 0) and save the header over the source year.
        Mode = ElriDor.ClsGlobal.EmEditMode.emEdit

        ' Fault 9881
        ElriDorclsGlobal_definst.LoadDynamicFieldYearValues(lNewYearID)


ExitProc:
        Cursor.Current = sOldCursor
        Exit Function

ErrHandler:
        Cursor.Current = Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: CopyYear " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitProc
        Resume Next
    End Function

    ''' <summary>
    ''' Returns True only when the physical option is selected, the user chooses Yes and the scaler
    ''' dialog is not cancelled.
    ''' </summary>
    Private Function scalarFunction(ByVal sCopyMode As String) As Boolean
        Dim oRs As Recordset
        Dim sYear As String = ""

        Dim oCmd As New ADODB.Command
        With oCmd
            .CommandText = "Year_Get"
            .ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
            oRs = .Execute(, New Object() {mlOldYearID})
            With oRs
                If Not .EOF Then
                    sYear = sCopyMode & " of " & .Fields("Year.Name").Value
                End If
                .Close()
            End With
            oRs = Nothing
        End With

        oCmd = Nothing


        ' The text is "<mode> of <old year name>". It is empty when Year_Get finds no row for
        ' mlOldYearID.
        TxtFields(0).Text = sYear

        If (OptPhysFinancial(0).Checked = True) Then
            ' Button2 makes No the default, so pressing Enter skips the scaler.
            Select Case MessageBox.Show(ElriDor.TranslationHelper.TranslateIfNecessary("Do you wish to use the Scalar function to make changes to farm areas and/or livestock numbers."), ElriDor.TranslationHelper.TranslateIfNecessary("Scale Livestock and Land Area"), MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
                Case DialogResult.No
                Case DialogResult.Yes
                    '/* Show Scaler screen */

                    With New FrmRollover
                        .OldYearID = mlOldYearID
                        .NewYearID = YearID
                        ' marrdata must hold at least 26 elements. A non-zero value at indexes 12
                        ' to 15, 24 or 25 marks that stock type or crop as present.
                        .DairyPresent = marrdata(12) <> 0
                        .SheepPresent = marrdata(13) <> 0
                        .BeefPresent = marrdata(14) <> 0
                        .OtherPresent = marrdata(15) <> 0
                        .Other2Present = marrdata(24) <> 0      'Other 2 Stock Type
                        .CropPresent = marrdata(25) <> 0
                        .OtherName = OtherName
                        .Other2Name = Other2Name
                        .LocaleID = msLocaleID
                        .LoadRecord()
                        .YearName = sYear
                        .ShowDialog()
                        scalarFunction = Not .Cancelled
                        If scalarFunction Then

                            Dim bStockPres As Boolean
                            If (Me.StockRec = True) Then

                                bStockPres = True
                            End If

                            ' Reload the new year's values after the dialog closes. This comes
                            ' before setYearFieldsFromCopiedDynFlds and RunAllCalculations, which
                            ' both read them.
                            Call ElriDorclsGlobal_definst.LoadDynamicFieldYearValues(.NewYearID)
                            setYearFieldsFromCopiedDynFlds()

                            'Fault 10843 - These calculations were not been done as part of a copy.
                            BasIMportAndStockRec.RunAllCalculations(.NewYearID, LocaleID, .DairyPresent, .SheepPresent, .BeefPresent, .OtherPresent, .Other2Present, .CropPresent, bStockPres, False, False, "")
                            Application.DoEvents()
                        End If

                    End With
            End Select
        End If

ExitProc:
        Exit Function
        Cursor.Current = Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: ScalarFunction " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitProc
        Resume Next
    End Function

    Public Function RolloverYear(ByVal iYearId As Integer) As Boolean


        Dim sOldCursor As System.Windows.Forms.Cursor


        On Error GoTo ErrHandler
        sOldCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor


        ' Rollover mode skips the field 11354 step in copyYear.
        If copyYear(iYearId, "Rollover") Then
            ChkCheckboxes(1).CheckState = System.Windows.Forms.CheckState.Unchecked
            Application.DoEvents()

            ' TxtFields(0) holds the name doRollover saves, prefixed with "Rollover of ".
            ' doRollover limits the result to 50 characters.
            doRollover("Rollover of " & TxtFields(0).Text)
            RolloverYear = True

            RaiseEvent RolloverDone(Me, Nothing)
        End If

ExitProc:
        Cursor.Current = sOldCursor

        Exit Function

ErrHandler:
        Cursor.Current = Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: RolloverYear " & Err.Source, MsgBoxStyle.Critical)
        Resume ExitProc
        Resume Next
    End Function

    Private Function doRollover(ByVal asYearName As String) As Boolean
        Dim lDynamicFieldID As Integer

        Dim iOperator As Integer
        Dim dValue As Double

        Dim strSQL As String = ""
        Dim ocalculation As ClsCalculation

        Dim oCalculationIDList As ClsCalculationIDS
        On Error GoTo ErrHandler
        ' Everything from here to CommitTrans is one transaction: the recalculated field values
        ' and the year rename commit together, or ErrHandler rolls them back.
        ElriDorclsGlobal_definst.ADOGlobalConn.BeginTrans()


        Dim sOldCursor As System.Windows.Forms.Cursor

        sOldCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor


        FraFrames(5).Visible = False
        FraLicense.Visible = False
        ' The animation image is loaded from Images/cogs.gif under the application folder. If the
        ' file is missing, loading it raises an error and the transaction is rolled back.
        FraAnimation.Visible = True

        'UPGRADE_WARNING: App property App.Path has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Animation1.Image = Drawing.Image.FromFile(IO.Path.Combine(My.Application.Info.DirectoryPath, "Images", "cogs.gif"))

        Application.DoEvents()

        ocalculation = New ClsCalculation
        ocalculation.YearID = mlYearID      'Need to calculate against the new year

        'Fault 10819 - to start the rollover we need to calculate against the new year with the old
        'year dynamic field values
        ocalculation.LocaleID = msLocaleID

        oCalculationIDList = New ClsCalculationIDS

        Dim oCmd As New Command
        Dim oRs As Recordset
        With oCmd
            .ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
            ' Rows are handled in Order_ sequence, and each result is saved before the next row is
            ' evaluated. Keep the ORDER BY if the configured rows depend on one another.
            .CommandText = "Select * From CalculationDynamicField Where calculationID = 1378 Order by Order_"
            oRs = .Execute()
            While Not oRs.EOF
                lDynamicFieldID = Val(oRs.Fields("DynamicFieldID").Value)
                iOperator = oRs.Fields("DynamicFieldID_Operator").Value
                ' An operator of 0 means the row's Description is evaluated as an expression. Any
                ' other value is read as a dynamic field ID, and that field's value is copied as
                ' it stands.
                If iOperator = 0 Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object ocalculation.EvaluateToDouble(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    dValue = ocalculation.EvaluateToDouble(oRs.Fields("Description").Value & "", lDynamicFieldID)
                Else
                    dValue = ocalculation.DynamicFieldValueAsDouble(iOperator, False)
                End If

                'UPGRADE_WARNING: Couldn't resolve default property of object ocalculation.SaveDynamicFieldData. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                ocalculation.SaveDynamicFieldData(lDynamicFieldID, dValue, True)
                'UPGRADE_WARNING: Couldn't resolve default property of object oCalculationIDList.Add. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                oCalculationIDList.Add(lDynamicFieldID, BasDynamicField.EmCalculationType.emStandard, "")
                oRs.MoveNext()
                ' DoEvents keeps the animation repainting while the rows are processed inside the
                ' open transaction.
                Application.DoEvents()
            End While
            oRs.Close()
            oRs = Nothing
            oCmd = Nothing
        End With

        'UPGRADE_WARNING: Couldn't resolve default property of object ocalculation.CalculationIDs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.CalculationIDs = oCalculationIDList
        'UPGRADE_WARNING: Couldn't resolve default property of object ocalculation.DoCalculation. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation.DoCalculation(False, Nothing, False, 0)

        strSQL = YearSQL(mlYearID)
        With mADOrs
            .Close()
            ' adCmdText runs the text from Item as SQL. With batch optimistic locking, edits stay
            ' local until UpdateBatch.
            .Open(strSQL, ElriDorclsGlobal_definst.ADOGlobalConn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockBatchOptimistic, CommandTypeEnum.adCmdText)
            ' The name is cut to MAX_TEXT_FIELD_LENGTH characters before trimming, so the stored
            ' name can be shorter than 50. For example, "Rollover of " is 12 characters, so a
            ' 45-character year name gives 57 characters and only the first 50 are kept.
            .Fields("Name").Value = asYearName.Substring(0, Math.Min(asYearName.Length, MAX_TEXT_FIELD_LENGTH)).Trim
            TxtFields(0).Text = ElriDor.TranslationHelper.TranslateIfNecessary(.Fields("Name").Value & "")
            ' The Year value becomes a string here and is then converted for the NumericUpDown. A
            ' value outside the control's Minimum and Maximum raises an error, which rolls back
            ' the transaction.
            UpYear.Value = .Fields("Year").Value & ""
            .UpdateBatch()
        End With
        doRollover = True

        ' Commit only after UpdateBatch, so the rename is part of the same transaction as the
        ' recalculation.
        ElriDorclsGlobal_definst.ADOGlobalConn.CommitTrans()
        'UPGRADE_WARNING: Couldn't resolve default property of object ocalculation. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ocalculation = Nothing
        oCalculationIDList = Nothing
        Cursor.Current = sOldCursor
        Exit Function


ErrHandler:
        ElriDorclsGlobal_definst.ADOGlobalConn.RollbackTrans()
        Cursor.Current = Cursors.Default
        ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: DoRollover " & Err.Source, MsgBoxStyle.Critical)
        If Not oRs Is Nothing AndAlso oRs.State <> ADODB.ObjectStateEnum.adStateClosed Then oRs.Close()

        Exit Function
    End Function

End Class
