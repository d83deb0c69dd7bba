Option Strict Off
Option Explicit On
''' <summary>
''' Remembers the stock reconciliation window that was activated last, so that activating the same
''' window again does not reload its grid (FrmStockReconcil).
''' </summary>
Friend Class ClsActivateHelper
	Public Shared myActiveForm As Object
End Class
