' Fills an order form's grid with product lines summed from sale and transfer-out bills in a date
' range, optionally for one salesperson. When billSelection is true, it first lists the matching
' bills in the shared SK_FrmCusparty picker. It then builds quoted invoice lists from the ticked
' rows, or from every row if none is ticked, and sums only those bills; otherwise it sums every
' bill in the range. Each product/rate row is appended to MSGRID, passed to PurOrderCal, and the
' grid's image columns are restyled, while line, quantity and amount totals build up. Option
' Strict Off allows the implicit conversions used throughout, such as formatted strings assigned
' to Double variables.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Partial Module Sk_ModOrder
    ''' <summary>
    ''' P_Date1 and P_Date2 bound an inclusive date range. A P_Salespersonno whose Val is above zero
    ''' limits bills to that salesperson. A nonzero P_RemainBills drops bills whose invoice number
    ''' already appears in CompanyOrderbilldetails. billSelection chooses between letting the user
    ''' pick bills and taking every bill in the range. The picked invoice numbers end up in P_Lbl,
    ''' and the product lines are appended to MSGRID.
    ''' </summary>
    Function DM_GetSalesmanBillsForPeriod_Ord(ByVal SK_FrmOrder As SK_FrmOrder, ByRef P_Lbl As Label, ByRef P_Salespersonno As Object, ByRef P_Date1 As Object, ByRef P_Date2 As Object, ByRef MSGRID As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef P_RemainBills As Integer = 0, Optional ByVal billSelection As Boolean = True) As Object
        ' Any runtime error skips only the failing statement, and execution carries on with the
        ' next one, so a failed query or field read does not stop the function.
        On Error Resume Next
        Dim P_Prodcode As Integer
        Dim P_Prodname As String = String.Empty
        Dim P_Pack1 As Integer
        Dim P_Pack2 As Integer
        Dim P_Quantity As Double
        Dim P_Free As Double
        Dim P_Rate As Double
        Dim P_NetAmt As Double
        Dim P_GrandTotalLines As Double
        Dim P_SQL As String = String.Empty
        Dim StrI As Integer

        Dim K As Integer
        Dim J As Integer
        Dim P_TotCount As Integer
        Dim P_SaleType As String = String.Empty
        Dim P_Remark As String = String.Empty
        Dim P_Date_Filter As String = String.Empty
        Dim P_Tot_Bills As String = String.Empty
        Dim Ans As MsgBoxResult
        Dim P_Inv As String = String.Empty
        Dim P_SaleInv As String = String.Empty

        Dim P_ToutInv As String = String.Empty
        Dim SQL = String.Empty
        Dim P_Invno As String = String.Empty
        Dim FndType As String = String.Empty
        Dim P_SeLeMulti4 As String = String.Empty
        Dim P_ToutMulti1 As String = String.Empty
        Dim P_SQLStr As String = String.Empty
        Dim P_ColumnSize As String = String.Empty
        Dim P_ColAlign As String = String.Empty

        Dim GrandQty As Double
        Dim GrandAmount As Double

        Dim SeListSaleInv As String = String.Empty
        Dim SeListToutInv As String = String.Empty
        Dim P_SaleDetailSql As String = String.Empty
        Dim P_ToutDetailSql As String = String.Empty
        Dim RtRowNo As Integer

        Dim RS1 As String
        Dim txttotalbills As Object = Nothing
        Dim txttotalfreight As Object = Nothing
        Dim txttotalamount As Object = Nothing

        ' Both dates are rewritten month-first so they fit inside the #...# date literals of the
        ' Access-style SQL below, whatever the machine's date order. Between includes both end
        ' days.
        P_Date_Filter = Format(CDate(P_Date1), "MM/dd/yyyy")
        P_Tot_Bills = Format(CDate(P_Date2), "MM/dd/yyyy")

        ' One recordset serves both branches; whichever branch runs opens it with a static cursor,
        ' so RecordCount can be read before the loop.
        Dim MyRsBill As New ADODB.Recordset
        ' The selection branch builds a bill list for the picker; the else branch at the bottom
        ' sums straight from the date range with no picker.
        If billSelection = True Then
            If Val(P_Salespersonno) > 0 Then
                If P_RemainBills = 0 Then
                    ' Each bill-list query labels its rows with a 'SALE-' or 'TOUT-' prefix for
                    ' display. It also returns the raw number (Invno1), the source type, the
                    ' number's length and the real date, which the picker rows are read back by.
                    SeListSaleInv = "Select 'SALE-'+ Sale.Invno As Invno,Format(Sale.Invdate,'dd/mm/yyyy') As Invdate," &
                                                            "Party_1.Pname As Party,Format(Sale.Gross,'########0.00') As Gross,Sale.Invno As Invno1," &
                                                            "'SALE' AS Type,Len(Sale.Invno) As Linv,Sale.Invdate As Invdate1 From " &
                                                            "((Sale INNER JOIN Party On Sale.Salespersonno = Party.Pcode) INNER JOIN Party As Party_1 On Sale.Pcode = Party_1.Pcode) LEFT JOIN district On Party_1.Partydistrict = district.districtno " &
                                                            "Where Sale.salespersonno = (" & Val(P_Salespersonno) & ") And Sale.Invdate Between #" & P_Date_Filter & "# And #" & P_Tot_Bills & "#"
                    ' Transfer-outs are listed only when postinginaccount is True; every transfer
                    ' query in this function keeps that rule.
                    SeListToutInv = "Select 'TOUT-'+ Transferout.Invno As Invno,Format(Transferout.Invdate,'dd/mm/yyyy') As Invdate," &
                                                            "Party_1.Pname As Party,Format(Transferout.Gross,'########0.00') As Gross,Transferout.Invno As Invno1," &
                                                            "'TOUT' AS Type,Len(Transferout.Invno) As Linv,Transferout.Invdate As Invdate1 From " &
                                                            "((Transferout INNER JOIN Party On Transferout.Salespersonno = Party.Pcode) INNER JOIN Party As Party_1 On Transferout.Pcode = Party_1.Pcode) LEFT JOIN district On Party_1.Partydistrict = district.districtno Where " &
                                                            "Transferout.salespersonno = (" & Val(P_Salespersonno) & ") And Transferout.Invdate Between #" & P_Date_Filter & "# And #" & P_Tot_Bills & "# And Transferout.postinginaccount = True"
                    ' Sorting by date, then number length, then number makes numeric invoice
                    ' strings sort by value within a day. For example, "9" (length 1) comes before
                    ' "10" (length 2), whereas a plain text sort would put "10" first.
                    SQL = SeListSaleInv & " UNION " & SeListToutInv & " Order By Invdate1,Linv,Invno"

                Else

                    ' With P_RemainBills set, a LEFT JOIN to the distinct invoice numbers in
                    ' CompanyOrderbilldetails plus "CBL.Invno Is Null" keeps only bills not yet
                    ' recorded there.
                    SeListSaleInv = "Select 'SALE-'+ Sale.Invno As Invno,Format(Sale.Invdate,'dd/mm/yyyy') As Invdate," &
                                                          "Party_1.Pname As Party,Format(Sale.Gross,'########0.00') As Gross,Sale.Invno As Invno1," &
                                                          "'SALE' AS Type,Len(Sale.Invno) As Linv,Sale.Invdate As Invdate1 From " &
                                                          "(((Sale INNER JOIN Party On Sale.Salespersonno = Party.Pcode) INNER JOIN Party As Party_1 On Sale.Pcode = Party_1.Pcode) LEFT JOIN district On Party_1.Partydistrict = district.districtno) " &
                                                          "LEFT JOIN (SELECT DISTINCT Invno FROM CompanyOrderbilldetails) AS CBL ON Sale.Invno = CBL.Invno " &
                                                          "Where Sale.salespersonno = (" & Val(P_Salespersonno) & ") And Sale.Invdate Between #" & P_Date_Filter & "# And #" & P_Tot_Bills & "# And CBL.Invno Is Null"
                    SeListToutInv = "Select 'TOUT-'+ Transferout.Invno As Invno,Format(Transferout.Invdate,'dd/mm/yyyy') As Invdate," &
                                                             "Party_1.Pname As Party,Format(Transferout.Gross,'########0.00') As Gross,Transferout.Invno As Invno1," &
                                                             "'TOUT' AS Type,Len(Transferout.Invno) As Linv,Transferout.Invdate As Invdate1 From " &
                                                             "(((Transferout INNER JOIN Party On Transferout.Salespersonno = Party.Pcode) INNER JOIN Party As Party_1 On Transferout.Pcode = Party_1.Pcode) LEFT JOIN district On Party_1.Partydistrict = district.districtno) " &
                                                             "LEFT JOIN (SELECT DISTINCT Invno FROM CompanyOrderbilldetails) AS CBL ON Transferout.Invno = CBL.Invno " &
                                                             "Where Transferout.salespersonno = (" & Val(P_Salespersonno) & ") And Transferout.Invdate Between #" & P_Date_Filter & "# And #" & P_Tot_Bills & "# And Transferout.postinginaccount = True And CBL.Invno Is Null"
                    SQL = SeListSaleInv & " UNION " & SeListToutInv & " Order By Invdate1,Linv,Invno"


                End If
            Else
                ' Without a salesperson, the same four query shapes are used with the salesperson
                ' condition left out.
                If P_RemainBills = 0 Then
                    SeListSaleInv = "Select 'SALE-'+ Sale.Invno As Invno,Format(Sale.Invdate,'dd/mm/yyyy') As Invdate," &
                                                          "Party_1.Pname As Party,Format(Sale.Gross,'########0.00') As Gross,Sale.Invno As Invno1," &
                                                          "'SALE' AS Type,Len(Sale.Invno) As Linv,Sale.Invdate As Invdate1 From " &
                                                          "((Sale INNER JOIN Party On Sale.Salespersonno = Party.Pcode) INNER JOIN Party As Party_1 On Sale.Pcode = Party_1.Pcode) LEFT JOIN district On Party_1.Partydistrict = district.districtno " &
                                                          "Where Sale.Invdate Between #" & P_Date_Filter & "# And #" & P_Tot_Bills & "#"
                    SeListToutInv = "Select 'TOUT-'+ Transferout.Invno As Invno,Format(Transferout.Invdate,'dd/mm/yyyy') As Invdate," &
                                                            "Party_1.Pname As Party,Format(Transferout.Gross,'########0.00') As Gross,Transferout.Invno As Invno1," &
                                                            "'TOUT' AS Type,Len(Transferout.Invno) As Linv,Transferout.Invdate As Invdate1 From " &
                                                            "((Transferout INNER JOIN Party On Transferout.Salespersonno = Party.Pcode) INNER JOIN Party As Party_1 On Transferout.Pcode = Party_1.Pcode) LEFT JOIN district On Party_1.Partydistrict = district.districtno " &
                                                            "Where Transferout.Invdate Between #" & P_Date_Filter & "# And #" & P_Tot_Bills & "# And Transferout.postinginaccount = True"
                    SQL = SeListSaleInv & " UNION " & SeListToutInv & " Order By Invdate1,Linv,Invno"
                Else
                    SeListSaleInv = "Select 'SALE-'+ Sale.Invno As Invno,Format(Sale.Invdate,'dd/mm/yyyy') As Invdate," &
                                                         "Party_1.Pname As Party,Format(Sale.Gross,'########0.00') As Gross,Sale.Invno As Invno1," &
                                                         "'SALE' AS Type,Len(Sale.Invno) As Linv,Sale.Invdate As Invdate1 From " &
                                                         "(((Sale INNER JOIN Party On Sale.Salespersonno = Party.Pcode) INNER JOIN Party As Party_1 On Sale.Pcode = Party_1.Pcode) LEFT JOIN district On Party_1.Partydistrict = district.districtno) " &
                                                         "LEFT JOIN (SELECT DISTINCT Invno FROM CompanyOrderbilldetails) AS CBL ON Sale.Invno = CBL.Invno " &
                                                         "Where Sale.Invdate Between #" & P_Date_Filter & "# And #" & P_Tot_Bills & "# And CBL.Invno Is Null"
                    SeListToutInv = "Select 'TOUT-'+ Transferout.Invno As Invno,Format(Transferout.Invdate,'dd/mm/yyyy') As Invdate," &
                                                             "Party_1.Pname As Party,Format(Transferout.Gross,'########0.00') As Gross,Transferout.Invno As Invno1," &
                                                             "'TOUT' AS Type,Len(Transferout.Invno) As Linv,Transferout.Invdate As Invdate1 From " &
                                                             "(((Transferout INNER JOIN Party On Transferout.Salespersonno = Party.Pcode) INNER JOIN Party As Party_1 On Transferout.Pcode = Party_1.Pcode) LEFT JOIN district On Party_1.Partydistrict = district.districtno) " &
                                                             "LEFT JOIN (SELECT DISTINCT Invno FROM CompanyOrderbilldetails) AS CBL ON Transferout.Invno = CBL.Invno " &
                                                             "Where Transferout.Invdate Between #" & P_Date_Filter & "# And #" & P_Tot_Bills & "# And Transferout.postinginaccount = True And CBL.Invno Is Null"
                    SQL = SeListSaleInv & " UNION " & SeListToutInv & " Order By Invdate1,Linv,Invno"

                End If
            End If
            ' The picker gets eight headers. The last four columns are given width 1, so they are
            ' effectively hidden but still loaded for reading back below. Alignment 7 right-aligns
            ' the gross column.
            P_SQLStr = "INV NO,DATE,PARTY NAME,          GROSS,INVNO1,TYPE,LINV,INVDATE"
            P_ColumnSize = "1800,1000,3000,1500,1,1,1,1"
            P_ColAlign = "1,1,1,7,1,1,1,1"

            ' Loads the union query into the shared SK_FrmCusparty picker titled "Select The
            ' Range"; the code below reads that form's check box and grid after the call returns.
            Call Sk_ModCusparty.Sk_LoadCusparty(SQL, 0, P_SQLStr, P_ColumnSize, P_ColAlign, 1, pms.G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            ' If the picker's check box is left unchecked, the function returns without touching
            ' MSGRID or P_Lbl.
            If SK_FrmCusparty.cbCheckReject.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                Exit Function
            End If

            ' A grid holding only its header row means no bill matched, so there is nothing to
            ' load.
            If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
                Exit Function
            End If
            RtRowNo = 0
            ' Both quoted lists start with '0', so the IN (...) clauses built later always have at
            ' least one element, even when only one type of bill, or none, is picked.
            P_SaleInv = "'" & "0" & "'"
            P_ToutInv = "'" & "0" & "'"


            ' First pass: if any row has 1 in column 1 (the tick flag), RtRowNo becomes nonzero
            ' and only ticked rows are taken. If no row is ticked, it stays 0 and every listed
            ' bill is taken.
            For K = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(K, 1) = 1 Then
                    RtRowNo = 5
                    Exit For
                End If
            Next
            For K = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                ' For example, with three listed bills and only row 2 ticked, only row 2 passes;
                ' with none ticked, all three pass.
                If RtRowNo = 0 Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(K, 1) = 1 Then

                    ' In this grid, column 7 holds the SALE/TOUT type and column 6 holds the bare
                    ' invoice number, matching the hidden Type and Invno1 fields of the query.
                    FndType = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(K, 7)
                    P_Invno = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(K, 6)

                    If FndType = "SALE" Then
                        If P_SaleInv = "" Then
                            ' Single quotes inside an invoice number are doubled so it stays a
                            ' single SQL string literal, e.g. O'1 becomes 'O''1'.
                            P_SaleInv = "'" & Replace(P_Invno, "'", "''") & "'"
                        Else
                            P_SaleInv = P_SaleInv & "," & "'" & Replace(P_Invno, "'", "''") & "'"
                        End If
                        ' A second, unquoted comma list of the same sale numbers is kept for the
                        ' label text.
                        If P_SeLeMulti4 = "" Then
                            P_SeLeMulti4 = P_Invno
                        Else
                            P_SeLeMulti4 = P_SeLeMulti4 & "," & P_Invno
                        End If
                    Else
                        If FndType = "TOUT" Then
                            If P_ToutInv = "" Then
                                P_ToutInv = "'" & Replace(P_Invno, "'", "''") & "'"
                            Else
                                P_ToutInv = P_ToutInv & "," & "'" & Replace(P_Invno, "'", "''") & "'"
                            End If
                            If P_ToutMulti1 = "" Then
                                P_ToutMulti1 = P_Invno
                            Else
                                P_ToutMulti1 = P_ToutMulti1 & "," & P_Invno
                            End If
                        End If
                    End If
                End If
            Next K
            ' The label value puts sale numbers, then the separator "|:|:|", then transfer
            ' numbers, e.g. "12,15|:|:|7".
            P_Inv = P_SeLeMulti4 & ("|:|:|") & P_ToutMulti1

            ' The picker is closed only after all of its rows have been read.
            SK_FrmCusparty.Close()
            ' Sums the detail lines of the chosen sales per product, pack, rate, purchase tax and
            ' maker company, so one product sold at two rates gives two rows. Free adds
            ' freequantity and repqty, and Amount is quantity times rate, so free goods add
            ' nothing. For example, lines of 3 and 5 at rate 10 with 1 free each give Qty 8, Free
            ' 2 and Amount 80.
            P_SaleDetailSql = "SELECT party.pname as company, product.PURCHASETAX, product.pname As Product, product.pno1 As Pno1, " &
                             " product.pack1 As Pack1, product.pack2 As Pack2, Sum(saledetail.quantity) AS Qty, " &
                              " Sum(saledetail.freequantity + saledetail.repqty) AS Free, saledetail.rate As Rate, " &
                              " Sum(saledetail.Quantity * Saledetail.rate) AS Amount " &
                             " FROM (((sale INNER JOIN saledetail ON sale.invno = saledetail.invno) INNER JOIN product ON" &
                             " saledetail.pno1 = product.pno1) left outer join party on product.company=party.pcode) " &
                              " Where Sale.Invno In (" & P_SaleInv & ") GROUP BY product.pname, product.pno1," &
                             " product.pack1, product.pack2, saledetail.rate,product.PURCHASETAX,party.pname"


            ' Same summary over the chosen transfer-out bills. Because both lists are seeded with
            ' '0', this part simply returns no rows when no transfer bill was picked.
            P_ToutDetailSql = "SELECT party.pname as company, product.PURCHASETAX,product.pname As Product, product.pno1 As Pno1," &
                            " product.pack1 As Pack1, product.pack2 As Pack2, Sum(Transferoutdetail.quantity) AS Qty," &
                            " Sum(Transferoutdetail.freequantity+ Transferoutdetail.repqty) AS Free, Transferoutdetail.rate As Rate," &
                            " Sum(Transferoutdetail.Quantity * Transferoutdetail.rate) AS Amount" &
                            " FROM (((Transferout INNER JOIN Transferoutdetail ON Transferout.invno = Transferoutdetail.invno) INNER JOIN product ON" &
                            " Transferoutdetail.pno1 = product.pno1) left outer join party on product.company=party.pcode)" &
                            " Where Transferout.Invno In (" & P_ToutInv & ") GROUP BY product.pname, product.pno1," &
                            " product.pack1, product.pack2, Transferoutdetail.rate,product.PURCHASETAX,party.pname"

            ' Sale and transfer summaries are combined and sorted by product name before filling
            ' the grid.
            P_SQL = P_SaleDetailSql & " UNION " & P_ToutDetailSql & " Order By Product"
            MyRsBill.Open(P_SQL, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        Else
            ' Without bill selection, the same summaries are taken over every bill in the date
            ' range, and every posted transfer-out, optionally for one salesperson. P_Inv stays
            ' empty here.
            If Val(P_Salespersonno) > 0 Then

                P_SaleDetailSql = "SELECT party.pname as company, product.PURCHASETAX,product.pname As Product, product.pno1 As Pno1," &
                            " product.pack1 As Pack1, product.pack2 As Pack2, Sum(saledetail.quantity) AS Qty," &
                            " Sum(saledetail.freequantity+ saledetail.repqty) AS Free, saledetail.rate As Rate," &
                            " Sum(saledetail.Quantity * Saledetail.rate) AS Amount" &
                            " FROM (((sale INNER JOIN saledetail ON sale.invno = saledetail.invno) INNER JOIN product ON" &
                            " saledetail.pno1 = product.pno1) left outer join party on product.company=party.pcode)  Where Sale.salespersonno = (" & Val(P_Salespersonno) & ") And Sale.Invdate Between #" & P_Date_Filter & "# And #" & P_Tot_Bills & "#" &
                            " GROUP BY product.pname, product.pno1, product.pack1, product.pack2, saledetail.rate,product.PURCHASETAX,party.pname"


                P_ToutDetailSql = "SELECT party.pname as company, product.PURCHASETAX,product.pname As Product, product.pno1 As Pno1," &
                             " product.pack1 As Pack1, product.pack2 As Pack2, Sum(Transferoutdetail.quantity) AS Qty," &
                             " Sum(Transferoutdetail.freequantity+ Transferoutdetail.repqty) AS Free, Transferoutdetail.rate As Rate," &
                             " Sum(Transferoutdetail.Quantity * Transferoutdetail.rate) AS Amount" &
                             " FROM (((Transferout INNER JOIN Transferoutdetail ON Transferout.invno = Transferoutdetail.invno) INNER JOIN product ON" &
                             " Transferoutdetail.pno1 = product.pno1) left outer join party on product.company=party.pcode) Where Transferout.salespersonno = (" & Val(P_Salespersonno) & ") And Transferout.Invdate Between #" & P_Date_Filter & "# And #" & P_Tot_Bills & "# And Transferout.postinginaccount = True " &
                             " GROUP BY product.pname, product.pno1, product.pack1, product.pack2, Transferoutdetail.rate,product.PURCHASETAX,party.pname"

            Else

                P_SaleDetailSql = "SELECT party.pname as company, product.PURCHASETAX,product.pname As Product, product.pno1 As Pno1," &
                             " product.pack1 As Pack1, product.pack2 As Pack2, Sum(saledetail.quantity) AS Qty," &
                             " Sum(saledetail.freequantity+ saledetail.repqty) AS Free, saledetail.rate As Rate," &
                             " Sum(saledetail.Quantity * Saledetail.rate) AS Amount" &
                             " FROM (((sale INNER JOIN saledetail ON sale.invno = saledetail.invno) INNER JOIN product ON" &
                             " saledetail.pno1 = product.pno1) left outer join party on product.company=party.pcode) Where Sale.Invdate Between #" & P_Date_Filter & "# And #" & P_Tot_Bills & "#" &
                             " GROUP BY product.pname, product.pno1, product.pack1, product.pack2, saledetail.rate,product.PURCHASETAX,party.pname"

                P_ToutDetailSql = "SELECT party.pname as company, product.PURCHASETAX,product.pname As Product, product.pno1 As Pno1," &
                            " product.pack1 As Pack1, product.pack2 As Pack2, Sum(Transferoutdetail.quantity) AS Qty," &
                            " Sum(Transferoutdetail.freequantity+ Transferoutdetail.repqty) AS Free, Transferoutdetail.rate As Rate," &
                            " Sum(Transferoutdetail.Quantity * Transferoutdetail.rate) AS Amount" &
                            " FROM (((Transferout INNER JOIN Transferoutdetail ON Transferout.invno = Transferoutdetail.invno) INNER JOIN product ON" &
                            " Transferoutdetail.pno1 = product.pno1) left outer join party on product.company=party.pcode) Where Transferout.Invdate Between #" & P_Date_Filter & "# And #" & P_Tot_Bills & "# And Transferout.postinginaccount = True " &
                            " GROUP BY product.pname, product.pno1, product.pack1, product.pack2, Transferoutdetail.rate,product.PURCHASETAX,party.pname"

            End If
            Dim SqlStr As String = String.Empty

            SqlStr = P_SaleDetailSql & " UNION " & P_ToutDetailSql & " Order By Product"
            MyRsBill.Open(SqlStr, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        End If


        ' Static cursor gives a real count; with no rows, the grid, label and totals are left as
        ' they were.
        P_TotCount = MyRsBill.RecordCount
        If P_TotCount > 0 Then
            ' The label receives the picked invoice lists; in the non-selection branch this is an
            ' empty string.
            P_Lbl.Text = P_Inv
            Do While Not MyRsBill.EOF
                ' Every numeric field below follows the same pattern: a null or empty value
                ' becomes 0 (or "" for the name) instead of raising a conversion error.
                If Not IsDBNull(MyRsBill.Fields("Product").Value) Then
                    If MyRsBill.Fields("Product").Value.ToString <> "" Then
                        P_Prodname = MyRsBill.Fields("Product").Value
                    Else
                        P_Prodname = ""
                    End If
                Else
                    P_Prodname = ""
                End If

                If Not IsDBNull(MyRsBill.Fields("Pno1").Value) Then
                    If MyRsBill.Fields("Pno1").Value.ToString <> "" Then
                        P_Prodcode = MyRsBill.Fields("Pno1").Value
                    Else
                        P_Prodcode = 0
                    End If
                Else
                    P_Prodcode = 0
                End If

                If Not IsDBNull(MyRsBill.Fields("Pack1").Value) Then
                    If MyRsBill.Fields("Pack1").Value.ToString <> "" Then
                        P_Pack1 = MyRsBill.Fields("Pack1").Value
                    Else
                        P_Pack1 = 0
                    End If
                Else
                    P_Pack1 = 0
                End If

                If Not IsDBNull(MyRsBill.Fields("Pack2").Value) Then
                    If MyRsBill.Fields("Pack2").Value.ToString <> "" Then
                        P_Pack2 = MyRsBill.Fields("Pack2").Value
                    Else
                        P_Pack2 = 0
                    End If
                Else
                    P_Pack2 = 0
                End If

                If Not IsDBNull(MyRsBill.Fields("qty").Value) Then
                    If MyRsBill.Fields("Qty").Value.ToString <> "" Then
                        ' Quantities are passed through Format with up to five decimals and read
                        ' back as Double. Rate and amount below are rounded to two decimals the
                        ' same way, e.g. a rate of 12.3456 becomes 12.35.
                        P_Quantity = Format(Val(MyRsBill.Fields("Qty").Value), "########0.0####")
                    Else
                        P_Quantity = 0
                    End If
                Else
                    P_Quantity = 0
                End If

                If Not IsDBNull(MyRsBill.Fields("Free").Value) Then
                    If MyRsBill.Fields("Free").Value.ToString <> "" Then
                        P_Free = Format(Val(MyRsBill.Fields("Free").Value), "########0.0####")
                    Else
                        P_Free = 0
                    End If
                Else
                    P_Free = 0
                End If

                If Not IsDBNull(MyRsBill.Fields("Rate").Value) Then
                    If MyRsBill.Fields("Rate").Value.ToString <> "" Then
                        P_Rate = Format(Val(MyRsBill.Fields("Rate").Value), "########0.00")
                    Else
                        P_Rate = 0
                    End If
                Else
                    P_Rate = 0
                End If

                If Not IsDBNull(MyRsBill.Fields("Amount").Value) Then
                    If MyRsBill.Fields("Amount").Value.ToString <> "" Then
                        P_NetAmt = Format(Val(MyRsBill.Fields("Amount").Value), "########0.00")
                    Else
                        P_NetAmt = 0
                    End If
                Else
                    P_NetAmt = 0
                End If
                ' PURCHASETAX is read without a null check; DBNull's ToString gives an empty
                ' string, so a missing tax shows as blank.
                RS1 = MyRsBill.Fields("PURCHASETAX").Value.ToString

                ' J is the row count before growing, so it is the index of the newly added last
                ' row.
                J = MSGRID.Rows
                MSGRID.Rows = J + 1
                ' Fixed rows are dropped while the new row is written and are restored to 1 after
                ' PurOrderCal.
                MSGRID.FixedRows = 0
                MSGRID.set_TextMatrix(J, 0, P_Prodname)

                MSGRID.set_TextMatrix(J, 15, Mytable8.Fields("pack1").Value.ToString.Trim & " X " & Mytable8.Fields("pack2").Value.ToString.Trim)

                ' Columns 4 and 5 take quantity and free quantity; column 16 takes the rate as
                ' shaped by DecimalUpto24Num, and column 18 the amount with two decimals.
                MSGRID.set_TextMatrix(J, 4, Val(P_Quantity))
                MSGRID.set_TextMatrix(J, 5, Val(P_Free))


                MSGRID.set_TextMatrix(J, 16, DecimalUpto24Num(Val(P_Rate)))
                MSGRID.set_TextMatrix(J, 18, Format(Val(P_NetAmt), "########0.00"))

                ' Column 19 carries the purchase tax and column 24 the maker company's name.
                ' Columns 29 to 32 start at zero, and column 33 marks the line's origin as "By
                ' Sale".
                MSGRID.set_TextMatrix(J, 19, RS1)
                MSGRID.set_TextMatrix(J, 24, MyRsBill.Fields("company").Value)
                MSGRID.set_TextMatrix(J, 29, "0")
                MSGRID.set_TextMatrix(J, 30, "0")
                MSGRID.set_TextMatrix(J, 31, "0")
                MSGRID.set_TextMatrix(J, 32, "0")
                MSGRID.set_TextMatrix(J, 33, "By Sale")
                ' The product code is stored both as the row's RowData and in column 34.
                MSGRID.set_RowData(J, P_Prodcode)
                MSGRID.set_TextMatrix(J, 34, P_Prodcode)
                ' PurOrderCal runs for the new row only after its cells are filled, so it receives
                ' the row with its values in place.
                PurOrderCal(SK_FrmOrder, Val(J), SK_FrmOrder)

                MSGRID.FixedRows = 1
                With SK_FrmOrder
                    ' With flexFillRepeat, each CellPicture, alignment and back-colour setting
                    ' applies to the whole selected block. Here that block is rows 1 to last of
                    ' columns 7, 9, 11 and 13 in turn, each getting Image1 centred on the
                    ' fixed-row colour. The block is restyled on every pass, so rows added earlier
                    ' keep the same look.
                    If MSGRID.Rows > 1 Then
                        MSGRID.FixedRows = 1
                        MSGRID.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat
                        MSGRID.Row = 1
                        MSGRID.Col = 7
                        MSGRID.RowSel = MSGRID.Rows - 1
                        MSGRID.ColSel = 7
                        MSGRID.CellPicture = .Image1.Image
                        MSGRID.CellPictureAlignment = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                        MSGRID.CellBackColor = MSGRID.BackColorFixed
                        MSGRID.Row = 1
                        MSGRID.Col = 9
                        MSGRID.RowSel = MSGRID.Rows - 1
                        MSGRID.ColSel = 9
                        MSGRID.CellPicture = .Image1.Image
                        MSGRID.CellPictureAlignment = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                        MSGRID.CellBackColor = MSGRID.BackColorFixed
                        MSGRID.Row = 1
                        MSGRID.Col = 11
                        MSGRID.RowSel = MSGRID.Rows - 1
                        MSGRID.ColSel = 11
                        MSGRID.CellPicture = .Image1.Image
                        MSGRID.CellPictureAlignment = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                        MSGRID.CellBackColor = MSGRID.BackColorFixed
                        MSGRID.Row = 1
                        MSGRID.Col = 13
                        MSGRID.RowSel = MSGRID.Rows - 1
                        MSGRID.ColSel = 13
                        MSGRID.CellPicture = .Image1.Image
                        MSGRID.CellPictureAlignment = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                        MSGRID.CellBackColor = MSGRID.BackColorFixed
                        ' The quantity cell of the newest row is highlighted, the grid takes
                        ' focus, and TopRow scrolls the view so that row is visible.
                        MSGRID.Row = MSGRID.Rows - 1
                        MSGRID.Col = 4
                        MSGRID.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                        MSGRID.Focus()
                        MSGRID.TopRow = MSGRID.Rows - 1
                    End If
                End With

                ' Running totals: one line per recordset row, quantities kept to four decimals
                ' after each addition, and amounts summed unrounded.
                P_GrandTotalLines = Val(P_GrandTotalLines) + 1
                GrandQty = Val(GrandQty) + Val(P_Quantity)
                GrandQty = Format(Val(GrandQty), "########0.0###")
                GrandAmount = Val(GrandAmount) + Val(P_NetAmt)
                MyRsBill.MoveNext()
            Loop

            txttotalbills.Text = Val(P_GrandTotalLines)
            txttotalamount.Text = Format(Val(GrandAmount), "########0.00")
            txttotalfreight.Text = Val(GrandQty)

        End If

        ' State 1 is the open state; the recordset is closed only if one of the Open calls
        ' succeeded.
        If Not MyRsBill Is Nothing Then
            If MyRsBill.State = 1 Then
                MyRsBill.Close()
            End If
        End If


        ' Every local is reset before returning; none of them is read after this point.
        txttotalfreight = Nothing
        txttotalamount = Nothing
        txttotalbills = Nothing
        GrandAmount = 0.0
        GrandQty = 0.0
        P_GrandTotalLines = 0.0
        StrI = 0
        J = 0
        P_SQL = Nothing
        RS1 = Nothing
        P_NetAmt = 0.0
        P_Rate = 0.0
        P_Free = 0.0
        P_Quantity = 0.0
        P_Pack2 = 0
        P_Pack1 = 0
        P_Prodcode = 0
        P_Prodname = Nothing
        P_TotCount = 0
        P_ToutDetailSql = Nothing
        P_SaleDetailSql = Nothing
        P_Inv = Nothing
        P_ToutMulti1 = Nothing
        P_SeLeMulti4 = Nothing
        P_Invno = Nothing
        FndType = Nothing
        K = 0
        P_ToutInv = Nothing
        P_SaleInv = Nothing
        RtRowNo = 0
        P_ColAlign = Nothing
        P_ColumnSize = Nothing
        P_SQLStr = Nothing
        P_Remark = Nothing
        P_SaleType = Nothing
        SQL = Nothing
        SeListToutInv = Nothing
        SeListSaleInv = Nothing
        Ans = Nothing
        P_Tot_Bills = Nothing
        P_Date_Filter = Nothing
    End Function


End Module
