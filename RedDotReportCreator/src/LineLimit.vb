' Holds one limit on a line: five banding values, a maximum, a weighting, a field ID string, and a
' data value with a flag showing whether it has been assigned. The banding values, maximum,
' weighting and ID are configuration that is saved to and loaded from XML. The data value is
' runtime state: only the DataValue setter marks it set and raises ValueChanged, and Clear resets
' it. Numbers are written and parsed with ConstFormatProviderForSaving on both sides, so the saved
' text reads back the same way. The XML root is a LineLimit element with one child per field.
Imports System.Xml
Imports ElriDor.ClsGlobal
Imports ElriDor.TranslationHelper

''' <summary>
''' A Value on a line
''' </summary>
Public Class LineLimit
    Private _upperValue As Double
    Private _upperMid As Double
    Private _medianMid As Double
    Private _lowerMid As Double
    Private _lowerValue As Double
    Private _maxValue As Double
    Private _weighting As Double
    Private _dynamicFieldID As String
    ''' <summary>
    ''' Runtime value, meaningful only while _valueSet is True.
    ''' </summary>
    Private _dataValue As Double
    ''' <summary>
    ''' Becomes True only through the DataValue setter; every constructor and Clear leave it False.
    ''' </summary>
    Private _valueSet As Boolean
    ''' <summary>
    ''' Rebuilt from the fields on each GetXMLNode or GetXMLString call, so it only reflects the
    ''' fields at that moment.
    ''' </summary>
    Private _xmlDoc As XmlDocument

#Region "creates"

    Public Sub New()
        _valueSet = False
        ' Only this constructor builds the XML up front. The others leave _xmlDoc as given or
        ' Nothing, and serialization rebuilds it anyway.
        CreateXMLDocument()
    End Sub

    ''' <summary>
    ''' The data value starts at 0 and counts as unset, whatever limits are passed.
    ''' </summary>
    Public Sub New(ByVal UpperValue As Double, ByVal UpperMid As Double, ByVal MedianMid As Double, ByVal LowerMid As Double, ByVal LowerValue As Double, ByVal MaxValue As Double, ByVal Weighting As Double, ByVal DynamicFieldID As String)
        _upperValue = UpperValue
        _upperMid = UpperMid
        _medianMid = MedianMid
        _lowerMid = LowerMid
        _lowerValue = LowerValue
        _maxValue = MaxValue
        _weighting = Weighting
        _dynamicFieldID = DynamicFieldID
        _valueSet = False
    End Sub

    Public Sub New(ByVal XMLDoc As XmlDocument)
        'When a document is saved to the file by the main form (calling GetXMLNode() for all objects in our hierarchy) 
        'this constructor is called for recreating the objects saved in the file
        _xmlDoc = XMLDoc
        'Read the definition stored
        For Each h As XmlNode In _xmlDoc.LastChild.ChildNodes
            Select Case h.Name
                Case "UpperValue"
                    _upperValue = Double.Parse(h.InnerText, ConstFormatProviderForSaving)
                Case "UpperMid"
                    _upperMid = Double.Parse(h.InnerText, ConstFormatProviderForSaving)
                Case "MedianMid"
                    _medianMid = Double.Parse(h.InnerText, ConstFormatProviderForSaving)
                Case "LowerMid"
                    _lowerMid = Double.Parse(h.InnerText, ConstFormatProviderForSaving)
                Case "LowerValue"
                    _lowerValue = Double.Parse(h.InnerText, ConstFormatProviderForSaving)
                Case "MaxValue"
                    _maxValue = Double.Parse(h.InnerText, ConstFormatProviderForSaving)
                Case "Weighting"
                    _weighting = Double.Parse(h.InnerText, ConstFormatProviderForSaving)
                Case "DynamicFieldID"
                    _dynamicFieldID = h.InnerText
            End Select
        Next
        _valueSet = False
    End Sub
#End Region

    Public Sub Clear()
        ' Resets only the runtime value. The limits, weighting and field ID stay, and ValueChanged
        ' is not raised.
        _dataValue = 0
        _valueSet = False
    End Sub

    Public ReadOnly Property ValueSet() As Boolean
        Get
            Return _valueSet
        End Get
    End Property

    ''' <summary>
    ''' Raised by the DataValue setter on every assignment, even when the new value equals the old
    ''' one; Sender is the limit that changed.
    ''' </summary>
    Public Event ValueChanged(ByVal Sender As LineLimit)

