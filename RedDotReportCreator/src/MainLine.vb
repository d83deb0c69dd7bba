' Groups one main LineData with an array of sub LineData items, and saves or restores the whole
' tree as XML. Serialization nests the XML that each child produces under a MainLine root: the
' main definition comes first, then a SubDefinitions element holding the subs. The XmlDocument
' constructor walks the same shape and hands each piece to the LineData constructor. Clear and
' AllValuesSet pass down to the main definition and to every sub definition, and those in turn
' pass down to their limits.
Imports System.Xml
Imports ElriDor.ClsGlobal
Imports ElriDor.TranslationHelper

''' <summary>
''' a mainline
''' </summary>
Public Class MainLine
    Private _definition As LineData
    Private _subDefinitions As LineData()
    Private _xmlDoc As XmlDocument

#Region "creates"

    Public Sub New()
        _definition = New LineData
        ' An empty sub array rather than Nothing, so the loops in Clear, AllValuesSet and
        ' serialization run zero times.
        ReDim _subDefinitions(-1)
    End Sub

    Public Sub New(ByVal Definition As LineData)
        _definition = Definition
        ReDim _subDefinitions(-1)
    End Sub

    Public Sub New(ByVal Definition As LineData, ByVal SubDefinitions As LineData())
        _definition = Definition
        ' The array is stored by reference; Nothing is replaced by an empty array. AddSubDefinition and
        ' DeleteSubDefinition allow for Nothing.
        _subDefinitions = SubDefinitions
        If _subDefinitions Is Nothing Then ReDim _subDefinitions(-1)
    End Sub

    Public Sub New(ByVal XMLDoc As XmlDocument)
        'When a document is saved to the file by the main form (calling GetXMLNode() for all objects in our hierarchy) 
        'this constructor is called for recreating the objects saved in the file
        _xmlDoc = XMLDoc
        ' Starts empty; each LineData element inside SubDefinitions adds one entry, in file order.
        ReDim _subDefinitions(-1)
        'Read the definition stored
        For Each h As XmlNode In XMLDoc.LastChild.ChildNodes
            Select Case h.Name
                ' A LineData element directly under the root becomes the main definition. If
                ' several appear, the last one wins; if none appears, the definition stays
                ' Nothing.
                Case "LineData"
                    Dim XMLDoc1 = New XmlDocument
                    ' The element is copied into its own document because LineData reads the
                    ' children of its document's last child.
                    XMLDoc1.LoadXml(h.OuterXml)
                    _definition = New LineData(XMLDoc1)
                Case "SubDefinitions"
                    'Read the sub definitions stored
                    For Each s As XmlNode In h.ChildNodes
                        ReDim Preserve _subDefinitions(_subDefinitions.Length)
                        Dim we As New XmlDocument
                        we.LoadXml(s.OuterXml)
                        _subDefinitions(_subDefinitions.Length - 1) = New LineData(we)
                    Next
            End Select
        Next
    End Sub
#End Region

    Public Sub Clear()
        Dim i As Integer
        _definition.Clear()
        For i = 0 To _subDefinitions.Length - 1
            _subDefinitions(i).Clear()
        Next
    End Sub

    Public ReadOnly Property AllValuesSet() As Boolean
        Get
            Dim i As Integer
            ' Seeds the result with the main definition, so with no sub definitions the answer is
            ' the main definition's alone.
            Dim temp As Boolean = _definition.AllValuesSet
            For i = 0 To _subDefinitions.Length - 1
                temp = temp And _subDefinitions(i).AllValuesSet
            Next
            Return temp
        End Get
    End Property

#Region "xml docs"

    Private Sub CreateXMLDocument()
        Dim i As Integer
        _xmlDoc = New XmlDocument
        Dim docNode As XmlDeclaration = _xmlDoc.CreateXmlDeclaration("1.0", "utf-8", "")
        _xmlDoc.InsertBefore(docNode, _xmlDoc.DocumentElement)
        Dim parentNode As XmlElement = _xmlDoc.CreateElement("MainLine")
        _xmlDoc.AppendChild(parentNode)

        ' ImportNode copies the LineData element that the child builds in its own document, and
        ' the child rebuilds that document on each call.
        Dim tempNode As XmlNode = _xmlDoc.ImportNode(_definition.GetXMLNode, True)
        _xmlDoc("MainLine").AppendChild(tempNode)

        Dim XmlDocNode As XmlElement = _xmlDoc.CreateElement("SubDefinitions")
        _xmlDoc("MainLine").AppendChild(XmlDocNode)

        For i = 0 To _subDefinitions.Length - 1
            Dim TempNode1 As XmlNode
            TempNode1 = _xmlDoc.ImportNode(_subDefinitions(i).GetXMLNode, True)
            _xmlDoc("MainLine")("SubDefinitions").AppendChild(TempNode1)
        Next
    End Sub

    Public Function GetXMLString() As String
        CreateXMLDocument()
        Return _xmlDoc("MainLine").OuterXml
    End Function

    Public Function GetXMLNode() As XmlNode
        CreateXMLDocument()
        Return _xmlDoc("MainLine")
    End Function

#End Region

#Region "properties"
    Public Property Definition() As LineData
        Get
            Return _definition
        End Get
        Set(ByVal Value As LineData)
            _definition = Value
        End Set
    End Property

    Public Property SubDefinitions(ByVal Index As Integer) As LineData
        Get
            Return _subDefinitions(Index)
        End Get
        Set(ByVal Value As LineData)
            _subDefinitions(Index) = Value
        End Set
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Integer) As LineData
        Get
            Return _subDefinitions(Index)
        End Get
    End Property

    ''' <summary>
    ''' Gets and sets the array itself without copying, so callers share it with this main line; the
    ''' setter also accepts Nothing.
    ''' </summary>
    Public Property SubDefinitions() As LineData()
        Get
            Return _subDefinitions
        End Get
        Set(ByVal Value As LineData())
            _subDefinitions = Value
        End Set
    End Property

#End Region

    Public Sub AddSubDefinition(ByVal SubDefinition As LineData)
        ' Grows by one: length 2 becomes 3 and the new item lands at index 2.
        If _subDefinitions Is Nothing = False Then
            ReDim Preserve _subDefinitions(_subDefinitions.Length)
            _subDefinitions(_subDefinitions.Length - 1) = SubDefinition
        Else
            ReDim _subDefinitions(0)
            _subDefinitions(0) = SubDefinition
        End If
    End Sub

    Public Sub DeleteSubDefinition(ByVal Index As Integer)
        Dim i As Integer
        ' Indexes at or past the end are skipped. Otherwise later items move left one place and
        ' the last slot is dropped, so deleting index 1 of 3 moves item 2 to index 1 and leaves
        ' length 2.
        If _subDefinitions Is Nothing = False AndAlso Index < _subDefinitions.Length Then
            For i = Index To _subDefinitions.Length - 2
                _subDefinitions(i) = _subDefinitions(i + 1)
            Next
            ReDim Preserve _subDefinitions(_subDefinitions.Length - 2)
        End If

    End Sub
End Class
