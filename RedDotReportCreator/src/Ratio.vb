' Models one ratio section of the report: a description and a list of MainLine rows that can be
' built in code or read from XML, written back to XML, and drawn onto a Graphics surface. The XML
' constructor and CreateXMLDocument share one layout, a Ratio root holding Description and Data,
' so GetXMLString output can be loaded again. DrawRatio stacks one tall row per MainLine, followed
' by short rows for its sub-definitions, and advances Height as it goes. It places each value's
' dot through getDotLocation, which maps the value onto the column positions passed in XPos.
Option Infer Off

Imports ElriDor

Public Class Ratio
    Private _description As String
    ''' <summary>
    ''' Rows in display order. The constructors create an empty array with ReDim (-1), so Length is
    ''' zero rather than the field being Nothing, and members loop over Length without a null check.
    ''' </summary>
    Private _data() As MainLine
    ''' <summary>
    ''' Set by the XML constructor and replaced by a fresh document each time CreateXMLDocument
    ''' runs, so nodes returned earlier by GetXMLNode belong to a discarded document.
    ''' </summary>
    Private _xmlDoc As Xml.XmlDocument

    ''' <summary>
    ''' Running vertical offset used by DrawRatio: each row is drawn at y plus this value, which
    ''' then grows by that row's height. DrawRatio never resets it, so the caller sets Height before
    ''' drawing; afterwards it holds the offset below the last row.
    ''' </summary>
    Private _height As Single

    ''' <summary>
    ''' Row heights: main rows use the large height, sub-definition rows the small one.
    ''' </summary>
    Private Const _smallHeight As Single = 23
    Private Const _largeHeight As Single = 27

    Private Const _bigDotRadius As Single = 6
    ''' <summary>
    ''' Width of the whisker drawn through a main-row dot: 6*2+23 = 35, so it reaches 17.5 either
    ''' side of the dot centre; the small version is 4*2+17 = 25.
    ''' </summary>
    Private Const _bigDotWidth As Single = (_bigDotRadius * 2) + 23
    Private Const _bigDotHeight As Single = 6

    Private Const _smallDotRadius As Single = 4
    Private Const _smallDotWidth As Single = (_smallDotRadius * 2) + 17
    Private Const _smallDotHeight As Single = 6

    ''' <summary>
    ''' Colour of the grid lines; _maxFillColour shades the scale from a row's maximum position out
    ''' to XPos(7).
    ''' </summary>
    Private Shared ReadOnly _verticalLineColour As Color = Color.FromArgb(96, 97, 99)
    Private Shared ReadOnly _maxFillColour As Color = Color.FromArgb(190, 192, 194)

    Public Sub New(Description As String, Data() As MainLine)
        _description = Description
        _data = Data
    End Sub

    Public Sub New(Description As String)
        _description = Description
        ReDim _data(-1)
    End Sub

    Public Sub New()
        _description = ""
        ReDim _data(-1)
    End Sub

    Public Sub New(XMLDoc As Xml.XmlDocument)
        'assume XMLDoc is valid
        _xmlDoc = XMLDoc
        ReDim _data(-1)
        ' Reads the children of the document's last top-level node, which is the Ratio root even
        ' when an XML declaration precedes it; element names other than Description and Data are
        ' ignored.
        For Each XMLNode As Xml.XmlNode In XMLDoc.LastChild.ChildNodes
            Select Case XMLNode.Name
                Case "Description"
                    ' The description text is passed through
                    ' TranslationHelper.TranslateIfNecessary before being stored.
                    _description = TranslationHelper.TranslateIfNecessary(XMLNode.InnerText)
                Case "Data"
                    For Each XMLSubNode As Xml.XmlNode In XMLNode.ChildNodes
                        ' Grows the array by one slot per child; several Data elements all append
                        ' to the same array.
                        ReDim Preserve _data(_data.Length)

                        Dim XD As New Xml.XmlDocument
                        ' Each child is reparsed into its own document, so MainLine receives a
                        ' standalone document whose root is that child.
                        XD.LoadXml(XMLSubNode.OuterXml)

                        _data(_data.Length - 1) = New MainLine(XD)
                    Next
            End Select
        Next
    End Sub

    Public Sub Clear()
        ' Delegates to each row; the description and the number of rows are kept.
        For i As Integer = 0 To _data.Length - 1
            _data(i).Clear()
        Next
    End Sub

    Public ReadOnly Property AllValuesSet() As Boolean
        Get
            ' Starts True, so a ratio with no rows counts as fully set; a single row with unset
            ' values makes the result False.
            Dim retVal As Boolean = True
            For i As Integer = 0 To _data.Length - 1
                retVal = retVal And _data(i).AllValuesSet
            Next
            Return retVal
        End Get
    End Property

    Private Sub CreateXMLDocument()
        _xmlDoc = New Xml.XmlDocument()

        Dim XMLDeclaration As Xml.XmlDeclaration = _xmlDoc.CreateXmlDeclaration("1.0", "utf-8", "")

        ' On a new document DocumentElement is Nothing, and InsertBefore with a null reference
        ' node appends, so the declaration becomes the first node.
        _xmlDoc.InsertBefore(XMLDeclaration, _xmlDoc.DocumentElement)

        Dim XMLElement As Xml.XmlElement = _xmlDoc.CreateElement("Ratio")

        _xmlDoc.AppendChild(XMLElement)

        Dim XMLNode As Xml.XmlNode = _xmlDoc.CreateElement("Description")
        _xmlDoc("Ratio").AppendChild(XMLNode)
        ' Setting InnerText escapes markup characters in the description.
        _xmlDoc("Ratio")("Description").InnerText = _description

        ' The Data element is written only when there is at least one row; a missing Data element
        ' reads back as an empty array.
        If _data.Length > 0 Then
            Dim DataNode As Xml.XmlElement = _xmlDoc.CreateElement("Data")
            _xmlDoc("Ratio").AppendChild(DataNode)

            For i As Integer = 0 To _data.Length - 1
                If _data(i) IsNot Nothing Then
                    ' Rows that are Nothing are skipped. Each row's node comes from another
                    ' document, so it is deep-copied with ImportNode before being appended.
                    Dim XMLSubNode As Xml.XmlNode = _xmlDoc.ImportNode(_data(i).GetXMLNode, True)
                    _xmlDoc("Ratio")("Data").AppendChild(XMLSubNode)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the document from the current state and returns only the Ratio element, without the
    ''' declaration; this is the layout the XML constructor reads.
    ''' </summary>
    Public Function GetXMLString() As String
        CreateXMLDocument()
        Return _xmlDoc("Ratio").OuterXml
    End Function

    ''' <summary>
    ''' Each call builds a new document, so a node returned by an earlier call is not updated by
    ''' later changes.
    ''' </summary>
    Public Function GetXMLNode() As Xml.XmlNode
        CreateXMLDocument()
        Return _xmlDoc("Ratio")
    End Function

    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(value As String)
            _description = value
        End Set
    End Property

    Public Sub AddData(Data As MainLine)
        ' Appends at the end by growing the array one slot.
        ReDim Preserve _data(_data.Length)
        _data(_data.Length - 1) = Data
    End Sub

    Public Sub DeleteData(Index As Integer)
        ' Shifts the later rows down one place, then drops the last slot, so the order is kept and
        ' the length falls by one. Example: rows A, B, C, D with Index 1 become A, C, D.
        For i As Integer = Index To _data.Length - 2
            _data(i) = _data(i + 1)
        Next

        ReDim Preserve _data(_data.Length - 2)
    End Sub

    Default Public Property Data(ByVal Index As Integer) As MainLine
        Get
            Return _data(Index)
        End Get
        Set(value As MainLine)
            _data(Index) = value
        End Set
    End Property

    ''' <summary>
    ''' Gets and sets the array itself rather than a copy, so changes made through the returned
    ''' array show up in this ratio.
    ''' </summary>
    Public Property DataArray() As MainLine()
        Get
            Return _data
        End Get
        Set(value As MainLine())
            _data = value
        End Set
    End Property

    ''' <summary>
    ''' XPos needs at least eight column positions: 0 to 1 is the description column, 1 to 2 holds
    ''' the definition text with a dark band of width gap at its right, and 2 to 7 is the value
    ''' scale. Vertical grid lines sit at positions 1, 3, 4, 5 and 6.
    ''' </summary>
    Public Sub DrawRatio(ByRef g As Graphics, x As Single, y As Single, XPos As Single(),
            dotColor As Color, gap As Single, drawBottomGridline As Boolean)

        Dim p As New Pen(_verticalLineColour, 1)

        For i As Integer = 0 To _data.Length - 1
            Dim maxDefinitn As Single
            Dim uLeftDefinitn As Single
            Dim maxData As Single

            ' A definition built on one data item uses that item's values directly; otherwise the
            ' values of the first two items are averaged.
            If _data(i).Definition.DataUsed.Length = 1 Then
                maxDefinitn = _data(i).Definition(0).UpperValue
                uLeftDefinitn = _data(i).Definition(0).UpperMid
                maxData = _data(i).Definition(0).MaxValue
            Else
                maxDefinitn = CSng(_data(i).Definition(0).UpperValue +
                    _data(i).Definition(1).UpperValue) / 2
                uLeftDefinitn = CSng(_data(i).Definition(0).UpperMid +
                    _data(i).Definition(1).UpperMid) / 2
                maxData = CSng(_data(i).Definition(0).MaxValue +
                    _data(i).Definition(1).MaxValue) / 2
            End If

            ' Maps maxData onto the scale with the same upper-segment formula as getDotLocation.
            ' Example: XPos(5..7) = 380, 440, 500, UpperValue 100, UpperMid 80 and maxData 90 give
            ' 500 - 10 * (90 / 20) = 455.
            Dim maxDefLoc As Single = XPos(7) - ((maxDefinitn - maxData) *
                ((XPos(7) - ((XPos(6) + XPos(5)) / 2)) /
                (maxDefinitn - uLeftDefinitn)))

            Dim maxFill As New SolidBrush(_maxFillColour)
            ' Shades the scale from the maximum position to just short of XPos(7); Height reads
            ' the same field as _height.
            g.FillRectangle(maxFill, x + maxDefLoc, y + Height + 1,
                XPos(7) - maxDefLoc - 3, _largeHeight - 1)

            ' A main row gets a bottom line when it has sub rows below it or when the caller asks
            ' for one; the line is split around the dark band.
            If drawBottomGridline Or _data(i).SubDefinitions.Length > 0 Then
                g.DrawLine(p, CSng(x + XPos(1)), CSng(y + _height + _largeHeight),
                    CSng(x + XPos(2) - gap - 2), CSng(y + _height + _largeHeight))
                g.DrawLine(p, CSng(x + XPos(2) + 2), CSng(y + _height + _largeHeight + 0.2),
                    CSng(x + XPos(7) - 3), CSng(y + _height + _largeHeight + 0.2))
            End If
            g.DrawLine(p, CSng(x + XPos(1)), CSng(y + _height), CSng(x + XPos(1)), CSng(y + _height + _largeHeight))
            g.DrawLine(p, CSng(x + XPos(3)), CSng(y + _height), CSng(x + XPos(3)), CSng(y + _height + _largeHeight))
            g.DrawLine(p, CSng(x + XPos(4)), CSng(y + _height), CSng(x + XPos(4)), CSng(y + _height + _largeHeight))
            g.DrawLine(p, CSng(x + XPos(5)), CSng(y + _height), CSng(x + XPos(5)), CSng(y + _height + _largeHeight))
            g.DrawLine(p, CSng(x + XPos(6)), CSng(y + _height), CSng(x + XPos(6)), CSng(y + _height + _largeHeight))

            Dim definitionFont As Font = Fonts.GetVerdanaFont(7, FontStyle.Bold)
            Dim definitionBrush As New SolidBrush(Color.FromArgb(0, 0, 0))
            Dim locRect As New RectangleF(CSng(x + XPos(1) + 1), CSng(y + 2 + _height),
                CSng(XPos(2) - XPos(1) - gap), CSng(_largeHeight))
            Dim stringFormat As New StringFormat
            stringFormat.LineAlignment = StringAlignment.Center
            stringFormat.Alignment = StringAlignment.Near

            g.DrawString(_data(i).Definition.Definition, definitionFont, definitionBrush, locRect, stringFormat)

            Dim bgBrush As New SolidBrush(CreateReport.darkRed)
            ' Fills the band left of XPos(2). The two thick background-coloured lines that follow
            ' paint over the band's left and right edges and 2 pixels below the row.
            g.FillRectangle(bgBrush, CSng(x + XPos(2) - gap + 2), CSng(y + _height), CSng(gap - 4), CSng(_largeHeight))

            Dim clearPen As New Pen(CreateReport.backgroundColour, 4)

            g.DrawLine(clearPen, CSng(x + XPos(2) - gap + 2), CSng(y + _height),
                CSng(x + XPos(2) - gap + 2), y + Height + _largeHeight + 2)
            g.DrawLine(clearPen, CSng(x + XPos(2) - 2), CSng(y + _height),
                CSng(x + XPos(2) - 2), y + Height + _largeHeight + 2)

            Dim dataVal As Single

            ' With two data items, the dot position is the weighted sum of the two positions, each
            ' weight read as a percentage. Example: positions 300 and 400 with weights 60 and 40
            ' give 180 + 160 = 340.
            If _data(i).Definition.DataUsed.Length = 1 Then
                dataVal = getDotLocation(_data(i).Definition(0).UpperValue,
                    _data(i).Definition(0).UpperMid, _data(i).Definition(0).MedianMid,
                    _data(i).Definition(0).LowerMid, _data(i).Definition(0).LowerValue,
                    _data(i).Definition(0).DataValue, XPos)
            Else
                Dim val1 As Single = getDotLocation(_data(i).Definition(0).UpperValue,
                    _data(i).Definition(0).UpperMid, _data(i).Definition(0).MedianMid,
                    _data(i).Definition(0).LowerMid, _data(i).Definition(0).LowerValue,
                    _data(i).Definition(0).DataValue, XPos)
                Dim val2 As Single = getDotLocation(_data(i).Definition(1).UpperValue,
                    _data(i).Definition(1).UpperMid, _data(i).Definition(1).MedianMid,
                    _data(i).Definition(1).LowerMid, _data(i).Definition(1).LowerValue,
                    _data(i).Definition(1).DataValue, XPos)

                dataVal = val1 * (_data(i).Definition(0).Weighting / 100) +
                    val2 * (_data(i).Definition(1).Weighting / 100)
            End If

            ' Clamps the dot three times: the whisker's left end stays right of XPos(2), the
            ' centre stays at or before the maximum position, and the right end stays left of
            ' XPos(7). The later clamp wins when they conflict. Example: XPos(2) = 200 and a
            ' position of 205 moves to 217.5.
            If (dataVal - (_bigDotWidth / 2)) < XPos(2) Then
                dataVal = XPos(2) + (_bigDotWidth / 2)
            End If

            If dataVal > maxDefLoc Then
                dataVal = maxDefLoc
            End If

            If (dataVal + (_bigDotWidth / 2)) > XPos(7) Then
                dataVal = XPos(7) - (_bigDotWidth / 2)
            End If

            Dim dotLinePen As New Pen(Color.FromArgb(0, 0, 0))
            ' Draws the whisker through the dot with short ticks at each end, then fills the dot
            ' over it.
            g.DrawLine(dotLinePen, CSng(x + dataVal - (_bigDotWidth / 2)),
                CSng(y + _height + (_largeHeight / 2)),
                CSng(x + dataVal + (_bigDotWidth / 2)),
                CSng(y + _height + (_largeHeight / 2)))
            g.DrawLine(dotLinePen, CSng(x + dataVal - (_bigDotWidth / 2)),
                CSng(y + _height + (_largeHeight / 2) + (_bigDotRadius / 2)),
                CSng(x + dataVal - (_bigDotWidth / 2)),
                CSng(y + _height + (_largeHeight / 2) - (_bigDotRadius / 2)))
            g.DrawLine(dotLinePen, CSng(x + dataVal + (_bigDotWidth / 2)),
                CSng(y + _height + (_largeHeight / 2) + (_bigDotRadius / 2)),
                CSng(x + dataVal + (_bigDotWidth / 2)),
                CSng(y + _height + (_largeHeight / 2) - (_bigDotRadius / 2)))

            Dim dotBrush As New SolidBrush(dotColor)
            g.FillEllipse(dotBrush, CSng(x + dataVal - _bigDotRadius),
                CSng(y + _height + (_largeHeight / 2) - _bigDotRadius),
                _bigDotRadius * 2, _bigDotRadius * 2)

            ' Moves the offset down so the sub rows start below this row.
            _height += _largeHeight

            ' Each sub row, reached through the row's default property, repeats the main-row
            ' drawing using the small height and the small dot sizes.
            For j As Integer = 0 To _data(i).SubDefinitions.Length - 1
                If _data(i)(j).DataUsed.Length = 1 Then
                    maxDefinitn = _data(i)(j)(0).UpperValue
                    uLeftDefinitn = _data(i)(j)(0).UpperMid
                    maxData = _data(i)(j)(0).MaxValue
                Else
                    maxDefinitn = CSng(_data(i)(j)(0).UpperValue +
                        _data(i)(j)(1).UpperValue) / 2
                    uLeftDefinitn = CSng(_data(i)(j)(0).UpperMid +
                        _data(i)(j)(1).UpperMid) / 2
                    maxData = CSng(_data(i)(j)(0).MaxValue +
                        _data(i)(j)(1).MaxValue) / 2
                End If

                maxDefLoc = XPos(7) - ((maxDefinitn - maxData) *
                    ((XPos(7) - ((XPos(6) + XPos(5)) / 2)) /
                    (maxDefinitn - uLeftDefinitn)))

                g.FillRectangle(maxFill, x + maxDefLoc, y + Height + 1,
                                XPos(7) - maxDefLoc - 3, _smallHeight - 1)

                ' Each sub row gets a bottom line except the last, which gets one only when
                ' drawBottomGridline is set.
                If drawBottomGridline Or (j < _data(i).SubDefinitions.Length - 1) Then
                    g.DrawLine(p, CSng(x + XPos(1)), CSng(y + _height + _smallHeight),
                        CSng(x + XPos(2) - gap - 2), CSng(y + _height + _smallHeight))
                    g.DrawLine(p, CSng(x + XPos(2) + 2), CSng(y + _height + _smallHeight + 0.2),
                        CSng(x + XPos(7) - 3), CSng(y + _height + _smallHeight + 0.2))
                End If

                g.DrawLine(p, CSng(x + XPos(1)), CSng(y + _height), CSng(x + XPos(1)), CSng(y + _height + _smallHeight))
                g.DrawLine(p, CSng(x + XPos(3)), CSng(y + _height), CSng(x + XPos(3)), CSng(y + _height + _smallHeight))
                g.DrawLine(p, CSng(x + XPos(4)), CSng(y + _height), CSng(x + XPos(4)), CSng(y + _height + _smallHeight))
                g.DrawLine(p, CSng(x + XPos(5)), CSng(y + _height), CSng(x + XPos(5)), CSng(y + _height + _smallHeight))
                g.DrawLine(p, CSng(x + XPos(6)), CSng(y + _height), CSng(x + XPos(6)), CSng(y + _height + _smallHeight))

                definitionFont = Fonts.GetVerdanaFont(7, FontStyle.Bold)
                locRect = New RectangleF(CSng(x + XPos(1) + 1), CSng(y + 2 + _height),
                    CSng(XPos(2) - XPos(1) - gap), CSng(_smallHeight))

                g.DrawString(_data(i)(j).Definition, definitionFont, definitionBrush, locRect, stringFormat)

                g.FillRectangle(bgBrush, CSng(x + XPos(2) - gap + 2), CSng(y + _height), CSng(gap - 4), CSng(_smallHeight))

                g.DrawLine(clearPen, CSng(x + XPos(2) - gap + 2), CSng(y + _height),
                    CSng(x + XPos(2) - gap + 2), y + Height + _smallHeight + 2)
                g.DrawLine(clearPen, CSng(x + XPos(2) - 2), CSng(y + _height),
                    CSng(x + XPos(2) - 2), y + Height + _smallHeight + 2)

                If _data(i)(j).DataUsed.Length = 1 Then
                    dataVal = getDotLocation(_data(i)(j)(0).UpperValue,
                        _data(i)(j)(0).UpperMid, _data(i)(j)(0).MedianMid,
                        _data(i)(j)(0).LowerMid, _data(i)(j)(0).LowerValue,
                        _data(i)(j)(0).DataValue, XPos)
                Else
                    Dim val1 As Single = getDotLocation(_data(i)(j)(0).UpperValue,
                        _data(i)(j)(0).UpperMid, _data(i)(j)(0).MedianMid,
                        _data(i)(j)(0).LowerMid, _data(i)(j)(0).LowerValue,
                        _data(i)(j)(0).DataValue, XPos)
                    Dim val2 As Single = getDotLocation(_data(i)(j)(1).UpperValue,
                        _data(i)(j)(1).UpperMid, _data(i)(j)(1).MedianMid,
                        _data(i)(j)(1).LowerMid, _data(i)(j)(1).LowerValue,
                        _data(i)(j)(1).DataValue, XPos)

                    dataVal = val1 * (_data(i)(j)(0).Weighting / 100) +
                        val2 * (_data(i)(j)(1).Weighting / 100)
                End If

                If (dataVal - (_smallDotWidth / 2)) < XPos(2) Then
                    dataVal = XPos(2) + (_smallDotWidth / 2)
                End If

                If dataVal > maxDefLoc Then
                    dataVal = maxDefLoc
                End If

                If (dataVal + (_smallDotWidth / 2)) > XPos(7) Then
                    dataVal = XPos(7) - (_smallDotWidth / 2)
                End If

                g.DrawLine(dotLinePen, CSng(x + dataVal - (_smallDotWidth / 2)),
                    CSng(y + _height + (_smallHeight / 2)),
                    CSng(x + dataVal + (_smallDotWidth / 2)),
                    CSng(y + _height + (_smallHeight / 2)))
                g.DrawLine(dotLinePen, CSng(x + dataVal - (_smallDotWidth / 2)),
                    CSng(y + _height + (_smallHeight / 2) + 3),
                    CSng(x + dataVal - (_smallDotWidth / 2)),
                    CSng(y + _height + (_smallHeight / 2) - 3))
                g.DrawLine(dotLinePen, CSng(x + dataVal + (_smallDotWidth / 2)),
                    CSng(y + _height + (_smallHeight / 2) + 3),
                    CSng(x + dataVal + (_smallDotWidth / 2)),
                    CSng(y + _height + (_smallHeight / 2) - 3))

                g.FillEllipse(dotBrush, CSng(x + dataVal - _smallDotRadius),
                    CSng(y + _height + (_smallHeight / 2) - _smallDotRadius),
                    _smallDotRadius * 2, _smallDotRadius * 2)

                _height += _smallHeight
            Next

            ' These brushes and pens are created once per main row and shared by its sub rows, so
            ' they are disposed only after the inner loop.
            maxFill.Dispose()
            definitionBrush.Dispose()
            stringFormat.Dispose()
            bgBrush.Dispose()
            clearPen.Dispose()
            dotLinePen.Dispose()
            dotBrush.Dispose()
        Next

        ' The description is centred vertically over the whole block, from y down to the
        ' accumulated height, in the column between XPos(0) and XPos(1).
        Dim descriptionFont As Font = Fonts.GetVerdanaFont(8, FontStyle.Bold)
        Dim descriptionBrush As New SolidBrush(Color.FromArgb(0, 0, 0))
        Dim formatRect As New RectangleF(CSng(x + XPos(0) + 10), CSng(y),
            CSng(XPos(1) - XPos(0) - 12), CSng(_height))
        Dim descriptionFormat As New StringFormat
        descriptionFormat.LineAlignment = StringAlignment.Center
        descriptionFormat.Alignment = StringAlignment.Near
        g.DrawString(_description, descriptionFont, descriptionBrush, formatRect, descriptionFormat)

        ' Closes the block with a line under the description column, level with the rows' last
        ' bottom line.
        If drawBottomGridline Then
            g.DrawLine(p, CSng(x + XPos(0) + 11), CSng(y + _height), CSng(x + XPos(1)), CSng(y + _height))
        End If

        descriptionFormat.Dispose()
        descriptionBrush.Dispose()
        p.Dispose()
    End Sub

    ''' <summary>
    ''' Same field DrawRatio advances; read it after drawing to get the stacked height.
    ''' </summary>
    Public Property Height() As Single
        Get
            Return _height
        End Get
        Set(value As Single)
            _height = value
        End Set
    End Property

    ''' <summary>
    ''' Converts the values to Single and uses the Single overload.
    ''' </summary>
    Private Shared Function getDotLocation(upperValue As Double, upperMid As Double, medianMid As Double,
            lowerMid As Double, lowerValue As Double, dataVal As Double, XPos() As Single) As Single
        Return getDotLocation(CSng(upperValue), CSng(upperMid), CSng(medianMid), CSng(lowerMid),
            CSng(lowerValue), CSng(dataVal), XPos)
    End Function

    ''' <summary>
    ''' Piecewise linear map of a value onto the scale. LowerValue sits at XPos(2), LowerMid midway
    ''' between XPos(3) and XPos(4), MedianMid between XPos(4) and XPos(5), UpperMid between XPos(5)
    ''' and XPos(6), and UpperValue at XPos(7). Each test accepts a value between two adjacent
    ''' anchors in either direction, so scales whose lower value exceeds the upper one also work.
    ''' </summary>
    Private Shared Function getDotLocation(upperValue As Single, upperMid As Single, medianMid As Single,
            lowerMid As Single, lowerValue As Single, dataVal As Single, XPos() As Single) As Single
        ' A value at or beyond the upper end sits on XPos(7). A value matching no band, including
        ' one beyond the lower end, falls through to XPos(2).
        If ((upperValue <= dataVal) And (lowerValue < upperValue)) Or ((upperValue >= dataVal) _
                And (lowerValue > upperValue)) Then
            Return XPos(7)
        ElseIf ((upperValue > dataVal) And (upperMid <= dataVal)) Or ((upperValue < dataVal) _
                And (upperMid >= dataVal)) Then
            Return XPos(7) - ((upperValue - dataVal) *
                ((XPos(7) - ((XPos(6) + XPos(5)) / 2)) / (upperValue - upperMid)))
        ElseIf ((upperMid > dataVal) And (medianMid <= dataVal)) Or ((upperMid < dataVal) _
                And (medianMid >= dataVal)) Then
            ' Example: XPos(4..6) = 320, 380, 440, MedianMid 60, UpperMid 80 and a value of 70
            ' give 350 + 10 * (60 / 20) = 380.
            Return ((XPos(5) + XPos(4)) / 2) + ((dataVal - medianMid) *
                ((((XPos(6) + XPos(5)) / 2) - ((XPos(5) + XPos(4)) / 2)) / (upperMid - medianMid)))
        ElseIf ((medianMid > dataVal) And (lowerMid <= dataVal)) Or ((medianMid < dataVal) _
                And (lowerMid >= dataVal)) Then
            Return ((XPos(4) + XPos(3)) / 2) + ((dataVal - lowerMid) *
                ((((XPos(5) + XPos(4)) / 2) - ((XPos(4) + XPos(3)) / 2)) / (medianMid - lowerMid)))
        ElseIf ((lowerMid > dataVal) And (lowerValue <= dataVal)) Or ((lowerMid < dataVal) _
                And (lowerValue >= dataVal)) Then
            ' Runs from XPos(2) at LowerValue up to the midpoint of XPos(3) and XPos(4) at
            ' LowerMid.
            Return XPos(2) + ((dataVal - lowerValue) *
                ((((XPos(4) + XPos(3)) / 2) - XPos(2)) / (lowerMid - lowerValue)))
        Else
            Return XPos(2)
        End If
    End Function
End Class
