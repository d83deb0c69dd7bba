''' <summary>
''' FrmStockReconcil in its stock reconciliation mode on the shipped Dairy Stock Rec sheet: a row per
''' stock class with opening number and value (columns 1, 2), difference (3 = 1 + 4 - 5 - 6), bought
''' (4), sold (5) and closing number and value (6, 7), then the TOTAL row (fields 5051-5057).
''' </summary>
Public Class StockReconcilTests
    Implements IDisposable

    Private Const SUBCAT As Integer = 1001

    Public Sub New()
        OpenNewDatabase()
        UseProgressControls()
    End Sub

    <Fact>
    Public Sub StockRec_TotalsTheClassesAndSavesTheTotals()
        UpgradeSupport.ElriDorclsGlobal_definst.LoadStaticData()
        BasDynamicField.BuildDynamicFieldDataStructures()
        Dim iYear As Integer = AddDairyYear()
        ' Cows: 100 opening, 20 bought, 10 sold, 105 closing; heifers: 40 opening, 5 sold, 30 closing.
        Dim values As New Dictionary(Of Integer, String) From {{5031, "100"}, {5034, "20"}, {5035, "10"}, {5036, "105"}, {5041, "40"}, {5045, "5"}, {5046, "30"}}
        For Each pair As KeyValuePair(Of Integer, String) In values
            SetValue(iYear, pair.Key, pair.Value)
        Next

        Dim frm As New FrmStockReconcil
        With frm
            .YearID = iYear
            .LocaleID = "NZ"
            .DairyPresent = True
            .SubCategoryID = SUBCAT
            .Mode = FrmStockReconcil.EnumMode.emodStockRec
            .Show()
            System.Windows.Forms.Application.DoEvents()
        End With

        With frm.VsFlexStockRec
            Dim iTotal As Integer = Enumerable.Range(0, .Rows).First(Function(r) .TextMatrix(r, 0) = "TOTAL")
            ' Difference = opening + bought - sold - closing: cows 100 + 20 - 10 - 105 = 5, heifers 40 - 5 - 30 = 5.
            Assert.Equal(140.0, .get_ValueMatrixFixed(iTotal, 1))
            Assert.Equal(10.0, .get_ValueMatrixFixed(iTotal, 3))
            Assert.Equal(135.0, .get_ValueMatrixFixed(iTotal, 6))
        End With
        ' The totals are saved as the year's values of the TOTAL row's fields.
        Assert.Equal(140.0, Val(StoredValue(iYear, 5051)))
        Assert.Equal(10.0, Val(StoredValue(iYear, 5053)))
        frm.Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseDatabase()
    End Sub

End Class
