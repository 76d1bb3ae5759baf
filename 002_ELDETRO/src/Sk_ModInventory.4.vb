' Removes one bill's quantities from the inventory grid and rebuilds its totals row.
' Sk_RemoveInventoryTransitBills takes the bill number from the selected row of P_Tgt. It sums
' that bill's quantities per product from the sale or transfer-out tables, subtracts them from the
' matching rows of Sk_FrmInventory.MSHFlexGrid1 and recomputes those rows' dependent columns. It
' then deletes the selected row from P_Tgt and calls Sk_GetInventoryTotal to rewrite the TOTAL row
' and the form labels. Both functions use On Error with Resume Next, so a failing statement is
' skipped and the ones after it still run.
Option Strict Off
Option Explicit On

Partial Module Sk_ModInventory
	Public Function Sk_RemoveInventoryTransitBills(ByVal P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal P_Type As Integer)
		On Error GoTo L0
		Dim J As Integer
		Dim I As Integer
		Dim T1 As Double
		Dim Sk_Cmd1 As String
		Dim RSc1 As ADODB.Recordset
		Dim N As Integer
		Dim C As Integer
		Dim T As Integer
		Dim Sk_Cmd As String
		With Sk_FrmInventory
			RSc1 = New ADODB.Recordset

			' Row 0 is the header, so nothing at all happens unless a data row is selected.
			N = P_Tgt.Row
			If N > 0 Then
				' C is an Integer, so column 0 must hold a numeric bill number; it is then quoted
				' into the query text.
				C = P_Tgt.TextMatrix(N, 0)
				If P_Type = 1 Then
					' Each product's quantity is the sum of quantity, freequantity and repqty over
					' all detail lines of the bill.
					Sk_Cmd1 = "SELECT Product.Pname As Product,Saledetail.pno1 As Pno1,Sum(Saledetail.quantity+Saledetail.freequantity+Saledetail.repqty) As Qty FROM (Sale INNER JOIN Saledetail ON Sale.invno = Saledetail.invno) INNER JOIN Product On Saledetail.pno1 = Product.Pno1 Where Sale.Invno = '" & C & "' Group By Saledetail.pno1,Product.Pname Order By Saledetail.pno1"
					' A static cursor is used so RecordCount returns the real row count.
					RSc1.Open(Sk_Cmd1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, -1)
				ElseIf P_Type = 2 Then
					Sk_Cmd = "SELECT Product.Pname As Product,Transferoutdetail.pno1 As Pno1,Sum(Transferoutdetail.quantity+Transferoutdetail.freequantity+Transferoutdetail.repqty) As Qty FROM (Transferout INNER JOIN Transferoutdetail ON Transferout.invno = Transferoutdetail.invno) INNER JOIN Product On Transferoutdetail.Pno1 = Product.Pno1 Where Transferout.Invno = '" & C & "' Group By Transferoutdetail.pno1,Product.Pname Order By Transferoutdetail.pno1"
					RSc1.Open(Sk_Cmd, G_Con, ADODB.CursorTypeEnum.adOpenStatic, -1)
				End If
				I = RSc1.RecordCount
				If I > 0 Then
					Do While Not RSc1.EOF
						' A null or empty Qty counts as 0, so that product's row is unchanged
						' apart from recalculation.
						If Not IsDBNull(RSc1.Fields("Qty").Value) Then
							If RSc1.Fields("Qty").Value.ToString <> "" Then
								T1 = RSc1.Fields("Qty").Value
							Else
								T1 = 0
							End If
						Else
							T1 = 0
						End If
						' A null or empty Pno1 becomes 0, which matches a grid row whose column 11
						' is blank or "0", because Val("") is 0.
						If Not IsDBNull(RSc1.Fields("Pno1").Value) Then
							If RSc1.Fields("Pno1").Value.ToString <> "" Then
								J = RSc1.Fields("Pno1").Value
							Else
								J = 0
							End If
						Else
							J = 0
						End If
						' Scans from the first data row and updates only the first row whose
						' column 11 equals the product number (see Exit For).
						For T = 1 To .MSHFlexGrid1.Rows - 1
							If CDbl(Val(.MSHFlexGrid1.TextMatrix(T, 11))) = CDbl(Val(J)) Then
								' For example, column 6 at "10" with T1 = 3 becomes "7".
								.MSHFlexGrid1.TextMatrix(T, 6) = CStr(CDbl(Val(.MSHFlexGrid1.TextMatrix(T, 6))) - CDbl(Val(T1)))
								' Formatting and then applying Val drops trailing zeros: 7 formats
								' as "7.0" and Val stores it as "7".
								.MSHFlexGrid1.TextMatrix(T, 6) = Format(Val(.MSHFlexGrid1.TextMatrix(T, 6)), "########0.0###")
								.MSHFlexGrid1.TextMatrix(T, 6) = Val(.MSHFlexGrid1.TextMatrix(T, 6))
								' Column 7 is column 5 plus the new column 6.
								.MSHFlexGrid1.TextMatrix(T, 7) = Val(.MSHFlexGrid1.TextMatrix(T, 5)) + Val(.MSHFlexGrid1.TextMatrix(T, 6))
								.MSHFlexGrid1.TextMatrix(T, 7) = Format(Val(.MSHFlexGrid1.TextMatrix(T, 7)), "########0.0###")
								.MSHFlexGrid1.TextMatrix(T, 7) = Val(.MSHFlexGrid1.TextMatrix(T, 7))
								' Column 9 is column 7 times column 8, kept at two decimals.
								.MSHFlexGrid1.TextMatrix(T, 9) = CStr(CDbl(Val(.MSHFlexGrid1.TextMatrix(T, 7))) * CDbl(Val(.MSHFlexGrid1.TextMatrix(T, 8))))
								.MSHFlexGrid1.TextMatrix(T, 9) = Format(Val(.MSHFlexGrid1.TextMatrix(T, 9)), "########0.00")
								' Column 10 is column 3 minus column 4 minus column 7.
								.MSHFlexGrid1.TextMatrix(T, 10) = CStr(CDbl(Val(.MSHFlexGrid1.TextMatrix(T, 3))) - CDbl(Val(.MSHFlexGrid1.TextMatrix(T, 4))) - CDbl(Val(.MSHFlexGrid1.TextMatrix(T, 7))))
								.MSHFlexGrid1.TextMatrix(T, 10) = Format(Val(.MSHFlexGrid1.TextMatrix(T, 10)), "########0.0###")
								.MSHFlexGrid1.TextMatrix(T, 10) = Val(.MSHFlexGrid1.TextMatrix(T, 10))
								' With Check5 unchecked, column 12 is column 13 + column 14 −
								' column 15 − column 9. With it checked, column 12 is column 10
								' times column 8.
								If .Check5.CheckState = System.Windows.Forms.CheckState.Unchecked Then
									.MSHFlexGrid1.TextMatrix(T, 12) = CStr(CDbl(Val(.MSHFlexGrid1.TextMatrix(T, 13))) + CDbl(Val(.MSHFlexGrid1.TextMatrix(T, 14))) - CDbl(Val(.MSHFlexGrid1.TextMatrix(T, 15))) - CDbl(Val(.MSHFlexGrid1.TextMatrix(T, 9))))
									.MSHFlexGrid1.TextMatrix(T, 12) = Format(Val(.MSHFlexGrid1.TextMatrix(T, 12)), "########0.00")
								Else
									.MSHFlexGrid1.TextMatrix(T, 12) = CStr(CDbl(Val(.MSHFlexGrid1.TextMatrix(T, 10))) * CDbl(Val(.MSHFlexGrid1.TextMatrix(T, 8))))
									.MSHFlexGrid1.TextMatrix(T, 12) = Format(Val(.MSHFlexGrid1.TextMatrix(T, 12)), "########0.00")
								End If
								Exit For
							End If
						Next
						RSc1.MoveNext()
					Loop
				End If
				' Moves row N to the end so that shrinking Rows by one deletes it.
				P_Tgt.RowPosition(N) = P_Tgt.Rows - 1
				P_Tgt.Rows = P_Tgt.Rows - 1
				' Type 1 makes the totals overwrite the existing last row rather than appending a
				' new one.
				Call Sk_GetInventoryTotal(.MSHFlexGrid1, .Label8, .Label10, .Label12, 1)
			End If
		End With

		J = 0
		I = 0
		T1 = 0
		N = 0
		C = 0
		T = 0
		Sk_Cmd = vbNullString
		Sk_Cmd1 = vbNullString
		RSc1 = Nothing
		Exit Function
