''' <summary>
''' FrmStockReconcil in its stock reconciliation mode: the grid the StockReconcilation query gives
''' and the totals its own grid formulas work out and save when the sheet opens.
''' </summary>
Public Class StockReconcilTests
    Implements IDisposable

    Private Const SUBCAT As Integer = 1001

    Public Sub New()
        OpenNewDatabase()
        UseProgressControls()
        ' One sheet laid out as the stock reconciliation formulas read it: a row per stock class with
        ' opening number and value (columns 1, 2), reconciled number (3 = 1 + 4 - 5 - 6), purchases
        ' (4), sales (5) and closing number and value (6, 7); then the TOTAL row and the change row.
        Conn().Execute("DELETE FROM DynamicField WHERE SubCategoryID = " & SUBCAT)
        AddRow(10000, 900, {"Dairy Stock Reconciliation"}, True)
        AddRow(10010, 910, {"Class", "Opening", "Value", "Reconciled", "Bought", "Sold", "Closing", "Value"}, True)
        AddRow(10020, 920, {"Cows", "", "", "", "", "", "", ""}, False)
        AddRow(10030, 930, {"Heifers", "", "", "", "", "", "", ""}, False)
        AddRow(10040, 940, {"TOTAL", "", "", "", "", "", "", ""}, False)
        AddRow(10050, 950, {"", "", "", "Change between years", "", "", "", ""}, False)
        UpgradeSupport.ElriDorclsGlobal_definst.LoadStaticData()
        BasDynamicField.BuildDynamicFieldDataStructures()
    End Sub

    ''' <summary>One grid row: cell n is field iFirstId + n; column 0 and headings are text.</summary>
    Private Sub AddRow(ByVal iOrder As Integer, ByVal iFirstId As Integer, ByVal asCells() As String, ByVal bHeading As Boolean)
        For i As Integer = 0 To asCells.Length - 1
            Dim bText As Boolean = bHeading Or i = 0 Or asCells(i) <> ""
            Dim bCalculated As Boolean = bText Or iOrder >= 10040 Or i = 3
            Conn().Execute("INSERT INTO DynamicField (ID, SubCategoryID, FieldName, DynamicFieldOrder_, DataType, StockTypeID, Heading, Calculated, Displayed, CalculationID) VALUES (" &
                           (iFirstId + i) & ", " & SUBCAT & ", '" & asCells(i) & "', " & iOrder & ", '" & If(bText, "StringStockRec", "IntegerStockRec") & "', 1, " &
                           If(bHeading, 1, 0) & ", " & If(bCalculated, 1, 0) & ", 1, 0)")
        Next
    End Sub

    <Fact>
    Public Sub StockRec_TotalsTheClassesAndSavesTheTotals()
        Dim iYear As Integer = AddDairyYear()
        ' Cows: 100 opening, 20 bought, 10 sold, 105 closing; heifers: 40 opening, 5 sold, 30 closing.
        Dim values As New Dictionary(Of Integer, String) From {{921, "100"}, {924, "20"}, {925, "10"}, {926, "105"}, {931, "40"}, {935, "5"}, {936, "30"}}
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
            ' Reconciled = opening + bought - sold - closing: cows 100 + 20 - 10 - 105 = 5, heifers 40 - 5 - 30 = 5.
            Assert.Equal(140.0, .get_ValueMatrixFixed(iTotal, 1))
            Assert.Equal(10.0, .get_ValueMatrixFixed(iTotal, 3))
            Assert.Equal(135.0, .get_ValueMatrixFixed(iTotal, 6))
        End With
        ' The totals are saved as the year's values of the TOTAL row's fields.
        Assert.Equal(140.0, Val(StoredValue(iYear, 941)))
        Assert.Equal(10.0, Val(StoredValue(iYear, 943)))
        frm.Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseDatabase()
    End Sub

End Class
