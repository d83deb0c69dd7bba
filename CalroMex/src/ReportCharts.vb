' Builds a printable page of bar charts from the rows of the inherited Grid, with a title header,
' optional logo, footer and page background. MakeDoc lays out the first-page and later-page
' layouts, then calls SetChart once per chart; each call loads the single shared _chart with one
' slice of Grid rows, which is rendered to an image at once. The grid rows are picked by comparing
' their column-7 order value against a range. When the header or footer measures too large,
' MakeDoc shrinks the matching font size on moFormatObj and returns a message. CleanUp then puts
' back the sizes captured in SetUp.
Imports C1.C1Preview
Imports C1.C1Excel
Imports C1.Win.C1FlexGrid
Imports System.Drawing
Imports ElriDor

''' <summary>
''' Chart report whose chart set and header suffix depend on SubCategoryID. ShowPhysicalCharts and
''' AllowMargins further shape the output.
''' </summary>
Public Class ReportCharts
    Inherits Report

#Region " Class Variables "

    ''' <summary>
    ''' Category IDs compared against _subCategoryID in MakeDoc and GetPageHeader; any other value
    ''' gives the generic chart set and a header with no category suffix.
    ''' </summary>
    Private Const _dairyCategoryIdConstant As Integer = 250
    Private Const _sheepCategoryIdConstant As Integer = 251
    Private Const _beefCategoryIdConstant As Integer = 252
    Private Const _otherCategoryIdConstant As Integer = 253
    Private Const _totalCategoryIdConstant As Integer = 254
    ''' <summary>
    ''' Defaults to -1, which matches none of the category constants until a caller sets
    ''' SubCategoryID.
    ''' </summary>
    Private _orderColumnNumber As Integer = -1
    Private _subCategoryID As Integer = -1
    Private _showPhysicalCharts As Boolean = True

    ''' <summary>
    ''' Margin guide lines are drawn only when this is True and the format's RPShowMargins is also
    ''' set.
    ''' </summary>
    Private _allowMargins As Boolean
    Private _initialHeaderFontSize As Integer
    Private _initialFooterFontSize As Integer

    ''' <summary>
    ''' Series palette filled in SetUp; SetChart takes series colours from index 1 upward, so index
    ''' 0 is not given to a series there.
    ''' </summary>
    Private _colors() As Color
    Private _descriptionColumnNumber As Integer
    ''' <summary>
    ''' One chart object reused for every chart: each SetChart overwrites its settings, so GetImage
    ''' must be called before the next SetChart.
    ''' </summary>
    Private _chart As New Chart(Chart.ChartTypeEnum.BarChart_Column)

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Passes the global to the base report, then records the starting font sizes and the palette.
    ''' </summary>
    Public Sub New(ByRef glob As ClsGlobal)
        MyBase.New(glob)
        SetUp()
    End Sub

    ''' <summary>
    ''' Skips the global and the logos: the document is made with the given format.
    ''' </summary>
    Friend Sub New(ByVal format As ClsFormat)
        MyBase.New()
        moFormatObj = format
        SetUp()
    End Sub

    ''' <summary>
    ''' Captures the header and footer font sizes before MakeDoc can decrement them, so CleanUp can
    ''' restore them; also fills the five-entry colour table.
    ''' </summary>
    Private Sub SetUp()
        _initialHeaderFontSize = Formatting.RPHdrFontSize
        _initialFooterFontSize = Formatting.RPFtrFontSize

        ' ReDim with upper bound 4 gives five slots, indices 0 to 4.
        ReDim _colors(4)
        _colors(0) = System.Drawing.Color.FromArgb(0, 0, 0)
        _colors(1) = System.Drawing.ColorTranslator.FromOle(&H3700AE)
        _colors(2) = System.Drawing.ColorTranslator.FromOle(&HE54E4)
        _colors(3) = System.Drawing.ColorTranslator.FromOle(&H1FB0E0)
        _colors(4) = System.Drawing.Color.FromArgb(45, 199, 78)
    End Sub

#End Region