' Resumes at the statement after the one that failed, so the remaining steps still run.
L0:
		Resume Next
	End Function
    Public Function Sk_GetInventoryTotal(ByVal P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal P_NITEM As System.Windows.Forms.Label, ByRef P_TQTY As System.Windows.Forms.Label, ByVal P_TAMT As System.Windows.Forms.Label, Optional ByVal P_Type As Integer = 0)
        On Error GoTo L0
        Dim L1 As Double
        Dim L2 As Double
        Dim L3 As Double
        Dim L4 As Double
        Dim L15 As Double
        Dim L6 As Double
        Dim L7 As Double
        Dim L8 As Double
        Dim L9 As Double
        Dim L0 As Double
        Dim VL As Double
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer

        ' Type 0 treats every row after the header as data. Other types leave out the last row,
        ' which is rewritten as the total.
        If P_Type = 0 Then
            J = P_Tgt.Rows - 1
        Else
            J = P_Tgt.Rows - 2
        End If
        ' For example, with Rows = 5 and type 1, rows 1–3 are summed and row 4 becomes TOTAL.
        For I = 1 To Val(J)
            VL = Val(VL) + Val(P_Tgt.TextMatrix(I, 1))
            L0 = Val(L0) + Val(P_Tgt.TextMatrix(I, 2))
            L9 = Val(L9) + Val(P_Tgt.TextMatrix(I, 4))
            L8 = Val(L8) + Val(P_Tgt.TextMatrix(I, 5))
            L7 = Val(L7) + Val(P_Tgt.TextMatrix(I, 6))
            L6 = Val(L6) + Val(P_Tgt.TextMatrix(I, 7))
            L15 = Val(L15) + Val(P_Tgt.TextMatrix(I, 9))
            L4 = Val(L4) + Val(P_Tgt.TextMatrix(I, 12))
            L3 = Val(L3) + Val(P_Tgt.TextMatrix(I, 13))
            L2 = Val(L2) + Val(P_Tgt.TextMatrix(I, 14))
            L1 = Val(L1) + Val(P_Tgt.TextMatrix(I, 15))
        Next
        ' Type 0 adds a new row at the old Rows index to hold the totals.
        If P_Type = 0 Then
            K = P_Tgt.Rows
            P_Tgt.Rows = P_Tgt.Rows + 1
        Else
            K = P_Tgt.Rows - 1
        End If
        P_Tgt.TextMatrix(K, 0) = "TOTAL"
        P_Tgt.TextMatrix(K, 1) = Format(Val(VL), "########0.0###")
        P_Tgt.TextMatrix(K, 1) = Val(P_Tgt.TextMatrix(K, 1))
        P_Tgt.TextMatrix(K, 2) = Format(Val(L0), "########0.0###")
        P_Tgt.TextMatrix(K, 2) = Val(P_Tgt.TextMatrix(K, 2))
        ' Columns 3, 7 and 10 are derived from the other totals, not summed row by row; columns 8
        ' and 11 get no total.
        P_Tgt.TextMatrix(K, 3) = CStr(CDbl(Val(P_Tgt.TextMatrix(K, 1))) + CDbl(Val(P_Tgt.TextMatrix(K, 2))))
        P_Tgt.TextMatrix(K, 3) = Format(Val(P_Tgt.TextMatrix(K, 3)), "########0.0###")
        P_Tgt.TextMatrix(K, 3) = Val(P_Tgt.TextMatrix(K, 3))
        P_Tgt.TextMatrix(K, 4) = Format(Val(L9), "########0.0###")
        P_Tgt.TextMatrix(K, 4) = Val(P_Tgt.TextMatrix(K, 4))
        P_Tgt.TextMatrix(K, 5) = Format(Val(L8), "########0.0###")
        P_Tgt.TextMatrix(K, 5) = Val(P_Tgt.TextMatrix(K, 5))
        P_Tgt.TextMatrix(K, 6) = Format(Val(L7), "########0.0###")
        P_Tgt.TextMatrix(K, 6) = Val(P_Tgt.TextMatrix(K, 6))
        P_Tgt.TextMatrix(K, 7) = CStr(CDbl(Val(P_Tgt.TextMatrix(K, 5))) + CDbl(Val(P_Tgt.TextMatrix(K, 6))))
        P_Tgt.TextMatrix(K, 7) = Format(Val(P_Tgt.TextMatrix(K, 7)), "########0.0###")
        P_Tgt.TextMatrix(K, 7) = Val(P_Tgt.TextMatrix(K, 7))
        P_Tgt.TextMatrix(K, 9) = Format(Val(L15), "########0.00")

        P_Tgt.TextMatrix(K, 10) = CStr(CDbl(Val(P_Tgt.TextMatrix(K, 3))) - CDbl(Val(P_Tgt.TextMatrix(K, 4))) - CDbl(Val(P_Tgt.TextMatrix(K, 7))))
        P_Tgt.TextMatrix(K, 10) = Format(Val(P_Tgt.TextMatrix(K, 10)), "########0.0###")
        P_Tgt.TextMatrix(K, 10) = Val(P_Tgt.TextMatrix(K, 10))

        P_Tgt.TextMatrix(K, 13) = Format(Val(L3), "########0.00")
        P_Tgt.TextMatrix(K, 14) = Format(Val(L2), "########0.00")
        P_Tgt.TextMatrix(K, 15) = Format(Val(L1), "########0.00")
        P_Tgt.TextMatrix(K, 12) = Format(Val(L4), "########0.00")

        ' The item count is Rows − 2, which leaves out the header and the TOTAL row.
        P_NITEM.Text = Val(P_Tgt.Rows - 2)
        ' The quantity label shows the column 7 sum and the amount label shows the column 9 sum.
        P_TQTY.Text = Format(Val(L6), "########0.0###")
        P_TAMT.Text = Format(Val(L15), "########0.00")
        K = 0
        L1 = 0
        L2 = 0
        L3 = 0
        L4 = 0
        L15 = 0
        L6 = 0
        L7 = 0
        L8 = 0
        L9 = 0
        L0 = 0
        VL = 0
        I = 0
        J = 0
        Exit Function
' Any failing statement is skipped, so a partly written TOTAL row can remain.
L0:
        Resume Next
    End Function

End Module
