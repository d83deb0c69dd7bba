' Keeps a keyed set of ClsCalculationID entries in a VB Collection, where each key is made from a
' dynamic field ID and its calculation type. Add refuses a key that Exists already finds, stores
' the new entry, and then sets the matching Recalculate flag in the BasDynamicField arrays.
' Entries can be read by position or key, enumerated, removed, inserted at a position, or all
' marked for recalculation. Errors in every member except Exists reset the cursor to the default
' and are logged through RecordError rather than raised, so callers get False, Nothing or no
' effect instead of an exception.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.ProgId("ClsCalculationIDS_NET.ClsCalculationIDS")>
Public Class ClsCalculationIDS
	Implements System.Collections.IEnumerable
	
	
	Private mCol As Collection
	
	Public Function Add(ByVal ldynamicfieldid As Integer, ByVal calctype As BasDynamicField.EmCalculationType, Optional ByVal scalculation As String = "") As Boolean
		
		On Error GoTo FailedAdd
		
		Dim sKey As String
		sKey = ""
		
		
		' The key is the field ID followed by one letter from Chr(64 + calctype): a calctype whose
		' value is 2 gives Chr(66) "B", so field 12 yields key "12B".
		sKey = CStr(ldynamicfieldid) & Chr(64 + calctype).ToString
		
		'check the key field is not already in use - all keys must be unique
		If Exists(sKey) Then
			Add = False
			Exit Function
		End If
		
		Dim objnewmember As ClsCalculationID
		objnewmember = New ClsCalculationID
		
		
		objnewmember.Calculation = scalculation
		objnewmember.CalcType = calctype
		objnewmember.DynamicFieldID = ldynamicfieldid
		' Collection.Add raises an error on a duplicate key, so the Exists check above must come
		' first to get a quiet False instead of a logged error.
		mCol.Add(objnewmember, sKey)
		objnewmember = Nothing
		
		'force the recalculate flag
		BasDynamicField.xDynoFields(BasDynamicField.xMap(ldynamicfieldid)).Recalculate(calctype) = True
		
		' If the BasDynamicField lookup above fails, control jumps to FailedAdd and Add returns
		' False, but the entry already added to mCol stays there.
		Add = True
		
		Exit Function
FailedAdd: 
		Add = False
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Exit Function
		Resume Next
		
	End Function
	
	''' <summary>
	''' Collection positions are 1-based; a bad index is logged and the property returns Nothing.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal vntIndex As Integer) As ClsCalculationID
		Get
			On Error GoTo FailedGet
			
			Item = mCol.Item((vntIndex))
			Exit Property
FailedGet: 
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Exit Property
			Resume Next
			
		End Get
	End Property
	
	''' <summary>
	''' A missing key is logged and returns Nothing, so call Exists first when absence is a normal
	''' case.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal vntKey As String) As ClsCalculationID
		Get
			On Error GoTo FailedGet
			
			Item = mCol.Item((vntKey))
			Exit Property
FailedGet: 
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Exit Property
			Resume Next
			
		End Get
	End Property
	
	Public ReadOnly Property Count() As Integer
		Get
			On Error GoTo FailedGet
			
			Count = mCol.Count
			Exit Property
FailedGet: 
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
			Exit Property
			Resume Next
			
		End Get
	End Property

	''' <summary>
	''' Enumerates the stored ClsCalculationID objects in collection order, which AddBefore can
	''' change.
	''' </summary>
	Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
		On Error GoTo FailedGet

		GetEnumerator = mCol.GetEnumerator
		Exit Function
FailedGet:
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Exit Function
		Resume Next
	End Function
	
	''' <summary>
	''' A String argument is treated as a key by Collection.Remove; a missing key is logged, not
	''' raised.
	''' </summary>
	Public Sub Remove(ByVal vntIndexKey As String)
		On Error GoTo FailedRemove
		
		mCol.Remove(vntIndexKey)
		Exit Sub
FailedRemove: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Exit Sub
		Resume Next
		
	End Sub
	
	Public Sub New()
		On Error GoTo FailedNew
		
		mCol = New Collection
		Exit Sub
FailedNew: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Exit Sub
		Resume Next
	End Sub
	
	''' <summary>
	''' Unlike the other members, a failure here returns False without logging; Collection keys
	''' compare case-insensitively.
	''' </summary>
	Public Function Exists(ByVal skey As String) As Boolean
		
		On Error GoTo FailedExists
		
		Exists = mCol.Contains(skey)
		Exit Function
FailedExists: 
		Exists = False
		
	End Function
	
	
	''' <summary>
	''' Inserts the entry before the 1-based position given by index. Unlike Add, it neither checks
	''' Exists nor sets the BasDynamicField recalculate flag, so a duplicate key ends in a logged
	''' error.
	''' </summary>
	Public Sub AddBefore(ByRef objonecalc As ClsCalculationID, ByRef skey As String, ByVal index As Integer)
		On Error GoTo FailedAddBefore
		
		mCol.Add((objonecalc), skey, index)
		Exit Sub
FailedAddBefore: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Exit Sub
		Resume Next
		
	End Sub
	
	
	''' <summary>
	''' Sets Recalculate only on the stored ClsCalculationID objects, not on the BasDynamicField
	''' flag that Add sets.
	''' </summary>
	Public Sub ResetCalculation()
		On Error GoTo FailedResetCalculation
		
		Dim objcalculation As ClsCalculationID
		
		For Each objcalculation In mCol
			objcalculation.Recalculate = True
		Next objcalculation
		Exit Sub
FailedResetCalculation: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		ElriDor.ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: " & Err.Source, MsgBoxStyle.Critical)
		Exit Sub
		Resume Next
		
	End Sub
End Class
