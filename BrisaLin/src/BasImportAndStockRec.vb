''' <summary>
''' Imports spreadsheet data into the Year table and then recomputes the dependent values.
''' DoImportQueries reopens the shared global connection and reloads static data. It then runs the
''' import stored procedures inside one transaction and, once that commits, hands off to
''' RunAllCalculations. RunAllCalculations reads every DynamicField row with a calculation, runs the
''' standard and "Immed:" calculations through one ClsCalculation, and then drives FrmStockReconcil
''' through StockrecOpen for each selected stock subcategory and, if asked, the fertiliser screens.
''' DoCalulationDrops separately evaluates the CalculationDynamicField rows of one subcategory and
''' recalculates them in its own transaction.
''' </summary>
Module BasIMportAndStockRec


    ''' <summary>
    ''' Subcategory ID that makes StockrecOpen map indexes 0 to 3 to the fertiliser modes instead of
    ''' the stock modes; RunAllCalculations passes it when bFertRec is set.
    ''' </summary>
    Public Const FERT_SUBCATID As Integer = 2360

    ''' <summary>
    ''' Runs the import procedures for one year and then the calculations; the function never
    ''' assigns its own result, so callers cannot rely on the returned Boolean.
    ''' </summary>
    Public Function DoImportQueries(ByVal iYearId As Integer, ByVal sLocaleId As String, ByVal bDairy As Boolean, ByVal bSheep As Boolean, ByVal bBeef As Boolean, ByVal bOther As Boolean, ByVal bOther2 As Boolean, ByVal bCrop As Boolean, ByVal bStockRec As Boolean, Optional ByVal bRolloverImport As Boolean = True, Optional ByVal bFertRec As Boolean = False, Optional ByVal bRedoForImmed As Boolean = False) As Boolean
    Dim oCmd As New ADODB.Command

    On Error GoTo AddError

    ' The connection is closed and reopened, and static data is unloaded and reloaded, before
    ' anything is imported, so the procedures and later calculations start from a fresh connection
    ' and freshly loaded data.
    With ElriDorclsGlobal_definst.ADOGlobalConn
        .Close()
        .Open()
        ElriDorclsGlobal_definst.UnloadStaticData()
        ElriDorclsGlobal_definst.LoadStaticData()
    End With

    With oCmd
        .ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
        ' All the import procedures run in one transaction on the shared connection, so a failure
        ' in any of them reaches AddError and rolls back the whole import.
        .ActiveConnection.BeginTrans()

        If bRolloverImport = False Then
        .CommandText = "ImportedDataUPDATE"
        Else 'bRollvoerImport
        .CommandText = "ImportedDataRolloverUPDATE"
        End If 'bRollvoerImport

            ' The parameter is appended only once and stays in the command's Parameters
            ' collection, so each later procedure run through oCmd also receives P_YearID.
            .Parameters.Append(.CreateParameter("P_YearID", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, iYearId))
            .Execute(, , ADODB.ExecuteOptionEnum.adExecuteNoRecords + ADODB.CommandTypeEnum.adCmdStoredProc)

            ' The two "Blanks" procedures run only for a rollover import, after the rollover
            ' update and before the insert.
            If bRolloverImport = True Then

                .CommandText = "ImportedDataRolloverUPDATEBlanks_I"
                .Execute(, , ADODB.ExecuteOptionEnum.adExecuteNoRecords + ADODB.CommandTypeEnum.adCmdStoredProc)

                .CommandText = "ImportedDataRolloverUPDATEBlanks_II"
                .Execute(, , ADODB.ExecuteOptionEnum.adExecuteNoRecords + ADODB.CommandTypeEnum.adCmdStoredProc)

            End If 'bRolloverImport

            .CommandText = "ImportedDataINSERT"
            .Execute(, , ADODB.ExecuteOptionEnum.adExecuteNoRecords + ADODB.CommandTypeEnum.adCmdStoredProc)
            .CommandText = "Year_UpdateModified"
            .Execute()
            ' The commit happens before RunAllCalculations, so the calculations run outside this
            ' transaction and a calculation error does not undo the import.
            .ActiveConnection.CommitTrans()

        End With

        ' Calculations are skipped only when DebugMode and Reserved are both set; then only the
        ' "No Calcs Run" message appears.
        If Not (ElriDorclsGlobal_definst.Settings.DebugMode And ElriDorclsGlobal_definst.Settings.Reserved) Then

            ' The success message appears only when the calculations return True and bRedoForImmed
            ' was requested; otherwise a successful run is silent.
            If RunAllCalculations(iYearId, sLocaleId, bDairy, bSheep, bBeef, bOther, bOther2, bCrop, bStockRec, bFertRec, bRedoForImmed) And bRedoForImmed Then
                MessageBox.Show(ElriDor.TranslationHelper.TranslateIfNecessary("The spreadsheet has been imported into the Year table sucessfully."), Application.ProductName)
            End If
        Else
            MessageBox.Show(ElriDor.TranslationHelper.TranslateIfNecessary("The spreadsheet has been imported into the Year table sucessfully. No Calcs Run."), Application.ProductName)
        End If

        Exit Function

