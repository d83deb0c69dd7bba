''' <summary>
''' A column chart drawn with GDI+. ChartData row 0 holds the category names (the year columns of
''' the grid, column 0 the year's own); rows 1.. hold one series each, with its values in columns
''' 0.. as text in the saving format. Series s is drawn with SeriesOptions(s - 1).
''' </summary>
Public Class Chart

    Public Enum ChartTypeEnum
        BarChart_Column
    End Enum

    Public Enum ChartSizeEnum
        Square
        Wide
    End Enum

    Private _chartType As ChartTypeEnum
    Private _chartSize As ChartSizeEnum
    Private _title As String = ""
    Private _isPercentage As Boolean
    Private _isCurrency As Boolean
    Private _stacked As Boolean
    Private _drawLegend As Boolean
    Private _chartData As String(,)
    ''' <summary>
    ''' Entry s - 1 of this list is cast to SeriesOption and gives the colour and legend label of
    ''' series s; series with no entry are drawn in gray with an empty label.
    ''' </summary>
    Private _seriesOptions As New ArrayList

    Public Sub New(ByVal chartType As ChartTypeEnum)
        _chartType = chartType
    End Sub

    Public Function GetImage(ByVal size As Size) As Image
        Dim bmp As New Bitmap(size.Width, size.Height)
        ' Both values are upper bounds, not counts: row 0 holds the category names, so seriesCount
        ' is the real number of series, while categoryCount is the last column index (a
        ' three-column ChartData gives 2), which is why the loops run 0 To categoryCount.
        Dim seriesCount As Integer = _chartData.GetUpperBound(0)
        Dim categoryCount As Integer = _chartData.GetUpperBound(1)
        ' Row 0 of values stays 0 and is never read; the indices match ChartData so that values(s,
        ' k) is the number in _chartData(s, k).
        Dim values(seriesCount, categoryCount) As Double
        For s As Integer = 1 To seriesCount
            For k As Integer = 0 To categoryCount
                ' The text must be in the saving format, not the display format used for the tick
                ' labels.
                values(s, k) = ElriDor.ClsGlobal.DoubleParse(_chartData(s, k), ElriDor.ClsGlobal.ConstFormatProviderForSaving, 0)
            Next
        Next

        ' The value axis always takes in 0; stacked columns reach the sums of their parts.
        Dim minValue As Double = 0
        Dim maxValue As Double = 0
        ' For each category, stacked charts take the sums of the positive and the negative parts,
        ' and side-by-side charts take the single highest and lowest value: values 3, -2 and 4
        ' give 7 and -2 when stacked, 4 and -2 otherwise.
        For k As Integer = 0 To categoryCount
            Dim positive As Double = 0
            Dim negative As Double = 0
            For s As Integer = 1 To seriesCount
                If _stacked Then
                    If values(s, k) > 0 Then positive += values(s, k) Else negative += values(s, k)
                Else
                    positive = Math.Max(positive, values(s, k))
                    negative = Math.Min(negative, values(s, k))
                End If
            Next
            maxValue = Math.Max(maxValue, positive)
            minValue = Math.Min(minValue, negative)
        Next
        ' Aims at about five gridline steps. With max 7 and min -2, the rough step is 9 / 5 = 1.8,
        ' NiceStep gives 2, and the axis is widened to whole steps: max 8, min -2.
        Dim tickStep As Double = NiceStep((maxValue - minValue) / 5)
        maxValue = Math.Ceiling(maxValue / tickStep) * tickStep
        minValue = Math.Floor(minValue / tickStep) * tickStep
        ' All-zero data gives a range of 0, NiceStep(0) = 1, and max = min = 0; raising max to 1
        ' keeps yOf from dividing by zero.
        If maxValue = minValue Then maxValue = minValue + tickStep

        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim titleFont As New Font("Arial", 10, FontStyle.Bold)
            Dim textFont As New Font("Arial", 8)
            Dim centred As New StringFormat With {.Alignment = StringAlignment.Center}
            Dim rightAligned As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}

            g.DrawString(_title, titleFont, Brushes.Black, New RectangleF(0, 5, size.Width, 20), centred)

            Dim legendHeight As Single = If(_drawLegend, 22, 0)
            ' Leaves 70 px on the left for the tick labels, 15 px on the right, 32 px above for
            ' the title and 25 px below for the category names, plus the legend row when one is
            ' drawn.
            Dim plot As New RectangleF(70, 32, size.Width - 85, size.Height - 32 - 25 - legendHeight)
            ' Maps minValue to plot.Bottom and maxValue to plot.Top. With min -2, max 8, a height
            ' of 100 and a bottom of 132, the value 0 lands at 132 - 2 / 10 * 100 = 112.
            Dim yOf = Function(v As Double) CSng(plot.Bottom - (v - minValue) / (maxValue - minValue) * plot.Height)

            Dim v1 As Double = minValue
            ' The extra half step absorbs rounding in the repeated additions, so the gridline at
            ' maxValue is still drawn.
            While v1 <= maxValue + tickStep / 2
                Dim y As Single = yOf(v1)
                g.DrawLine(Pens.LightGray, plot.Left, y, plot.Right, y)
                g.DrawString(FormatValue(v1), textFont, Brushes.Black, New RectangleF(0, y - 8, plot.Left - 4, 16), rightAligned)
                v1 += tickStep
            End While

            ' Each category gets an equal slot across the plot width.
            Dim groupWidth As Single = plot.Width / (categoryCount + 1)
            For k As Integer = 0 To categoryCount
                Dim groupLeft As Single = plot.Left + k * groupWidth
                Dim positiveTop As Double = 0
                Dim negativeBottom As Double = 0
                For s As Integer = 1 To seriesCount
                    Dim brush As New SolidBrush(SeriesColor(s))
                    Dim fromValue As Double = 0
                    Dim toValue As Double = values(s, k)
                    Dim barLeft As Single
                    Dim barWidth As Single
                    If _stacked Then
                        ' Stacked columns are 60% of the slot, centred with 20% of the slot on
                        ' each side.
                        barWidth = groupWidth * 0.6F
                        barLeft = groupLeft + groupWidth * 0.2F
                        ' Positive values build upward from the running positive total and the
                        ' others downward from the running negative total, matching the sums used
                        ' for the axis range.
                        If values(s, k) > 0 Then
                            fromValue = positiveTop
                            positiveTop += values(s, k)
                            toValue = positiveTop
                        Else
                            fromValue = negativeBottom
                            negativeBottom += values(s, k)
                            toValue = negativeBottom
                        End If
                    Else
                        ' Side by side, the series share 70% of the slot, starting 15% in. A 100
                        ' px slot with two series gives bars 35 px wide at 15 px and 50 px.
                        barWidth = groupWidth * 0.7F / seriesCount
                        barLeft = groupLeft + groupWidth * 0.15F + (s - 1) * barWidth
                    End If
                    ' The smaller y is the top because negative bars run downward from their start
                    ' value.
                    Dim top As Single = Math.Min(yOf(fromValue), yOf(toValue))
                    g.FillRectangle(brush, barLeft, top, barWidth, Math.Abs(yOf(toValue) - yOf(fromValue)))
                Next
                g.DrawString(_chartData(0, k), textFont, Brushes.Black, New RectangleF(groupLeft, plot.Bottom + 4, groupWidth, 20), centred)
            Next

            g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
            ' The zero line is drawn after the bars so that it lies on top of them.
            g.DrawLine(Pens.Black, plot.Left, yOf(0), plot.Right, yOf(0))

            If _drawLegend Then
                Dim x As Single = plot.Left
                Dim legendTop As Single = size.Height - legendHeight
                For s As Integer = 1 To seriesCount
                    Dim label As String = If(s - 1 < _seriesOptions.Count, CType(_seriesOptions(s - 1), SeriesOption).Label, "")
                    g.FillRectangle(New SolidBrush(SeriesColor(s)), x, legendTop + 4, 10, 10)
                    g.DrawString(label, textFont, Brushes.Black, x + 14, legendTop + 2)
                    ' Each legend entry moves x past its 10 px swatch and 4 px gap, its measured
                    ' label width and a 12 px space.
                    x += 14 + g.MeasureString(label, textFont).Width + 12
                Next
            End If
        End Using
        Return bmp
    End Function

    Private Function SeriesColor(ByVal series As Integer) As Color
        ' The series number is 1-based, while the list is 0-based.
        If series - 1 < _seriesOptions.Count Then Return CType(_seriesOptions(series - 1), SeriesOption).Color
        Return Color.Gray
    End Function

    ''' <summary>
    ''' Formats the value-axis labels. Percentages have at most one decimal and a trailing " %",
    ''' currency has none, and other values have up to two.
    ''' </summary>
    Private Function FormatValue(ByVal value As Double) As String
        If _isPercentage Then
            Return value.ToString("#,##0.#", ElriDor.ClsGlobal.ConstFormatProviderForDisplay) & " %"
        ElseIf _isCurrency Then
            Return value.ToString("$#,##0;-$#,##0", ElriDor.ClsGlobal.ConstFormatProviderForDisplay)
        Else
            Return value.ToString("#,##0.##", ElriDor.ClsGlobal.ConstFormatProviderForDisplay)
        End If
    End Function

    ''' <summary>
    ''' The step of 1, 2 or 5 times a power of ten that is nearest above roughStep.
    ''' </summary>
    Private Shared Function NiceStep(ByVal roughStep As Double) As Double
        ' A range of zero, from all-zero data, ends up with a step of 1.
        If roughStep <= 0 Then Return 1
        ' The largest power of ten not above roughStep. For 1.8 this is 1, and the loop returns 2.
        ' For 0.03 it is 0.01, and the loop returns 0.05.
        Dim power As Double = Math.Pow(10, Math.Floor(Math.Log10(roughStep)))
        For Each m As Double In {1, 2, 5, 10}
            If m * power >= roughStep Then Return m * power
        Next
        Return 10 * power
    End Function

    Public Property ChartSize() As ChartSizeEnum
        Get
            Return _chartSize
        End Get
        Set(ByVal value As ChartSizeEnum)
            _chartSize = value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
        End Set
    End Property

    Public Property IsPercentage() As Boolean
        Get
            Return _isPercentage
        End Get
        Set(ByVal value As Boolean)
            _isPercentage = value
        End Set
    End Property

    Public Property IsCurrency() As Boolean
        Get
            Return _isCurrency
        End Get
        Set(ByVal value As Boolean)
            _isCurrency = value
        End Set
    End Property

    Public Property Stacked() As Boolean
        Get
            Return _stacked
        End Get
        Set(ByVal value As Boolean)
            _stacked = value
        End Set
    End Property

    Public Property DrawLegend() As Boolean
        Get
            Return _drawLegend
        End Get
        Set(ByVal value As Boolean)
            _drawLegend = value
        End Set
    End Property

    Public Property ChartData() As String(,)
        Get
            Return _chartData
        End Get
        Set(ByVal value As String(,))
            _chartData = value
        End Set
    End Property

    Public Property SeriesOptions() As ArrayList
        Get
            Return _seriesOptions
        End Get
        Set(ByVal value As ArrayList)
            _seriesOptions = value
        End Set
    End Property
End Class
