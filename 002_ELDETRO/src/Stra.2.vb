' Loads one stock transfer into a form object passed in late-bound, using the transfer number
' typed in its txttno box. Header text boxes are filled from the current record. Then one grid row
' is added for each transfer line, while a line count and a fare total are kept. If rows are
' found, the buttons switch to Modify/Delete captions. If none are found, the grid and text boxes
' are cleared and the buttons return to Accept captions. G_Con must be open, since the query runs
' on it.
Partial Module Stra
    Public Sub Sk_GetStockProductItem(ByVal strans As Object)
        ' Any failing statement, such as a missing control on the passed form or a conversion of a
        ' DBNull value, is skipped silently and the next line runs, so the method never raises to
        ' its caller.
        On Error Resume Next
        Dim strfld As String
        Dim indx As Integer
        Dim intrec As Integer
        Dim rs As ADODB.Recordset
        Dim tmpTstrans As Object
        'Proceed to Load Records for This Transfer Number
        tmpTstrans = strans
        tmpTstrans.Label8.Text = 0
        tmpTstrans.LblAmount.Text = 0
        ' The grid layout is prepared before any rows are appended by the loop below, which writes
        ' at index Rows - 1.
        Call Sk_ResizeStockTfrDtlGrid(strans)
        tmpTstrans.Check3.Checked = True
        tmpTstrans.Check1.Checked = False
        ' This mask matches the dd/MM/yyyy text written into the box later, so a loaded date fits
        ' its slots.
        tmpTstrans.MaskEdBox1.Mask = "##/##/####"
        rs = New ADODB.Recordset
        strfld = String.Empty
        ' The transfer number is passed through Val, so "12a" becomes 12 and non-numeric text
        ' becomes 0. The LEFT JOIN keeps lines whose pno1 has no product row; those give a null
        ' pname, which the loop turns into an empty cell.
        strfld = "Select stocktransfer.SalesManJrlNo,stocktransfer.driverNo,stocktransfer.transferno,stocktransfer.pno1,product.pname,stocktransfer.batchno,lbtamt, " & _
            " stocktransfer.FromGno,stocktransfer.ToGno,stocktransfer.quantity,stocktransfer.TotalFarechargeperqtyamt,stocktransfer.Sdate,stocktransfer.lbJrlNo, " & _
            "stocktransfer.Charge,stocktransfer.lrno,stocktransfer.DriverName,stocktransfer.Remarks,stocktransfer.FareChargePerQty,stocktransfer.lbcharge,stocktransfer.lbdrpcode,stocktransfer.ProductPos " & _
            " From stocktransfer LEFT JOIN product on stocktransfer.pno1=product.pno1  Where transferno = (" & Val(tmpTstrans.txttno.Text) & ")"
        ' Cursor type 3 opens a static cursor, which gives a real RecordCount for the empty and
        ' non-empty test below.
        rs.Open(strfld, G_Con, 3)
        intrec = rs.RecordCount
        tmpTstrans.Label8.Text = 0  ''Price
        tmpTstrans.LblAmount.Text = 0  '''Amount 
        If intrec > 0 Then
            ' Header fields are read from the current record before the loop moves through the
            ' rows.
            If Not (IsDBNull(rs.Fields("Sdate").Value)) Then
                tmpTstrans.MaskEdBox1.Text = Microsoft.VisualBasic.Format(CDate(rs.Fields("Sdate").Value), "dd/MM/yyyy")
            Else
                tmpTstrans.MaskEdBox1.Text = ""
            End If

            ' Charge is shown with two decimals, so "12.5" becomes "12.50". A null or empty value
            ' leaves the box blank.
            If Not (IsDBNull(rs.Fields("Charge").Value)) Then
                If rs.Fields("Charge").Value.ToString <> "" Then
                    tmpTstrans.txtcharge.Text = Format(Val(rs.Fields("Charge").Value.ToString), "########0.00")
                Else
                    tmpTstrans.txtcharge.Text = ""
                End If
            Else
                tmpTstrans.txtcharge.Text = ""
            End If

            If Not (IsDBNull(rs.Fields("lrno").Value)) Then
                If rs.Fields("lrno").Value.ToString <> "" Then
                    tmpTstrans.txtLorryNo.Text = rs.Fields("lrno").Value
                Else
                    tmpTstrans.txtLorryNo.Text = ""
                End If
            Else
                tmpTstrans.txtLorryNo.Text = ""
            End If

            If Not (IsDBNull(rs.Fields("DriverName").Value)) Then
                If rs.Fields("DriverName").Value.ToString <> "" Then
                    tmpTstrans.txtDrivername.Text = rs.Fields("DriverName").Value
                Else
                    tmpTstrans.txtDrivername.Text = ""
                End If
            Else
                tmpTstrans.txtDrivername.Text = ""
            End If


            If Not (IsDBNull(rs.Fields("Remarks").Value)) Then
                If rs.Fields("Remarks").Value.ToString <> "" Then
                    tmpTstrans.txtRemarks.Text = rs.Fields("Remarks").Value
                Else
                    tmpTstrans.txtRemarks.Text = ""
                End If
            Else
                tmpTstrans.txtRemarks.Text = ""
            End If

            ' ToString of a null driverNo gives an empty string, and Val turns that into 0, so the
            ' party name lookup below is skipped.
            tmpTstrans.txtpcode.Text = Val(rs.Fields("driverNo").Value.ToString)
            If Val(tmpTstrans.txtpcode.Text) > 0 Then
                tmpTstrans.txtpartyname.Text = SK_CodeStr("pname", "Pcode", rs.Fields("driverNo").Value, "party", G_Con)
            End If

            tmpTstrans.txtJrnlNo.Text = rs.Fields("SalesManJrlNo").Value.ToString

            If Not (IsDBNull(rs.Fields("FareChargePerQty").Value)) Then
                If rs.Fields("FareChargePerQty").Value.ToString <> "" Then
                    tmpTstrans.txtFarechargeQty.Text = Format(Val(rs.Fields("FareChargePerQty").Value.ToString), "########0.00")
                Else
                    tmpTstrans.txtFarechargeQty.Text = ""
                End If
            Else
                tmpTstrans.txtFarechargeQty.Text = ""
            End If

            ' These label fields are copied as raw text. A null value becomes an empty string
            ' through ToString.
            tmpTstrans.txtlbcharge.Text = rs.Fields("lbcharge").Value.ToString
            tmpTstrans.txtlbdrpcode.Text = rs.Fields("lbdrpcode").Value.ToString
            tmpTstrans.txtlbjrno.Text = rs.Fields("lbJrlNo").Value.ToString

            tmpTstrans.txtlbamt.Text = rs.Fields("lbtamt").Value.ToString

            ' Each row is written at the old last index before Rows grows. For example, with Rows
            ' = 2 the row goes to index 1 and Rows becomes 3, so a blank row is left at the end
            ' for the next entry.
            Do Until rs.EOF
                ' The WHERE clause already limits rows to this transfer number. This check
                ' compares again against the same Val of the text box.
                If rs.Fields("transferno").Value = Val(tmpTstrans.txttno.Text) Then
                    indx = tmpTstrans.MSHFlexGrid1.Rows - 1
                    tmpTstrans.MSHFlexGrid1.Rows = tmpTstrans.MSHFlexGrid1.Rows + 1
                    If IsDBNull(rs.Fields("pname").Value) Then
                        tmpTstrans.MSHFlexGrid1.TextMatrix(indx, 0) = ""
                    Else
                        tmpTstrans.MSHFlexGrid1.TextMatrix(indx, 0) = rs.Fields("pname").Value
                    End If
                    If IsDBNull(rs.Fields("batchno").Value) Then
                        tmpTstrans.MSHFlexGrid1.TextMatrix(indx, 1) = ""
                    Else
                        tmpTstrans.MSHFlexGrid1.TextMatrix(indx, 1) = rs.Fields("batchno").Value
                    End If
                    If IsDBNull(rs.Fields("FromGno").Value) Then
                        tmpTstrans.MSHFlexGrid1.TextMatrix(indx, 2) = ""
                    Else
                        tmpTstrans.MSHFlexGrid1.TextMatrix(indx, 2) = rs.Fields("FromGno").Value
                    End If
                    If IsDBNull(rs.Fields("ToGno").Value) Then
                        tmpTstrans.MSHFlexGrid1.TextMatrix(indx, 3) = ""
                    Else
                        tmpTstrans.MSHFlexGrid1.TextMatrix(indx, 3) = rs.Fields("ToGno").Value
                    End If
                    tmpTstrans.MSHFlexGrid1.TextMatrix(indx, 4) = rs.Fields("Quantity").Value
                    tmpTstrans.MSHFlexGrid1.TextMatrix(indx, 5) = rs.Fields("pno1").Value
                    tmpTstrans.MSHFlexGrid1.TextMatrix(indx, 6) = rs.Fields("TotalFarechargeperqtyamt").Value
                    tmpTstrans.MSHFlexGrid1.TextMatrix(indx, 7) = rs.Fields("ProductPos").Value
                    ' Label8 counts lines that have a batch number, and a line without one resets
                    ' the count to 0. Batches "A", "", "B" give 1, 0, 1.
                    If tmpTstrans.MSHFlexGrid1.TextMatrix(indx, 1) <> "" Then
                        tmpTstrans.Label8.Text = tmpTstrans.Label8.Text + 1
                    Else
                        tmpTstrans.Label8.Text = 0
                    End If
                    ' LblAmount keeps a running total of column 6, reformatted each time. 10 then
                    ' 2.5 gives "12.50". An empty cell resets the total to 0.
                    If tmpTstrans.MSHFlexGrid1.TextMatrix(indx, 6) <> "" Then
                        tmpTstrans.LblAmount.Text = Val(tmpTstrans.LblAmount.Text) + Val(tmpTstrans.MSHFlexGrid1.TextMatrix(indx, 6))
                        tmpTstrans.LblAmount.Text = Format(Val(tmpTstrans.LblAmount.Text), "########0.00")
                    Else
                        tmpTstrans.LblAmount.Text = 0
                    End If
                End If
                rs.MoveNext()
                If rs.EOF = True Then
                    Exit Do
                End If
            Loop
            If IsDBNull(rs.Fields("transferno").Value) Then
                tmpTstrans.Text12.Text = ""
            Else
                tmpTstrans.Text12.Text = rs.Fields("transferno").Value
            End If
            ' The stored date is compared with the mask pattern and written again in dd/MM/yyyy
            ' form.
            If rs.Fields("sdate").Value <> "##/##/####" Then
                tmpTstrans.MaskEdBox1.Text = Microsoft.VisualBasic.Format(rs.Fields("sdate").Value, "dd/MM/yyyy")
            End If
            ' The ampersand in each caption marks the Alt access key that the tooltips name.
            tmpTstrans.Command2.Text = "&Modify"
            tmpTstrans.ToolTip1.SetToolTip(tmpTstrans.Command2, "Press Alt+M to Modify this Entry")
            tmpTstrans.Command5.Text = "Modify &Print"
            tmpTstrans.ToolTip1.SetToolTip(tmpTstrans.Command5, "Press Alt+P to Print the Stock Transfer Modify Page")
            tmpTstrans.Command4.Text = "&Delete"
        Else
            ' No rows exist for this number, so the form is reset for a new entry, and the grid
            ' layout is prepared again after clearing.
            GridClear(strans)
            Call Sk_ResizeStockTfrDtlGrid(strans)
            TextClear(strans)
            tmpTstrans.Command2.Text = "&Accept"
            tmpTstrans.Check3.Checked = False
            tmpTstrans.ToolTip1.SetToolTip(tmpTstrans.Command2, "Press Alt+P to Accept this Entry")
            tmpTstrans.Command5.Text = "Accept &Print"
            tmpTstrans.Check3.Checked = False
            tmpTstrans.ToolTip1.SetToolTip(tmpTstrans.Command5, "Press Alt+P to Print the Stock Transfer Accept Page")
        End If
        ' The recordset is closed only if it still exists.
        If Not (rs Is Nothing) Then
            rs.Close()
        End If
        ' The header row is made fixed only when the grid has more than one row, which leaves at
        ' least one row that scrolls.
        If tmpTstrans.MSHFlexGrid1.Rows > 1 Then tmpTstrans.MSHFlexGrid1.FixedRows = 1
        tmpTstrans = Nothing
        indx = Nothing : intrec = Nothing
        rs = Nothing
    End Sub
End Module