#Region " MakeDoc Functions "

    ''' <summary>
    ''' Returns an empty string on success, or a message when it had to reduce a font size; in the
    ''' footer case it returns before any chart is added.
    ''' </summary>
    Public Overrides Function MakeDoc(ByVal doc As C1PrintDocument) As String
        'This is zero index base.
        _descriptionColumnNumber = HiddenColumns + 2
        doc.Clear()
        doc.Style.Font = New Font("Arial", 8)

        'set up the first page layout
        Dim layout As New PageLayout
        ' Portrait A4 with fixed margins in document units; the same layout later becomes the
        ' first-page layout and is cloned for the other pages.
        layout.PageSettings = New C1PageSettings
        layout.PageSettings.Landscape = False
        layout.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        layout.PageSettings.TopMargin = New Unit(500, UnitTypeEnum.Document)
        layout.PageSettings.BottomMargin = New Unit(500, UnitTypeEnum.Document)
        layout.PageSettings.LeftMargin = New Unit(1000, UnitTypeEnum.Document)
        layout.PageSettings.RightMargin = New Unit(400, UnitTypeEnum.Document)

        Dim cell As RenderText
        Dim image As RenderImage

        'create the table that holds all the charts
        Dim table As New RenderTable

        'Add label to top left cell
        cell = New RenderText
        ' Bold adds 1 and italic adds 2, matching the FontStyle.Bold and FontStyle.Italic flag
        ' values, so both set gives Bold Or Italic.
        cell.Style.Font = New Font(moFormatObj.RPHdrFontName, moFormatObj.RPHdrFontSize, CType(If(moFormatObj.RPHdrFontBold, 1, 0) + If(moFormatObj.RPHdrFontItalic, 2, 0), FontStyle), GraphicsUnit.Point)
        cell.Style.TextColor = ColorTranslator.FromOle(moFormatObj.RPHdrColor)
        cell.Text = GetPageHeader(1)
        table.Cells(0, 0).RenderObject = cell

        'Add label to middle left cell
        cell = New RenderText
        cell.Style.Font = New Font(moFormatObj.RPHdrFontName, moFormatObj.RPHdrFontSize - 2, CType(If(moFormatObj.RPHdrFontBold, 1, 0) + If(moFormatObj.RPHdrFontItalic, 2, 0), FontStyle), GraphicsUnit.Point)
        cell.Style.TextColor = ColorTranslator.FromOle(moFormatObj.RPHdrColor)
        cell.Text = OwnerName
        table.Cells(1, 0).RenderObject = cell

        'Add label to bottom left cell
        cell = New RenderText
        cell.Style.Font = New Font(moFormatObj.RPHdrFontName, moFormatObj.RPHdrFontSize - 2, CType(If(moFormatObj.RPHdrFontBold, 1, 0) + If(moFormatObj.RPHdrFontItalic, 2, 0), FontStyle), GraphicsUnit.Point)
        cell.Style.TextColor = ColorTranslator.FromOle(moFormatObj.RPHdrColor)
        cell.Text = FarmName
        table.Cells(2, 0).RenderObject = cell

        'Remove borders from table
        table.Style.GridLines.All = Nothing
        table.Style.Borders.All = Nothing
        table.Style.Padding.Bottom = New Unit(100, UnitTypeEnum.Document)

        'add table to document so we can measure its size
        doc.Body.Children.Add(table)
        ' The width passed is the page width less the left and right margins, so the height is
        ' measured as the table would wrap in the printable area.
        Dim titleSize As Double = table.CalcSize(New Unit(doc.PageLayout.PageSettings.Width.ConvertUnit(UnitTypeEnum.Document) - doc.PageLayout.PageSettings.LeftMargin.ConvertUnit(UnitTypeEnum.Document) - doc.PageLayout.PageSettings.RightMargin.ConvertUnit(UnitTypeEnum.Document), UnitTypeEnum.Document), Unit.Auto).Height

        ' Later code converts HeaderHeight from twips to document units when sizing the logo and
        ' margin guides.
        HeaderHeight = titleSize

        'Add logo to top right cell 
        If IsExporting = False Then
            ' The table is taken out of the body and reused as the page header; when exporting
            ' this branch is skipped, so the title block stays in the body as ordinary content.
            doc.Body.Children.Remove(table)
            image = New RenderImage
            image.Image = PicCoLogo
            table.Cells(0, 1).RenderObject = image

            ' Scales the logo to the header height less 100 units while keeping its aspect ratio;
            ' for example a 1000-unit target and a logo 1500 twips high by 3000 wide gives width
            ' 2000.
            Dim imageWidth As Integer = CInt((((New Unit(HeaderHeight, UnitTypeEnum.Twip).ConvertUnit(UnitTypeEnum.Document) - 100) / Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsY(PicCoLogo.Height)) * Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsX(PicCoLogo.Width)))
            ' Caps the logo column at 42% of the printable width; finalWidth takes the smaller of
            ' the two values.
            Dim maxWidth As Integer = CInt(((layout.PageSettings.Width.ConvertUnit(UnitTypeEnum.Document) - layout.PageSettings.LeftMargin.ConvertUnit(UnitTypeEnum.Document) - layout.PageSettings.RightMargin.ConvertUnit(UnitTypeEnum.Document))) * 0.42)

            Dim finalWidth As Integer = Math.Min(imageWidth, maxWidth)

            table.Cols(1).Size = New Unit(finalWidth, UnitTypeEnum.Document)
            ' The logo cell spans all three text rows, so it sits beside the title, owner and farm
            ' lines.
            table.Cells(0, 1).SpanRows = 3

            ' Only set when not exporting, which is why the later clone-and-edit of PageHeader is
            ' guarded by the same test.
            layout.PageHeader = table
        End If

        'create the footer
        If IsExporting = False Then
            table = New RenderTable

            cell = New RenderText
            cell.Style.Font = New Font(moFormatObj.RPFtrFontName, moFormatObj.RPFtrFontSize, CType(If(moFormatObj.RPFtrFontBold, 1, 0) + If(moFormatObj.RPFtrFontItalic, 2, 0), FontStyle), GraphicsUnit.Point)
            cell.Style.TextColor = ColorTranslator.FromOle(moFormatObj.RPFtrColor)

            cell.Text = Date.Now.ToString("dddd d MMM yyyy  HH:mm")
            table.Cells(0, 0).RenderObject = cell
            table.Cells(0, 0).RenderObject.Style.TextAlignVert = moFormatObj.RPFtrAlignment


            'Add page number to middle cell
            cell = New RenderText

            cell.Style.Font = New Font(moFormatObj.RPFtrFontName, moFormatObj.RPFtrFontSize, CType(If(moFormatObj.RPFtrFontBold, 1, 0) + If(moFormatObj.RPFtrFontItalic, 2, 0), FontStyle), GraphicsUnit.Point)
            cell.Style.TextColor = ColorTranslator.FromOle(moFormatObj.RPFtrColor)

            If moFormatObj.RPFtrPageNumber IsNot Nothing Then
                ' [PageNo] is a C1 print-document tag that is replaced with the page number when
                ' pages are rendered.
                cell.Text = "Page [PageNo]"
            Else
                cell.Text = ""
            End If

            table.Cells(0, 1).RenderObject = cell
            table.Cells(0, 1).RenderObject.Style.TextAlignVert = moFormatObj.RPFtrAlignment

            image = New RenderImage()
            image.Image = PicBrisaLin

            table.Cells(0, 2).RenderObject = image
            ' Fixed 14 mm column for the footer image; the other two columns share the remaining
            ' width.
            table.Cols(2).Size = New Unit(14, UnitTypeEnum.Mm)

            table.Style.GridLines.All = Nothing
            table.Style.Borders.All = Nothing
            table.Style.Padding.Top = New Unit(100, UnitTypeEnum.Document)

            doc.Body.Children.Add(table)
            ' The footer is briefly added to the body only so CalcSize can measure it at the
            ' printable width, then removed again.
            FooterHeight = table.CalcSize(New Unit(doc.PageLayout.PageSettings.Width.ConvertUnit(UnitTypeEnum.Document) - doc.PageLayout.PageSettings.LeftMargin.ConvertUnit(UnitTypeEnum.Document) - doc.PageLayout.PageSettings.RightMargin.ConvertUnit(UnitTypeEnum.Document), UnitTypeEnum.Document), Unit.Auto).Height
            doc.Body.Children.Remove(table)

            'Add footer to the first page.
            layout.PageFooter = table

            ' Footer too tall: one point is taken off the stored footer size and the method
            ' returns early; CleanUp later restores the value captured in SetUp.
            If FooterHeight > 187 Then
                moFormatObj.RPFtrFontSize -= 1
                Return "The font size of the footer has been scaled down for this report so the page layout is fitted to the page." & Environment.NewLine & _
                "Once you have finished with this report, the previous value of your footer font size will be restored."
            End If
        End If

        Dim area As RenderArea
        area = New RenderArea
        ' Full-page area used as the watermark, so the margin guides and background sit behind the
        ' body on every page using this layout.
        area.Width = doc.PageLayout.PageSettings.Width
        area.Height = doc.PageLayout.PageSettings.Height
        area.X = Unit.Empty
        area.Y = Unit.Empty

        If _allowMargins Then
            'Draw the margin lines
            If moFormatObj.RPShowMargins Then
                Dim borderRect3 As RenderRectangle
                ' Three dashed guides: the header band (header height less 100), the body between
                ' header and footer, and the footer band starting 100 units below the body's lower
                ' edge.
                borderRect3 = New RenderRectangle(layout.PageSettings.LeftMargin, layout.PageSettings.TopMargin, _
                    New Unit(layout.PageSettings.Width.ConvertUnit(UnitTypeEnum.Document) - layout.PageSettings.LeftMargin.ConvertUnit(UnitTypeEnum.Document) - layout.PageSettings.RightMargin.ConvertUnit(UnitTypeEnum.Document), UnitTypeEnum.Document), _
                    New Unit(New Unit(HeaderHeight, UnitTypeEnum.Twip).ConvertUnit(UnitTypeEnum.Document) - 100, UnitTypeEnum.Document), _
                    New LineDef(CType("1pt", Unit), Color.Black, Drawing2D.DashStyle.Dash))
                area.Children.Add(borderRect3)
                borderRect3 = New RenderRectangle(layout.PageSettings.LeftMargin, New Unit(layout.PageSettings.TopMargin.ConvertUnit(UnitTypeEnum.Document) + New Unit(HeaderHeight, UnitTypeEnum.Twip).ConvertUnit(UnitTypeEnum.Document), UnitTypeEnum.Document), _
                    New Unit(layout.PageSettings.Width.ConvertUnit(UnitTypeEnum.Document) - layout.PageSettings.LeftMargin.ConvertUnit(UnitTypeEnum.Document) - layout.PageSettings.RightMargin.ConvertUnit(UnitTypeEnum.Document), UnitTypeEnum.Document), _
                    New Unit(layout.PageSettings.Height.ConvertUnit(UnitTypeEnum.Document) - layout.PageSettings.TopMargin.ConvertUnit(UnitTypeEnum.Document) - layout.PageSettings.BottomMargin.ConvertUnit(UnitTypeEnum.Document) - New Unit(HeaderHeight, UnitTypeEnum.Twip).ConvertUnit(UnitTypeEnum.Document) - New Unit(FooterHeight, UnitTypeEnum.Twip).ConvertUnit(UnitTypeEnum.Document), UnitTypeEnum.Document), _
                    New LineDef(CType("1pt", Unit), Color.Black, Drawing2D.DashStyle.Dash))
                area.Children.Add(borderRect3)
                borderRect3 = New RenderRectangle(layout.PageSettings.LeftMargin, New Unit(layout.PageSettings.Height.ConvertUnit(UnitTypeEnum.Document) - layout.PageSettings.BottomMargin.ConvertUnit(UnitTypeEnum.Document) - New Unit(FooterHeight, UnitTypeEnum.Twip).ConvertUnit(UnitTypeEnum.Document) + 100, UnitTypeEnum.Document), _
                    New Unit(layout.PageSettings.Width.ConvertUnit(UnitTypeEnum.Document) - layout.PageSettings.LeftMargin.ConvertUnit(UnitTypeEnum.Document) - layout.PageSettings.RightMargin.ConvertUnit(UnitTypeEnum.Document), UnitTypeEnum.Document), _
                    New Unit(New Unit(FooterHeight, UnitTypeEnum.Twip).ConvertUnit(UnitTypeEnum.Document) - 100, UnitTypeEnum.Document), _
                    New LineDef(CType("1pt", Unit), Color.Black, Drawing2D.DashStyle.Dash))
                area.Children.Add(borderRect3)

                ' The three borders are the first three children because the background rectangle
                ' is added only after them, so indices 0 to 2 refer to the borders.
                area.Children(0).ZOrder = 100 'Send the borders to the top (100) put then always on top of background regardless of z-order
                area.Children(1).ZOrder = 100 'Send the borders to the top (100) put then always on top of background regardless of z-order
                area.Children(2).ZOrder = 100 'Send the borders to the top (100) put then always on top of background regardless of z-order
            End If
        End If

        'If back background colour not white print coloured rectangle of entire page
        If ColorTranslator.FromOle(moFormatObj.RPBackColor) <> Color.White Then
            ' Covers the whole page only when the background colour is not white.
            Dim backWhite3 As New RenderRectangle(layout.PageSettings.Width, layout.PageSettings.Height, Nothing, ColorTranslator.FromOle(moFormatObj.RPBackColor))
            area.Children.Add(backWhite3)
            backWhite3.X = Unit.Empty
            backWhite3.Y = Unit.Empty
        End If

        layout.Watermark = area

        'add page layout with default header to all pages except first page
        doc.PageLayouts.FirstPage = layout
        ' Later pages get a clone of the first-page layout whose title cell reads the "Physical"
        ' heading from GetPageHeader(2); when exporting there is no header table to edit, and only
        ' the first-page layout is set.
        If IsExporting = False Then
            Dim pageLayoutTemp As PageLayout = layout.Clone
            Dim pageLayoutTable As RenderTable = CType(pageLayoutTemp.PageHeader, RenderTable)
            Dim pageLayoutCell As RenderText = CType(pageLayoutTable.Cells(0, 0).RenderObject, RenderText)
            pageLayoutCell.Text = GetPageHeader(2)
            doc.PageLayouts.Default = pageLayoutTemp
        End If

        'Create Charts

        Dim chartTable As New RenderTable

        If moFormatObj.RPFtrPageNumber IsNot Nothing Then
            ' Page numbering restarts at the configured value from the first chart table onward.
            chartTable.PageNumberingChange = New PageNumberingChange(PageNumberingChangeModeEnum.SetValue, CInt(moFormatObj.RPFtrPageNumber))
        End If

        ' Dairy labels the first chart "Return on Capital"; every other category uses "Return on
        ' Assets". The order range 0 to 9 is the same for both.
        If _subCategoryID = _dairyCategoryIdConstant Then
            SetChart(0, 9, "Return on Capital", 1, False, True, False, False, Chart.ChartSizeEnum.Square)
        Else
            SetChart(0, 9, "Return on Assets", 1, False, True, False, False, Chart.ChartSizeEnum.Square)
        End If
        ' Each chart is rendered immediately after its SetChart call because _chart is overwritten
        ' by the next call.
        chartTable.Cells(0, 0).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))
        SetChart(10, 19, "Operating Profit", 1, False, False, True, False, Chart.ChartSizeEnum.Square)
        chartTable.Cells(1, 0).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))

        ' Two stacked series with a legend; the other financial charts here use one series.
        SetChart(20, 29, "Equity & Debt", 2, True, True, False, True, Chart.ChartSizeEnum.Square)
        chartTable.Cells(2, 0).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))

        SetChart(30, 39, "Return on Equity", 1, False, True, False, False, Chart.ChartSizeEnum.Square)
        chartTable.Cells(0, 1).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))
        SetChart(40, 49, "Operating Profit Per Hectare", 1, False, False, True, False, Chart.ChartSizeEnum.Square)
        chartTable.Cells(1, 1).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))
        SetChart(50, 59, "Operating Profit Margin", 1, False, True, False, False, Chart.ChartSizeEnum.Square)
        chartTable.Cells(2, 1).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))

        'Set padding
        chartTable.CellStyle.Padding.Top = New Unit(50, UnitTypeEnum.Document)
        chartTable.CellStyle.Padding.Bottom = New Unit(50, UnitTypeEnum.Document)
        chartTable.CellStyle.Padding.Left = New Unit(50, UnitTypeEnum.Document)
        chartTable.CellStyle.Padding.Right = New Unit(50, UnitTypeEnum.Document)

        'Add table to document.
        doc.Body.Children.Add(chartTable)
        ' Kept so that, after Generate, both the first chart table and the last one added can be
        ' checked for spilling across a page.
        Dim titleTable As RenderTable = chartTable ' Keep the first table for title's fragment index and last fragment index check.
        'See if this page is a Physical Farm Performance Page
        If _subCategoryID = _dairyCategoryIdConstant Then
            ' Dairy always gets a second table with two charts; the three physical charts below
            ' are added only when ShowPhysicalCharts is set.
            chartTable = New RenderTable
            SetChart(60, 69, "Milksolids per Hectare", 1, False, False, False, False, Chart.ChartSizeEnum.Square)
            chartTable.Cells(0, 0).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))
            SetChart(90, 99, "Milksolids Per Cow", 2, True, False, False, True, Chart.ChartSizeEnum.Square)
            chartTable.Cells(0, 1).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))

            If _showPhysicalCharts Then
                ' Wide chart rendered at 800 pixels and spanning both columns of row 1.
                SetChart(70, 79, "Consumed Feed Cost ($/tDM)", 3, False, False, True, True, Chart.ChartSizeEnum.Wide)
                chartTable.Cells(1, 0).RenderObject = New RenderImage(_chart.GetImage(New Size(800, 350)))
                chartTable.Cells(1, 0).SpanCols = 2
                SetChart(80, 89, "Pasture Dry Matter Harvested (tDM/Hectare)", 1, False, False, False, False, Chart.ChartSizeEnum.Square)
                chartTable.Cells(2, 0).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))
                SetChart(100, 109, "Feed Type Proportions", 3, True, True, False, True, Chart.ChartSizeEnum.Square)
                chartTable.Cells(2, 1).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))
            End If

            chartTable.CellStyle.Padding.Top = New Unit(50, UnitTypeEnum.Document)
            chartTable.CellStyle.Padding.Bottom = New Unit(50, UnitTypeEnum.Document)
            chartTable.CellStyle.Padding.Left = New Unit(50, UnitTypeEnum.Document)
            chartTable.CellStyle.Padding.Right = New Unit(50, UnitTypeEnum.Document)

            doc.Body.Children.Add(chartTable)

        ElseIf _showPhysicalCharts Then

            ' Non-dairy categories build their second table only when ShowPhysicalCharts is set;
            ' without it chartTable still refers to titleTable.
            chartTable = New RenderTable()

            ' Beef, Sheep and Other share the same grid layout and order ranges and differ only in
            ' titles, plus the stacked lamb-and-wool chart; Total uses three wide charts in one
            ' column; an unmatched ID leaves the table empty.
            Select Case _subCategoryID

                Case _beefCategoryIdConstant
                    SetChart(40, 41, "Operating Profit per Hectare", 1, False, False, True, False, Chart.ChartSizeEnum.Square)
                    chartTable.Cells(0, 0).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))

                    SetChart(120, 121, "Beef Kgs Produced per DSE", 1, False, False, False, False, Chart.ChartSizeEnum.Square)
                    chartTable.Cells(1, 0).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))

                    ' Range 140 to 151 feeds two series into one wide chart spanning both columns.
                    SetChart(140, 151, "Beef Value per Kg & Cost of Production per Kg", 2, False, False, False, True, Chart.ChartSizeEnum.Wide)
                    chartTable.Cells(2, 0).RenderObject = New RenderImage(_chart.GetImage(New Size(800, 350)))
                    chartTable.Cells(2, 0).SpanCols = 2

                    SetChart(60, 61, "Beef Kgs Produced per Hectare", 1, False, False, False, True, Chart.ChartSizeEnum.Square)
                    chartTable.Cells(0, 1).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))

                    SetChart(130, 131, "DSE per Person", 1, False, False, False, False, Chart.ChartSizeEnum.Square)
                    chartTable.Cells(1, 1).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))

                Case _sheepCategoryIdConstant
                    SetChart(40, 41, "Operating Profit per Hectare", 1, False, False, True, False, Chart.ChartSizeEnum.Square)
                    chartTable.Cells(0, 0).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))

                    SetChart(120, 121, "Lamb Kgs Produced per DSE", 1, False, False, False, False, Chart.ChartSizeEnum.Square)
                    chartTable.Cells(1, 0).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))

                    SetChart(140, 151, "Lamb Value per Kg & Cost of Production per Kg", 2, False, False, False, True, Chart.ChartSizeEnum.Wide)
                    chartTable.Cells(2, 0).RenderObject = New RenderImage(_chart.GetImage(New Size(800, 350)))
                    chartTable.Cells(2, 0).SpanCols = 2

                    SetChart(60, 61, "Lamb & Wool Kgs Produced per Hectare", 2, True, False, False, True, Chart.ChartSizeEnum.Square)
                    chartTable.Cells(0, 1).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))

                    SetChart(130, 131, "DSE per Person", 1, False, False, False, False, Chart.ChartSizeEnum.Square)
                    chartTable.Cells(1, 1).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))

                Case _otherCategoryIdConstant
                    SetChart(40, 41, "Operating Profit per Hectare", 1, False, False, True, False, Chart.ChartSizeEnum.Square)
                    chartTable.Cells(0, 0).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))

                    SetChart(120, 121, "Wool Kgs Produced per DSE", 1, False, False, False, False, Chart.ChartSizeEnum.Square)
                    chartTable.Cells(1, 0).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))

                    SetChart(140, 151, "Wool Value per Kg & Cost of Production per Kg", 2, False, False, False, True, Chart.ChartSizeEnum.Wide)
                    chartTable.Cells(2, 0).RenderObject = New RenderImage(_chart.GetImage(New Size(800, 350)))
                    chartTable.Cells(2, 0).SpanCols = 2

                    SetChart(60, 61, "Wool Kgs Produced per Hectare", 1, False, False, False, True, Chart.ChartSizeEnum.Square)
                    chartTable.Cells(0, 1).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))

                    SetChart(130, 131, "DSE per Person", 1, False, False, False, False, Chart.ChartSizeEnum.Square)
                    chartTable.Cells(1, 1).RenderObject = New RenderImage(_chart.GetImage(New Size(400, 350)))

                ' Total's wide charts are not given SpanCols; the table here has only column 0.
                Case _totalCategoryIdConstant
                    SetChart(60, 61, "Fertiliser & Pasture Renovation per Hectare", 1, False, False, False, True, Chart.ChartSizeEnum.Wide)
                    chartTable.Cells(0, 0).RenderObject = New RenderImage(_chart.GetImage(New Size(800, 350)))

                    SetChart(70, 71, "Pasture Dry Matter Harvested per Hectare", 1, False, False, False, True, Chart.ChartSizeEnum.Wide)
                    chartTable.Cells(1, 0).RenderObject = New RenderImage(_chart.GetImage(New Size(800, 350)))

                    SetChart(80, 81, "Total Kgs of Product Produced per Hectare", 1, False, False, False, True, Chart.ChartSizeEnum.Wide)
                    chartTable.Cells(2, 0).RenderObject = New RenderImage(_chart.GetImage(New Size(800, 350)))

            End Select

            chartTable.CellStyle.Padding.Top = New Unit(50, UnitTypeEnum.Document)
            chartTable.CellStyle.Padding.Bottom = New Unit(50, UnitTypeEnum.Document)
            chartTable.CellStyle.Padding.Left = New Unit(50, UnitTypeEnum.Document)
            chartTable.CellStyle.Padding.Right = New Unit(50, UnitTypeEnum.Document)

            doc.Body.Children.Add(chartTable)
        End If
        ' Generating lays out the pages so the fragment page indices below reflect the real
        ' pagination.
        doc.Generate()

        ' If either chart table breaks across pages, one point is taken off the stored header font
        ' size and a message is returned; when no second table was built, both tests check the
        ' same table.
        If titleTable.FirstFragment.PageIndex <> titleTable.LastFragment.PageIndex OrElse _
           chartTable.FirstFragment.PageIndex <> chartTable.LastFragment.PageIndex Then
            moFormatObj.RPHdrFontSize -= 1
            Return "The font size of the header has been scaled down for this report so the page layout is fitted to the page." & Environment.NewLine & _
            "Once you have finished with this report, the previous value of your header font size will be restored."
        End If

        Return String.Empty


    End Function

