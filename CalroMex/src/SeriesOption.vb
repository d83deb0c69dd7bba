''' <summary>
''' How one series of a Chart is drawn: its colour and its name in the legend.
''' </summary>
Public Class SeriesOption
    Private _color As Color = Color.Black
    Private _label As String = ""

    Public Property Color() As Color
        Get
            Return _color
        End Get
        Set(ByVal value As Color)
            _color = value
        End Set
    End Property

    Public Property Label() As String
        Get
            Return _label
        End Get
        Set(ByVal value As String)
            _label = value
        End Set
    End Property
End Class
