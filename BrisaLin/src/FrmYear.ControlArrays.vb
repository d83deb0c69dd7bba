' Fills three indexed lookups with individually named form controls, so other code can address
' each group by index 0 to 5; every array must already hold index 5 before its method runs.
Partial Class FrmYear
	Inherits System.Windows.Forms.Form

	Public Sub InitializeUcPasswordGrid()
		UcPasswordGrid(0) = _UcPasswordGrid_0
		UcPasswordGrid(1) = _UcPasswordGrid_1
		UcPasswordGrid(2) = _UcPasswordGrid_2
		UcPasswordGrid(3) = _UcPasswordGrid_3
		' Slot 5 is set before slot 4, which makes no difference because each slot is assigned
		' independently.
		UcPasswordGrid(5) = _UcPasswordGrid_5
		UcPasswordGrid(4) = _UcPasswordGrid_4
	End Sub

	Public Sub InitializeTabStripSide()
		TabStripSide(0) = _TabStripSide_0
		TabStripSide(1) = _TabStripSide_1
		TabStripSide(2) = _TabStripSide_2
		TabStripSide(3) = _TabStripSide_3
		TabStripSide(4) = _TabStripSide_4
		TabStripSide(5) = _TabStripSide_5
	End Sub

	Public Sub InitializeTabStripTop()
		TabStripTop(0) = _TabStripTop_0
		TabStripTop(1) = _TabStripTop_1
		TabStripTop(2) = _TabStripTop_2
		TabStripTop(3) = _TabStripTop_3
		TabStripTop(4) = _TabStripTop_4
		TabStripTop(5) = _TabStripTop_5
	End Sub
End Class
