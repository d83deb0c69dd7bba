Imports C1.C1Preview
Imports ElriDor

''' <summary>
''' Prints the DOT report picture across the width of an A4 page. The picture carries its own
''' heading; the page footer is that of the other reports.
''' </summary>
Public Class ReportDot
    Inherits Report

    ''' <summary>
    ''' The image printed across the page; it must be set before MakeDoc is called.
    ''' </summary>
    Private _dotReportPicture As Image

    Public Sub New(ByRef glob As ClsGlobal)
        MyBase.New(glob)
    End Sub

    ''' <summary>
    ''' A report whose logos failed their check is not made (its caller then shows no preview).
    ''' </summary>
    Public Overrides Function MakeDoc(ByVal doc As C1PrintDocument) As String
        ' Clearing first means that a repeated call, or an early return when the logo check
        ' failed, leaves no content from an earlier run.
        doc.Clear()
        ' The empty message tells the preview loop in FrmPrint not to call MakeDoc again.
        If Not SuccessfullyLoaded Then Return String.Empty

        Dim layout As New PageLayout
        layout.PageSettings = New C1PageSettings
        layout.PageSettings.Landscape = False
        layout.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        layout.PageSettings.TopMargin = New Unit(10, UnitTypeEnum.Mm)
        layout.PageSettings.BottomMargin = New Unit(10, UnitTypeEnum.Mm)
        layout.PageSettings.LeftMargin = New Unit(10, UnitTypeEnum.Mm)
        layout.PageSettings.RightMargin = New Unit(10, UnitTypeEnum.Mm)

        ' An exported document has no page footer.
        If IsExporting = False Then
            Dim footer As New RenderTable
            Dim cell As New RenderText
            ' Builds the FontStyle from its flag values, Bold 1 and Italic 2, so bold italic gives
            ' 3.
            cell.Style.Font = New Font(moFormatObj.RPFtrFontName, moFormatObj.RPFtrFontSize, CType(If(moFormatObj.RPFtrFontBold, 1, 0) + If(moFormatObj.RPFtrFontItalic, 2, 0), FontStyle), GraphicsUnit.Point)
            cell.Style.TextColor = ColorTranslator.FromOle(moFormatObj.RPFtrColor)
            cell.Style.TextAlignVert = moFormatObj.RPFtrAlignment
            cell.Text = Date.Now.ToString("dddd d MMM yyyy  HH:mm")
            footer.Cells(0, 0).RenderObject = cell
            footer.Cells(0, 1).RenderObject = New RenderImage(PicBrisaLin)
            ' The logo column is fixed at 14 mm; the date column takes the rest of the width.
            footer.Cols(1).Size = New Unit(14, UnitTypeEnum.Mm)
            footer.Style.GridLines.All = Nothing
            footer.Style.Borders.All = Nothing
            footer.Style.Padding.Top = New Unit(100, UnitTypeEnum.Document)
            layout.PageFooter = footer
        End If
        doc.PageLayouts.Default = layout

        Dim picture As New RenderImage(_dotReportPicture)
        ' The page width minus the two 10 mm side margins: 210 - 20 = 190 mm on portrait A4.
        picture.Width = New Unit(layout.PageSettings.Width.ConvertUnit(UnitTypeEnum.Mm) - 20, UnitTypeEnum.Mm)
        doc.Body.Children.Add(picture)

        ' The message is always empty, because nothing here is shrunk to fit, so the preview makes
        ' the document once.
        doc.Generate()
        Return String.Empty
    End Function

    Public Property DotReportPicture() As Image
        Get
            Return _dotReportPicture
        End Get
        Set(ByVal value As Image)
            _dotReportPicture = value
        End Set
    End Property
End Class
