' Holds one line's definition text and an ordered array of LineLimit objects, and converts them to
' and from XML. Each GetXMLNode or GetXMLString call builds a new XmlDocument. Its LineData root
' holds a Definition element and a LineLimits element, which receives each limit's own LineLimit
' element. The XmlDocument constructor reads that same shape back. Clear and AllValuesSet pass
' down to every limit, so a line counts as complete only once each of its limits has received a
' data value.
Imports System.Xml
Imports ElriDor.ClsGlobal
Imports ElriDor.TranslationHelper

''' <summary>
''' limits of a line
''' </summary>
Public Class LineData
    Private _definition As String
    ''' <summary>
    ''' Arrays are reference types, so the two-argument constructor and the DataUsed setter share
    ''' the caller's array rather than copying it.
    ''' </summary>
    Private _dataUsed As LineLimit()
    Private _xmlDoc As XmlDocument

#Region "creates"

    ''' <summary>
    ''' Starts with one blank limit, so AllValuesSet stays False until that limit's DataValue is
    ''' assigned.
    ''' </summary>
    Public Sub New()
        _definition = ""
        ReDim _dataUsed(0)
        _dataUsed(0) = New LineLimit
    End Sub

    Public Sub New(ByVal Definition As String, ByVal DataUsed As LineLimit())
        _definition = Definition
        _dataUsed = DataUsed
    End Sub

    Public Sub New(ByVal Definition As String)
        _definition = Definition
        ReDim _dataUsed(0)
        _dataUsed(0) = New LineLimit()
    End Sub

    Public Sub New(ByVal XMLDoc As XmlDocument)
        'When a document is saved to the file by the main form (calling GetXMLNode() for all objects in our hierarchy) 
        'this constructor is called for recreating the objects saved in the file
        _xmlDoc = XMLDoc
        ' Starts empty, so a saved line without limits loads with none; each LineLimit element
        ' found grows the array by one, in file order.
        ReDim _dataUsed(-1)
        'Read the definition stored
        For Each h As XmlNode In XMLDoc.LastChild.ChildNodes
            Select Case h.Name
                Case "Definition"
                    _definition = TranslateIfNecessary(h.InnerText)
                Case "LineLimits"
                    'Read the line limits stored
                    For Each s As XmlNode In h.ChildNodes
                        ReDim Preserve _dataUsed(_dataUsed.Length)
                        Dim we As New XmlDocument
                        ' Each limit element is copied into its own document because the LineLimit
                        ' constructor reads the children of that document's last child.
                        we.LoadXml(s.OuterXml)
                        _dataUsed(_dataUsed.Length - 1) = New LineLimit(we)
                    Next
            End Select
        Next
    End Sub
#End Region

    Public Sub Clear()
        Dim i As Integer
        For i = 0 To _dataUsed.Length - 1
            _dataUsed(i).Clear()
        Next
    End Sub

    Public ReadOnly Property AllValuesSet() As Boolean
        Get
            Dim i As Integer
            ' Starts True, so an empty array reports True; a single unset limit makes the result
            ' False.
            Dim temp As Boolean = True
            For i = 0 To _dataUsed.Length - 1
                Dim v As Boolean = _dataUsed(i).ValueSet
                temp = temp And _dataUsed(i).ValueSet
            Next
            Return temp
        End Get
    End Property

#Region "xml docs"

    Public Sub AddLineLimit(ByVal NewLimeLimit As LineLimit)
        ' Grows the array by one: with 2 limits, ReDim Preserve to upper bound 2 gives length 3
        ' and the new limit goes to index 2.
        ReDim Preserve _dataUsed(_dataUsed.Length)
        _dataUsed(_dataUsed.Length - 1) = NewLimeLimit
    End Sub

    Public Sub AddLineLimit()
        ReDim Preserve _dataUsed(_dataUsed.Length)
        _dataUsed(_dataUsed.Length - 1) = New LineLimit()
    End Sub

    Public Sub DeleteLineLimit(ByVal index As Integer)
        Dim i As Integer
        ' Indexes at or past the end are ignored. Otherwise later items shift left one place and
        ' the last slot is dropped: with 3 limits and index 0, items 1 and 2 move to 0 and 1 and
        ' the length becomes 2.
        If index < _dataUsed.Length Then
            For i = index To _dataUsed.Length - 2
                _dataUsed(i) = _dataUsed(i + 1)
            Next

            ReDim Preserve _dataUsed(_dataUsed.Length - 2)
        End If
    End Sub

    'creates the xml document for this line
    Private Sub CreateXMLDocument()
        Dim i As Integer
        _xmlDoc = New XmlDocument
        Dim docNode As XmlDeclaration = _xmlDoc.CreateXmlDeclaration("1.0", "utf-8", "")
        ' On a new document DocumentElement is Nothing, so InsertBefore appends the declaration,
        ' which puts it at the start.
        _xmlDoc.InsertBefore(docNode, _xmlDoc.DocumentElement)
        Dim parentNode As XmlElement = _xmlDoc.CreateElement("LineData")
        _xmlDoc.AppendChild(parentNode)

        Dim XmlDocNode As XmlElement = _xmlDoc.CreateElement("Definition")
        _xmlDoc("LineData").AppendChild(XmlDocNode)
        _xmlDoc("LineData")("Definition").InnerText = _definition

        XmlDocNode = _xmlDoc.CreateElement("LineLimits")
        _xmlDoc("LineData").AppendChild(XmlDocNode)

        For i = 0 To _dataUsed.Length - 1
            ' ImportNode copies each limit's node into this document; a node owned by a different
            ' XmlDocument cannot be appended directly.
            Dim tempNode As XmlNode = _xmlDoc.ImportNode(_dataUsed(i).GetXMLNode, True)
            _xmlDoc("LineData")("LineLimits").AppendChild(tempNode)
        Next
    End Sub

    Public Function GetXMLString() As String
        CreateXMLDocument()
        ' Only the root element is returned, so the XML declaration is not part of the string.
        Return _xmlDoc("LineData").OuterXml
    End Function

    Public Function GetXMLNode() As XmlNode
        CreateXMLDocument()
        Return _xmlDoc("LineData")
    End Function
#End Region

#Region "properties"

    Public Property Definition() As String
        Get
            Return _definition
        End Get
        Set(ByVal Value As String)
            _definition = Value
        End Set
    End Property

    Public Property DataUsed(ByVal Index As Integer) As LineLimit
        Get
            Return _dataUsed(Index)
        End Get
        Set(ByVal Value As LineLimit)
            _dataUsed(Index) = Value
        End Set
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Integer) As LineLimit
        Get
            Return _dataUsed(Index)
        End Get
    End Property

    Public Property DataUsed() As LineLimit()
        Get
            Return _dataUsed
        End Get
        Set(ByVal Value As LineLimit())
            _dataUsed = Value
        End Set
    End Property

#End Region

End Class
