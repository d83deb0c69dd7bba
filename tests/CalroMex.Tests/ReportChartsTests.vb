Imports C1.C1Preview
Imports C1.Win.C1FlexGrid.Classic
Imports CalroMex

Public Class ReportChartsTests
    Implements IClassFixture(Of GlobalFixture)

    ''' <summary>
    ''' Skips the logo check and gives the header and footer logos (the footer one a wide strip
    ''' that keeps the footer within its limit).
    ''' </summary>
    Private Class ChartsWithLogos
        Inherits ReportCharts
        Public Sub New()
            MyBase.New(New ClsFormat)
            PicCoLogo = New Bitmap(200, 100)
            PicBrisaLin = New Bitmap(200, 30)
        End Sub
    End Class

    ''' <summary>
    ''' BrisaLin's grid: column 7 the chart order, 18 the series name, 19 the year's own value, 20.. the
    ''' comparison years.
    ''' </summary>
    Private Shared Function ChartGrid(ParamArray orders As Integer()) As C1FlexGridClassic
        ' Twenty-three columns make indexes 0 to 22 valid. Row 0 carries the year headers and each
        ' later row is one series taken from orders.
        Dim g As New C1FlexGridClassic
        g.Cols = 23
        g.Rows = orders.Length + 1
        ' Column 19 is the report's own year, and columns 20 to 22 hold the comparison years in
        ' rising order.
        g.TextMatrix(0, 19) = "2020"
        g.TextMatrix(0, 20) = "2017"
        g.TextMatrix(0, 21) = "2018"
        g.TextMatrix(0, 22) = "2019"
        For i As Integer = 0 To orders.Length - 1
            g.TextMatrix(i + 1, 7) = orders(i).ToString
            g.TextMatrix(i + 1, 18) = "Series " & orders(i)
            ' Every series gets the same values 5, 10, 25 and 40, so rows differ only in their
            ' order number and name.
            g.TextMatrix(i + 1, 19) = "5"
            g.TextMatrix(i + 1, 20) = "10"
            g.TextMatrix(i + 1, 21) = "25"
            g.TextMatrix(i + 1, 22) = "40"
        Next
        Return g
    End Function

    ''' <summary>
    ''' As the callers do: MakeDoc again while it reports a font it has shrunk.
    ''' </summary>
    Private Shared Function Make(rep As Report, doc As C1PrintDocument) As String
        Dim message As String = rep.MakeDoc(doc)
        ' The retries are capped at 100, so a MakeDoc that never returns "" ends with its last
        ' message and the caller's Assert.Equal("", …) shows it, instead of the loop hanging.
        For i As Integer = 1 To 100
            If message = "" Then Exit For
            message = rep.MakeDoc(doc)
        Next
        Return message
    End Function

    Private Shared Function HeaderTitle(layout As PageLayout) As String
        ' This expects the page header to be a RenderTable whose cell (0, 0) holds a RenderText.
        ' Any other layout throws InvalidCastException.
        Return DirectCast(DirectCast(layout.PageHeader, RenderTable).Cells(0, 0).RenderObject, RenderText).Text
    End Function

    Private Shared Function ChartImage(table As RenderTable, r As Integer, c As Integer) As Bitmap
        Return DirectCast(DirectCast(table.Cells(r, c).RenderObject, RenderImage).Image, Bitmap)
    End Function

    <Fact>
    Public Sub FinancialChartsFillOnePage()
        ' Seven orders, sub-category 251 and physical charts off. The test expects one page whose
        ' first body child is a chart table with six images, each 400 × 350 pixels.
        Dim rep As New ChartsWithLogos With {.Grid = ChartGrid(5, 15, 25, 26, 35, 45, 55), .HiddenColumns = 17,
            .SubCategoryID = 251, .ShowPhysicalCharts = False, .OwnerName = "Owner", .FarmName = "Farm"}
        Dim doc As New C1PrintDocument

        Assert.Equal("", Make(rep, doc))

        Assert.Equal(1, doc.Pages.Count)
        Assert.Equal("Financial Farm Performance - Sheep", HeaderTitle(doc.PageLayouts.FirstPage))
        Dim charts As RenderTable = DirectCast(doc.Body.Children(0), RenderTable)
        ' Each pair is (row, column): rows 0 to 2 of column 0, then rows 0 to 2 of column 1.
        For Each cell As Integer() In {({0, 0}), ({1, 0}), ({2, 0}), ({0, 1}), ({1, 1}), ({2, 1})}
            Assert.Equal(New Size(400, 350), ChartImage(charts, cell(0), cell(1)).Size)
        Next
    End Sub

    <Fact>
    Public Sub DairyAddsAPhysicalPage()
        ' Eleven orders with sub-category 250 and physical charts on are expected to give a second
        ' page. The default layout carries the dairy physical title, and the second body child is
        ' a table whose image at (1, 0) is 800 wide.
        Dim rep As New ChartsWithLogos With {.Grid = ChartGrid(5, 15, 25, 35, 45, 55, 65, 75, 85, 95, 105), .HiddenColumns = 17,
            .SubCategoryID = 250, .ShowPhysicalCharts = True}
        Dim doc As New C1PrintDocument

        Assert.Equal("", Make(rep, doc))

        Assert.Equal(2, doc.Pages.Count)
        Assert.Equal("Physical Farm Performance - Dairy", HeaderTitle(doc.PageLayouts.Default))
        Dim physical As RenderTable = DirectCast(doc.Body.Children(1), RenderTable)
        Assert.Equal(800, ChartImage(physical, 1, 0).Width)
    End Sub
End Class
