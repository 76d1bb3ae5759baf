' Highlights and clears rectangular cell ranges in a hierarchical flex grid, and prepares chart
' data from the module-level ChartAr table. ChartAr is read as a two-dimensional array whose row 0
' holds column headers and whose rows 1 and up hold data. ReadBaseDataX fills the row and column
' pick lists from ChartAr. GridToArray then reads their selections back through ItemData and list
' order to build a smaller header-plus-data array.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module ModChartGrid

	Public ChartAr As Object

	Public Sub GridRed(ByRef tar As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef KeyF As Object)
		On Error Resume Next
		Dim Col, Row As Integer
		Dim Gred As Object
		Dim OnlyC As Boolean
		Dim myCol, R, StartCol, EndCol, StartRow As Integer
		Dim EndRow As Integer
		' The four branches order the current cell against the selection end so that Start is
		' never greater than End. For example, Row=5, RowSel=2, Col=1, ColSel=4 matches the last
		' branch and gives rows 2 to 5 and columns 1 to 4.
		If tar.Row <= tar.RowSel And tar.Col <= tar.ColSel Then
			EndRow = tar.RowSel
			StartRow = tar.Row
			EndCol = tar.ColSel
			StartCol = tar.Col
		ElseIf tar.Row >= tar.RowSel And tar.Col >= tar.ColSel Then 
			EndRow = tar.Row
			StartRow = tar.RowSel
			EndCol = tar.Col
			StartCol = tar.ColSel
		ElseIf tar.Row <= tar.RowSel And tar.Col >= tar.ColSel Then 
			EndRow = tar.RowSel
			StartRow = tar.Row
			EndCol = tar.Col
			StartCol = tar.ColSel
		ElseIf tar.Row >= tar.RowSel And tar.Col <= tar.ColSel Then 
			EndRow = tar.Row
			StartRow = tar.RowSel
			EndCol = tar.ColSel
			StartCol = tar.Col
		End If
		If KeyF = System.Windows.Forms.Keys.F2 Then
			For R = StartRow To EndRow
				For myCol = StartCol To EndCol
					' Moving Row and Col makes each cell current so that CellBackColor applies to
					' it. This also collapses the selection, which is why the bounds were fixed
					' first.
					tar.Col = myCol
					tar.Row = R
					tar.CellBackColor = System.Drawing.Color.Red
				Next myCol
			Next R

			If Gred.r1 < EndRow Then Gred.r1 = EndRow
			If Gred.C1 < EndCol Then Gred.C1 = EndCol
			OnlyC = True
		ElseIf KeyF = System.Windows.Forms.Keys.F3 Then 
			OnlyC = False
			' Only non-fixed cells are reset to white, so header cells keep their colours.
			For Row = tar.FixedRows To tar.Rows - 1
				For Col = tar.FixedCols To tar.Cols - 1
					tar.Row = Row
					tar.Col = Col
					tar.CellBackColor = System.Drawing.Color.White
				Next Col
			Next Row
			' The current cell returns to (1,1) because the loop leaves it on the last cell.
			tar.Row = 1
			tar.Col = 1
		End If
		Col = 0
		Row = 0
		OnlyC = False
		Gred = Nothing
		myCol = 0
		R = 0
		StartCol = 0
		EndCol = 0
		StartRow = 0
		EndRow = 0
	End Sub

	''' <summary>
	''' Works like GridRed, but the range runs from the current cell to the cell under the mouse
	''' pointer instead of to the selection end.
	''' </summary>
	Public Sub GridRed1(ByRef tar As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef KeyF As Object)
		On Error Resume Next
		Dim Col, Row As Integer
		Dim Gred As Object
		Dim OnlyC As Boolean
		Dim myCol, R, StartCol, EndCol, StartRow As Integer
		Dim EndRow As Integer
		If tar.Row <= tar.MouseRow And tar.Col <= tar.MouseCol Then
			EndRow = tar.MouseRow
			StartRow = tar.Row
			EndCol = tar.MouseCol
			StartCol = tar.Col
		ElseIf tar.Row >= tar.MouseRow And tar.Col >= tar.MouseCol Then 
			EndRow = tar.Row
			StartRow = tar.MouseRow
			EndCol = tar.Col
			StartCol = tar.MouseCol
		ElseIf tar.Row <= tar.MouseRow And tar.Col >= tar.MouseCol Then 
			EndRow = tar.MouseRow
			StartRow = tar.Row
			EndCol = tar.Col
			StartCol = tar.MouseCol
		ElseIf tar.Row >= tar.MouseRow And tar.Col <= tar.MouseCol Then 
			EndRow = tar.Row
			StartRow = tar.MouseRow
			EndCol = tar.MouseCol
			StartCol = tar.Col
		End If
		If KeyF = System.Windows.Forms.Keys.F2 Then
			For R = StartRow To EndRow
				For myCol = StartCol To EndCol
					tar.Col = myCol
					tar.Row = R
					tar.CellBackColor = System.Drawing.Color.Red
				Next myCol
			Next R

			If Gred.r1 < EndRow Then Gred.r1 = EndRow
			If Gred.C1 < EndCol Then Gred.C1 = EndCol
			OnlyC = True
		ElseIf KeyF = System.Windows.Forms.Keys.F3 Then 
			OnlyC = False
			For Row = tar.FixedRows To tar.Rows - 1
				For Col = tar.FixedCols To tar.Cols - 1
					tar.Row = Row
					tar.Col = Col
					tar.CellBackColor = System.Drawing.Color.White
				Next Col
			Next Row
			tar.Row = 1
			tar.Col = 1
		End If
		Col = 0
		Row = 0
		OnlyC = False
		Gred = Nothing
		myCol = 0
		R = 0
		StartCol = 0
		EndCol = 0
		StartRow = 0
		EndRow = 0
	End Sub
	Public Sub CustChart(ByRef tar As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
		On Error Resume Next
		Dim Col As Integer
		Dim MyFm As Object
		With MyFm
			.Combo1.Clear()
			' Each ChartAr header is added in column order, with ItemData holding its column
			' index.
			For Col = 0 To UBound(ChartAr, 2)
				.Combo1.AddItem(ChartAr(0, Col))
				.Combo1.ItemData(Col) = Col
			Next Col
			.Combo1.ListIndex = 0
		End With
		Col = 0
	End Sub

	Public Sub ReadBaseDataX(ByRef tar As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef ColK As Object)
		On Error Resume Next
		Dim I As Integer
		Dim MyFm As Object
		MyFm.List1.Items.Clear()
		MyFm.List2.Items.Clear()
		For I = 1 To UBound(ChartAr, 1)
			MyFm.List1.AddItem(ChartAr(I, ColK))
			MyFm.List1.ItemData(MyFm.List1.ListCount - 1) = I
			MyFm.List1.Selected(MyFm.List1.ListCount - 1) = True
		Next I

		MyFm.List1.ListIndex = 0

		For I = 0 To UBound(ChartAr, 2)
			' A column is offered if it is the key column or if its first data value matches a
			' ##/##/#### or ##/##/## pattern.
			If I = ColK Or ChartAr(1, I) Like "##/##/####" Or ChartAr(1, I) Like "##/##/##" Then
				MyFm.List2.AddItem(ChartAr(0, I))
				MyFm.List2.ItemData(MyFm.List2.ListCount - 1) = I
				MyFm.List2.Selected(MyFm.List2.ListCount - 1) = True
			End If
		Next I
		MyFm.List2.ListIndex = 0
		I = 0
	End Sub
	Public Function GridToArray(ByRef tar As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef Rowl As System.Windows.Forms.ListBox, ByRef Coll As System.Windows.Forms.ListBox, ByRef BaseK As Object) As Object
		On Error Resume Next
		Dim TmpAr(,) As Object
		Dim Col, C As Integer
		Dim SelCol, SelRow As Integer
		Dim A As Object
		Dim I, TmpI, HeadCol As Integer
		If IsArray(A) Then
			GridToArray = A
		Else
			' The counts of selected rows and columns size the result. For example, 3 rows and 2
			' columns give TmpAr(3,2), with row 0 and column 0 used for headings.
			For I = 0 To Rowl.Items.Count - 1
				If Rowl.GetSelected(I) Then
					SelRow = SelRow + 1
				End If
			Next I
			For I = 0 To Coll.Items.Count - 1
				If Coll.GetSelected(I) Then
					SelCol = SelCol + 1
				End If
			Next I

			HeadCol = 1
			ReDim TmpAr(SelRow, SelCol)
			TmpAr(0, 0) = BaseK
			' Row 0 holds BaseK in column 0, then the selected column names in list order.
			For Col = 0 To Coll.Items.Count - 1
				If Coll.GetSelected(Col) Then
					TmpAr(0, HeadCol) = VB6.GetItemString(Coll, Col)
					HeadCol = HeadCol + 1
				End If
			Next Col
			SelRow = 1
			SelCol = 0
			' A case-insensitive header match finds the key column, and the last match wins. If
			' nothing matches, TmpI stays 0.
			For I = 0 To UBound(ChartAr, 2)
				If BaseK.ToString.ToUpper = ChartAr(0, I).ToString.ToUpper Then
					TmpI = I
				End If
			Next I
			SelRow = 0
			For I = 0 To Rowl.Items.Count - 1
				If Rowl.GetSelected(I) Then
					SelRow = SelRow + 1
					TmpAr(SelRow, 0) = ChartAr(I + 1, TmpI)
				End If
			Next
			SelCol = 1
			SelRow = 1
			For I = 0 To Rowl.Items.Count - 1
				If Rowl.GetSelected(I) Then
					For C = 0 To Coll.Items.Count - 1
						If Coll.GetSelected(C) Then
							' Each column's ItemData gives its ChartAr column index. SelCol is
							' reset to 1 after every list row.
							TmpAr(SelRow, SelCol) = ChartAr(I + 1, VB6.GetItemData(Coll, C))
							SelCol = SelCol + 1
						End If
					Next
					SelRow = SelRow + 1
				End If
				SelCol = 1
			Next I
			GridToArray = VB6.CopyArray(TmpAr)
			C = 0
			TmpI = 0
			Col = 0
			HeadCol = 0
			SelCol = 0
			I = 0
			A = Nothing

		End If
	End Function


End Module
