''' <summary>
''' A list or combo box item that carries a record ID. The box shows the (translated) display
''' text.
''' </summary>
Public Class ClsListItem

    Private miId As Integer
    Private msDisplayText As String

    Public Sub New(ByVal id As Integer, ByVal text As String, ByVal displayText As String)
        miId = id
        msDisplayText = displayText
    End Sub

    Public ReadOnly Property Id() As Integer
        Get
            Return miId
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return msDisplayText
    End Function

End Class
