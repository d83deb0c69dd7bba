''' <summary>
''' Extensions that read and write numbers in FlexGrid cells, as BrisaLin has them.
''' </summary>
Friend Module ExtensionMethods
    ''' <summary>
    ''' An empty cell reads as 0.
    ''' </summary>
    <Runtime.CompilerServices.Extension()> Friend Function ValueMatrixFixed(ByVal grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal r As Integer, ByVal c As Integer) As Double
        Dim s As String = grid.TextMatrix(r, c)

        If String.IsNullOrEmpty(s) Then
            Return 0
        Else
            Return ElriDor.ClsGlobal.StringToDouble(s)
        End If
    End Function

    <Runtime.CompilerServices.Extension()> Friend Sub set_TextMatrixFixed(ByVal grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal r As Integer, ByVal c As Integer, ByVal s As String)
        grid.TextMatrix(r, c) = s
    End Sub
End Module
