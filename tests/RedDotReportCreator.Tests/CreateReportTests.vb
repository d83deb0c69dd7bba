Imports RedDotReportCreator

Public Class CreateReportTests
    Implements IDisposable, IClassFixture(Of GlobalFixture)

    ''' <summary>
    ''' Each test instance gets its own temporary report file, which Dispose deletes.
    ''' </summary>
    Private ReadOnly _file As String = IO.Path.Combine(IO.Path.GetTempPath(), "reddot-" & Guid.NewGuid().ToString("N") & ".rdr")
    Private WithEvents _report As New CreateReport
    Private ReadOnly _asked As New List(Of LineLimit)
    Private _finished As Integer

    ''' <summary>
    ''' Every limit the report asks about is recorded in order and given its own LowerValue, so
    ''' loading can finish without outside data.
    ''' </summary>
    Private Sub OnDataNeeded(ByVal Sender As LineLimit) Handles _report.DataNeeded
        _asked.Add(Sender)
        Sender.DataValue = Sender.LowerValue
    End Sub

    Private Sub OnDataFinishedLoading(ByVal Sender As CreateReport) Handles _report.DataFinishedLoading
        Assert.Same(_report, Sender)
        _finished += 1
    End Sub

    Private Sub WriteFile()
        Dim doc As New XmlDocument
        doc.AppendChild(doc.CreateXmlDeclaration("1.0", "utf-8", ""))
        Dim root As XmlElement = doc.CreateElement("Ratios")
        doc.AppendChild(root)
        Dim second As New Ratio("Efficiency")
        ' The second ratio has a single main line with one limit, so it adds exactly one
        ' DataNeeded request.
        second.AddData(New MainLine(New LineData("Cost per kg", {New LineLimit(1, 2, 3, 4, 5, 1, 100, "12001")})))
        For Each r As Ratio In {RatioTests.SampleRatio(), second}
            root.AppendChild(doc.ImportNode(r.GetXMLNode(), True))
        Next
        doc.Save(_file)
    End Sub

    <Fact>
    Public Sub LoadDataAsksForEveryLimitThenDrawsTheReport()
        WriteFile()
        _report.FileName = _file
        _report.CompanyName = "Owner"
        _report.FarmName = "Farm"
        _report.YearName = "2019   Vs   Uruguay"

        _report.LoadData()

        ' The requests come in file order: the sample ratio's two main-line limits, then its
        ' sub-line limit, then the second ratio's limit.
        Assert.Equal({"14005", "13482", "[DF101]/[DF102]", "12001"}, _asked.Select(Function(l) l.DynamicFieldID).ToArray())
        Assert.Equal(1, _finished)
        Dim bmp As Bitmap = DirectCast(_report.Image, Bitmap)
        ' The header and headings take 150 pixels, then 27 + 23 + 27 pixels of rows.
        Assert.Equal(1000, bmp.Width)
        Assert.True(bmp.Height >= 150 + 77)
        Dim dotPixels As Integer = 0
        ' Only the area below the header is scanned, between x 520 and 990, for pixels in the
        ' report's dark red. More than 100 such pixels means the dots were drawn.
        For y As Integer = 150 To bmp.Height - 1
            For x As Integer = 520 To 990
                If bmp.GetPixel(x, y).ToArgb = CreateReport.darkRed.ToArgb Then dotPixels += 1
            Next
        Next
        Assert.True(dotPixels > 100)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' This runs after each test, and a test that failed before WriteFile leaves no file to
        ' delete.
        If IO.File.Exists(_file) Then IO.File.Delete(_file)
    End Sub
End Class
