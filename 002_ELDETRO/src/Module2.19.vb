' Builds balance-sheet figures from the balancesheet table, where rows with gtype 'G' are groups
' nested through groupunder, which holds the parent's groupaccno, and rows with gtype 'L' sit
' directly under a group. BsheetVal walks this group tree through ADODB on pms.G_Con and returns
' the summed clbalance of every group below a starting group. BsheetRecord walks the same tree
' through DAO on pms.Db and writes names and formatted amounts into a flex grid. It advances two
' row cursors that the caller passes by reference and that every recursion level shares. Both
' functions descend into child groups before handling the current row.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Module Module2
	''' <summary>
	''' Sums clbalance over every descendant group of GroupAcNo, depth first; 'L' rows are not
	''' included.
	''' </summary>
	Public Function BsheetVal(ByRef GroupAcNo As Object) As Double
		' A failing statement is skipped rather than raised, so the caller gets whatever total was
		' built up to that point.
		On Error Resume Next
		Dim vcnt As Double
        Dim resB As ADODB.Recordset

        resB = New ADODB.Recordset
        ' A static cursor is used so that RecordCount holds the real row count before the loop
        ' starts.
        resB.Open("select balancesheet.* from  balancesheet where gtype = 'G' and groupunder = " & LTrim(Str(GroupAcNo)), pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If resB.RecordCount > 0 Then
            resB.MoveFirst()
            Do While resB.EOF = False
                ' Each child contributes its own subtree total plus its own balance. If group 10
                ' has children 11 (50) and 12 (-20), and 11 has child 13 (5), the result is (5 +
                ' 50) + (0 - 20) = 35.
                vcnt = vcnt + BsheetVal(resB("groupaccno").Value)
                vcnt = vcnt + Val(resB("clbalance").Value)
                resB.MoveNext()
            Loop
        End If
        ' Each recursion level opens its own recordset and closes it here before returning.
        resB.Close()


		' Stays 0 when the group has no child groups.
		BsheetVal = vcnt
		
	End Function
	
	
	' subfunction used in pl
	Public Function BsheetRecord(ByRef GroupAcNo As Object, ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef arow As Object, ByRef lrow As Object) As Object
		On Error Resume Next
		Dim cnt As Integer
		Dim side As Integer
        Dim resH As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim resL As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim gtype As Object

        ' Same child-group query as BsheetVal; a dynaset is opened so RecordCount and MoveFirst
        ' can be used.
        resH = pms.Db.OpenRecordset("select balancesheet.* from  balancesheet where gtype = 'G' and groupunder = " & LTrim(Str(GroupAcNo)), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
		If resH.RecordCount > 0 Then
			resH.MoveFirst()
			Do While resH.EOF = False
                gtype = resH.Fields("groupaccno").Value
                 ' Recursing first puts every deeper group's rows in the grid above this group's
                 ' row. arow and lrow come back already advanced because they are ByRef.
                 BsheetRecord(gtype, target, arow, lrow)


                ' Holds this group's nonzero 'L' rows. They are listed only when the group's
                ' showdetail is True.
                resL = pms.Db.OpenRecordset("select balancesheet.* from  balancesheet where gtype = 'L' and groupunder = " & LTrim(Str(resH.Fields("groupaccno").Value)) & " and clbalance <> 0 ", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)


                ' Groups with a zero balance get no row and no detail lines, though their
                ' subgroups were already written by the recursion above.
                If resH.Fields("grouptype").Value = "L" And Val(resH.Fields("clbalance").Value) <> 0 Then
                    ' side keeps its default of zero in the shown code, so 'L' groups go to
                    ' columns 0-1 at lrow and 'A' groups to columns 3-4 at arow; the Else branches
                    ' mirror this.
                    If side = 0 Then
                        ' Adds a row whenever the cursor reaches the second-to-last row, so one
                        ' spare row always stays below the writes. With Rows = 10 and lrow = 8,
                        ' Rows becomes 11, row 8 is written, and lrow becomes 9.
                        If (lrow = target.Rows - 2) Then
                            target.Rows = target.Rows + 1
                        End If
                        target.set_TextMatrix(lrow, 0, resH.Fields("groupname").Value)
                        If resH.Fields("showdetail").Value = False Then
                            ' For 'L' groups the sign is inverted for display: 200 shows as
                            ' "(-)200.00" and -1500 as "1500.00".
                            If Val(resH.Fields("clbalance").Value) > 0 Then
                                target.set_TextMatrix(lrow, 1, "(-)" & Format(resH.Fields("clbalance").Value, "########0.00"))
                            Else
                                target.set_TextMatrix(lrow, 1, Format(resH.Fields("clbalance").Value * -1, "########0.00"))
                            End If
                        End If
                        lrow = lrow + 1
                    Else
                        If (arow = target.Rows - 2) Then
                            target.Rows = target.Rows + 1
                        End If
                        target.set_TextMatrix(arow, 3, resH.Fields("groupname").Value)
                        If resH.Fields("showdetail").Value = False Then
                            If resH.Fields("clbalance").Value > 0 Then
                                target.set_TextMatrix(arow, 4, Format(resH.Fields("clbalance").Value, "########0.00"))
                            Else
                                target.set_TextMatrix(arow, 4, "(-)" & Format(resH.Fields("clbalance").Value * -1, "########0.00"))
                            End If
                        End If
                        arow = arow + 1
                    End If
                    cnt = cnt + 1

                    ' With showdetail True the group row above carries only the name, and each 'L'
                    ' row follows beneath it with its own amount.
                    If resH.Fields("showdetail").Value = True Then
                        If resL.RecordCount > 0 Then
                            resL.MoveFirst()
                            Do While resL.EOF = False
                                If side = 0 Then
                                    If (lrow = target.Rows - 2) Then
                                        target.Rows = target.Rows + 1
                                    End If
                                    target.set_TextMatrix(lrow, 0, resL.Fields("groupname").Value)
                                    ' The >= test also marks zero with "(-)", but zero balances
                                    ' are already excluded by the resL query.
                                    If resL.Fields("clbalance").Value >= 0 Then
                                        target.set_TextMatrix(lrow, 1, "(-)" & Format(resL.Fields("clbalance").Value, "########0.00"))
                                    Else
                                        target.set_TextMatrix(lrow, 1, Format(resL.Fields("clbalance").Value * -1, "#########0.00"))
                                    End If
                                    lrow = lrow + 1
                                Else
                                    If (arow = target.Rows - 2) Then
                                        target.Rows = target.Rows + 1
                                    End If
                                    target.set_TextMatrix(arow, 3, resL.Fields("groupname").Value)
                                    If resL.Fields("clbalance").Value >= 0 Then
                                        target.set_TextMatrix(arow, 4, "(-)" & Format(resL.Fields("clbalance").Value, "########0.00"))
                                    Else
                                        target.set_TextMatrix(arow, 4, Format(resL.Fields("clbalance").Value * -1, "#########0.00"))
                                    End If
                                    arow = arow + 1
                                End If
                                cnt = cnt + 1
                                resL.MoveNext()
                            Loop
                        End If
                    End If ' showdetail is true
                ElseIf resH.Fields("grouptype").Value = "A" And resH.Fields("clbalance").Value <> 0 Then
                    If side = 0 Then
                        If (arow = target.Rows - 2) Then
                            target.Rows = target.Rows + 1
                        End If
                        target.set_TextMatrix(arow, 3, resH.Fields("groupname").Value)
                        If resH.Fields("showdetail").Value = False Then
                            If resH.Fields("clbalance").Value > 0 Then
                                target.set_TextMatrix(arow, 4, Format(resH.Fields("clbalance").Value, "########0.00"))
                            Else
                                target.set_TextMatrix(arow, 4, "(-)" & Format(resH.Fields("clbalance").Value * -1, "#########0.00"))
                            End If
                        End If
                        arow = arow + 1
                    Else
                        If (lrow = target.Rows - 2) Then
                            target.Rows = target.Rows + 1
                        End If
                        target.set_TextMatrix(lrow, 0, resH.Fields("groupname").Value)
                        If resH.Fields("showdetail").Value = False Then
                            If resH.Fields("clbalance").Value > 0 Then
                                target.set_TextMatrix(lrow, 1, "(-)" & Format(resH.Fields("clbalance").Value, "########0.00"))
                            Else
                                target.set_TextMatrix(lrow, 1, Format(resH.Fields("clbalance").Value * -1, "#########0.00"))
                            End If
                        End If
                        lrow = lrow + 1
                    End If
                    cnt = cnt + 1

                    ' Detail lines for 'A' groups use the same positive-plain convention as their
                    ' group row.
                    If resH.Fields("showdetail").Value = True Then
                        If resL.RecordCount > 0 Then
                            resL.MoveFirst()
                            Do While resL.EOF = False
                                If side = 0 Then
                                    If (arow = target.Rows - 2) Then
                                        target.Rows = target.Rows + 1
                                    End If
                                    target.set_TextMatrix(arow, 3, resL.Fields("groupname").Value)
                                    If resL.Fields("clbalance").Value > 0 Then
                                        target.set_TextMatrix(arow, 4, Format(resL.Fields("clbalance").Value, "########0.00"))
                                    Else
                                        target.set_TextMatrix(arow, 4, "(-)" & Format(resL.Fields("clbalance").Value * -1, "#########0.00"))
                                    End If
                                    arow = arow + 1
                                Else
                                    If (lrow = target.Rows - 2) Then
                                        target.Rows = target.Rows + 1
                                    End If
                                    target.set_TextMatrix(lrow, 0, resL.Fields("groupname").Value)
                                    If resL.Fields("clbalance").Value > 0 Then
                                        target.set_TextMatrix(lrow, 1, Format(resL.Fields("clbalance").Value, "########0.00"))
                                    Else
                                        target.set_TextMatrix(lrow, 1, "(-)" & Format(resL.Fields("clbalance").Value * -1, "#########0.00"))
                                    End If
                                    lrow = lrow + 1
                                End If
                                cnt = cnt + 1
                                resL.MoveNext()
                            Loop
                        End If
                    End If
                End If
				' The move comes after all writes for this group, so recursion and detail output
				' stay in order for each child.
				resH.MoveNext()
			Loop 
		End If
		
	End Function
	
End Module