AddError:

        Call ElriDor.ClsGlobal.RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & ": DoImportQueries: " & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        ' Resume Next keeps a failing rollback from raising again, for example when the error
        ' happened after the commit or before BeginTrans.
        On Error Resume Next
        Call ElriDorclsGlobal_definst.ADOGlobalConn.RollbackTrans()
        Exit Function

    End Function

    ''' <summary>
    ''' Returns True only when at least one calculation row was found and every pass finished; an
    ''' empty query result or any error returns False. sSql is ByRef, so a caller-supplied query
    ''' comes back with any appended filter.
    ''' </summary>
    Public Function RunAllCalculations(ByVal lYearId As Integer, ByVal sLocaleId As String, ByVal bDairy As Boolean, ByVal bSheep As Boolean, ByVal bBeef As Boolean, ByVal bOther As Boolean, ByVal bOther2 As Boolean, ByVal bCrop As Boolean, ByVal bStockRec As Boolean, Optional ByVal bFertRec As Boolean = False, Optional ByVal bSecondPassForImmed As Boolean = False, Optional ByRef sSql As String = "") As Boolean
        Dim bReturn As Boolean = False
        'Purpose: Runs all the calculations for all of the grids

        Dim iCounter As Integer
        Dim sCalculation As String = ""
        Dim lCalculationId As String = ""
        Dim CalculationIDs As ClsCalculationIDS
        Dim CalculationIDsImmed As ClsCalculationIDS
        Dim oCalc As ClsCalculation 'CalculationObject
        Dim sCalcStr As String = ""

        Dim iSubCategory As Integer
        Dim sImmediate As String = ""
        Dim oImmed As ADODB.Recordset = Nothing


        On Error GoTo RunAllCalculations_Error

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ElriDorclsGlobal_definst.StatusBar.Items(0).Text = ElriDor.TranslationHelper.TranslateIfNecessary("Pass 1 of 3: Collecting standard grid calculations...")
        ElriDorclsGlobal_definst.StatusBar.Refresh()

        ' With no query supplied, every DynamicField with a non-empty calculation is selected, and
        ' StockRec data types are excluded unless bStockRec is set.
        If sSql = "" Then
            sSql = "Select ID, calculation From DynamicField WHERE calculation>''"
            If bStockRec = False Then
                sSql = sSql & " and InStr(DataType, ""StockRec"")=0 "
            End If
        End If
        ' On the second pass only calculations containing "Immed:" are kept, whether the query was
        ' built here or passed in.
        If bSecondPassForImmed Then
            sSql = sSql & " and instr(Calculation, 'Immed:')>0 "
        End If

        Dim oCalcRs As ADODB.Recordset = ElriDorclsGlobal_definst.ADOGlobalConn.Execute(sSql)

        With oCalcRs
            If .EOF Then

            Else
                .MoveFirst()

                CalculationIDs = New ClsCalculationIDS()
                CalculationIDsImmed = New ClsCalculationIDS()

                ' The maximum starts 10000 above the record count and is raised again inside the
                ' loop whenever the counter overtakes it, so setting Value never exceeds Maximum.
                ElriDorclsGlobal_definst.ProgressBar.Maximum = (.RecordCount + 10000)

                oCalc = New ClsCalculation()
                With oCalc
                    .YearID = lYearId
                    .LocaleID = sLocaleId
                End With

                iCounter = 0
                While Not .EOF

                    iCounter = iCounter + 1

                    ' The bar is updated every tenth row only; for example, at row 20 Value
                    ' becomes 20.
                    If iCounter Mod 10 = 0 Then
                        If ElriDorclsGlobal_definst.ProgressBar.Maximum < iCounter Then
                            ElriDorclsGlobal_definst.ProgressBar.Maximum = (iCounter + 10000)
                        End If
                        ElriDorclsGlobal_definst.ProgressBar.Value = iCounter
                    End If

                    lCalculationId = .Fields("ID").Value
                    sCalculation = .Fields("Calculation").Value & ""
                    ' Plain calculations are queued by ID for the standard pass, while "Immed:"
                    ' ones have their calculation text extracted and are run at once through
                    ' DoImmediateCalcs on the same oCalc.
                    If Not sCalculation.Contains("Immed:") Then
                        CalculationIDs.Add(lCalculationId, EmCalculationType.emStandard, sCalculation)
                    Else
                        Call GetCalculationStrs(sCalculation, sCalcStr)
                        If sCalcStr > "" Then
                            Call DoImmediateCalcs(oCalc, sCalcStr, EmCalculationType.emStandard, lCalculationId)
                        End If

                    End If


                    .MoveNext()

                End While 'not eof
                ElriDorclsGlobal_definst.ProgressBar.Value = ElriDorclsGlobal_definst.ProgressBar.Maximum
                ElriDorclsGlobal_definst.ProgressBar.Refresh()

                ' The recordset is closed here on the success path; the cleanup label checks its
                ' state before closing so that it is not closed twice.
                .Filter = ""
                .Close()
                oCalcRs = Nothing


                ElriDorclsGlobal_definst.StatusBar.Items(0).Text = ElriDor.TranslationHelper.TranslateIfNecessary("Now running standard grid calculations...")
                ElriDorclsGlobal_definst.StatusBar.Refresh()
                ElriDorclsGlobal_definst.ProgressBar.Value = 0
                ElriDorclsGlobal_definst.ProgressBar.Maximum = CalculationIDs.Count + 1 '1


                ' The order is fixed: the immediate list with DoCalculation(True), then the queued
                ' standard IDs with False, and finally calculation 483 on its own, built from its
                ' own calculation string.
                With oCalc
                    .CalculationIDs = CalculationIDsImmed
                    .DoCalculation(True)

                    .CalculationIDs = CalculationIDs
                    .DoCalculation(False)

                    .CalculationIDs = New ClsCalculationIDS()
                    .CalculationIDs.Add(483, EmCalculationType.emStandard, .CalculationString(483, EmCalculationType.emStandard))
                    .DoCalculation(True)
                End With

                oCalc = Nothing
                CalculationIDs = Nothing

                'get the subcategories of type stock rec, sales etc

                If bStockRec Then

                    ' Builds an OR group of stock types. For example, with bDairy and bBeef set it
                    ' becomes " and ( StockTypeID = 1 or  StockTypeID = 3", and the query below
                    ' adds the closing bracket.
                    If bDairy Then
                        sImmediate = " and ( StockTypeID = 1"
                    End If
                    If bSheep Then
                        sImmediate = sImmediate & If(sImmediate > "", " or ", "and (") & " StockTypeID = 2"
                    End If
                    If bBeef Then
                        sImmediate = sImmediate & If(sImmediate > "", " or ", "and (") & " StockTypeID = 3"
                    End If
                    If bOther Then
                        sImmediate = sImmediate & If(sImmediate > "", " or ", "and (") & " StockTypeID = 4"
                    End If
                    If bOther2 Then
                        sImmediate = sImmediate & If(sImmediate > "", " or ", "and (") & " StockTypeID = 6"
                    End If
                    If bCrop Then
                        sImmediate = sImmediate & If(sImmediate > "", " or ", "and (") & " StockTypeID = 7"
                    End If


                    oImmed = New ADODB.Recordset()
                    ' Category 100 rows are the stock subcategories; each row's ID is passed to
                    ' StockrecOpen below.
                    oImmed.Open("Select * From DynamicFieldSubcategory where CategoryId = 100 " & sImmediate & ")", ElriDorclsGlobal_definst.ADOGlobalConn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockBatchOptimistic)


                    While Not oImmed.EOF


                        ' Indexes 0 to 3 open the stock rec, sales, purchases and
                        ' reproduction/deaths modes. After the loop iSubCategory is 4, which the
                        ' wool/fibre call below passes to select emodWoolFibre, only for rows of
                        ' stock type 2, 4 or 6.
                        For iSubCategory = 0 To 3 'iterate through stock rec, sales, purchases, reprod and deaths
                            'open screen For iSubCategory

                            StockrecOpen(lYearId, sLocaleId, bDairy, bSheep, bBeef, bOther, bOther2, bCrop, iSubCategory, oImmed.Fields("ID").Value)

                        Next iSubCategory

                        'if sheep, other or other 2 then do wool/fibre
                        If (bSheep Or bOther Or bOther2) And (oImmed.Fields("StockTypeID").Value = 2 Or oImmed.Fields("StockTypeID").Value = 4 Or oImmed.Fields("StockTypeID").Value = 6) Then
                            'open screen For iSubCategory

                            StockrecOpen(lYearId, sLocaleId, bDairy, bSheep, bBeef, bOther, bOther2, bCrop, iSubCategory, oImmed.Fields("ID").Value)

                        End If
                        oImmed.MoveNext()
                    End While
                    oImmed.Close()
                    oImmed = Nothing
                End If

                ' The fertiliser screens run only on a first pass, with indexes 0 to 3 and
                ' FERT_SUBCATID.
                If Not bSecondPassForImmed Then
                    If bFertRec Then

                        For iSubCategory = 0 To 3 'iterate through stock rec, sales, purchases, reprod and deaths
                            'open screen For iSubCategory

                            StockrecOpen(lYearId, sLocaleId, bDairy, bSheep, bBeef, bOther, bOther2, bCrop, iSubCategory, FERT_SUBCATID)

                        Next iSubCategory

                    End If 'bFertRec

                End If 'bSecondPassForImmed

                bReturn = True

            End If
        End With

' Both success and the error handler end here, so open recordsets are closed, the status text is
' set and the cursor is reset on either path.
RunAllCalafterCalc:

        If oCalcRs IsNot Nothing AndAlso oCalcRs.State = ADODB.ObjectStateEnum.adStateOpen Then oCalcRs.Close()
        If oImmed IsNot Nothing AndAlso oImmed.State = ADODB.ObjectStateEnum.adStateOpen Then oImmed.Close()

        ElriDorclsGlobal_definst.StatusBar.Items(0).Text = ElriDor.TranslationHelper.TranslateIfNecessary("Finished running all the calculations.")
        ElriDorclsGlobal_definst.StatusBar.Refresh()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        RunAllCalculations = bReturn
        Exit Function

' The error is recorded and the result is forced to False, and control then jumps to the shared
' cleanup rather than resuming.
RunAllCalculations_Error:

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & ".RunAllCalculations" & vbCr & "Line Number: " & Erl(), MsgBoxStyle.Critical)
        bReturn = False
        GoTo RunAllCalafterCalc
        Resume Next

    End Function

    ''' <summary>
    ''' Creates one FrmStockReconcil in auto-import mode for one subcategory and one index, shows it
    ''' and closes it before returning, so each call handles exactly one mode.
    ''' </summary>
    Public Sub StockrecOpen(ByVal iYearId As Integer, ByVal sLocaleId As String, ByVal bDairy As Boolean, ByVal bSheep As Boolean, ByVal bBeef As Boolean, ByVal bOther As Boolean, ByVal bOther2 As Boolean, ByVal bCrop As Boolean, ByVal index As Integer, ByVal iSubcategory As Integer)


        Dim temp As FrmStockReconcil
        temp = New FrmStockReconcil()

        'satisfy the expectations of the show_ method
        temp.BeefPresent = bBeef
        temp.SheepPresent = bSheep
        temp.DairyPresent = bDairy
        temp.OtherPresent = bOther
        temp.Other2Present = bOther2
        temp.CropPresent = bCrop
        temp.YearID = iYearId
        temp.Locked = False
        temp.LocaleID = sLocaleId
        temp.Other2Name = ""
        temp.OtherName = ""

        ' The fertiliser subcategory maps 0 to 3 to nutrient balance, applied, imported feed and
        ' exported feed. Other indexes match no Case and leave Mode at the form's default.
        If iSubcategory = FERT_SUBCATID Then

            Select Case index
                Case 0
                    temp.Mode = FrmStockReconcil.EnumMode.eModFertNutBalance
                Case 1
                    temp.Mode = FrmStockReconcil.EnumMode.eModFertApplied
                Case 2
                    temp.Mode = FrmStockReconcil.EnumMode.eModFertImportedFeed
                Case 3
                    temp.Mode = FrmStockReconcil.EnumMode.eModFertExportedFeed
            End Select
        Else

            ' Indexes 0 to 4 map to stock rec, sales, purchases, reproduction/deaths and
            ' wool/fibre; index 4 is reached only through the post-loop call in
            ' RunAllCalculations.
            Select Case index
                Case 0
                    temp.Mode = FrmStockReconcil.EnumMode.emodStockRec
                Case 1
                    temp.Mode = FrmStockReconcil.EnumMode.emodSales
                Case 2
                    temp.Mode = FrmStockReconcil.EnumMode.emodPurchases
                Case 3
                    temp.Mode = FrmStockReconcil.EnumMode.eModReprodAndDeaths
                Case 4
                    temp.Mode = FrmStockReconcil.EnumMode.emodWoolFibre
            End Select
        End If

        ' Operating mode and subcategory are set last, after the presence flags and Mode, and just
        ' before Show.
        temp.OperatingMode = FrmStockReconcil.EnumOperatingMode.emAutoForImports
        temp.SubCategoryID = iSubcategory

        temp.Show() 'pass control to the screen

        temp.Close()

        temp = Nothing

    End Sub

    ''' <summary>
    ''' Evaluates every CalculationDynamicField row whose calculationID equals iSubCategoryId, saves
    ''' each result, then recalculates the fields that depend on them. It returns True on commit; on
    ''' error it rolls back and returns False. eMode is not read.
    ''' </summary>
    Public Function DoCalulationDrops(ByVal iYearId As Integer, ByVal sLocaleId As String, ByVal iSubCategoryId As Integer, ByVal eMode As FrmStockReconcil.EnumMode) As Boolean


        On Error GoTo AddError

        Dim bReturn As Boolean = False '

        ' The transaction starts before any work, so the saved values and the recalculation commit
        ' or roll back together.
        ElriDorclsGlobal_definst.ADOGlobalConn.BeginTrans()

        Dim lDynamicFieldId As Integer
        Dim dValue As Double
        Dim oCalc As ClsCalculation
        Dim CalculationIDs As ClsCalculationIDS
        Dim oCalcDrops As ADODB.Recordset
        Dim cmdstmt As ADODB.Command

        Dim mouseCurrent As System.Windows.Forms.Cursor

        mouseCurrent = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'recalculate the values in the cells using this grid

        oCalc = New ClsCalculation()
        With oCalc
            .YearID = iYearId
            .LocaleID = sLocaleId
        End With

        CalculationIDs = New ClsCalculationIDS()

        cmdstmt = New ADODB.Command
        With cmdstmt
            .ActiveConnection = ElriDorclsGlobal_definst.ADOGlobalConn
            .CommandText = "Select * From CalculationDynamicField Where calculationID = " & iSubCategoryId

            oCalcDrops = .Execute()
        End With

        While Not oCalcDrops.EOF

            ' Each row's Description is evaluated as an expression for its DynamicFieldID, and the
            ' double result is saved to that field. The field ID is then queued with an empty
            ' calculation string for the recalculation below.
            lDynamicFieldId = Val(oCalcDrops.Fields("DynamicFieldID").Value)
            dValue = oCalc.EvaluateToDouble(oCalcDrops.Fields("Description").Value, lDynamicFieldId)

            oCalc.SaveDynamicFieldData(lDynamicFieldId, dValue, True)
            CalculationIDs.Add(lDynamicFieldId, EmCalculationType.emStandard, "")
            oCalcDrops.MoveNext()
        End While
        oCalcDrops.Close()
        oCalcDrops = Nothing
        cmdstmt = Nothing

        ' The recalculation runs over all field IDs saved in the loop; if no rows matched, the
        ' list is empty.
        oCalc.CalculationIDs = CalculationIDs
        oCalc.DoCalculation(False)
        bReturn = True

        ElriDorclsGlobal_definst.ADOGlobalConn.CommitTrans()

        oCalc = Nothing
        CalculationIDs = Nothing

        System.Windows.Forms.Cursor.Current = mouseCurrent
        DoCalulationDrops = bReturn
        Exit Function


' On failure the transaction is rolled back and the cursor is set to Default rather than the
' cursor saved at entry.
AddError:

        ElriDorclsGlobal_definst.ADOGlobalConn.RollbackTrans()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Call ElriDor.ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: DoCalulationDrops " & Err.Source, MsgBoxStyle.Critical)
        Exit Function

    End Function
End Module
