Imports RedDotReportCreator

Public Class RatioTests
    Implements IClassFixture(Of GlobalFixture)

    ''' <summary>
    ''' There are eight band boundaries, 100 pixels apart, so each band is 100 pixels wide.
    ''' </summary>
    Private Shared ReadOnly XPos As Single() = {0, 100, 200, 300, 400, 500, 600, 700}
    Private Shared ReadOnly DotColour As Color = Color.FromArgb(0, 0, 255)

    Private Shared Function Ascending(id As String) As LineLimit
        Return New LineLimit(100, 75, 50, 25, 0, 100, 100, id)
    End Function

    ''' <summary>
    ''' This is shared with CreateReportTests. Its limit IDs, in order, are two main-line limits and
    ''' one sub-line limit.
    ''' </summary>
    Friend Shared Function SampleRatio() As Ratio
        Dim main As New LineData("Return on assets", {New LineLimit(12.5, 9.25, 6, 3, 1.5, 20, 40, "14005"), New LineLimit(10, 8, 6, 4, 2, 15, 60, "13482")})
        Dim subLine As New LineData("Operating profit", {New LineLimit(100, 75, 50, 25, 0, 100, 100, "[DF101]/[DF102]")})
        Dim r As New Ratio("Profitability")
        r.AddData(New MainLine(main, {subLine}))
        Return r
    End Function

    Private Shared Function Reload(xml As String) As Ratio
        Dim doc As New XmlDocument
        doc.LoadXml(xml)
        Return New Ratio(doc)
    End Function

    ''' <summary>x of the dot's centre: the mean x of the pixels in the dot colour.</summary>
    Private Shared Function DotCentre(r As Ratio) As Single
        Using bmp As New Bitmap(800, 60)
            Dim g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            ' DrawRatio adds row heights onto Height, as HeightAddsEachMainAndSubRow shows, so the
            ' sum starts at zero here.
            r.Height = 0
            r.DrawRatio(g, 0, 0, XPos, DotColour, 10, False)
            g.Dispose()
            Dim xs As New List(Of Integer)
            For x As Integer = 0 To bmp.Width - 1
                For y As Integer = 0 To bmp.Height - 1
                    If bmp.GetPixel(x, y).ToArgb = DotColour.ToArgb Then xs.Add(x)
                Next
            Next
            ' Pixel x covers the span x to x+1, so adding half a pixel turns the mean pixel index
            ' into the dot's centre coordinate.
            Return CSng(xs.Average()) + 0.5F
        End Using
    End Function

    Private Shared Function OneLine(limit As LineLimit, value As Double) As Ratio
        limit.DataValue = value
        Dim r As New Ratio("R")
        r.AddData(New MainLine(New LineData("Line", {limit})))
        Return r
    End Function

    <Fact>
    Public Sub XmlRoundTripKeepsLinesAndLimits()
        Dim original As Ratio = SampleRatio()
        Dim xml As String = original.GetXMLString()

        Dim reread As Ratio = Reload(xml)

        ' Writing the reread ratio gives exactly the same XML, so no line, limit or value is lost
        ' in the round trip.
        Assert.Equal(xml, reread.GetXMLString())
        Assert.Equal("Profitability", reread.Description)
        Dim main As MainLine = reread(0)
        Assert.Equal("Return on assets", main.Definition.Definition)
        Assert.Equal(2, main.Definition.DataUsed.Length)
        Assert.Equal(9.25, main.Definition(0).UpperMid)
        Assert.Equal(60.0, main.Definition(1).Weighting)
        Assert.Equal("13482", main.Definition(1).DynamicFieldID)
        Assert.Equal("[DF101]/[DF102]", main(0)(0).DynamicFieldID)
    End Sub

    <Fact>
    Public Sub DataValueIsWrittenButNotReadBack()
        Dim original As Ratio = SampleRatio()
        original(0).Definition(0).DataValue = 7.5
        Dim xml As String = original.GetXMLString()
        Assert.Contains("<DataValue>7.5</DataValue>", xml)

        Dim reread As Ratio = Reload(xml)

        Assert.False(reread(0).Definition(0).ValueSet)
        ' DataValue is written to the file but not restored: the reread limit is unset and reads
        ' 0.
        Assert.Equal(0.0, reread(0).Definition(0).DataValue)
    End Sub

    <Fact>
    Public Sub NumbersAreSavedInTheSavingCultureWhateverTheUserCulture()
        Dim previous = Threading.Thread.CurrentThread.CurrentCulture
        ' German formatting uses a decimal comma, so finding "9.25" shows that saving does not
        ' follow the user's culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Dim xml As String = SampleRatio().GetXMLString()
            Assert.Contains("<UpperMid>9.25</UpperMid>", xml)
            Assert.Equal(9.25, Reload(xml)(0).Definition(0).UpperMid)
        Finally
            ' The culture is restored even if an assertion fails, because the tests share the
            ' thread.
            Threading.Thread.CurrentThread.CurrentCulture = previous
        End Try
    End Sub

    <Fact>
    Public Sub AllValuesSetNeedsEveryLimitOfMainAndSubLines()
        Dim r As Ratio = SampleRatio()
        Dim m As MainLine = r(0)
        m.Definition(0).DataValue = 1
        m(0)(0).DataValue = 0
        ' Setting the value to 0 still counts as set, but the second main-line limit has no value
        ' yet, so the ratio is incomplete.
        Assert.False(r.AllValuesSet)

        m.Definition(1).DataValue = 2

        Assert.True(m.Definition.AllValuesSet)
        Assert.True(r.AllValuesSet)
    End Sub

    <Fact>
    Public Sub ClearResetsTheMainLineToo()
        Dim r As Ratio = SampleRatio()
        r(0).Definition(0).DataValue = 1
        r(0).Definition(1).DataValue = 2
        r(0)(0)(0).DataValue = 3

        r.Clear()

        ' Clear resets the main line's own limits as well as the sub-lines, leaving them unset and
        ' at 0.
        Assert.False(r(0).Definition(0).ValueSet)
        Assert.Equal(0.0, r(0).Definition(1).DataValue)
        Assert.False(r.AllValuesSet)
    End Sub

    <Theory>
    <InlineData(50.0, 450.0F)>
    <InlineData(62.5, 500.0F)>
    <InlineData(10.0, 260.0F)>
    <InlineData(150.0, 682.5F)>
    <InlineData(-10.0, 217.5F)>
    Public Sub DotSitsInItsBandOnAnAscendingScale(value As Double, expected As Single)
        ' Each expected centre is allowed 1.5 pixels either way. For example, 62.5 lies halfway
        ' between 50 (at 450) and 75 (at 550), so the dot sits at 500.
        Assert.InRange(DotCentre(OneLine(Ascending("1"), value)), expected - 1.5F, expected + 1.5F)
    End Sub

    <Fact>
    Public Sub DescendingScaleIsReadTheOtherWay()
        ' Lower values are better here: 25 is the upper-mid limit.
        Dim limit As New LineLimit(0, 25, 50, 75, 100, 0, 100, "1")
        ' On this reversed scale, 25 is the upper-mid limit, so it lands at 550, the same x where
        ' 75 lands on the ascending scale.
        Assert.InRange(DotCentre(OneLine(limit, 25)), 548.5F, 551.5F)
    End Sub

    <Fact>
    Public Sub TwoLimitsAreBlendedByTheirWeightings()
        Dim a As LineLimit = Ascending("1")
        Dim b As LineLimit = Ascending("2")
        a.Weighting = 25
        b.Weighting = 75
        a.DataValue = 50  ' 450
        b.DataValue = 75  ' 550
        Dim r As New Ratio("R")
        r.AddData(New MainLine(New LineData("Line", {a, b})))

        ' The weighted blend is 25% of 450 plus 75% of 550, which is 112.5 + 412.5 = 525.
        Assert.InRange(DotCentre(r), 523.5F, 526.5F)
    End Sub

    <Fact>
    Public Sub DotStopsAtTheMaximumValue()
        Dim limit As LineLimit = Ascending("1")
        limit.MaxValue = 90  ' 700 - 10 * (150 / 25) = 640
        ' The value 100 is above the maximum of 90, so the dot stays at 640 instead of moving
        ' further right.
        Assert.InRange(DotCentre(OneLine(limit, 100)), 638.5F, 641.5F)
    End Sub

    <Fact>
    Public Sub HeightAddsEachMainAndSubRow()
        Dim r As Ratio = SampleRatio()
        Using bmp As New Bitmap(800, 100), g As Graphics = Graphics.FromImage(bmp)
            r.Height = 0
            r.DrawRatio(g, 0, 0, XPos, DotColour, 10, True)
        End Using
        ' The sample has one main row of 27 pixels and one sub-row of 23 pixels.
        Assert.Equal(27.0F + 23.0F, r.Height)
    End Sub
End Class
