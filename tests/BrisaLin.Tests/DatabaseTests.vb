''' <summary>
''' The database made from BrisaLin/Database (Schema.sql, Queries.sql, StaticData.sql) through
''' the program's own code: the start's version check and static data load, and one saved query of
''' each job family as its caller runs it.
''' </summary>
Public Class DatabaseTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test runs on its own fresh database copy
    ''' from make-data.sh, opened on the program's global connection.
    ''' </summary>
    Public Sub New()
        OpenNewDatabase()
    End Sub

    <Fact>
    Public Sub MakeData_MakesTheDataFolderTheStartReads()
        ' This second folder is used only to check what make-data.sh writes. The version query
        ' below runs on the database the constructor opened.
        Dim folder As String = MakeDataFolder()

        Assert.True(Directory.Exists(Path.Combine(folder, "BrisaLin", "Grids")))
        Assert.True(File.Exists(Path.Combine(folder, "BrisaLin", "Settings.xml")))
        ' ConnectToDB's version query: the newest row is the version the program needs.
        Dim rs As ADODB.Recordset = Conn().Execute("Select Top 1 * From [Version] Order By ID DESC")
        ' The Version column is compared as text, so it must match minimumDatabaseVersion
        ' character for character.
        Assert.Equal(BasStartup.minimumDatabaseVersion, CStr(rs.Fields("Version").Value))
    End Sub

    <Fact>
    Public Sub LoadStaticData_BuildsTheCalculationDependencies()
        Conn().Execute("qryDeleteDuplicatesInDFY")
        UpgradeSupport.ElriDorclsGlobal_definst.LoadStaticData()

        ' This builds on what LoadStaticData has just loaded, the same order the calculation tests
        ' use in their setup.
        BasDynamicField.BuildDynamicFieldDataStructures()

        ' Total milk solids (2003) = cows milked (2001) x milk solids per cow (2002).
        With BasDynamicField.xDynoFields(BasDynamicField.xMap(2003))
            ' Fields are reached by id through xMap. The formula is kept per calculation type,
            ' here the standard one.
            Assert.Equal("2001*2002", .Calculation(BasDynamicField.EmCalculationType.emStandard))
            Assert.Equal(2, .numDependentFields(BasDynamicField.EmCalculationType.emStandard))
            ' dependentFields is read from index 1. The two ids are sorted first because only
            ' which fields are found is checked, not the order they were stored in.
            Assert.Equal({2001, 2002}, {.dependentFields(BasDynamicField.EmCalculationType.emStandard, 1).Id, .dependentFields(BasDynamicField.EmCalculationType.emStandard, 2).Id}.OrderBy(Function(i) i).ToArray())
        End With
        ' A change of cows milked recalculates the three fields that read it.
        With BasDynamicField.xDynoFields(BasDynamicField.xMap(2001))
            Assert.Equal(3, .numSupportedFields(BasDynamicField.EmCalculationType.emStandard))
        End With
        ' Net cash (7003) is also calculated month by month from receipts and payments.
        Assert.Equal(2, BasDynamicField.xDynoFields(BasDynamicField.xMap(7003)).numDependentFields(BasDynamicField.EmCalculationType.emMonths))
    End Sub

    <Fact>
    Public Sub FetchConstant_ReadsTheFarmsLocaleThroughLocaleGet()
        UpgradeSupport.ElriDorclsGlobal_definst.LoadStaticData()

        ' One constant name gives a value per locale, returned as a string: "11" for NZ and "10.5"
        ' for AU.
        Assert.Equal("11", UpgradeSupport.ElriDorclsGlobal_definst.FetchConstant("PastureMJperKilogramDM", "NZ"))
        Assert.Equal("10.5", UpgradeSupport.ElriDorclsGlobal_definst.FetchConstant("PastureMJperKilogramDM", "AU"))
    End Sub

    <Fact>
    Public Sub SubstituteTokens_UsesTheTokensOfTheOtherStockNames()
        ' The exchange table for this stock pair is loaded before SubstituteTokens uses the same
        ' pair.
        UpgradeSupport.ElriDorclsGlobal_definst.GetTokenExchangeTable("NZ", "Deer", "Goats")

        ' The last argument changes the word put in for <stock>: 4 gives "hinds" and 6 gives
        ' "does".
        Assert.Equal("hinds sold", UpgradeSupport.ElriDorclsGlobal_definst.SubstituteTokens("<stock> sold", "Deer", "Goats", 4))
        Assert.Equal("does sold", UpgradeSupport.ElriDorclsGlobal_definst.SubstituteTokens("<stock> sold", "Deer", "Goats", 6))
    End Sub

    <Fact>
    Public Sub YearGrid_ShowsTheSubCategorysFieldsWithTheYearsValues()
        Dim iYear As Integer = AddDairyYear()
        Conn().Execute("INSERT INTO DynamicFieldYear (YearID, DynamicFieldID, Value) VALUES (" & iYear & ", 2001, '300')")
        ' The year's presence flags and LongAccountsFlag from this row become the query's
        ' positional parameters below.
        Dim yr As ADODB.Recordset = Conn().Execute("Select * From Year_WithLicenseType where [Year].ID =" & iYear)

        ' FrmYear.loadupGridData's call, filtered as PasswordGrid shows one side tab.
        Dim rs As ADODB.Recordset = RunQuery("DynamicFieldNames_GetFast", yr.Fields("DairyPresent"), yr.Fields("SheepPresent"), yr.Fields("BeefPresent"), yr.Fields("OtherPresent"), yr.Fields("Other2Present"), yr.Fields("CropPresent"), iYear, Not yr.Fields("LongAccountsFlag").Value, False)
        ' After the filter, the subcategory's heading row comes first, so MoveNext steps onto the
        ' field row.
        rs.Filter = " [Displayed] = True and SubcategoryID = 20"

        Assert.True(CBool(rs.Fields("Heading").Value))
        rs.MoveNext()
        Assert.Equal(2001, CInt(rs.Fields("DynamicFieldID").Value))
        Assert.Equal("300", CStr(rs.Fields("Value").Value))
        ' Cows milked is typed in, not calculated, so the grid marks it editable.
        Assert.False(CBool(rs.Fields("Calculated").Value))
    End Sub

    <Fact>
    Public Sub YearCopy_CopiesTheYearAndItsValues()
        Dim iYear As Integer = AddDairyYear()
        Conn().Execute("INSERT INTO DynamicFieldYear (YearID, DynamicFieldID, Value) VALUES (" & iYear & ", 2002, '420')")

        ' YearControl's rollover: the Year row, its new id, then its values.
        RunQuery("Year_Copy", iYear, "Rollover", "15-Mar-2026 10:00:00")
        ' Year_Copy's new row is the newest, so Year_MaxID gives its id. That id must be known
        ' before the values can be copied to it.
        Dim iNew As Integer = CInt(RunQuery("Year_MaxID").Fields(0).Value)
        RunQuery("DynamicFieldYear_Copy", iYear, iNew, "15-Mar-2026 10:00:00")

        ' The 2025 year comes back as 2026: the rollover moves the year on by one.
        Assert.Equal(2026, CInt(Conn().Execute("Select * From [Year] Where Id = " & iNew).Fields("Year").Value))
        ' The copied value is read through ClsCalculation, the way the program reads a year's
        ' fields.
        Dim calc As New ClsCalculation
        calc.YearID = iNew
        Assert.Equal("420", calc.DynamicFieldValue(2002))
    End Sub

    <Fact>
    Public Sub StockReconciliation_ShowsTheSectionOfTheMode()
        Dim iYear As Integer = AddDairyYear()

        ' FrmStockReconcil: sub-category, year, mode (200 = sales).
        Dim rs As ADODB.Recordset = RunQuery("StockReconcilation", 1001, iYear, 200)

        ' The sales section opens with its "Sales" heading row.
        Assert.Equal("Sales", CStr(rs.Fields("FieldName").Value))
        Do Until rs.EOF
            ' Every row returned for mode 200 has an order number between 20000 and 29999.
            Assert.InRange(CInt(rs.Fields("DynamicFieldOrder_").Value), 20000, 29999)
            rs.MoveNext()
        Loop
    End Sub

    <Fact>
    Public Sub DeletingAYear_DeletesItsValues()
        Dim iYear As Integer = AddDairyYear()
        Conn().Execute("INSERT INTO DynamicFieldYear (YearID, DynamicFieldID, Value) VALUES (" & iYear & ", 7001, '1200')")
        Conn().Execute("INSERT INTO DynamicFieldYearMonth (DynamicFieldYearID, Month1) VALUES ((SELECT MAX(ID) FROM DynamicFieldYear), 100)")

        ' YearControl's delete.
        Conn().Execute("Delete * From [Year] Where ID = " & CStr(iYear))

        ' Counting whole tables works because this test's database holds only this year's rows.
        ' Deleting the Year row alone empties both tables.
        Assert.Equal(0, CInt(Conn().Execute("SELECT COUNT(*) FROM DynamicFieldYear").Fields(0).Value))
        Assert.Equal(0, CInt(Conn().Execute("SELECT COUNT(*) FROM DynamicFieldYearMonth").Fields(0).Value))
    End Sub

End Class
