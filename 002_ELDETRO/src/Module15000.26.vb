' Loads the saved line items of one purchase-return entry into the return form's detail grid so
' they can be edited. The entry number comes from the form's Text26 box. Rows are read from
' PurReturndetail in productpos order. Each product code is looked up in Mytable8 to show its
' name, and each field is written to a fixed column of ListGrid2.
Imports Microsoft.Office.Interop.Access.Dao

Partial Module Module15000
    Public Sub PurReturnEditRead(ByVal frmpur)
        ' Any runtime error skips only the failing statement. A bad value, such as a null date,
        ' therefore leaves its cell empty and the rest of the load goes on.
        On Error Resume Next
        Dim j As Integer
        Dim MyRecordset As Recordset
        Dim mysearch As String = String.Empty
        Dim sparty As String = String.Empty
        pms.Mytable329.Index = "creditdetail1"
        pms.Mytable3.Index = "party1"
        ' Seek below searches the product table through this index, using the record's pno1 code
        ' as the key.
        pms.Mytable8.Index = "product1"
        pms.Mytable2.Index = "stock1"
        sparty = LTrim(RTrim(frmpur.Text26.Text))
        ' An entry that reads as the number zero stops here, before the grid is cleared.
        If sparty = 0 Then Exit Sub
        mysearch = frmpur.Text26.Text.Trim
        sparty = mysearch
        ' Clearing to zero rows drops the lines of any earlier entry. Rows are then added one per
        ' matching record.
        frmpur.ListGrid2.Rows = 0
        frmpur.ListGrid2.set_Cols(20)
        frmpur.ListGrid2.ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarBoth
        frmpur.ListGrid2.set_ColWidth(1, 2900)
        frmpur.ListGrid2.set_ColWidth(0, 1320)
        frmpur.ListGrid2.set_ColAlignment(0, 1)
        ' This second width for column 1 replaces the 2900 set above, so the product column ends
        ' up 3400 wide.
        frmpur.ListGrid2.set_ColWidth(1, 3400)
        frmpur.ListGrid2.set_ColAlignment(1, 1)
        frmpur.ListGrid2.set_ColWidth(2, 1430)
        frmpur.ListGrid2.set_ColAlignment(2, 1)
        frmpur.ListGrid2.set_ColWidth(3, 1230)
        frmpur.ListGrid2.set_ColWidth(4, 1100)
        frmpur.ListGrid2.set_ColWidth(5, 1020)
        frmpur.ListGrid2.set_ColWidth(6, 920)
        frmpur.ListGrid2.set_ColWidth(7, 1000)
        frmpur.ListGrid2.set_ColWidth(8, 890)
        frmpur.ListGrid2.set_ColWidth(9, 1200)
        frmpur.ListGrid2.set_ColWidth(10, 1200)
        frmpur.ListGrid2.set_ColWidth(11, 1200)
        frmpur.ListGrid2.set_ColWidth(12, 1000)
        frmpur.ListGrid2.set_ColWidth(13, 1000)
        frmpur.ListGrid2.set_ColWidth(14, 1500)
        frmpur.ListGrid2.set_ColWidth(15, 1000)
        frmpur.ListGrid2.set_ColWidth(16, 1000)
        frmpur.ListGrid2.set_ColWidth(17, 1000)
        frmpur.ListGrid2.set_ColWidth(18, 1000)
        ' Column 19 is kept narrow, and nothing below writes into it.
        frmpur.ListGrid2.set_ColWidth(19, 300)
        frmpur.ListGrid2.set_ColAlignment(0, 1)
        frmpur.ListGrid2.set_ColAlignment(1, 1)
        frmpur.ListGrid2.set_ColAlignment(2, 1)

        ' Single quotes are doubled so an entry number containing one stays a literal inside the
        ' SQL text. Ordering by productpos keeps the lines in their saved sequence.
        MyRecordset = pms.Db.OpenRecordset("select PurReturndetail.* from PurReturndetail where creditno ='" & sparty.Trim().Replace("'", "''") & "' order by productpos", RecordsetTypeEnum.dbOpenDynaset)
        If MyRecordset Is Nothing = False Then
            If MyRecordset.RecordCount > 0 Then
                MyRecordset.MoveFirst()
            End If
            While MyRecordset.EOF = False
                ' The entry number is checked again before a row is added. The new row's index j
                ' is always the last grid row.
                If MyRecordset.Fields("creditno").Value = sparty Then
                    frmpur.ListGrid2.Rows = frmpur.ListGrid2.Rows + 1
                    j = frmpur.ListGrid2.Rows - 1
                    ' Status codes map to readable return types. Any code other than F, B, E or P
                    ' leaves column 0 blank.
                    If MyRecordset.Fields("status").Value = "F" Then
                        frmpur.ListGrid2.set_TextMatrix(j, 0, "Purchase Return")
                    ElseIf MyRecordset.Fields("status").Value = "B" Then
                        frmpur.ListGrid2.set_TextMatrix(j, 0, "Breakage")
                    ElseIf MyRecordset.Fields("status").Value = "E" Then
                        frmpur.ListGrid2.set_TextMatrix(j, 0, "Expired")
                    ElseIf MyRecordset.Fields("status").Value = "P" Then
                        frmpur.ListGrid2.set_TextMatrix(j, 0, "Price Diff.")
                    End If
                    pms.Mytable8.Seek("=", MyRecordset.Fields("pno1").Value)
                    If pms.Mytable8.NoMatch = False Then
                        ' A found product shows its name, four spaces and its trimmed code. If the
                        ' code is not found, the raw pno1 code is shown alone.
                        frmpur.ListGrid2.set_TextMatrix(j, 1, pms.Mytable8.Fields("pname").Value + "    " + LTrim(RTrim(pms.Mytable8.Fields("pno1").Value)))
                    Else
                        frmpur.ListGrid2.set_TextMatrix(j, 1, MyRecordset.Fields("pno1").Value)
                    End If
                    frmpur.ListGrid2.set_TextMatrix(j, 2, MyRecordset.Fields("batchno").Value)
                    ' Val turns the text into a number, giving 0 for non-numeric text. The format
                    ' then keeps two decimals, so 12.5 shows as 12.50.
                    frmpur.ListGrid2.set_TextMatrix(j, 3, Format((Val(MyRecordset.Fields("mrp").Value.ToString)), "########0.00"))
                    frmpur.ListGrid2.set_TextMatrix(j, 4, Val(MyRecordset.Fields("quantity").Value))
                    frmpur.ListGrid2.set_TextMatrix(j, 5, Val(MyRecordset.Fields("quantityfree").Value))
                    frmpur.ListGrid2.set_TextMatrix(j, 6, MyRecordset.Fields("scheme").Value)
                    frmpur.ListGrid2.set_TextMatrix(j, 7, Format((Val(MyRecordset.Fields("rate1").Value.ToString)), "########0.00"))
                    frmpur.ListGrid2.set_TextMatrix(j, 8, Format((Val(MyRecordset.Fields("discountper").Value.ToString)), "########0.00"))
                    frmpur.ListGrid2.set_TextMatrix(j, 9, Format((Val(MyRecordset.Fields("amount").Value.ToString)), "########0.00"))
                    frmpur.ListGrid2.set_TextMatrix(j, 10, Format((Val(MyRecordset.Fields("rate2").Value.ToString)), "########0.00"))
                    ' The expiry date shows day, month and year when pms.UseDateInDMY is set, and
                    ' only month and year otherwise.
                    frmpur.ListGrid2.set_TextMatrix(j, 11, Format(CDate(MyRecordset.Fields("expdate").Value), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
                    frmpur.ListGrid2.set_TextMatrix(j, 12, MyRecordset.Fields("taxtype").Value)
                    frmpur.ListGrid2.set_TextMatrix(j, 13, MyRecordset.Fields("batchtoprint").Value)
                    frmpur.ListGrid2.set_TextMatrix(j, 14, MyRecordset.Fields("godownname").Value)
                    frmpur.ListGrid2.set_TextMatrix(j, 15, Format((Val(MyRecordset.Fields("taxamount").Value.ToString)), "########0.00"))
                    frmpur.ListGrid2.set_TextMatrix(j, 16, MyRecordset.Fields("packing").Value)
                    frmpur.ListGrid2.set_TextMatrix(j, 17, MyRecordset.Fields("discount").Value)
                    ' productpos goes in the last filled column, matching the order in which the
                    ' rows were read.
                    frmpur.ListGrid2.set_TextMatrix(j, 18, MyRecordset.Fields("productpos").Value)
                    MyRecordset.MoveNext()
                End If
            End While
        End If
    End Sub
End Module
