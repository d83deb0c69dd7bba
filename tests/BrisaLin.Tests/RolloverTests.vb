''' <summary>
''' FrmRollover, the scaler YearControl offers after a rollover: OK scales the fields listed after
''' "!" in a row's heading format by that row's percentage increase.
''' </summary>
Public Class RolloverTests
    Implements IDisposable

    Public Sub New()
        OpenNewDatabase()
        UseProgressControls()
        UpgradeSupport.ElriDorclsGlobal_definst.LoadStaticData()
        BasDynamicField.BuildDynamicFieldDataStructures()
    End Sub

    <Fact>
    Public Sub Ok_ScalesTheListedFieldsByTheRowsIncrease()
        Dim iOld As Integer = AddDairyYear()
        SetValue(iOld, 312, "100")
        SetValue(iOld, 2001, "300")
        SetValue(iOld, 2003, "126000")
        SetValue(iOld, 3101, "50")
        ' Total milk solids (2003) follows the cows milked row (2001) of the dairy tab.
        Conn().Execute("UPDATE CalculationDynamicField SET Constant = 'IP!2003' WHERE CalculationID = 1378 AND DynamicFieldID = 2001")
        ' YearControl's rollover: the new year and its copied values; then 10% more cows.
        Dim iNew As Integer = CopyYear(iOld)
        Conn().Execute("UPDATE DynamicFieldYear SET Value = '330' WHERE YearID = " & iNew & " AND DynamicFieldID = 2001")

        Dim frm As FrmRollover = PressOk(iOld, iNew, False)

        Assert.False(frm.Cancelled)
        Assert.Equal(138600.0, Val(StoredValue(iNew, 2003)))
        ' The old year and the stock types not present are left as they were.
        Assert.Equal("126000", StoredValue(iOld, 2003))
        Assert.Equal("50", StoredValue(iNew, 3101))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Ok_FarmWithDairySheepAndBeef_ScalesEveryStockTypeWithNoErrorBox()
        ' A beef stock number the grid does not set itself, scaled by the beef tab's stock increase.
        Conn().Execute("INSERT INTO DynamicField (ID, SubCategoryID, FieldName, DataType, StockTypeID) VALUES (4105, 41, 'Stock bought', 'IntegerStockNo', 3)")
        Dim iOld As Integer = AddDairyYear()
        SetValue(iOld, 2001, "300")
        SetValue(iOld, 3101, "200")
        SetValue(iOld, 4101, "80")
        SetValue(iOld, 4105, "50")
        Dim iNew As Integer = CopyYear(iOld)
        ' 10% more beef sold.
        Conn().Execute("UPDATE DynamicFieldYear SET Value = '88' WHERE YearID = " & iNew & " AND DynamicFieldID = 4101")
        Dim messages As New List(Of String)

        Dim frm As FrmRollover
        Using AnswerMessageBoxes(messages, Function(caption) DialogResult.OK)
            frm = PressOk(iOld, iNew, True)
        End Using

        Assert.Empty(messages)
        Assert.False(frm.Cancelled)
        Assert.Equal(55.0, Val(StoredValue(iNew, 4105)))
        frm.Dispose()
    End Sub

    ''' <summary>YearControl's rollover copy: the new year with the old year's values.</summary>
    Private Shared Function CopyYear(ByVal iOld As Integer) As Integer
        RunQuery("Year_Copy", iOld, "Rollover", "15-Mar-2026 10:00:00")
        Dim iNew As Integer = CInt(RunQuery("Year_MaxID").Fields(0).Value)
        RunQuery("DynamicFieldYear_Copy", iOld, iNew, "15-Mar-2026 10:00:00")
        Return iNew
    End Function

    ''' <summary>The scaler on a dairy farm (with sheep and beef or not), OK pressed.</summary>
    Private Shared Function PressOk(ByVal iOld As Integer, ByVal iNew As Integer, ByVal bSheepAndBeef As Boolean) As FrmRollover
        Dim frm As New FrmRollover
        With frm
            .OldYearID = iOld
            .NewYearID = iNew
            .DairyPresent = True
            .SheepPresent = bSheepAndBeef
            .BeefPresent = bSheepAndBeef
            .LocaleID = "NZ"
            .OtherName = ""
            .Other2Name = ""
            .LoadRecord()
            .Show()
            System.Windows.Forms.Application.DoEvents()
            .CmdOK.PerformClick()
        End With
        Return frm
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseDatabase()
    End Sub

End Class