#End Region

#Region " Additional Properties "
    ''' <summary>
    ''' Restores both font sizes captured from Formatting in SetUp, undoing any decrements made by
    ''' MakeDoc.
    ''' </summary>
    Public Overrides Sub CleanUp()
        MyBase.CleanUp()

        moFormatObj.RPHdrFontSize = _initialHeaderFontSize
        moFormatObj.RPFtrFontSize = _initialFooterFontSize
    End Sub
#End Region

#Region " Chart Functions "
    ''' <summary>
    ''' Fills _chart from Grid rows whose column-7 value lies in lowOrder..highOrder, with row 0 as
    ''' the heading row. seriesCount must cover the number of matching rows. For example,
    ''' SetChart(0, 9, ...) with one matching row produces a heading row plus one data row.
    ''' </summary>
    Private Sub SetChart(ByVal lowOrder As Integer, ByVal highOrder As Integer, ByVal title As String, ByVal seriesCount As Integer, ByVal stacked As Boolean, ByVal isPercent As Boolean, ByVal isCurrency As Boolean, ByVal drawLegend As Boolean, ByVal size As Chart.ChartSizeEnum)
        ' Upper bounds, so there are seriesCount + 1 rows (heading plus series) and one column per
        ' grid column from _descriptionColumnNumber to the last.
        Dim data(seriesCount, Grid.Cols - _descriptionColumnNumber - 1) As String
        Dim seriesOptions As New ArrayList
        Dim so As SeriesOption
        ' Numbers are written back out with the saving culture after mvCheckVal parses them with
        ' the display culture.
        Dim formatInfo As System.Globalization.CultureInfo = ClsGlobal.ConstFormatProviderForSaving

        title = TranslationHelper.TranslateIfNecessary(title)

        Dim iCounter As Integer = 0
        Dim lineNum As Integer

        ' First pass: copies the heading row as text and each in-range row as a parsed number into
        ' consecutive data rows.
        For lineNum = 0 To Grid.Rows - 1
            Dim bIsHeading As Boolean = (lineNum = 0)
            ' Column 7 holds the order value; both bounds are inclusive, so a row with value 9
            ' falls in 0..9 but not 10..19.
            Dim bFoundInRange As Boolean = (Grid.ValueMatrixFixed(lineNum, 7) >= lowOrder)
            Dim bStillInRange As Boolean = (Grid.ValueMatrixFixed(lineNum, 7) <= highOrder)

            If bIsHeading Or (bFoundInRange And bStillInRange) Then
                ' Data column index is the grid column less _descriptionColumnNumber, so the first
                ' chart category lands in data column 0.
                For iCount As Integer = (_descriptionColumnNumber) To Grid.Cols - 1
                    If lineNum = 0 Then
                        data(iCounter, iCount - _descriptionColumnNumber) = Grid.TextMatrix(lineNum, iCount)
                    Else
                        ' Row 0 goes through the other branch, so only data rows are parsed and
                        ' reformatted; text that cannot be parsed becomes 0.
                        data(iCounter, iCount - _descriptionColumnNumber) = mvCheckVal(Grid.TextMatrix(lineNum, iCount)).ToString(formatInfo)
                    End If
                Next

                iCounter = (iCounter + 1)
            End If
        Next

        ' Second pass: one series option per in-range row, in the same order as the data rows,
        ' starting at palette index 1.
        iCounter = 1
        For lineNum = 0 To Grid.Rows - 1
            If (Grid.ValueMatrixFixed(lineNum, 7) >= lowOrder) And (Grid.ValueMatrixFixed(lineNum, 7) <= highOrder) Then
                so = New SeriesOption()
                so.Color = _colors(iCounter)
                ' Column 18 supplies the legend label for the series.
                so.Label = Grid.TextMatrix(lineNum, 18)
                seriesOptions.Add(so)
                iCounter = (iCounter + 1)
            End If
        Next

        ' Replaces every setting on the shared chart, so nothing from the previous chart carries
        ' over except what Chart itself keeps.
        With _chart
            .ChartSize = size
            .Title = title
            .IsPercentage = isPercent
            .IsCurrency = isCurrency
            .Stacked = stacked
            .DrawLegend = drawLegend
            .ChartData = data
            .SeriesOptions = seriesOptions
        End With
    End Sub


    ''' <summary>
    ''' Parses a displayed cell value to a Double; an empty string gives 0.
    ''' </summary>
    Private Shared Function mvCheckVal(ByVal avVal As String) As Double
        ' If parsing raises an error, execution moves past the failing Return and the function
        ' ends with the Double default of 0.
        On Error Resume Next
        If avVal.EndsWith("%") Then
            ' Drops the last two characters before parsing, so "12 %" becomes "12".
            Return ClsGlobal.DoubleParse(avVal.Substring(0, avVal.Length - 2).Trim, ClsGlobal.ConstFormatProviderForDisplay, 0)
        ElseIf avVal = "" Then
            Return 0
        Else
            Return ClsGlobal.DoubleParse(avVal, ClsGlobal.ConstFormatProviderForDisplay, 0)
        End If
    End Function

