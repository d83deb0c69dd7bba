''' <summary>
''' Makes a DOT report picture from an .rdr file: an XML document whose root element holds one
''' Ratio element per rating block. LoadData reads the file, asks the caller for every limit's
''' value through DataNeeded, draws the picture into Image and raises DataFinishedLoading.
''' </summary>
Public Class CreateReport
    Public Shared darkRed As Color = Color.FromArgb(140, 20, 30)
    Public Shared backgroundColour As Color = Color.White

    Private Const _imageWidth As Integer = 1000
    Private Const _margin As Single = 10
    Private Const _headerHeight As Single = 110
    Private Const _headingsHeight As Single = 30
    Private Const _gap As Single = 12

    Private _fileName As String = ""
    Private _companyName As String = ""
    Private _farmName As String = ""
    Private _yearName As String = ""
    Private _companyLogoLocation As String = ""
    Private _ratios As List(Of Ratio)
    Private _image As Image

    ''' <summary>
    ''' Raised once for each limit of every main line and sub line; the handler sets DataValue
    ''' (and may change Weighting) before it returns.
    ''' </summary>
    Public Event DataNeeded(ByVal Sender As LineLimit)
    Public Event DataFinishedLoading(ByVal Sender As CreateReport)

    ''' <summary>
    ''' Runs the whole job in a fixed order: read the file, build the blocks, raise DataNeeded for
    ''' every limit, draw, then raise DataFinishedLoading. Drawing comes after all the events, so
    ''' the values the handlers set are the ones shown in the picture.
    ''' </summary>
    Public Sub LoadData()
        Dim XMLDoc As New Xml.XmlDocument
        XMLDoc.LoadXml(IO.File.ReadAllText(_fileName))

        _ratios = New List(Of Ratio)
        ' Only the document's last node is searched, so the root element must come last; any child
        ' not named Ratio is skipped.
        For Each XMLNode As Xml.XmlNode In XMLDoc.LastChild.ChildNodes
            If XMLNode.Name = "Ratio" Then
                ' Ratio reads a whole document, so each block is loaded into its own.
                Dim XD As New Xml.XmlDocument
                XD.LoadXml(XMLNode.OuterXml)
                _ratios.Add(New Ratio(XD))
            End If
        Next

        ' The events are raised one after another in file order: for each main line, its
        ' definition's limits come first, then each sub line's limits.
        For Each r As Ratio In _ratios
            For Each m As MainLine In r.DataArray
                For Each l As LineLimit In m.Definition.DataUsed
                    RaiseEvent DataNeeded(l)
                Next
                For Each s As LineData In m.SubDefinitions
                    For Each l As LineLimit In s.DataUsed
                        RaiseEvent DataNeeded(l)
                    Next
                Next
            Next
        Next

        _image = DrawReport()
        RaiseEvent DataFinishedLoading(Me)
    End Sub

    Private Function DrawReport() As Image
        ' Column edges in pixels, before the margin is added. The Lower, Median and Upper headings
        ' are centred between neighbouring edges; for example, Lower sits at 10 + (594 + 688) / 2
        ' = 651.
        Dim XPos As Single() = {0, 230, 500, 594, 688, 782, 876, 970}

        ' A first pass on a scratch picture gives each block's height.
        Dim ratiosHeight As Single = 0
        Using scratch As New Bitmap(1, 1), sg As Graphics = Graphics.FromImage(scratch)
            For Each r As Ratio In _ratios
                r.Height = 0
                ' This pass passes True for every block, including the last one.
                r.DrawRatio(sg, _margin, 0, XPos, darkRed, _gap, True)
                ratiosHeight += r.Height
            Next
        End Using

        ' The height adds the header, the headings band, the measured blocks and a margin above
        ' and below; two blocks of 200 each give 110 + 30 + 400 + 20 = 560.
        Dim bmp As New Bitmap(_imageWidth, CInt(_headerHeight + _headingsHeight + ratiosHeight + 2 * _margin))
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(backgroundColour)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            Dim textBrush As New SolidBrush(Color.Black)
            g.DrawString(_companyName, Fonts.GetVerdanaFont(14, FontStyle.Bold), textBrush, _margin, _margin)
            g.DrawString(_farmName, Fonts.GetVerdanaFont(11, FontStyle.Regular), textBrush, _margin, _margin + 35)
            g.DrawString(_yearName, Fonts.GetVerdanaFont(11, FontStyle.Bold), New SolidBrush(darkRed), _margin, _margin + 62)

            ' A missing or empty logo path just leaves the top right blank.
            If Not String.IsNullOrEmpty(_companyLogoLocation) AndAlso IO.File.Exists(_companyLogoLocation) Then
                ' Reading the bytes into memory first means the Image does not keep the logo file
                ' open.
                Using logo As Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(_companyLogoLocation)))
                    ' The logo keeps its shape inside 250 x 90 at the top right.
                    Dim scale As Single = Math.Min(250.0F / logo.Width, 90.0F / logo.Height)
                    ' A 500 x 100 logo gets scale min(0.5, 0.9) = 0.5 and is drawn 250 x 50 from x
                    ' = 1000 - 10 - 250 = 740. Small logos are scaled up the same way.
                    g.DrawImage(logo, _imageWidth - _margin - logo.Width * scale, _margin, logo.Width * scale, logo.Height * scale)
                End Using
            End If

            ' The headings start below the header band, at y = 120.
            Dim y As Single = _margin + _headerHeight
            Dim headingFont As Font = Fonts.GetVerdanaFont(8, FontStyle.Bold)
            Dim centred As New StringFormat
            centred.Alignment = StringAlignment.Center
            g.DrawString(ElriDor.TranslationHelper.TranslateIfNecessary("Ratio"), headingFont, textBrush, _margin + XPos(0) + 10, y)
            g.DrawString(ElriDor.TranslationHelper.TranslateIfNecessary("Definition"), headingFont, textBrush, _margin + XPos(1) + 1, y)
            g.DrawString(ElriDor.TranslationHelper.TranslateIfNecessary("Lower"), headingFont, textBrush, _margin + (XPos(3) + XPos(4)) / 2, y, centred)
            g.DrawString(ElriDor.TranslationHelper.TranslateIfNecessary("Median"), headingFont, textBrush, _margin + (XPos(4) + XPos(5)) / 2, y, centred)
            g.DrawString(ElriDor.TranslationHelper.TranslateIfNecessary("Upper"), headingFont, textBrush, _margin + (XPos(5) + XPos(6)) / 2, y, centred)
            ' The rule runs across all columns, 4 pixels above the bottom of the headings band.
            g.DrawLine(New Pen(darkRed, 2), _margin, y + _headingsHeight - 4, _margin + XPos(7), y + _headingsHeight - 4)
            y += _headingsHeight

            ' y moves down by each block's new height, so the blocks stack directly under one
            ' another.
            For i As Integer = 0 To _ratios.Count - 1
                _ratios(i).Height = 0
                ' The last block gets no bottom line.
                _ratios(i).DrawRatio(g, _margin, y, XPos, darkRed, _gap, i < _ratios.Count - 1)
                y += _ratios(i).Height
            Next
        End Using
        ' The bitmap is not disposed here, because LoadData keeps it as the report's Image.
        Return bmp
    End Function

    Public Property FileName() As String
        Get
            Return _fileName
        End Get
        Set(ByVal Value As String)
            _fileName = Value
        End Set
    End Property

    Public Property CompanyName() As String
        Get
            Return _companyName
        End Get
        Set(ByVal Value As String)
            _companyName = Value
        End Set
    End Property

    Public Property FarmName() As String
        Get
            Return _farmName
        End Get
        Set(ByVal Value As String)
            _farmName = Value
        End Set
    End Property

    Public Property YearName() As String
        Get
            Return _yearName
        End Get
        Set(ByVal Value As String)
            _yearName = Value
        End Set
    End Property

    Public Property CompanyLogoLocation() As String
        Get
            Return _companyLogoLocation
        End Get
        Set(ByVal Value As String)
            _companyLogoLocation = Value
        End Set
    End Property

    Public ReadOnly Property Image() As Image
        Get
            ' This stays Nothing until LoadData has finished.
            Return _image
        End Get
    End Property
End Class
