' Picks sales and posted transfer-out bills for a salesperson and date range, totals their product
' lines into a grid, and records which bills belong to a company order.
' Sk_GetSalesmanBillsForPeriod shows the candidate bills through Sk_LoadCusparty and reads the
' ticks back from SK_FrmCusparty's grid. It encodes the chosen invoice numbers as "sale
' list|:|:|transfer list", the same format Sk_SaveCompOrderBilldetails splits into
' CompanyOrderbilldetails rows keyed by Sno and Sk_GetCompOrderBilldetails rebuilds from them. The
' two ToTemp functions let the user pick company-order numbers and copy the linked invoice numbers
' into Temp, tagging sales 1 and transfers 2. Sk_NumberList and Sk_QuotedList normalise comma
' lists before they go into IN clauses.
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Module SK_ModSalesmanBills
    ''' <summary>
    ''' Appends one grid row per product and rate combination, after any rows MSGRID already has. It
    ''' fills the item count, total amount and total quantity boxes, and puts the encoded bill range
    ''' in P_Lbl. A nonzero P_RemainBills limits the picker to bills not yet linked to any company
    ''' order. No return value is assigned.
    ''' </summary>
    Function Sk_GetSalesmanBillsForPeriod(ByRef P_Lbl As Label, ByRef P_Salespersonno As Object, ByRef P_Date1 As Date, ByRef P_Date2 As Date, ByRef MSGRID As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_TxtNitem As TextBox, ByRef P_TxtTotal As TextBox, ByRef P_TxtTQty As TextBox, Optional ByRef P_RemainBills As Integer = 0)
        ' On any runtime error the handler resumes at the next statement. A failed query therefore
        ' lets the later steps run on an unopened recordset instead of stopping the function.
        On Error GoTo ErrGetSalesManBills
        Dim I As Integer, Tno As String = ""
        Dim vType As String = ""
        Dim vPno1 As Integer
        Dim vPack2 As Integer, vPack1 As Integer
        Dim vQty As Double, vFree As Double, vRate As Double, vAmount As Double
        Dim Nitem As Double, TotQty As Double, TotAmount As Double
        Dim RsBills As ADODB.Recordset = Nothing
        Dim vInvoiceNo As String = String.Empty, Range As String = String.Empty, vdstring1 As String = String.Empty, vDispType As Integer, tempString2 As String = String.Empty, tempstring4 As String = String.Empty, tempstring1 As String = String.Empty
        Dim S_Invno As String = String.Empty, T_Invno As String = String.Empty
        Dim indx As Integer
        Dim vColFormats As String = String.Empty, vColWidths As String = String.Empty, vColNames As String = String.Empty
        Dim RmRecordcount As Integer = 0
        Dim StrYN As MsgBoxResult
        Dim vToDate As String = String.Empty
        Dim vFromDate As String = String.Empty
        ' Access date literals between # signs are read month first, so both bounds are written as
        ' MM/dd/yyyy whatever the regional setting.
        vFromDate = Format(P_Date1, "MM/dd/yyyy")
        vToDate = Format(P_Date2, "MM/dd/yyyy")
        RsBills = New Recordset
        ' Yes lets the user tick individual bills. No skips the picker and totals every bill in
        ' the period, ignoring P_RemainBills and leaving Range empty.
        StrYN = MsgBox("Selection of Bills ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If StrYN = MsgBoxResult.Yes Then
            ' Val turns a zero, empty or non-numeric salesperson into 0, and then bills of all
            ' salespersons are listed.
            If Val(P_Salespersonno) > 0 Then
                If P_RemainBills = 0 Then
                    ' The first Party join only ties the bill to its salesperson code. Party_1
                    ' supplies the customer name shown. Invno1, Type, Linv and Invdate1 are
                    ' carried as extra columns so rows can be sorted and the raw number and type
                    ' read back after the pick.
                    tempString2 = "Select 'SALE-'+ Sale.Invno As Invno,Format(Sale.Invdate,'dd/MM/yy') As Invdate,Party_1.Pname As Party,Format(Sale.Gross,'########0.00') As Gross,Sale.Invno As Invno1,'SALE' AS Type,Len(Sale.Invno) As Linv,Sale.Invdate As Invdate1 From ((Sale INNER JOIN Party On Sale.Salespersonno = Party.Pcode) INNER JOIN Party As Party_1 On Sale.Pcode = Party_1.Pcode) LEFT JOIN district On Party_1.Partydistrict = district.districtno" & " Where Sale.salespersonno = (" & Val(P_Salespersonno) & ") And Sale.Invdate Between #" & vFromDate & "# And #" & vToDate & "#"
                    ' Transfer-outs are listed only when postinginaccount is True. Sales have no
                    ' such condition.
                    tempstring1 = "Select 'TOUT-'+ Transferout.Invno As Invno,Format(Transferout.Invdate,'dd/MM/yy') As Invdate,Party_1.Pname As Party,Format(Transferout.Gross,'########0.00') As Gross,Transferout.Invno As Invno1,'TOUT' AS Type,Len(Transferout.Invno) As Linv,Transferout.Invdate As Invdate1 From ((Transferout INNER JOIN Party On Transferout.Salespersonno = Party.Pcode) INNER JOIN Party As Party_1 On Transferout.Pcode = Party_1.Pcode) LEFT JOIN district On Party_1.Partydistrict = district.districtno" & " Where Transferout.salespersonno = (" & Val(P_Salespersonno) & ") And Transferout.Invdate Between #" & vFromDate & "# And #" & vToDate & "# And Transferout.postinginaccount = True"
                    ' Sorting on the real date, then the invoice-number length, then the number
                    ' gives numeric order for digit-only numbers within a day. For example, 9
                    ' comes before 10, which plain text order would reverse.
                    tempstring4 = tempString2 & " UNION " & tempstring1 & " Order By Invdate1,Linv,Invno"
                Else
                    ' The LEFT JOIN to the distinct invoice numbers already in
                    ' CompanyOrderbilldetails, together with "CBL.Invno Is Null", keeps only bills
                    ' that have not been attached to any company order yet.
                    tempString2 = "Select 'SALE-'+ Sale.Invno As Invno,Format(Sale.Invdate,'dd/MM/yy') As Invdate,Party_1.Pname As Party,Format(Sale.Gross,'########0.00') As Gross,Sale.Invno As Invno1,'SALE' AS Type,Len(Sale.Invno) As Linv,Sale.Invdate As Invdate1 From (((Sale INNER JOIN Party On Sale.Salespersonno = Party.Pcode) INNER JOIN Party As Party_1 On Sale.Pcode = Party_1.Pcode) LEFT JOIN district On Party_1.Partydistrict = district.districtno) LEFT JOIN (SELECT DISTINCT Invno FROM CompanyOrderbilldetails) AS CBL ON Sale.Invno = CBL.Invno" & " Where Sale.salespersonno = (" & Val(P_Salespersonno) & ") And Sale.Invdate Between #" & vFromDate & "# And #" & vToDate & "# And CBL.Invno Is Null"
                    tempstring1 = "Select 'TOUT-'+ Transferout.Invno As Invno,Format(Transferout.Invdate,'dd/MM/yy') As Invdate,Party_1.Pname As Party,Format(Transferout.Gross,'########0.00') As Gross,Transferout.Invno As Invno1,'TOUT' AS Type,Len(Transferout.Invno) As Linv,Transferout.Invdate As Invdate1 From (((Transferout INNER JOIN Party On Transferout.Salespersonno = Party.Pcode) INNER JOIN Party As Party_1 On Transferout.Pcode = Party_1.Pcode) LEFT JOIN district On Party_1.Partydistrict = district.districtno) LEFT JOIN (SELECT DISTINCT Invno FROM CompanyOrderbilldetails) AS CBL ON Transferout.Invno = CBL.Invno" & " Where Transferout.salespersonno = (" & Val(P_Salespersonno) & ") And Transferout.Invdate Between #" & vFromDate & "# And #" & vToDate & "# And Transferout.postinginaccount = True And CBL.Invno Is Null"
                    tempstring4 = tempString2 & " UNION " & tempstring1 & " Order By Invdate1,Linv,Invno"
                End If
            Else
                If P_RemainBills = 0 Then
                    tempString2 = "Select 'SALE-'+ Sale.Invno As Invno,Format(Sale.Invdate,'dd/mm/yy') As Invdate,Party_1.Pname As Party,Format(Sale.Gross,'########0.00') As Gross,Sale.Invno As Invno1,'SALE' AS Type,Len(Sale.Invno) As Linv,Sale.Invdate As Invdate1 From ((Sale INNER JOIN Party On Sale.Salespersonno = Party.Pcode) INNER JOIN Party As Party_1 On Sale.Pcode = Party_1.Pcode) LEFT JOIN district On Party_1.Partydistrict = district.districtno" & " Where Sale.Invdate Between #" & vFromDate & "# And #" & vToDate & "#"
                    tempstring1 = "Select 'TOUT-'+ Transferout.Invno As Invno,Format(Transferout.Invdate,'dd/MM/yy') As Invdate,Party_1.Pname As Party,Format(Transferout.Gross,'########0.00') As Gross,Transferout.Invno As Invno1,'TOUT' AS Type,Len(Transferout.Invno) As Linv,Transferout.Invdate As Invdate1 From ((Transferout INNER JOIN Party On Transferout.Salespersonno = Party.Pcode) INNER JOIN Party As Party_1 On Transferout.Pcode = Party_1.Pcode) LEFT JOIN district On Party_1.Partydistrict = district.districtno" & " Where Transferout.Invdate Between #" & vFromDate & "# And #" & vToDate & "# And Transferout.postinginaccount = True"
                    tempstring4 = tempString2 & " UNION " & tempstring1 & " Order By Invdate1,Linv,Invno"
                Else
                    tempString2 = "Select 'SALE-'+ Sale.Invno As Invno,Format(Sale.Invdate,'dd/MM/yy') As Invdate,Party_1.Pname As Party,Format(Sale.Gross,'########0.00') As Gross,Sale.Invno As Invno1,'SALE' AS Type,Len(Sale.Invno) As Linv,Sale.Invdate As Invdate1 From (((Sale INNER JOIN Party On Sale.Salespersonno = Party.Pcode) INNER JOIN Party As Party_1 On Sale.Pcode = Party_1.Pcode) LEFT JOIN district On Party_1.Partydistrict = district.districtno) LEFT JOIN (SELECT DISTINCT Invno FROM CompanyOrderbilldetails) AS CBL ON Sale.Invno = CBL.Invno" & " Where Sale.Invdate Between #" & vFromDate & "# And #" & vToDate & "# And CBL.Invno Is Null"
                    tempstring1 = "Select 'TOUT-'+ Transferout.Invno As Invno,Format(Transferout.Invdate,'dd/MM/yy') As Invdate,Party_1.Pname As Party,Format(Transferout.Gross,'########0.00') As Gross,Transferout.Invno As Invno1,'TOUT' AS Type,Len(Transferout.Invno) As Linv,Transferout.Invdate As Invdate1 From (((Transferout INNER JOIN Party On Transferout.Salespersonno = Party.Pcode) INNER JOIN Party As Party_1 On Transferout.Pcode = Party_1.Pcode) LEFT JOIN district On Party_1.Partydistrict = district.districtno) LEFT JOIN (SELECT DISTINCT Invno FROM CompanyOrderbilldetails) AS CBL ON Transferout.Invno = CBL.Invno" & " Where Transferout.Invdate Between #" & vFromDate & "# And #" & vToDate & "# And Transferout.postinginaccount = True And CBL.Invno Is Null"
                    tempstring4 = tempString2 & " UNION " & tempstring1 & " Order By Invdate1,Linv,Invno"
                End If
            End If
            ' A width of 1 keeps the four helper columns practically invisible while their values
            ' remain in the picker grid for reading back.
            vColNames = "INV NO,DATE,PARTY NAME,GROSS,INVNO1,TYPE,LINV,INVDATE"
            vColWidths = "1800,1000,3000,1500,1,1,1,1"
            vColFormats = "1,1,1,7,1,1,1,1"
            ' Sk_LoadCusparty shows the picker. The code below reads SK_FrmCusparty's checkbox and
            ' grid after it returns, so the form is still loaded at this point.
            Sk_ModCusparty.Sk_LoadCusparty(tempstring4, 0, vColNames, vColWidths, vColFormats, 1, G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            ' With cbCheckReject unchecked, the form is closed and the function leaves before
            ' anything is written to the grid, label or total boxes.
            If SK_FrmCusparty.cbCheckReject.CheckState = CheckState.Unchecked Then
                SK_FrmCusparty.Close()
                Exit Function
            End If
            ' One row means only the header row is present, so there are no bills to choose from.
            If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
                Exit Function
            End If
            ' Both quoted lists start as '0' so each IN clause below is never empty, even when no
            ' bill of that type is chosen. Because they are never blank, each selected number is
            ' appended after a comma. Ticking sales 12 and 15 gives '0','12','15'.
            vDispType = 0 : vdstring1 = "'0'"
            tempstring1 = "'0'"
            ' Column 1 holds the tick mark. If any row is ticked, vDispType becomes 5 and only
            ' ticked rows are used. If none is ticked, every listed bill is used.
            For indx = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1 'Checking select any challan bill in above form
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(indx, 1) = 1 Then
                    vDispType = 5
                    Exit For
                End If
            Next
            For indx = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If vDispType = 0 Or SK_FrmCusparty.MSHFlexGrid1.TextMatrix(indx, 1) = 1 Then
                    ' Column 7 holds the SALE/TOUT type and column 6 the invoice number without
                    ' its "SALE-" or "TOUT-" prefix.
                    vType = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(indx, 7)
                    vInvoiceNo = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(indx, 6)
                    If vType = "SALE" Then
                        If vdstring1 = "" Then
                            vdstring1 = Chr(39) & vInvoiceNo & Chr(39)
                        Else
                            vdstring1 = vdstring1 & "," & Chr(39) & vInvoiceNo & Chr(39)
                        End If
                        ' S_Invno and T_Invno collect the same numbers unquoted and without the
                        ' '0' seed, for the range string. The quoted lists are used only in SQL.
                        If S_Invno = "" Then
                            S_Invno = vInvoiceNo
                        Else
                            S_Invno = S_Invno & "," & vInvoiceNo
                        End If
                    ElseIf vType = "TOUT" Then
                        If tempstring1 = "" Then
                            tempstring1 = Chr(39) & vInvoiceNo & Chr(39)
                        Else
                            tempstring1 = tempstring1 & "," & Chr(39) & vInvoiceNo & Chr(39)
                        End If
                        If T_Invno = "" Then
                            T_Invno = vInvoiceNo
                        Else
                            T_Invno = T_Invno & "," & vInvoiceNo
                        End If
                    End If
                End If
            Next
            ' For example, sales 12 and 15 plus transfer 7 give "12,15|:|:|7".
            ' Sk_SaveCompOrderBilldetails splits this exact separator, taking the first part as
            ' SALE and the second as TOUT.
            Range = S_Invno & "|:|:|" & T_Invno

            ' The picker form is unloaded only after all of its grid values have been read.
            SK_ModExtraReport_2.Unload(SK_FrmCusparty)
            ' Detail lines are summed per product and rate, so one product sold at two rates
            ' yields two rows. Free adds freequantity and repqty. Amount is quantity times rate
            ' and excludes free goods. For example, lines of 10 and 4 at 5.00 give Qty 14 and
            ' Amount 70.00.
            tempString2 = "SELECT product.pname As Product, product.pno1 As Pno1, product.pack1 As Pack1, product.pack2 As Pack2, Sum(saledetail.quantity) AS Qty, Sum(saledetail.freequantity + saledetail.repqty) AS Free, saledetail.rate As Rate, Sum(saledetail.Quantity * Saledetail.rate) AS Amount FROM (sale INNER JOIN saledetail ON sale.invno = saledetail.invno) INNER JOIN product ON saledetail.pno1 = product.pno1 Where Sale.Invno In (" & vdstring1 & ") GROUP BY product.pname, product.pno1, product.pack1, product.pack2, saledetail.rate"
            tempstring1 = "SELECT product.pname As Product, product.pno1 As Pno1, product.pack1 As Pack1, product.pack2 As Pack2, Sum(Transferoutdetail.quantity) AS Qty, Sum(Transferoutdetail.freequantity+ Transferoutdetail.repqty) AS Free, Transferoutdetail.rate As Rate, Sum(Transferoutdetail.Quantity * Transferoutdetail.rate) AS Amount FROM (Transferout INNER JOIN Transferoutdetail ON Transferout.invno = Transferoutdetail.invno) INNER JOIN product ON Transferoutdetail.pno1 = product.pno1 Where Transferout.Invno In (" & tempstring1 & ") GROUP BY product.pname, product.pno1, product.pack1, product.pack2, Transferoutdetail.rate"

            Dim StrYTemp As String = String.Empty
            StrYTemp = tempString2 & " UNION " & tempstring1 & " Order By Product"
            ' A static cursor is opened so RecordCount returns the real row count. ADO reports -1
            ' for a forward-only cursor.
            RsBills.Open(StrYTemp, G_Con, CursorTypeEnum.adOpenStatic)
        Else
            ' This path filters only by salesperson and period, without any selection of bills, so
            ' every bill in the range contributes.
            If Val(P_Salespersonno) > 0 Then
                tempString2 = "SELECT product.pname As Product, product.pno1 As Pno1, product.pack1 As Pack1, product.pack2 As Pack2, Sum(saledetail.quantity) AS Qty, Sum(saledetail.freequantity+ saledetail.repqty) AS Free, saledetail.rate As Rate, Sum(saledetail.Quantity * Saledetail.rate) AS Amount FROM (sale INNER JOIN saledetail ON sale.invno = saledetail.invno) INNER JOIN product ON saledetail.pno1 = product.pno1 Where Sale.salespersonno = (" & Val(P_Salespersonno) & ") And Sale.Invdate Between #" & vFromDate & "# And #" & vToDate & "# GROUP BY product.pname, product.pno1, product.pack1, product.pack2, saledetail.rate"
                tempstring1 = "SELECT product.pname As Product, product.pno1 As Pno1, product.pack1 As Pack1, product.pack2 As Pack2, Sum(Transferoutdetail.quantity) AS Qty, Sum(Transferoutdetail.freequantity+ Transferoutdetail.repqty) AS Free, Transferoutdetail.rate As Rate, Sum(Transferoutdetail.Quantity * Transferoutdetail.rate) AS Amount FROM (Transferout INNER JOIN Transferoutdetail ON Transferout.invno = Transferoutdetail.invno) INNER JOIN product ON Transferoutdetail.pno1 = product.pno1 Where Transferout.salespersonno = (" & Val(P_Salespersonno) & ") And Transferout.Invdate Between #" & vFromDate & "# And #" & vToDate & "# And Transferout.postinginaccount = True  GROUP BY product.pname, product.pno1, product.pack1, product.pack2, Transferoutdetail.rate"
            Else
                tempString2 = "SELECT product.pname As Product, product.pno1 As Pno1, product.pack1 As Pack1, product.pack2 As Pack2, Sum(saledetail.quantity) AS Qty, Sum(saledetail.freequantity+ saledetail.repqty) AS Free, saledetail.rate As Rate, Sum(saledetail.Quantity * Saledetail.rate) AS Amount FROM (sale INNER JOIN saledetail ON sale.invno = saledetail.invno) INNER JOIN product ON saledetail.pno1 = product.pno1 Where Sale.Invdate Between #" & vFromDate & "# And #" & vToDate & "# GROUP BY product.pname, product.pno1, product.pack1, product.pack2, saledetail.rate"
                tempstring1 = "SELECT product.pname As Product, product.pno1 As Pno1, product.pack1 As Pack1, product.pack2 As Pack2, Sum(Transferoutdetail.quantity) AS Qty, Sum(Transferoutdetail.freequantity+ Transferoutdetail.repqty) AS Free, Transferoutdetail.rate As Rate, Sum(Transferoutdetail.Quantity * Transferoutdetail.rate) AS Amount FROM (Transferout INNER JOIN Transferoutdetail ON Transferout.invno = Transferoutdetail.invno) INNER JOIN product ON Transferoutdetail.pno1 = product.pno1 Where Transferout.Invdate Between #" & vFromDate & "# And #" & vToDate & "# And Transferout.postinginaccount = True  GROUP BY product.pname, product.pno1, product.pack1, product.pack2, Transferoutdetail.rate"
            End If
            Dim ChoiceStr As String = String.Empty
            ChoiceStr = tempString2 & " UNION " & tempstring1 & " Order By Product"
            RsBills.Open(ChoiceStr, G_Con, CursorTypeEnum.adOpenStatic)
        End If

        RmRecordcount = RsBills.RecordCount

        ' When the query returns no rows, the grid, label and total boxes keep whatever they held
        ' before.
        If RmRecordcount > 0 Then
            P_Lbl.Text = Range
            While RsBills.EOF = False
                ' Each field is guarded against DBNull and empty text, falling back to "" or 0, so
                ' a missing product or pack value still produces a row.
                If IsDBNull(RsBills.Fields("Product").Value) = False Then
                    Tno = IIf(RsBills.Fields("Product").Value.ToString <> "", RsBills.Fields("Product").Value, "")
                Else
                    Tno = ""
                End If

                If IsDBNull(RsBills.Fields("Pno1").Value) = False Then
                    vPno1 = IIf(RsBills.Fields("Pno1").Value.ToString <> "", RsBills.Fields("Pno1").Value, 0)
                Else
                    vPno1 = 0
                End If

                If IsDBNull(RsBills.Fields("Pack1").Value) = False Then
                    vPack1 = IIf(RsBills.Fields("Pack1").Value.ToString <> "", RsBills.Fields("Pack1").Value, 0)
                Else
                    vPack1 = 0
                End If

                If IsDBNull(RsBills.Fields("Pack2").Value) = False Then
                    vPack2 = IIf(RsBills.Fields("Pack2").Value.ToString <> "", RsBills.Fields("Pack2").Value, 0)
                Else
                    vPack2 = 0
                End If

                If IsDBNull(RsBills.Fields("Qty").Value) = False Then
                    ' Format turns the value into text limited to five decimals, and assigning it
                    ' to the Double converts it back. For example, 2.123456 becomes 2.12346.
                    vQty = IIf(RsBills.Fields("Qty").Value.ToString <> "", Format(RsBills.Fields("Qty").Value, "########0.0####"), 0)
                Else
                    vQty = 0
                End If

                If IsDBNull(RsBills.Fields("Free").Value) = False Then
                    vFree = IIf(RsBills.Fields("Free").Value.ToString <> "", Format(RsBills.Fields("Free").Value, "########0.0####"), 0)
                Else
                    vFree = 0
                End If

                If IsDBNull(RsBills.Fields("Rate").Value) = False Then
                    vRate = IIf(RsBills.Fields("Rate").Value.ToString <> "", Format(RsBills.Fields("Rate").Value, "########0.00"), 0)
                Else
                    vRate = 0
                End If

                If IsDBNull(RsBills.Fields("Amount").Value) = False Then
                    vAmount = IIf(RsBills.Fields("Amount").Value.ToString <> "", Format(RsBills.Fields("Amount").Value, "########0.00"), 0)
                Else
                    vAmount = 0
                End If
                ' The new row goes after the existing last row. FixedRows is set to 0 while the
                ' cells are written and set back to 1 afterwards, so the header row stays fixed.
                I = MSGRID.Rows
                MSGRID.Rows = I + 1
                MSGRID.FixedRows = 0
                MSGRID.TextMatrix(I, 0) = Tno
                MSGRID.TextMatrix(I, 2) = LTrim(RTrim(Str(Mytable8.Fields("pack1").Value))) + " X " + LTrim(RTrim(Str(Mytable8.Fields("pack2").Value)))
                MSGRID.TextMatrix(I, 3) = Val(vQty)
                MSGRID.TextMatrix(I, 4) = Val(vFree)
                MSGRID.TextMatrix(I, 5) = Format(Val(vRate), "########0.00")
                MSGRID.TextMatrix(I, 8) = Format(Val(vAmount), "########0.00")
                MSGRID.TextMatrix(I, 9) = ""

                ' Column 9 is left blank and column 10 set to 0. Columns 1, 6 and 7 are not
                ' written here.
                MSGRID.TextMatrix(I, 10) = 0

                ' The pack text reads like "10 X 12". Column 12 keeps the product number for later
                ' lookups from the grid.
                MSGRID.TextMatrix(I, 11) = Val(vPack1) & " X " & Val(vPack2)
                MSGRID.TextMatrix(I, 12) = vPno1
                MSGRID.FixedRows = 1
                ' Nitem counts grid rows, meaning product and rate pairs, not distinct products.
                Nitem = Val(Nitem) + 1
                TotQty = Val(TotQty) + Val(vQty)
                ' The running quantity is rounded to four decimals after each row, so the rounding
                ' builds up row by row.
                TotQty = Format(Val(TotQty), "########0.0###")
                TotAmount = Val(TotAmount) + Val(vAmount)

                RsBills.MoveNext()
            End While
            P_TxtNitem.Text = Val(Nitem).ToString
            P_TxtTotal.Text = Format(Val(TotAmount), "########0.00")
            P_TxtTQty.Text = Val(TotQty).ToString
        End If
        If RsBills IsNot Nothing Then
            RsBills.Close()
        End If
        TotAmount = 0 : TotQty = 0 : Nitem = 0 : I = 0 : vAmount = 0 : vRate = 0 : vFree = 0 : vQty = 0 : vPack2 = 0 : vPack1 = 0 : vPno1 = 0 : Tno = Nothing : RmRecordcount = 0 : tempstring1 = Nothing : tempString2 = Nothing : Range = Nothing : T_Invno = Nothing : S_Invno = Nothing : vInvoiceNo = Nothing : vType = Nothing : indx = 0 : vdstring1 = Nothing : vDispType = 0 : vColFormats = Nothing : vColWidths = Nothing : vColNames = Nothing : tempstring4 = Nothing : StrYN = Nothing : vToDate = Nothing : vFromDate = Nothing : RsBills = Nothing
        Exit Function
ErrGetSalesManBills:
        Resume Next
    End Function

    ''' <summary>
    ''' Replaces every CompanyOrderbilldetails row for one Sno with the invoice numbers in a "sale
    ''' list|:|:|transfer list" string. The delete runs first so saving again does not duplicate
    ''' rows. An empty string only removes the existing rows. Errors are skipped by resuming at the
    ''' next statement.
    ''' </summary>
    Function Sk_SaveCompOrderBilldetails(ByRef P_Sno As String, ByRef P_GINVNO As String)
        On Error Resume Next
        On Error GoTo ErrHand
        Dim indx As Integer, indx1 As Integer, SS() As String, SAL() As String, S_Invno As String = String.Empty, Strsql As String = String.Empty
        Strsql = "Delete * From Companyorderbilldetails Where Sno = (" & Val(P_Sno) & ")"
        G_Con.Execute(Strsql)
        If P_GINVNO.Trim <> "" Then
            ' Part 0 is stored as SALE and every later part as TOUT. For example, "12,15|:|:|7"
            ' inserts SALE 12, SALE 15 and TOUT 7.
            SAL = VB.Split(P_GINVNO, "|:|:|")
            For indx = LBound(SAL) To UBound(SAL)
                SS = VB.Split(SAL(indx), ",")
                For indx1 = LBound(SS) To UBound(SS)
                    ' Single quotes are doubled so the number can sit inside the quoted SQL value.
                    S_Invno = VB.Replace(SS(indx1), "'", "''")
                    Dim StrYInsert As String = String.Empty
                    If indx = 0 Then
                        StrYInsert = "Insert Into Companyorderbilldetails (Sno, Invno, Type) Values (" & Val(P_Sno) & ", '" & S_Invno & "', 'SALE')"
                    Else
                        StrYInsert = "Insert Into Companyorderbilldetails (Sno, Invno, Type) Values (" & Val(P_Sno) & ", '" & S_Invno & "', 'TOUT')"
                    End If
                    G_Con.Execute(StrYInsert)
                Next
            Next
        End If

        indx1 = 0 : SS = Nothing : indx = 0 : SAL = Nothing
        Exit Function
ErrHand:
        Resume Next
    End Function

    ''' <summary>
    ''' Reads the linked bills of one or more Sno values and returns them as text. P_Type 0 gives
    ''' "sales|:|:|transfers", the same format as the saved range. P_Type 1 gives
    ''' "sales::transfers", or only the sales list when there are no transfers. P_Type 2 gives the
    ''' first and last invoice numbers across both types as "A To B", or a single number when they
    ''' match. With no rows the result is an empty string.
    ''' </summary>
    Function Sk_GetCompOrderBilldetails(ByRef P_Sno As Object, Optional ByRef P_Type As Integer = 0)
        On Error Resume Next
        On Error GoTo ErrHand
        Dim _Str As String = String.Empty, FirstString2 As String = String.Empty, FirstString1 As String = String.Empty, LastString1 As String = String.Empty, LastString2 As String = String.Empty
        Dim RmRecordcount As Integer, vSno As String = String.Empty, StrYChoice As String = String.Empty
        ' Quotes are removed before Sk_NumberList runs, so every Sno is emitted as a bare number.
        ' For example, "'3', 4" becomes "3,4".
        vSno = Sk_NumberList(VB.Replace(P_Sno, "'", ""))
        Dim RsYChoice As New Recordset
        StrYChoice = "SELECT * From CompanyOrderbilldetails Where Sno IN (" & vSno & ") Order By Len(Invno),Invno"
        ' Ordering by length and then text gives numeric order for digit-only numbers. This makes
        ' the first and last rows the lowest and highest invoice numbers used by P_Type 2.
        RsYChoice.Open("SELECT * From CompanyOrderbilldetails Where Sno IN (" & vSno & ") Order By Len(Invno),Invno", G_Con, CursorTypeEnum.adOpenStatic)

        RmRecordcount = RsYChoice.RecordCount
        If RmRecordcount > 0 Then
            While RsYChoice.EOF = False
                ' LastString2 is set only from the first row, while LastString1 is overwritten on
                ' every row and ends with the last one.
                If LastString2 = "" Then
                    LastString2 = RsYChoice.Fields("Invno").Value
                End If
                If RsYChoice.Fields("Type").Value = "SALE" Then
                    If FirstString2 = "" Then
                        FirstString2 = RsYChoice.Fields("Invno").Value
                    Else
                        FirstString2 = FirstString2 & "," & RsYChoice.Fields("Invno").Value
                    End If
                ElseIf RsYChoice.Fields("Type").Value = "TOUT" Then
                    If FirstString1 = "" Then
                        FirstString1 = RsYChoice.Fields("Invno").Value
                    Else
                        FirstString1 = FirstString1 & "," & RsYChoice.Fields("Invno").Value
                    End If
                End If
                LastString1 = RsYChoice.Fields("Invno").Value
                RsYChoice.MoveNext()
            End While
            If P_Type = 0 Then
                _Str = FirstString2 & "|:|:|" & FirstString1
            ElseIf P_Type = 1 Then
                If FirstString1 <> "" Then
                    _Str = FirstString2 & "::" & FirstString1
                Else
                    _Str = FirstString2
                End If
            ElseIf P_Type = 2 Then
                If LastString2 = LastString1 Then
                    _Str = LastString2
                Else
                    _Str = LastString2 & " To " & LastString1
                End If
            End If
        End If
        If RsYChoice IsNot Nothing Then
            RsYChoice.Close()
        End If
        Sk_GetCompOrderBilldetails = _Str : _Str = Nothing : FirstString2 = Nothing : FirstString1 = Nothing : LastString1 = Nothing : LastString2 = Nothing : RmRecordcount = 0 : vSno = Nothing : StrYChoice = Nothing : RsYChoice = Nothing
        Exit Function
ErrHand:
        Resume Next
    End Function

    ''' <summary>
    ''' Removes all bill links of one Sno. The DELETE is run by opening a recordset with the
    ''' statement. Any error is skipped, and the function always returns 0.
    ''' </summary>
    Function Sk_DeleteCompOrderBilldetails(ByRef P_Sno As Object)
        On Error Resume Next
        Dim RsYd As New Recordset, StrYd As String = String.Empty
        StrYd = "Delete * From Companyorderbilldetails Where Sno = (" & Val(P_Sno) & ")"
        RsYd.Open(StrYd, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Sk_DeleteCompOrderBilldetails = 0
        RsYd = Nothing
    End Function

    ''' <summary>
    ''' Lists the company orders in the period that have linked bills, optionally only for
    ''' salespersons in a comma list, and shows them in CustomParty for selection. Temp is then
    ''' refilled with the invoice numbers of the chosen orders, dlong 1 for sales and 2 for
    ''' transfers. The function returns the chosen Sno values as a comma list. ChallanSettle 1 to 4
    ''' adds before/after settlement choices to the list of that number and sets C_BeforeAfter from
    ''' the user's pick.
    ''' </summary>
    Function Sk_SalesmanBillsToTemp(ByRef P_Salespersonno As Object, ByRef P_Date1 As Object, ByRef P_Date2 As Object, Optional ByRef ChallanSettle As Object = 0, Optional ByRef C_BeforeAfter As Object = Nothing)
        On Error Resume Next
        On Error GoTo ErrHand
        Dim Str1 As String = String.Empty, Str As String = String.Empty, I As Integer, indx As Integer, RecCount As Integer, VfDate As String = String.Empty, VtDate As String = String.Empty
        VfDate = Format(P_Date1, "MM/dd/yyyy")
        VtDate = Format(P_Date2, "MM/dd/yyyy")
        Dim RsYTemp As New Recordset, RsYTemp1 As New Recordset
        CustomParty.List1.Items.Clear()
        CustomParty.List2.Items.Clear()
        CustomParty.List3.Items.Clear()
        CustomParty.List4.Items.Clear()
        ' The salesperson list passes through Sk_NumberList, so each entry reaches the IN clause
        ' as a number.
        If P_Salespersonno <> "" Then
            Str = "SELECT Distinct companyorder.sno As Sno FROM companyorder INNER JOIN CompanyOrderbilldetails ON companyorder.sno = CompanyOrderbilldetails.sno Where CompanyOrder.salespersonno in (" & Sk_NumberList(P_Salespersonno) & ") And companyorder.date Between #" & VfDate & "# And #" & VtDate & "# Order BY companyorder.sno"
            RsYTemp.Open(Str, G_Con, CursorTypeEnum.adOpenStatic)
        Else
            RsYTemp.Open("SELECT Distinct companyorder.sno As Sno FROM companyorder INNER JOIN CompanyOrderbilldetails ON companyorder.sno = CompanyOrderbilldetails.sno Where companyorder.date Between #" & VfDate & "# And #" & VtDate & "# Order BY companyorder.sno", G_Con, CursorTypeEnum.adOpenStatic)
        End If
        RecCount = RsYTemp.RecordCount
        ' With no matching orders the dialog is never shown and the function returns without
        ' touching Temp.
        If Val(RecCount) = 0 Then
            RsYTemp.Close()
            Exit Function
        End If
        While RsYTemp.EOF = False
            CustomParty.List1.Items.Add(RsYTemp.Fields("Sno").Value)
            RsYTemp.MoveNext()
        End While
        If RsYTemp IsNot Nothing Then
            RsYTemp.Close()
        End If

        CustomParty.List1.SelectionMode = SelectionMode.MultiExtended
        CustomParty.List1.Visible = True
        CustomParty.List2.Visible = False
        CustomParty.List3.Visible = False
        CustomParty.List4.Visible = False
        If ChallanSettle = 1 Then
            CustomParty.List1.Visible = True
            CustomParty.List1.SelectionMode = SelectionMode.MultiExtended
            CustomParty.List1.Items.Add("Challan Before Sattlement")
            CustomParty.List1.Items.Add("Challan After Sattlement")
            CustomParty.List1.SetSelected(1, True)
        ElseIf ChallanSettle = 2 Then
            CustomParty.List2.Visible = True
            CustomParty.List2.SelectionMode = SelectionMode.MultiExtended
            CustomParty.List2.Items.Add("Challan Before Sattlement")
            CustomParty.List2.Items.Add("Challan After Sattlement")
            CustomParty.List2.SetSelected(1, True)
        ElseIf ChallanSettle = 3 Then
            CustomParty.List3.Visible = True
            CustomParty.List3.SelectionMode = SelectionMode.MultiExtended
            CustomParty.List3.Items.Add("Challan Before Sattlement")
            CustomParty.List3.Items.Add("Challan After Sattlement")
            CustomParty.List3.SetSelected(1, True)
        ElseIf ChallanSettle = 4 Then
            CustomParty.List4.Visible = True
            CustomParty.List4.SelectionMode = SelectionMode.MultiExtended
            CustomParty.List4.Items.Add("Challan Before Sattlement")
            CustomParty.List4.Items.Add("Challan After Sattlement")
            CustomParty.List4.SetSelected(1, True)
        End If
        CustomParty.List1.TabIndex = 0
        CustomParty.ShowDialog()
        If CustomParty.List1.Items.Count = 0 Then
            Exit Function
        End If
        If ChallanSettle = 1 Then
            ' C_BeforeAfter is 1 whenever the before entry is selected, even if the after entry is
            ' also selected, and 0 otherwise.
            If CustomParty.List1.GetSelected(0) = True Then 'Challan Before Settlement
                C_BeforeAfter = 1
            Else 'Challan After Settlement
                C_BeforeAfter = 0
            End If
        ElseIf ChallanSettle = 2 Then
            If CustomParty.List2.GetSelected(0) = True Then 'Challan Before Settlement
                C_BeforeAfter = 1
            Else 'Challan After Settlement
                C_BeforeAfter = 0
            End If
        ElseIf ChallanSettle = 3 Then
            If CustomParty.List3.GetSelected(0) = True Then 'Challan Before Settlement
                C_BeforeAfter = 1
            Else 'Challan After Settlement
                C_BeforeAfter = 0
            End If
        ElseIf ChallanSettle = 4 Then
            If CustomParty.List4.GetSelected(0) = True Then 'Challan Before Settlement
                C_BeforeAfter = 1
            Else 'Challan After Settlement
                C_BeforeAfter = 0
            End If
        End If

        Dim FlagAll As Integer = 0
        ' If nothing is selected, every listed order is used. Any selection limits the result to
        ' the selected orders.
        For I = 0 To CustomParty.List1.Items.Count - 1 'Checking select all customer
            If CustomParty.List1.GetSelected(I) = True Then
                FlagAll = 5
                Exit For
            End If
        Next
        For indx = 0 To CustomParty.List1.Items.Count - 1
            If FlagAll = 0 Or CustomParty.List1.GetSelected(indx) = True Then
                If Str1 = "" Then
                    ' Val keeps only the leading number of each entry, so Str1 reads like "3,7".
                    Str1 = Val(CustomParty.List1.Items(indx).ToString)
                Else
                    Str1 = Str1 & "," & Val(CustomParty.List1.Items(indx).ToString)
                End If
            End If
        Next
        Dim Tstring As String = String.Empty

        ' Temp is emptied before both inserts, so it holds only the invoices of this selection.
        ' The action queries are run by opening the recordset with them.
        Tstring = "Delete * From Temp"
        RsYTemp.Open(Tstring, G_Con, CursorTypeEnum.adOpenDynamic)

        Dim rectemp As String = String.Empty

        ' DISTINCT keeps an invoice linked to several chosen orders to a single Temp row per type.
        rectemp = "INSERT INTO temp ( dstring,dlong ) SELECT DISTINCT Sale.invno,1 FROM Sale INNER JOIN CompanyOrderbilldetails ON Sale.invno = CompanyOrderbilldetails.Invno Where CompanyOrderbilldetails.Sno In (" & Str1 & ") And CompanyOrderbilldetails.Type = 'SALE' Order By Sale.Invno"
        RsYTemp.Open(rectemp, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Dim recTemp1 As String = String.Empty

        recTemp1 = "INSERT INTO temp ( dstring,dlong ) SELECT DISTINCT Transferout.invno,2 FROM Transferout INNER JOIN CompanyOrderbilldetails ON Transferout.invno = CompanyOrderbilldetails.Invno Where CompanyOrderbilldetails.Sno In (" & Str1 & ") And CompanyOrderbilldetails.Type = 'TOUT' Order By Transferout.Invno"
        RsYTemp.Open(recTemp1, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Sk_SalesmanBillsToTemp = Str1
        Str1 = Nothing : I = 0 : indx = 0 : RecCount = 0 : Str = Nothing : VtDate = Nothing : VfDate = Nothing : RsYTemp = Nothing : RsYTemp1 = Nothing
        Exit Function
ErrHand:
        Resume Next
    End Function

    ''' <summary>
    ''' Follows the same flow as Sk_SalesmanBillsToTemp but works on a passed DAO database and the
    ''' cusParty form of DateFormatDllClass1_definst, without settlement choices. A nonzero
    ''' P_CrtType treats the salesperson list as names matched against Party.Pname. Here the chosen
    ''' Sno values are returned quoted, as in "'3','7'".
    ''' </summary>
    Function Sk_SalesmanBillsToTempDAO(ByRef P_Salespersonno As Object, ByRef P_Date1 As Object, ByRef P_Date2 As Object, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, Optional ByRef P_CrtType As Integer = 0)
        Dim Str1 As String = String.Empty, I As Integer, indx As Integer, RecCount As Integer, VfDate As String = String.Empty, VtDate As String = String.Empty
        ' Every error is skipped, and execution continues with the next statement.
        On Error Resume Next
        VfDate = Format(P_Date1, "MM/dd/yyyy")
        VtDate = Format(P_Date2, "MM/dd/yyyy")
        DateFormatDllClass1_definst.cusParty.List1.Clear()
        DateFormatDllClass1_definst.cusParty.List2.Clear()
        DateFormatDllClass1_definst.cusParty.List3.Clear()
        DateFormatDllClass1_definst.cusParty.List4.Clear()
        Dim RsYTemp As Access.Dao.Recordset
        If P_Salespersonno.ToString.Trim <> "" Then
            If P_CrtType = 0 Then
                RsYTemp = P_Db.OpenRecordset("SELECT Distinct companyorder.sno As Sno FROM companyorder INNER JOIN CompanyOrderbilldetails ON companyorder.sno = CompanyOrderbilldetails.sno Where CompanyOrder.salespersonno In (" & Sk_NumberList(P_Salespersonno) & ") And companyorder.date Between #" & VfDate & "# And #" & VtDate & "# Order BY companyorder.sno")
            Else
                RsYTemp = P_Db.OpenRecordset("SELECT Distinct companyorder.sno As Sno FROM (companyorder INNER JOIN CompanyOrderbilldetails ON companyorder.sno = CompanyOrderbilldetails.sno) INNER JOIN Party On CompanyOrder.salespersonno = Party.Pcode Where Party.Pname In (" & Sk_QuotedList(P_Salespersonno) & ") And companyorder.date Between #" & VfDate & "# And #" & VtDate & "# Order BY companyorder.sno")
            End If
        Else
            RsYTemp = P_Db.OpenRecordset("SELECT Distinct companyorder.sno As Sno FROM companyorder INNER JOIN CompanyOrderbilldetails ON companyorder.sno = CompanyOrderbilldetails.sno Where companyorder.date Between #" & VfDate & "# And #" & VtDate & "# Order BY companyorder.sno")
        End If
        RecCount = RsYTemp.RecordCount
        ' EOF is tested instead of RecordCount because a DAO recordset may not report its full
        ' count until it has moved to the last record.
        If RsYTemp.EOF Then
            RsYTemp.Close()
        Else
            While RsYTemp.EOF = False
                DateFormatDllClass1_definst.cusParty.List1.Items.Add(RsYTemp.Fields("Sno").Value)
                RsYTemp.MoveNext()
            End While
            If RsYTemp IsNot Nothing Then
                RsYTemp.Close()
            End If

            ' MultiSelect 1 allows several entries to be selected, and Show(1) opens the form
            ' modally, so the selection code runs only after it closes.
            DateFormatDllClass1_definst.cusParty.List1.MultiSelect = 1
            DateFormatDllClass1_definst.cusParty.List1.Visible = True
            DateFormatDllClass1_definst.cusParty.List2.Visible = False
            DateFormatDllClass1_definst.cusParty.List3.Visible = False
            DateFormatDllClass1_definst.cusParty.List4.Visible = False
            DateFormatDllClass1_definst.cusParty.Show(1)

            If DateFormatDllClass1_definst.cusParty.List1.ListCount = 0 Then
                Exit Function
            End If
            Dim FlagAll As Integer = 0
            For I = 0 To DateFormatDllClass1_definst.cusParty.List1.ListCount - 1 'Checking select all customer
                If DateFormatDllClass1_definst.cusParty.List1.Selected(I) = True Then
                    FlagAll = 5
                    Exit For
                End If
            Next
            For indx = 0 To DateFormatDllClass1_definst.cusParty.List1.ListCount - 1
                If FlagAll = 0 Or DateFormatDllClass1_definst.cusParty.List1.Selected(indx) = True Then
                    If Str1 = "" Then
                        Str1 = "'" & Val(DateFormatDllClass1_definst.cusParty.List1.List(indx)) & "'"
                    Else
                        Str1 = Str1 & "," & "'" & Val(DateFormatDllClass1_definst.cusParty.List1.List(indx)) & "'"
                    End If
                End If
            Next

            ' Temp is cleared and refilled with direct Execute calls on the same database the
            ' orders were read from.
            P_Db.Execute("Delete * From Temp")
            P_Db.Execute("INSERT INTO temp ( dstring,dlong ) SELECT DISTINCT Sale.invno,1 FROM Sale INNER JOIN CompanyOrderbilldetails ON Sale.invno = CompanyOrderbilldetails.Invno Where CompanyOrderbilldetails.Sno In (" & Str1 & ") And CompanyOrderbilldetails.Type = 'SALE' Order By Sale.Invno")

            P_Db.Execute("INSERT INTO temp ( dstring,dlong ) SELECT DISTINCT Transferout.invno,2 FROM Transferout INNER JOIN CompanyOrderbilldetails ON Transferout.invno = CompanyOrderbilldetails.Invno Where CompanyOrderbilldetails.Sno In (" & Str1 & ") And CompanyOrderbilldetails.Type = 'TOUT' Order By Transferout.Invno")
            Sk_SalesmanBillsToTempDAO = Str1
            Str1 = Nothing : I = 0 : indx = 0 : RecCount = 0 : VtDate = Nothing : VfDate = Nothing : RsYTemp = Nothing
        End If
    End Function

    ''' <summary>
    ''' Splits a comma list, turns each item into a number with Val and strips quote characters. An
    ''' item that started with a quote is wrapped in single quotes again. For example, "3, '12', x"
    ''' gives "3,'12',0". Blank input returns "".
    ''' </summary>
    Private Function Sk_NumberList(ByVal P_List As Object) As String
        Dim Src As String = CStr(P_List)
        If Src.Trim = "" Then Return ""
        Dim Parts() As String = VB.Split(Src, ",")
        For i As Integer = 0 To UBound(Parts)
            Dim Item As String = Parts(i).Trim
            Dim Quoted As Boolean = Item.StartsWith("'") OrElse Item.StartsWith("""")
            Parts(i) = CStr(Val(Item.Replace("'", "").Replace("""", "")))
            If Quoted Then Parts(i) = "'" & Parts(i) & "'"
        Next
        Return String.Join(",", Parts)
    End Function

    ''' <summary>
    ''' Parses a comma list whose items may be wrapped in single or double quotes, where a doubled
    ''' quote inside stands for one quote character. Unquoted items are trimmed. Each item is
    ''' emitted in single quotes with inner single quotes doubled. For example, North, "A, B",
    ''' 'X''Y' becomes 'North','A, B','X''Y'.
    ''' </summary>
    Private Function Sk_QuotedList(ByVal P_List As Object) As String
        Dim Src As String = CStr(P_List).Trim, Result As String = String.Empty, Item As String
        Dim Pos As Integer = 0, EndPos As Integer, Quote As Char
        Do While Pos < Src.Length
            Quote = Src(Pos)
            If Quote = "'"c OrElse Quote = """"c Then
                ' A quoted item runs to the matching closing quote, so commas inside it stay part
                ' of the item. An unterminated quote takes the rest of the text.
                Item = "" : EndPos = Pos + 1
                Do While EndPos < Src.Length
                    If Src(EndPos) = Quote Then
                        ' A doubled quote adds one literal quote and skips both characters, then
                        ' scanning continues.
                        If EndPos + 1 < Src.Length AndAlso Src(EndPos + 1) = Quote Then
                            Item &= Quote : EndPos += 2
                            Continue Do
                        End If
                        Exit Do
                    End If
                    Item &= Src(EndPos) : EndPos += 1
                Loop
                ' Pos moves just past the closing quote. Any text between it and the next comma is
                ' ignored.
                Pos = EndPos + 1
            Else
                ' An unquoted item runs up to the next comma, or to the end when there is none.
                EndPos = Src.IndexOf(","c, Pos)
                If EndPos < 0 Then EndPos = Src.Length
                Item = Src.Substring(Pos, EndPos - Pos).Trim
                Pos = EndPos
            End If
            Result &= If(Result = "", "", ",") & "'" & Item.Replace("'", "''") & "'"
            If Pos >= Src.Length Then Exit Do
            ' The next comma is looked up from Pos. When none is left, the loop ends, so a
            ' trailing comma adds no empty item.
            Pos = Src.IndexOf(","c, Pos)
            If Pos < 0 Then Exit Do
            Pos += 1
            ' Spaces after the comma are skipped so that a quote following ", " is recognised as
            ' the start of a quoted item.
            Do While Pos < Src.Length AndAlso Src(Pos) = " "c
                Pos += 1
            Loop
        Loop
        Return Result
    End Function
End Module
