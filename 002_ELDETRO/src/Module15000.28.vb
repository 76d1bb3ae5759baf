' Fills the labour detail grid on frm from the item grid of purFrm, one labour row per item row.
' First it reads default direct and indirect charges from the parameter2 table through the ADODB
' connection pms.G_Con. It can then build rows fresh from the items, or load saved
' PurchaseLabourDetail lines through the DAO database pms.Db and match them to items by product
' number and quantity. Which path runs depends on the Type argument, the pms.useLabourDetail
' switch and the caption of purFrm.Command2. Callers need both connections open, and purFrm must
' expose Text26, Command2 and the item grid that Type selects.
Imports ADODB
Imports Microsoft.Office.Interop.Access

Partial Module Module15000
    Public Sub JK_AddProductListInDocInfo(ByVal purFrm As Object, ByVal frm As Object,
                                          Optional ByVal [Type] As String = "PUR")
        ' A failing statement is skipped and the ones after it still run. If the parameter query
        ' fails, both charges stay at 0, and an absent cell or field leaves that grid cell unset
        ' instead of stopping the fill.
        On Error Resume Next
        Dim str As String = String.Empty
        Dim rsTemp As ADODB.Recordset
        Dim i1 As Integer
        Dim count As Integer = 0
        Dim rowValue As Integer = 0
        Dim loadingDirectQty As Double = 0
        Dim loadingIndirectQty As Double = 0
        rsTemp = New ADODB.Recordset
        ' Only the current (first) row of the result is read, so any further
        ' DIRECTORINDIRECTLBCHARGE rows have no effect.
        rsTemp.Open("select FieldValue1,FiledValue2,FiledUsedName from parameter2 where fieldname1='DIRECTORINDIRECTLBCHARGE'", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Val(rsTemp.RecordCount) > 0 Then
            ' A positive third field switches which pair is used. For example, values 5, 7, 0 give
            ' direct 5 and indirect 7, while values 5, 7, 9 give direct 7 and indirect 9.
            If Val(rsTemp.Fields(2).Value) > 0 Then
                loadingDirectQty = Val(rsTemp.Fields(1).Value)
                loadingIndirectQty = Val(rsTemp.Fields(2).Value)
            Else
                loadingDirectQty = Val(rsTemp.Fields(0).Value)
                loadingIndirectQty = Val(rsTemp.Fields(1).Value)
            End If
        End If
        rsTemp.Close()

        Dim itemList As New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Dim i As Integer
        Dim totalRow As Integer = 0

        ' "PUR" reads MSHFlexItemList from row 1, so labour row i reads item row i. Any other Type
        ' reads ListGrid from row 0, so rowValue 1 shifts each read up by one. Example: a 5-row
        ' item grid under PUR gives count 4 and a 5-row labour grid. A 4-row ListGrid also gives
        ' count 4 and a 5-row labour grid, with labour row 1 reading ListGrid row 0.
        If [Type] = "PUR" Then
            itemList = purFrm.MSHFlexItemList
            count = itemList.Rows - 1
            rowValue = 0
            totalRow = itemList.Rows
        Else
            itemList = purFrm.ListGrid
            count = itemList.Rows
            rowValue = 1
            totalRow = itemList.Rows + 1
        End If
        ' The exit comes after the parameter query and the grid choice but before frm is touched,
        ' so with the switch off the labour grid keeps whatever it already held.
        If pms.useLabourDetail = False Then
            Exit Sub
        End If
        Dim flgMore As Boolean = False
        Dim rsLabour As Dao.Recordset
        With frm
            ' Row 0 is the fixed header, and rows 1 to count receive data, because totalRow is
            ' always count + 1.
            .MSHFlexGrid1.Rows = totalRow
            .MSHFlexGrid1.FixedRows = 1
            ' With the Accept caption every row is rebuilt from the item grid and saved labour
            ' lines are not read. With any other caption the saved lines for this document number
            ' and Type are loaded.
            If purFrm.Command2.Text = "&Accept" Then
                '''''''''start this code and write the loop for entry filed in labour detail grid.  
                For i = 1 To count
                    .MSHFlexGrid1.set_TextMatrix(i, 0, [Type])
                    .MSHFlexGrid1.set_TextMatrix(i, 1, LTrim(RTrim(purFrm.Text26.Text)))
                    ' Item column 28 goes to column 2 and item column 38 to column 17. Column 17
                    ' is the column that takes pno1 when a saved line is loaded. The item quantity
                    ' from column 4 fills both column 5 and column 8, and shortage and surplus in
                    ' columns 6 and 7 start at 0.
                    .MSHFlexGrid1.set_TextMatrix(i, 2, itemList.get_TextMatrix(i - rowValue, 28))
                    .MSHFlexGrid1.set_TextMatrix(i, 3, itemList.get_TextMatrix(i - rowValue, 0))
                    .MSHFlexGrid1.set_TextMatrix(i, 4, itemList.get_TextMatrix(i - rowValue, 1))
                    .MSHFlexGrid1.set_TextMatrix(i, 5, itemList.get_TextMatrix(i - rowValue, 4))
                    .MSHFlexGrid1.set_TextMatrix(i, 6, 0)
                    .MSHFlexGrid1.set_TextMatrix(i, 7, 0)
                    .MSHFlexGrid1.set_TextMatrix(i, 8, itemList.get_TextMatrix(i - rowValue, 4))
                    .MSHFlexGrid1.set_TextMatrix(i, 9, "")
                    .MSHFlexGrid1.set_TextMatrix(i, 10, "")
                    ' The parameter charges land in columns 11 and 12, the same columns that hold
                    ' ratedirect and rateindirect in the loaded layout.
                    .MSHFlexGrid1.set_TextMatrix(i, 11, Format(loadingDirectQty, "########0.00"))
                    .MSHFlexGrid1.set_TextMatrix(i, 12, Format(loadingIndirectQty, "########0.00"))
                    .MSHFlexGrid1.set_TextMatrix(i, 13, "")
                    .MSHFlexGrid1.set_TextMatrix(i, 14, "")
                    .MSHFlexGrid1.set_TextMatrix(i, 15, "")
                    .MSHFlexGrid1.set_TextMatrix(i, 16, "")
                    .MSHFlexGrid1.set_TextMatrix(i, 17, itemList.get_TextMatrix(i - rowValue, 38))
                    .MSHFlexGrid1.set_TextMatrix(i, 18, "")
                Next i
            Else
                'Code for db connectivity.
                str = "Select product.pname, PurchaseLabourDetail.* From PurchaseLabourDetail left outer Join product On PurchaseLabourDetail.pno1 = product.pno1 Where sno ='" & Replace(CStr(purFrm.Text26.Text), "'", "''") & "' and type='" & Replace([Type], "'", "''") & "' order by prodpos"
                rsLabour = pms.Db.OpenRecordset(str, Dao.RecordsetTypeEnum.dbOpenDynaset)
                If (rsLabour.RecordCount > 0) Then
                    .MSHFlexGrid1.Rows = totalRow
                    ' flgMore means the items outnumber the count the recordset reports, and it
                    ' triggers a second pass over all item rows after the record loop.
                    If count > rsLabour.RecordCount Then
                        flgMore = True
                    End If
                    .MSHFlexGrid1.FixedRows = 1
                    i = 1
                    rsLabour.MoveFirst()
                    While (Not rsLabour.EOF)
                        ' A row whose item column 38 is zero or blank gets nothing written, but i
                        ' still advances, so the next record pairs with the next row.
                        If Val(itemList.get_TextMatrix(i - rowValue, 38)) <> 0 Then
                            ' A saved line is copied whole only when its pno1 and qty both equal
                            ' the item's. For example, an item quantity of 10 against a saved 12
                            ' takes the Else branch instead.
                            If (Val(itemList.get_TextMatrix(i - rowValue, 38)) = Val(rsLabour.Fields("pno1").Value)) And (Val(itemList.get_TextMatrix(i - rowValue, 4)) = rsLabour.Fields("qty").Value) Then
                                .MSHFlexGrid1.set_TextMatrix(i, 0, [Type])
                                .MSHFlexGrid1.set_TextMatrix(i, 1, rsLabour.Fields("sno").Value.ToString.Trim)
                                .MSHFlexGrid1.set_TextMatrix(i, 2, rsLabour.Fields("prodpos").Value.ToString.Trim)
                                .MSHFlexGrid1.set_TextMatrix(i, 3, rsLabour.Fields("pname").Value)
                                .MSHFlexGrid1.set_TextMatrix(i, 4, rsLabour.Fields("batchno").Value)
                                .MSHFlexGrid1.set_TextMatrix(i, 5, rsLabour.Fields("qty").Value)
                                .MSHFlexGrid1.set_TextMatrix(i, 6, rsLabour.Fields("shortageQty").Value)
                                .MSHFlexGrid1.set_TextMatrix(i, 7, rsLabour.Fields("surplusQty").Value)
                                .MSHFlexGrid1.set_TextMatrix(i, 8, rsLabour.Fields("totalQty").Value)
                                ' Val followed by Format turns a null or non-numeric field into
                                ' 0.00, so amount columns always hold a two-decimal figure.
                                .MSHFlexGrid1.set_TextMatrix(i, 9, Format(Val(rsLabour.Fields("loadingdirectqty").Value.ToString), "########0.00"))
                                .MSHFlexGrid1.set_TextMatrix(i, 10, Format(Val(rsLabour.Fields("loadingindirectqty").Value.ToString), "########0.00"))
                                .MSHFlexGrid1.set_TextMatrix(i, 11, Format(Val(rsLabour.Fields("ratedirect").Value.ToString), "########0.00"))
                                .MSHFlexGrid1.set_TextMatrix(i, 12, Format(Val(rsLabour.Fields("rateindirect").Value.ToString), "########0.00"))
                                .MSHFlexGrid1.set_TextMatrix(i, 13, Format(Val(rsLabour.Fields("unloadingToPay").Value.ToString), "########0.00"))
                                .MSHFlexGrid1.set_TextMatrix(i, 14, rsLabour.Fields("labourName").Value)
                                .MSHFlexGrid1.set_TextMatrix(i, 15, rsLabour.Fields("loadingType").Value)
                                .MSHFlexGrid1.set_TextMatrix(i, 16, rsLabour.Fields("prodPos").Value)
                                .MSHFlexGrid1.set_TextMatrix(i, 17, rsLabour.Fields("pno1").Value)
                                .MSHFlexGrid1.set_TextMatrix(i, 18, rsLabour.Fields("PCODE").Value)
                            Else
                                ' The row is rebuilt from the item, keeping only the saved direct
                                ' and indirect rates. Shortage, surplus and loading amounts are
                                ' blanked, and column 13 is left empty, which is the marker the
                                ' flgMore pass tests.
                                .MSHFlexGrid1.set_TextMatrix(i, 0, [Type])
                                .MSHFlexGrid1.set_TextMatrix(i, 1, rsLabour.Fields("sno").Value.ToString.Trim)
                                .MSHFlexGrid1.set_TextMatrix(i, 2, itemList.get_TextMatrix(i - rowValue, 28))
                                .MSHFlexGrid1.set_TextMatrix(i, 3, itemList.get_TextMatrix(i - rowValue, 0))
                                .MSHFlexGrid1.set_TextMatrix(i, 4, itemList.get_TextMatrix(i - rowValue, 1))
                                .MSHFlexGrid1.set_TextMatrix(i, 5, itemList.get_TextMatrix(i - rowValue, 4))
                                .MSHFlexGrid1.set_TextMatrix(i, 6, "")
                                .MSHFlexGrid1.set_TextMatrix(i, 7, "")
                                .MSHFlexGrid1.set_TextMatrix(i, 8, itemList.get_TextMatrix(i - rowValue, 4))
                                .MSHFlexGrid1.set_TextMatrix(i, 9, "")
                                .MSHFlexGrid1.set_TextMatrix(i, 10, "")
                                .MSHFlexGrid1.set_TextMatrix(i, 11, Format(Val(rsLabour.Fields("ratedirect").Value.ToString), "########0.00"))
                                .MSHFlexGrid1.set_TextMatrix(i, 12, Format(Val(rsLabour.Fields("rateindirect").Value.ToString), "########0.00"))
                                .MSHFlexGrid1.set_TextMatrix(i, 13, "")
                                .MSHFlexGrid1.set_TextMatrix(i, 14, "")
                                .MSHFlexGrid1.set_TextMatrix(i, 15, "")
                                .MSHFlexGrid1.set_TextMatrix(i, 16, "")
                                .MSHFlexGrid1.set_TextMatrix(i, 17, itemList.get_TextMatrix(i - rowValue, 38))
                            End If
                        End If
                        ' The loop runs until the records are exhausted, not until count is
                        ' reached, so the number of rows visited equals the number of records.
                        i = i + 1
                        rsLabour.MoveNext()
                    End While
                    If flgMore = True Then
                        For i1 = 1 To count
                            ' The row tested is i1 - rowValue + 1. Under PUR, filling row 2 tests
                            ' column 13 of row 3. For other types it tests row i1 itself. A fully
                            ' copied line holds a formatted amount in column 13, so a tested row
                            ' of that kind is left alone.
                            If LTrim(RTrim(.MSHFlexGrid1.get_TextMatrix(i1 - rowValue + 1, 13))) = "" Then
                                .MSHFlexGrid1.set_TextMatrix(i1, 0, [Type])
                                .MSHFlexGrid1.set_TextMatrix(i1, 1, purFrm.Text26.Text.Trim)
                                .MSHFlexGrid1.set_TextMatrix(i1, 2, itemList.get_TextMatrix(i1 - rowValue, 28))
                                .MSHFlexGrid1.set_TextMatrix(i1, 3, itemList.get_TextMatrix(i1 - rowValue, 0))
                                .MSHFlexGrid1.set_TextMatrix(i1, 4, itemList.get_TextMatrix(i1 - rowValue, 1))
                                .MSHFlexGrid1.set_TextMatrix(i1, 5, itemList.get_TextMatrix(i1 - rowValue, 4))
                                .MSHFlexGrid1.set_TextMatrix(i1, 6, 0)
                                .MSHFlexGrid1.set_TextMatrix(i1, 7, 0)
                                .MSHFlexGrid1.set_TextMatrix(i1, 8, itemList.get_TextMatrix(i1 - rowValue, 4))
                                .MSHFlexGrid1.set_TextMatrix(i1, 9, "")
                                .MSHFlexGrid1.set_TextMatrix(i1, 10, "")
                                ' Rows filled by this pass get the same defaults as the Accept
                                ' branch, with the parameter charges in columns 11 and 12.
                                .MSHFlexGrid1.set_TextMatrix(i1, 11, Format(loadingDirectQty, "########0.00"))
                                .MSHFlexGrid1.set_TextMatrix(i1, 12, Format(loadingIndirectQty, "########0.00"))
                                .MSHFlexGrid1.set_TextMatrix(i1, 13, "")
                                .MSHFlexGrid1.set_TextMatrix(i1, 14, "")
                                .MSHFlexGrid1.set_TextMatrix(i1, 15, "")
                                .MSHFlexGrid1.set_TextMatrix(i1, 16, "")
                                .MSHFlexGrid1.set_TextMatrix(i1, 17, itemList.get_TextMatrix(i1 - rowValue, 38))
                            End If
                        Next i1
                    End If

                Else
                    ' When no saved lines exist, every row is built from the items, but with a
                    ' different layout from the Accept branch. Quantity goes only to column 5, the
                    ' charges go to columns 8 and 9, and item column 38 goes to column 14.
                    For i = 1 To count
                        .MSHFlexGrid1.set_TextMatrix(i, 0, [Type])
                        .MSHFlexGrid1.set_TextMatrix(i, 1, purFrm.Text26.Text.Trim)
                        .MSHFlexGrid1.set_TextMatrix(i, 2, itemList.get_TextMatrix(i - rowValue, 28))
                        .MSHFlexGrid1.set_TextMatrix(i, 3, itemList.get_TextMatrix(i - rowValue, 0))
                        .MSHFlexGrid1.set_TextMatrix(i, 4, itemList.get_TextMatrix(i - rowValue, 1))
                        .MSHFlexGrid1.set_TextMatrix(i, 5, itemList.get_TextMatrix(i - rowValue, 4))
                        .MSHFlexGrid1.set_TextMatrix(i, 6, "")
                        .MSHFlexGrid1.set_TextMatrix(i, 7, "")
                        .MSHFlexGrid1.set_TextMatrix(i, 8, Format(loadingDirectQty, "########0.00"))
                        .MSHFlexGrid1.set_TextMatrix(i, 9, Format(loadingIndirectQty, "########0.00"))
                        .MSHFlexGrid1.set_TextMatrix(i, 10, "")
                        .MSHFlexGrid1.set_TextMatrix(i, 11, "")
                        .MSHFlexGrid1.set_TextMatrix(i, 12, "")
                        .MSHFlexGrid1.set_TextMatrix(i, 13, "")
                        .MSHFlexGrid1.set_TextMatrix(i, 14, itemList.get_TextMatrix(i - rowValue, 38))
                    Next i
                End If
            End If
        End With
    End Sub

End Module
