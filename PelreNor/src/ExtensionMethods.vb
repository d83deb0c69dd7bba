' Extension methods read grid cells and a TextBox as Double values and write String, Integer,
' Double or Boolean values into grid cells. Reads turn blank text into zero and send other text
' through StringToDouble, and number writes format through ConstFormatProviderForDisplay.
Imports ElriDor.ClsGlobal

Friend Module ExtensionMethods

    <System.Runtime.CompilerServices.Extension()>
    Public Function get_ValueMatrixFixed(ByRef grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, r As Integer, c As Integer) As Double
        Dim s As String = grid.TextMatrix(r, c)
        ' A Nothing or empty cell returns zero without reaching StringToDouble.
        If String.IsNullOrEmpty(s) Then
            Return 0
        End If
        Return StringToDouble(s)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Sub set_TextMatrixFixed(ByRef grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, r As Integer, c As Integer, s As String)
        grid.TextMatrix(r, c) = s
    End Sub

    ''' <summary>
    ''' The overload is picked by the argument's type at compile time, so passing 3 uses the Integer
    ''' version and 3.0 uses the Double one.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub set_TextMatrixFixed(ByRef grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, r As Integer, c As Integer, s As Integer)
        grid.TextMatrix(r, c) = s.ToString(ConstFormatProviderForDisplay)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub set_TextMatrixFixed(ByRef grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, r As Integer, c As Integer, s As Double)
        grid.TextMatrix(r, c) = s.ToString(ConstFormatProviderForDisplay)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub set_TextMatrixFixed(ByRef grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, r As Integer, c As Integer, s As Boolean)
        ' Boolean values are written as "True" or "False".
        grid.TextMatrix(r, c) = s.ToString
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Function TextValueFixed(ByRef textBox As TextBox) As Double
        Dim s As String = textBox.Text
        ' A blank TextBox reads as zero, just like a blank grid cell.
        If String.IsNullOrEmpty(s) Then
            Return 0
        End If
        Return StringToDouble(s)
    End Function

End Module
