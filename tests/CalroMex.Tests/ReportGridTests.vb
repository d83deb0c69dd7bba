Imports C1.C1Preview
Imports C1.Win.C1FlexGrid.Classic
Imports CalroMex

Public Class ReportGridTests
    Implements IClassFixture(Of GlobalFixture)

    ''' <summary>
    ''' A stock reconciliation copy: columns 0 and 2 mark the rows, the sheet starts at column 3.
    ''' </summary>
    Private Shared Function StockRecGrid() As C1FlexGridClassic
        ' Row 1 is flagged by "-1" in column 0 and "Highlight" in column 2. Row 3 is hidden on the
        ' grid, and blank cells stay empty.
        Dim g As New C1FlexGridClassic
        g.Cols = 6
        g.Rows = 5
        g.TextMatrix(0, 3) = "Stock"
        g.TextMatrix(0, 4) = "Opening"
        g.TextMatrix(0, 5) = "Closing"
        g.TextMatrix(1, 0) = "-1"
        g.TextMatrix(1, 2) = "Highlight"
        g.TextMatrix(1, 3) = "Ewes"
        g.TextMatrix(2, 3) = "Hoggets"
        g.TextMatrix(2, 4) = "120"
        g.TextMatrix(2, 5) = "130"
        g.TextMatrix(3, 3) = "Spacer"
        g.RowHidden(3) = True
        g.TextMatrix(4, 3) = "Rams"
        g.TextMatrix(4, 5) = "6"
        Return g
    End Function

    Private Shared Function Text(table As RenderTable, r As Integer, c As Integer) As String
        Return DirectCast(table.Cells(r, c).RenderObject, RenderText).Text
    End Function

    <Fact>
    Public Sub GridReportPrintsTheVisibleRowsUnderItsHeader()
        ' With HiddenColumns = 2 the printed table starts at grid column 3. The page header is
        ' expected to list ReportHeader, OwnerName and FarmName in rows 0, 1 and 2.
        Dim rep As New ReportGrid(New ClsFormat) With {.Grid = StockRecGrid(), .HiddenColumns = 2, .ReportHeader = "Reconciliation", .OwnerName = "Owner", .FarmName = "Farm"}
        Dim doc As New C1PrintDocument

        Assert.Equal("", rep.MakeDoc(doc))

        Assert.Equal(1, doc.Pages.Count)
        Dim header As RenderTable = DirectCast(doc.PageLayouts.Default.PageHeader, RenderTable)
        Assert.Equal({"Reconciliation", "Owner", "Farm"}, {Text(header, 0, 0), Text(header, 1, 0), Text(header, 2, 0)})
        Dim table As RenderTable = DirectCast(doc.Body.Children(0), RenderTable)
        ' Table row 0 is the grid's header row. The hidden spacer (grid row 3) is skipped, so
        ' Hoggets stays at table row 2 and Rams moves up from grid row 4 to table row 3.
        Assert.Equal({"Stock", "Opening", "Closing"}, {Text(table, 0, 0), Text(table, 0, 1), Text(table, 0, 2)})
        Assert.Equal({"Hoggets", "120", "130"}, {Text(table, 2, 0), Text(table, 2, 1), Text(table, 2, 2)})
        Assert.Equal("Rams", Text(table, 3, 0))
        ' The flagged Ewes row is expected to print with a bold first cell and a Gainsboro back
        ' colour, and an ordinary row without it.
        Assert.True(table.Cells(1, 0).RenderObject.Style.Font.Bold)
        ' Colours are compared through ToArgb because Color.Equals also compares whether a colour
        ' is named, so a known colour and the same ARGB value would not match.
        Assert.Equal(Color.Gainsboro.ToArgb, table.Cells(1, 1).Style.BackColor.ToArgb)
        Assert.NotEqual(Color.Gainsboro.ToArgb, table.Cells(2, 1).Style.BackColor.ToArgb)
    End Sub

    <Fact>
    Public Sub LiveGridLeavesOutHiddenColumnsAndMonthlyGoesAcross()
        Dim g As New C1FlexGridClassic
        ' Columns up to 17 are left out through HiddenColumns, and column 20 is hidden on the grid
        ' itself, so only Field, Jul and Aug should print.
        g.Cols = 22
        g.Rows = 2
        g.TextMatrix(0, 17) = "info"
        g.TextMatrix(0, 18) = "Field"
        g.TextMatrix(0, 19) = "Jul"
        g.TextMatrix(0, 20) = "code"
        g.TextMatrix(0, 21) = "Aug"
        g.ColHidden(20) = True
        ' Monthly is expected to turn the default page layout to landscape.
        Dim rep As New ReportGrid(New ClsFormat) With {.Grid = g, .HiddenColumns = 17, .Monthly = True}
        Dim doc As New C1PrintDocument

        rep.MakeDoc(doc)

        Dim table As RenderTable = DirectCast(doc.Body.Children(0), RenderTable)
        Assert.Equal({"Field", "Jul", "Aug"}, {Text(table, 0, 0), Text(table, 0, 1), Text(table, 0, 2)})
        Assert.True(doc.PageLayouts.Default.PageSettings.Landscape)
    End Sub

    <Fact>
    Public Sub LongGridRunsOnToMorePages()
        Dim g As C1FlexGridClassic = StockRecGrid()
        ' Raising Rows to 200 keeps StockRecGrid's first five rows and adds rows 5 to 199, enough
        ' text for the report to flow past one page.
        g.Rows = 200
        For r As Integer = 5 To 199
            g.TextMatrix(r, 3) = "Line " & r
        Next
        Dim rep As New ReportGrid(New ClsFormat) With {.Grid = g, .HiddenColumns = 2}
        Dim doc As New C1PrintDocument

        rep.MakeDoc(doc)

        Assert.True(doc.Pages.Count > 1)
    End Sub
End Class