#End Region

#Region " Helper Functions "
    ''' <summary>
    ''' Page 1 gets the "Financial" heading and any other page number gets "Physical", each followed
    ''' by a category suffix; for example 2 with the sheep ID gives "Physical Farm Performance -
    ''' Sheep" before translation.
    ''' </summary>
    Private Function GetPageHeader(ByVal pageNumber As Integer) As String
        Dim result As String = String.Empty
        If pageNumber = 1 Then
            result = "Financial Farm Performance "
        Else
            result = "Physical Farm Performance "
        End If
        Select Case _subCategoryID
            Case _dairyCategoryIdConstant
                result += "- Dairy"
            Case _sheepCategoryIdConstant
                result += "- Sheep"
            Case _beefCategoryIdConstant
                result += "- Beef"
            Case _otherCategoryIdConstant
                result += "- Other"
            Case _totalCategoryIdConstant
                result += "- Total"
        End Select

        ' An unmatched SubCategoryID leaves the heading with a trailing space and no suffix.
        Return TranslationHelper.TranslateIfNecessary(result)
    End Function

#End Region

#Region " Properties "
    Public Property OrderColumnNumber() As Integer
        Get
            Return _orderColumnNumber
        End Get
        Set(ByVal value As Integer)
            _orderColumnNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Chooses the chart set in MakeDoc and the heading suffix in GetPageHeader; must be set before
    ''' MakeDoc runs.
    ''' </summary>
    Public Property SubCategoryID() As Integer
        Get
            Return _subCategoryID
        End Get
        Set(ByVal value As Integer)
            _subCategoryID = value
        End Set
    End Property

    ''' <summary>
    ''' Gates the physical chart table for non-dairy categories and the three lower dairy charts;
    ''' defaults to True.
    ''' </summary>
    Public Property ShowPhysicalCharts() As Boolean
        Get
            Return _showPhysicalCharts
        End Get
        Set(ByVal value As Boolean)
            _showPhysicalCharts = value
        End Set
    End Property

    ''' <summary>
    ''' Has effect only together with the format's RPShowMargins; defaults to False.
    ''' </summary>
    Public Property AllowMargins() As Boolean
        Get
            Return _allowMargins
        End Get
        Set(ByVal value As Boolean)
            _allowMargins = value
        End Set
    End Property

#End Region

End Class
