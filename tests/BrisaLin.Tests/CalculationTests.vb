''' <summary>
''' ClsCalculation: the formula evaluator (getToken and the evalExp levels) and the dependency
''' order of DoCalculation, on a year of the database made by make-data.sh.
''' </summary>
Public Class CalculationTests
    Implements IDisposable

    Private ReadOnly miYear As Integer

    Public Sub New()
        OpenNewDatabase()
        UseProgressControls()
        UpgradeSupport.ElriDorclsGlobal_definst.LoadStaticData()
        BasDynamicField.BuildDynamicFieldDataStructures()
        miYear = AddDairyYear()
        SetValue(miYear, 2001, "300")
        SetValue(miYear, 2002, "420")
        SetValue(miYear, 2005, "7.5")
    End Sub

    <Theory>
    <InlineData("<2>+<3>*<4>", 14)>
    <InlineData("(<2>+<3>)*<4>", 20)>
    <InlineData("<20>-<8>-<2>", 10)>
    <InlineData("<2>*<3>^<2>", 18)>
    <InlineData("-<2>^<2>", -4)>
    <InlineData(" <10> / ( <4> - <2> ) ", 5)>
    <InlineData("<5>/<0>", 0)>
    Public Sub Evaluate_KeepsPrecedenceAndParentheses(ByVal sFormula As String, ByVal dExpected As Double)
        Dim calc As New ClsCalculation
        calc.YearID = miYear

        Assert.Equal(dExpected, calc.EvaluateToDouble(sFormula, 0))
    End Sub

    <Fact>
    Public Sub Evaluate_ReadsAWholeNumberAsTheFieldsValue()
        Dim calc As New ClsCalculation
        calc.YearID = miYear

        ' Total milk solids = cows milked (2001) x milk solids per cow (2002); <2> is the constant 2.
        Assert.Equal(126000.0, calc.EvaluateToDouble("2001*2002", 2003))
        Assert.Equal(1140.0, calc.EvaluateToDouble("2001+2002*<2>", 0))
        Assert.Equal(360.0, calc.EvaluateToDouble("(2001+2002)/<2>", 0))
    End Sub

    <Fact>
    Public Sub EvaluateCalculation_TakesTypedNumbersAsConstants()
        Dim calc As New ClsCalculation
        calc.YearID = miYear

        ' A typed "=2001*2" multiplies the number 2001, not field 2001.
        Assert.Equal("4002", calc.EvaluateCalculation("2001*2"))
    End Sub

    <Fact>
    Public Sub DoCalculation_CalculatesAFieldAfterTheFieldsItReads()
        Dim calc As New ClsCalculation
        calc.YearID = miYear
        calc.LocaleID = "NZ"
        ' Milk revenue (2006 = 2003*2005) is queued before total milk solids (2003 = 2001*2002)
        ' that it reads; total income (2103) reads milk revenue through 2101.
        calc.CalculationIDs.Add(2006, BasDynamicField.EmCalculationType.emStandard, "2003*2005")
        calc.CalculationIDs.Add(2003, BasDynamicField.EmCalculationType.emStandard, "2001*2002")

        Assert.True(calc.DoCalculation(False))

        Dim check As New ClsCalculation
        check.YearID = miYear
        Assert.Equal(126000.0, check.DynamicFieldValueAsDouble(2003))
        Assert.Equal(945000.0, check.DynamicFieldValueAsDouble(2006))
        Assert.Equal(945000.0, check.DynamicFieldValueAsDouble(2103))
        ' Written to the database, not only to the open recordset.
        Assert.Equal("945000", CStr(Conn().Execute("SELECT Value FROM DynamicFieldYear WHERE YearID = " & miYear & " AND DynamicFieldID = 2006").Fields(0).Value))
    End Sub

    <Fact>
    Public Sub EvaluateMonth_ReadsTheFieldsMonthValue()
        ' Receipts of 1200 for the year with no month record are spread evenly: 100 a month.
        SetValue(miYear, 7001, "1200")
        SetValue(miYear, 7002, "600")
        Dim calc As New ClsCalculation
        calc.YearID = miYear

        Assert.Equal(50.0, Val(calc.EvaluateMonth("7001-7002", 7003, 3)))
    End Sub

    <Fact>
    Public Sub RunAllCalculations_CalculatesEveryFormulaOfTheYear()
        ' FrmYear's Run All Calcs.
        BasIMportAndStockRec.RunAllCalculations(miYear, "NZ", True, False, False, False, False, False, False)

        Assert.Equal("126000", StoredValue(miYear, 2003))
        Assert.Equal(945000.0, Val(StoredValue(miYear, 2006)))
        Assert.Equal(945000.0, Val(StoredValue(miYear, 2103)))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseDatabase()
    End Sub

End Class
