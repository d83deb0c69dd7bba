' Holds one calculation entry: a dynamic field ID, its formula text, a recalculate flag and a
' calculation type, which start as zero, empty, false and standard.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.ProgId("ClsCalculationID_NET.ClsCalculationID")>
Public Class ClsCalculationID
	Public DynamicFieldID As Integer
	Public Calculation As String 'must be of form 1A+2.1B-12E
	Public Recalculate As Boolean
	Public CalcType As BasDynamicField.EmCalculationType
	
	Public Sub New()
		
		DynamicFieldID = 0
		Calculation = ""
		Recalculate = False
		CalcType = BasDynamicField.EmCalculationType.emStandard
		
	End Sub
End Class
