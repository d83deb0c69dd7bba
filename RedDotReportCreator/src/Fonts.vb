''' <summary>
''' The fonts the DOT report is drawn with.
''' </summary>
Public Class Fonts
    ''' <summary>
    ''' Where Verdana is not installed, the system gives its nearest sans font.
    ''' </summary>
    Public Shared Function GetVerdanaFont(ByVal Size As Integer, ByVal Style As FontStyle) As Font
        Return New Font("Verdana", Size, Style)
    End Function
End Class