#Region "xml docs"

    'creates the xml document for this limit
    Private Sub CreateXMLDocument()
        Dim XmlDocNode As XmlElement
        _xmlDoc = New XmlDocument
        Dim docNode As XmlDeclaration = _xmlDoc.CreateXmlDeclaration("1.0", "utf-8", "")
        _xmlDoc.InsertBefore(docNode, _xmlDoc.DocumentElement)
        Dim parentNode As XmlElement = _xmlDoc.CreateElement("LineLimit")
        _xmlDoc.AppendChild(parentNode)

        XmlDocNode = _xmlDoc.CreateElement("UpperValue")
        _xmlDoc("LineLimit").AppendChild(XmlDocNode)
        _xmlDoc("LineLimit")("UpperValue").InnerText = _upperValue.ToString(ConstFormatProviderForSaving)

        XmlDocNode = _xmlDoc.CreateElement("UpperMid")
        _xmlDoc("LineLimit").AppendChild(XmlDocNode)
        _xmlDoc("LineLimit")("UpperMid").InnerText = _upperMid.ToString(ConstFormatProviderForSaving)

        XmlDocNode = _xmlDoc.CreateElement("MedianMid")
        _xmlDoc("LineLimit").AppendChild(XmlDocNode)
        _xmlDoc("LineLimit")("MedianMid").InnerText = _medianMid.ToString(ConstFormatProviderForSaving)

        XmlDocNode = _xmlDoc.CreateElement("LowerMid")
        _xmlDoc("LineLimit").AppendChild(XmlDocNode)
        _xmlDoc("LineLimit")("LowerMid").InnerText = _lowerMid.ToString(ConstFormatProviderForSaving)

        XmlDocNode = _xmlDoc.CreateElement("LowerValue")
        _xmlDoc("LineLimit").AppendChild(XmlDocNode)
        _xmlDoc("LineLimit")("LowerValue").InnerText = _lowerValue.ToString(ConstFormatProviderForSaving)

        XmlDocNode = _xmlDoc.CreateElement("MaxValue")
        _xmlDoc("LineLimit").AppendChild(XmlDocNode)
        _xmlDoc("LineLimit")("MaxValue").InnerText = _maxValue.ToString(ConstFormatProviderForSaving)

        XmlDocNode = _xmlDoc.CreateElement("Weighting")
        _xmlDoc("LineLimit").AppendChild(XmlDocNode)
        _xmlDoc("LineLimit")("Weighting").InnerText = _weighting.ToString(ConstFormatProviderForSaving)

        XmlDocNode = _xmlDoc.CreateElement("DynamicFieldID")
        _xmlDoc("LineLimit").AppendChild(XmlDocNode)
        _xmlDoc("LineLimit")("DynamicFieldID").InnerText = _dynamicFieldID

        ' The runtime value is written alongside the configuration, using the same format
        ' provider.
        XmlDocNode = _xmlDoc.CreateElement("DataValue")
        _xmlDoc("LineLimit").AppendChild(XmlDocNode)
        _xmlDoc("LineLimit")("DataValue").InnerText = _dataValue.ToString(ConstFormatProviderForSaving)


    End Sub

    Public Function GetXMLString() As String
        CreateXMLDocument()
        ' Only the root element is returned, without the XML declaration.
        Return _xmlDoc("LineLimit").OuterXml
    End Function

    Public Function GetXMLNode() As XmlNode
        CreateXMLDocument()
        Return _xmlDoc("LineLimit")
    End Function
#End Region

#Region "Properties"

    Property UpperValue() As Double
        Get
            Return _upperValue
        End Get
        Set(ByVal Value As Double)
            _upperValue = Value
        End Set
    End Property

    Property UpperMid() As Double
        Get
            Return _upperMid
        End Get
        Set(ByVal Value As Double)
            _upperMid = Value
        End Set
    End Property

    Property MedianMid() As Double
        Get
            Return _medianMid
        End Get
        Set(ByVal Value As Double)
            _medianMid = Value
        End Set
    End Property

    Property LowerMid() As Double
        Get
            Return _lowerMid
        End Get
        Set(ByVal Value As Double)
            _lowerMid = Value
        End Set
    End Property

    Property LowerValue() As Double
        Get
            Return _lowerValue
        End Get
        Set(ByVal Value As Double)
            _lowerValue = Value
        End Set
    End Property

    Property MaxValue() As Double
        Get
            Return _maxValue
        End Get
        Set(ByVal Value As Double)
            _maxValue = Value
        End Set
    End Property

    Property Weighting() As Double
        Get
            Return _weighting
        End Get
        Set(ByVal Value As Double)
            _weighting = Value
        End Set
    End Property

    Property DataValue() As Double
        Get
            Return _dataValue
        End Get
        Set(ByVal Value As Double)
            _dataValue = Value
            ' Any assignment, including 0, marks the value as set; this flag is what
            ' LineData.AllValuesSet and MainLine.AllValuesSet end up checking.
            _valueSet = True
            ' Handlers run after the field and flag are updated, so they see the new value and
            ' ValueSet as True.
            RaiseEvent ValueChanged(Me)
        End Set
    End Property

    Property DynamicFieldID() As String
        Get
            Return _dynamicFieldID
        End Get
        Set(ByVal Value As String)
            _dynamicFieldID = Value
        End Set
    End Property

#End Region

End Class
