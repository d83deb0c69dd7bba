Imports C1.C1Preview
Imports ElriDor

''' <summary>
''' Prints a grid as a table: the visible rows, and the visible columns after HiddenColumns (row 0
''' gives the column headings). A row whose column 0 holds "-1" is a heading row and is printed in
''' bold; a row whose column 2 holds "Highlight" is shaded. Monthly grids are printed across the
''' page.
''' </summary>
Public Class ReportGrid
    Inherits Report

    Private _monthly As Boolean
    Private _reportHeader As String = ""

    Public Sub New(ByRef glob As ClsGlobal)
        MyBase.New(glob)
    End Sub

    ''' <summary>
    ''' Skips the global and the logos: the document is made with the given format.
    ''' </summary>
    Friend Sub New(ByVal format As ClsFormat)
        MyBase.New()
        moFormatObj = format
    End Sub

    Public Overrides Function MakeDoc(ByVal doc As C1PrintDocument) As String
        doc.Clear()
        doc.Style.Font = New Font("Arial", 8)

        Dim layout As New PageLayout
        layout.PageSettings = New C1PageSettings
        layout.PageSettings.Landscape = _monthly
        layout.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        layout.PageSettings.TopMargin = New Unit(10, UnitTypeEnum.Mm)
        layout.PageSettings.BottomMargin = New Unit(10, UnitTypeEnum.Mm)
        layout.PageSettings.LeftMargin = New Unit(10, UnitTypeEnum.Mm)
        layout.PageSettings.RightMargin = New Unit(10, UnitTypeEnum.Mm)

        If IsExporting = False Then
            layout.PageHeader = MakeHeader()
            layout.PageFooter = MakeFooter()
        End If
        doc.PageLayouts.Default = layout

        Dim table As New RenderTable
        Dim boldFont As New Font("Arial", 8, FontStyle.Bold)
        Dim printRow As Integer = 0
        For r As Integer = 0 To Grid.Rows - 1
            If Not Grid.RowHidden(r) Then
                Dim printCol As Integer = 0
                For c As Integer = HiddenColumns + 1 To Grid.Cols - 1
                    If Not Grid.ColHidden(c) Then
                        Dim cell As New RenderText
                        cell.Text = Grid.TextMatrix(r, c)
                        If r = 0 Or Grid.TextMatrix(r, 0) = "-1" Then cell.Style.Font = boldFont
                        ' The first printed column holds the row names, the others numbers.
                        If printCol > 0 Then cell.Style.TextAlignHorz = AlignHorzEnum.Right
                        table.Cells(printRow, printCol).RenderObject = cell
                        If Grid.TextMatrix(r, 2).Contains("Highlight") Then table.Cells(printRow, printCol).Style.BackColor = Color.Gainsboro
                        printCol += 1
                    End If
                Next
                printRow += 1
            End If
        Next
        table.Style.GridLines.All = New LineDef(New Unit(0.5, UnitTypeEnum.Point), Color.Gray)
        table.CellStyle.Padding.Left = New Unit(15, UnitTypeEnum.Document)
        table.CellStyle.Padding.Right = New Unit(15, UnitTypeEnum.Document)
        If moFormatObj.RPFtrPageNumber IsNot Nothing Then
            table.PageNumberingChange = New PageNumberingChange(PageNumberingChangeModeEnum.SetValue, CInt(moFormatObj.RPFtrPageNumber))
        End If
        doc.Body.Children.Add(table)

        doc.Generate()
        Return String.Empty
    End Function

    ''' <summary>
    ''' The report title, owner and farm, with the company logo at the right.
    ''' </summary>
    Private Function MakeHeader() As RenderTable
        Dim table As New RenderTable
        Dim texts As String() = {_reportHeader, OwnerName, FarmName}
        For i As Integer = 0 To 2
            Dim cell As New RenderText
            ' The owner and farm lines are two points smaller than the title.
            cell.Style.Font = New Font(moFormatObj.RPHdrFontName, If(i = 0, moFormatObj.RPHdrFontSize, moFormatObj.RPHdrFontSize - 2), CType(If(moFormatObj.RPHdrFontBold, 1, 0) + If(moFormatObj.RPHdrFontItalic, 2, 0), FontStyle), GraphicsUnit.Point)
            cell.Style.TextColor = ColorTranslator.FromOle(moFormatObj.RPHdrColor)
            cell.Text = texts(i)
            table.Cells(i, 0).RenderObject = cell
        Next
        If PicCoLogo IsNot Nothing Then
            table.Cells(0, 1).RenderObject = New RenderImage(PicCoLogo)
            table.Cells(0, 1).SpanRows = 3
            table.Cols(1).Size = New Unit(40, UnitTypeEnum.Mm)
        End If
        table.Style.GridLines.All = Nothing
        table.Style.Borders.All = Nothing
        table.Style.Padding.Bottom = New Unit(100, UnitTypeEnum.Document)
        Return table
    End Function

    ''' <summary>
    ''' The date, the page number and the BrisaLin logo.
    ''' </summary>
    Private Function MakeFooter() As RenderTable
        Dim table As New RenderTable
        For i As Integer = 0 To 1
            Dim cell As New RenderText
            cell.Style.Font = New Font(moFormatObj.RPFtrFontName, moFormatObj.RPFtrFontSize, CType(If(moFormatObj.RPFtrFontBold, 1, 0) + If(moFormatObj.RPFtrFontItalic, 2, 0), FontStyle), GraphicsUnit.Point)
            cell.Style.TextColor = ColorTranslator.FromOle(moFormatObj.RPFtrColor)
            cell.Style.TextAlignVert = moFormatObj.RPFtrAlignment
            table.Cells(0, i).RenderObject = cell
        Next
        CType(table.Cells(0, 0).RenderObject, RenderText).Text = Date.Now.ToString("dddd d MMM yyyy  HH:mm")
        If moFormatObj.RPFtrPageNumber IsNot Nothing Then
            CType(table.Cells(0, 1).RenderObject, RenderText).Text = "Page [PageNo]"
        End If
        If PicBrisaLin IsNot Nothing Then
            table.Cells(0, 2).RenderObject = New RenderImage(PicBrisaLin)
            table.Cols(2).Size = New Unit(14, UnitTypeEnum.Mm)
        End If
        table.Style.GridLines.All = Nothing
        table.Style.Borders.All = Nothing
        table.Style.Padding.Top = New Unit(100, UnitTypeEnum.Document)
        Return table
    End Function

    Public Property Monthly() As Boolean
        Get
            Return _monthly
        End Get
        Set(ByVal value As Boolean)
            _monthly = value
        End Set
    End Property

    Public Property ReportHeader() As String
        Get
            Return _reportHeader
        End Get
        Set(ByVal value As String)
            _reportHeader = value
        End Set
    End Property
End Class
