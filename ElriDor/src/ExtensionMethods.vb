''' <summary>
''' Grid extensions for ElriDor's own code (the same rule as BrisaLin's get_ValueMatrixFixed,
''' under the name ClsGrid uses).
''' </summary>
Friend Module ExtensionMethods

    ''' <summary>
    ''' A cell's number as shown in the display culture; an empty cell reads as 0.
    ''' </summary>
    <Runtime.CompilerServices.Extension()> Friend Function ValueMatrixFixed(ByVal grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal r As Integer, ByVal c As Integer) As Double
        Dim s As String = grid.TextMatrix(r, c)

        If String.IsNullOrEmpty(s) Then
            Return 0
        Else
            Return ClsGlobal.StringToDouble(s)
        End If
    End Function

End Module
