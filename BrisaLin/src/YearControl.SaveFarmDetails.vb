' YearControl copies a farm year's details into a ClsCalculation and runs its updates inside one
' transaction on the shared global ADO connection. The climate values come from the farm's
' Location row. The year's values come from the control's mADOrs recordset, marrdata array and
' CboFields combos. New records also get locale constants and CalculationID 10 defaults.
' Locale-dependent formulas are queued, UpdateAll and calculateArea run, and the transaction
' commits. Any error after BeginTrans rolls everything back and is recorded, and the saved cursor
' is restored on every exit path.
Partial Public Class YearControl
	Inherits System.Windows.Forms.UserControl
	'These variables are used to store the data
	'entered in the textboxes on the input form.

    Private Sub saveFarmDetails()

        ' Until the transaction starts, errors go straight to ErrHandler, which only restores the
        ' cursor because there is nothing yet to roll back.
        On Error GoTo ErrHandler
        Dim ADOrs As ADODB.Recordset, strData As String
        Dim rsDefaults As ADOR.Recordset, rsLocale As ADOR.Recordset
        Dim oCursor As System.Windows.Forms.Cursor
        ' Save Cursor and change it to hourglass.
        oCursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'Start Transaction
        On Error GoTo ErrHandlerTransaction
        ' The handler is switched to ErrHandlerTransaction just before this, so from here on any
        ' error rolls back every SaveDynamicFieldData write made in this call.
        ElriDorclsGlobal_definst.ADOGlobalConn.BeginTrans()

        ' Start Calculations
        Dim oCalc As New ClsCalculation

        'Set the Farm ID for the calculation to work on.
        With oCalc
            .YearID = mlYearID
            .LocaleID = msLocaleID
            ADOrs = New ADODB.Recordset
            ' The farm's locationid is matched against the location's name, so the climate fields
            ' are read from the farm's own Location row.
            ADOrs.Open("Select * From Location l Inner Join Farm f on f.locationid= l.name Where f.ID = " & mlFarmID, ElriDorclsGlobal_definst.ADOGlobalConn)
            ' With no matching location row, all twenty climate field writes are skipped and the
            ' rest of the save still runs.
            If Not ADOrs.EOF Then
                .SaveDynamicFieldData(2140, "" & ADOrs.Fields("NoHotDays").Value, True)
                .SaveDynamicFieldData(2139, "" & ADOrs.Fields("EnergyHot").Value, True)
                .SaveDynamicFieldData(2138, "" & ADOrs.Fields("NoColdDays").Value, True)
                .SaveDynamicFieldData(2137, "" & ADOrs.Fields("EnergyCold").Value, True)
                ' Multiplication binds tighter than &, so the product is formed before it becomes
                ' text; NoHotDays = 20 stores "3". The same four location values are written raw
                ' to some IDs and scaled by 0.15 to others.
                .SaveDynamicFieldData(830, "" & ADOrs.Fields("NoHotDays").Value * 0.15, True)
                .SaveDynamicFieldData(826, "" & ADOrs.Fields("EnergyHot").Value * 0.15, True)
                .SaveDynamicFieldData(808, "" & ADOrs.Fields("NoColdDays").Value * 0.15, True)
                .SaveDynamicFieldData(807, "" & ADOrs.Fields("EnergyCold").Value * 0.15, True)
                .SaveDynamicFieldData(2380, "" & ADOrs.Fields("NoHotDays").Value, True)
                .SaveDynamicFieldData(2379, "" & ADOrs.Fields("EnergyHot").Value, True)
                .SaveDynamicFieldData(2378, "" & ADOrs.Fields("NoColdDays").Value, True)
                .SaveDynamicFieldData(2377, "" & ADOrs.Fields("EnergyCold").Value, True)
                .SaveDynamicFieldData(2937, "" & ADOrs.Fields("NoHotDays").Value * 0.15, True)
                .SaveDynamicFieldData(2899, "" & ADOrs.Fields("EnergyHot").Value * 0.15, True)
                .SaveDynamicFieldData(2919, "" & ADOrs.Fields("NoColdDays").Value * 0.15, True)
                .SaveDynamicFieldData(2901, "" & ADOrs.Fields("EnergyCold").Value * 0.15, True)
                .SaveDynamicFieldData(102937, "" & ADOrs.Fields("NoHotDays").Value * 0.15, True)
                .SaveDynamicFieldData(102899, "" & ADOrs.Fields("EnergyHot").Value * 0.15, True)
                .SaveDynamicFieldData(102919, "" & ADOrs.Fields("NoColdDays").Value * 0.15, True)
                .SaveDynamicFieldData(102901, "" & ADOrs.Fields("EnergyCold").Value * 0.15, True)
            End If
            ADOrs.Close()
            ADOrs = Nothing
            ' The first two combo boxes feed fields 307 and 306 as plain text.
            .SaveDynamicFieldData(307, CboFields(0).Text, True)
            .SaveDynamicFieldData(306, CboFields(1).Text, True)
            ' mADOrs must already be open and positioned on the year's row, because its current
            ' row supplies these and all later area values.
            .SaveDynamicFieldData(315, mADOrs.Fields("Franchise").Value & "", True)
            .SaveDynamicFieldData(305, mADOrs.Fields("Consultant").Value & "", True)
            .SaveDynamicFieldData(309, mADOrs.Fields("Year").Value & "", True)
            .SaveDynamicFieldData(310, mADOrs.Fields("Actual").Value & "", True)
            .SaveDynamicFieldData(311, mADOrs.Fields("Description").Value & "", True)

            'if this fails then go directly to the error handler
            'by using this idea it keeps all the error handlers together
            'so everything can be undone when a transaction is reversed.
            .SaveDynamicFieldData(317, marrdata(1), True)
            ' These values are passed without the & "" conversion used above, so the raw field
            ' values go to the calculation.
            .SaveDynamicFieldData(313, mADOrs.Fields("AreaDairyYoung").Value, True)
            .SaveDynamicFieldData(312, mADOrs.Fields("AreaDairy").Value, True)
            .SaveDynamicFieldData(329, mADOrs.Fields("AreaDairyNonEffective").Value, True)
            .SaveDynamicFieldData(304, mADOrs.Fields("AreaSheep").Value, True)
            .SaveDynamicFieldData(318, mADOrs.Fields("AreaSheepNonEffective").Value, True)
            .SaveDynamicFieldData(320, mADOrs.Fields("AreaBeef").Value, True)
            .SaveDynamicFieldData(321, mADOrs.Fields("AreaBeefNonEffective").Value, True)
            .SaveDynamicFieldData(323, mADOrs.Fields("AreaOther").Value, True)
            .SaveDynamicFieldData(324, mADOrs.Fields("AreaOtherNonEffective").Value, True)
            .SaveDynamicFieldData(328, mADOrs.Fields("AreaOtherTypeID").Value, True)
            .SaveDynamicFieldData(100323, mADOrs.Fields("AreaOther2").Value, True)
            .SaveDynamicFieldData(100324, mADOrs.Fields("AreaOther2NOnEffective").Value, True)
            .SaveDynamicFieldData(100328, mADOrs.Fields("AreaOther2TypeID").Value, True)
            .SaveDynamicFieldData(200323, mADOrs.Fields("AreaCrop").Value, True)
            .SaveDynamicFieldData(200324, mADOrs.Fields("AreaCropNonEffective").Value, True)
            .SaveDynamicFieldData(327, mADOrs.Fields("AreaTotal").Value, True)

            'calculated fields stored in marrdata
            .SaveDynamicFieldData(314, marrdata(16), True)
            ' Field 316 combines marrdata entries 16 and 2, while field 314 takes entry 16 alone.
            .SaveDynamicFieldData(316, marrdata(16) + marrdata(2), True)

            ' Each category total is effective plus non-effective area; AreaSheep 40 and
            ' AreaSheepNonEffective 5 give 45.
            .SaveDynamicFieldData(319, mADOrs.Fields("AreaSheep").Value + mADOrs.Fields("AreaSheepNonEffective").Value, True)
            .SaveDynamicFieldData(322, mADOrs.Fields("AreaBeef").Value + mADOrs.Fields("AreaBeefNonEffective").Value, True)
            .SaveDynamicFieldData(325, mADOrs.Fields("AreaOther").Value + mADOrs.Fields("AreaOtherNonEffective").Value, True)
            .SaveDynamicFieldData(100325, mADOrs.Fields("AreaOther2").Value + mADOrs.Fields("AreaOther2NOnEffective").Value, True)
            .SaveDynamicFieldData(200325, mADOrs.Fields("AreaCrop").Value + mADOrs.Fields("AreaCropNonEffective").Value, True)

            ' Sheep, beef, both other areas and crop are counted here, matching the non-effective
            ' total below.
            .SaveDynamicFieldData(326, mADOrs.Fields("AreaSheep").Value + mADOrs.Fields("AreaBeef").Value + mADOrs.Fields("AreaOther").Value + mADOrs.Fields("AreaOther2").Value + mADOrs.Fields("AreaCrop").Value, True)
            ' Dairy areas appear in neither this total nor the one above; only the five sheep,
            ' beef, other, other2 and crop values are summed.
            .SaveDynamicFieldData(6291, mADOrs.Fields("AreaSheepNonEffective").Value + mADOrs.Fields("AreaBeefNonEffective").Value + mADOrs.Fields("AreaOtherNonEffective").Value + mADOrs.Fields("AreaOther2NOnEffective").Value + mADOrs.Fields("AreaCropNonEffective").Value, True)

            ' For new records only, a single locale constant is fetched once and written to four
            ' fields, so all four start with the same value.
            If Mode = ElriDor.ClsGlobal.EmEditMode.emNew Then
                strData = ElriDorclsGlobal_definst.FetchConstant("PastureMJperKilogramDM", msLocaleID)
                .SaveDynamicFieldData(8666, strData, True)
                .SaveDynamicFieldData(8756, strData, True)
                .SaveDynamicFieldData(8850, strData, True)
                .SaveDynamicFieldData(8938, strData, True)
            End If

            If Mode = ElriDor.ClsGlobal.EmEditMode.emNew Then
                rsDefaults = New ADODB.Recordset
                ' Each default is held as an expression in the Description column and is aliased
                ' so it can be read as DefaultValue.
                rsDefaults.Open("Select DynamicFieldID, Description as [DefaultValue] From CalculationDynamicField Where CalculationID=10 ", ElriDorclsGlobal_definst.ADOGlobalConn)
                Do Until rsDefaults.EOF
                    ' Evaluate turns the stored expression into a value for that field ID. The
                    ' field is then registered as a standard calculation with an empty formula
                    ' string.
                    .SaveDynamicFieldData(rsDefaults.Fields("DynamicFieldID").Value, .Evaluate(rsDefaults.Fields("DefaultValue").Value, rsDefaults.Fields("DynamicFieldID").Value), True)
                    .CalculationIDs.Add(rsDefaults.Fields("DynamicFieldID").Value, BasDynamicField.EmCalculationType.emStandard, "")
                    rsDefaults.MoveNext()
                Loop
                rsDefaults.Close()
            End If
            ' This is cleared outside the If, so it also runs when no defaults recordset was
            ' opened.
            rsDefaults = Nothing

            ' instr(...)>0 selects every dynamic field whose formula text mentions Locale. Each
            ' one is queued with its formula so the locale values saved above can feed it.
            rsLocale = ElriDorclsGlobal_definst.ADOGlobalConn.Execute("Select ID, Calculation From DynamicField Where instr([Calculation],'Locale')>0 ")
            Do Until rsLocale.EOF
                .CalculationIDs.Add(rsLocale.Fields(0).Value, BasDynamicField.EmCalculationType.emStandard, rsLocale.Fields(1).Value)
                rsLocale.MoveNext()
            Loop
            rsLocale.Close()
            rsLocale = Nothing

            ' UpdateAll runs only after every value and CalculationIDs entry has been set, so it
            ' sees the full input set.
            .UpdateAll()
        End With
        'calculate the area fields
        calculateArea(oCalc)
        oCalc = Nothing
        ' After the commit, control falls through into ErrHandler, which restores the cursor and
        ' exits without reaching the rollback code.
        ElriDorclsGlobal_definst.ADOGlobalConn.CommitTrans()
' Reached both on success and from errors raised before BeginTrans.
ErrHandler:
        System.Windows.Forms.Cursor.Current = oCursor
        Exit Sub

ErrHandlerTransaction:
        ' Insert code to roll back the transaction,
        ' inform the user, and exit the procedure.
        ElriDorclsGlobal_definst.ADOGlobalConn.RollbackTrans()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' The error's description and source are recorded together with this procedure's name.
        ElriDor.ClsGlobal.RecordError(Err.Description & vbCrLf & "Source: savefarmdetails " & Err.Source, MsgBoxStyle.Critical)
        ' Resuming at ErrHandler restores the cursor saved at entry and leaves the procedure.
        Resume ErrHandler
        Resume Next
    End Sub
End Class
