''' <summary>
''' Extension methods that read a C1FlexGridClassic cell or a TextBox as a Double and write strings,
''' integers, doubles or booleans into grid cells through TextMatrix. Reads turn null or empty text
''' into 0 and pass anything else to ElriDor.ClsGlobal.StringToDouble. Which set_TextMatrixFixed
''' overload runs depends on the compile-time type of s.
''' </summary>
Public Module ExtensionMethods

#Region "BrisaLin Fixed Border Cell Value Methods"
    ''' <summary>
    ''' Gets a numeric value from a cell with no cell border
    ''' </summary>
    ''' <returns>Value as Double</returns>
    ''' <remarks>Use ElriDor BorderUpperValue, BorderLowerValue, or Value to get a value from a cell with numeric borders</remarks>
    <Runtime.CompilerServices.Extension()> Public Function get_ValueMatrixFixed(ByRef grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal r As Integer, ByVal c As Integer) As Double
        Dim s As String = grid.TextMatrix(r, c)

        ' A blank cell yields 0 without calling StringToDouble, so it reads the same as a cell
        ' holding zero.
        If String.IsNullOrEmpty(s) Then
            Return 0
        Else
            Return ElriDor.ClsGlobal.StringToDouble(s)
        End If
    End Function

    <Runtime.CompilerServices.Extension()> Public Sub set_TextMatrixFixed(ByRef grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal r As Integer, ByVal c As Integer, ByVal s As String)
        grid.TextMatrix(r, c) = s
    End Sub

    <Runtime.CompilerServices.Extension()> Public Sub set_TextMatrixFixed(ByRef grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal r As Integer, ByVal c As Integer, ByVal s As Integer)
        ' Integers and doubles are both formatted with ConstFormatProviderForDisplay, so written
        ' numbers share one display format.
        grid.TextMatrix(r, c) = s.ToString(ElriDor.ClsGlobal.ConstFormatProviderForDisplay)
    End Sub

    <Runtime.CompilerServices.Extension()> Public Sub set_TextMatrixFixed(ByRef grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal r As Integer, ByVal c As Integer, ByVal s As Double)
        grid.TextMatrix(r, c) = s.ToString(ElriDor.ClsGlobal.ConstFormatProviderForDisplay)
    End Sub

    <Runtime.CompilerServices.Extension()> Public Sub set_TextMatrixFixed(ByRef grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal r As Integer, ByVal c As Integer, ByVal s As Boolean)
        ' Booleans use the default ToString with no format provider, unlike the numeric overloads.
        grid.TextMatrix(r, c) = s.ToString()
    End Sub

    <System.Runtime.CompilerServices.Extension()> _
    Public Function TextValueFixed(ByRef textBox As System.Windows.Forms.TextBox) As Double

        Dim s As String = textBox.Text

        ' An empty text box reads as 0, the same rule get_ValueMatrixFixed applies to grid cells.
        If String.IsNullOrEmpty(s) Then
            Return 0
        Else
            Return ElriDor.ClsGlobal.StringToDouble(s)
        End If

    End Function

#End Region


End Module
