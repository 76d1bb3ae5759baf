' Copies stock-transfer-out invoices, with their detail lines and optionally their return lines,
' into the Sale, Saledetail and Salesreturndetail tables of the Access database named by P_Tdb.
' Each copied invoice is renumbered under a bill series, and Stock is adjusted as lines are
' written. Sk_ImportToutToSale first works out the next numbers for two series, then opens one
' recordset of transfers in the date range and walks it once, carrying the open sale, its totals
' and the counters in locals across rows. In maximum-amount mode, grouped transfer lines are
' packed into sales held near a per-invoice limit and a per-day limit, and receipts are posted for
' Invoicetype 1; otherwise each transfer invoice becomes one sale. Numbers can come from a
' "$"-separated list of missing numbers before the series counters resume.
Partial Module Sk_ModImportData
    Public Function Sk_ImportToutToSale(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Db1 As Microsoft.Office.Interop.Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByRef P_StockFld As Object, ByRef P_Ret As Boolean, ByRef P_Rtx As Object, ByRef P_TaxPlan As Object, ByRef P_BSeries As Object, ByRef P_Startno As Object, ByRef P_SngBill As Object, ByRef P_Miss As Object, ByRef P_Missingno As Object, ByRef P_Missingdate As Object, ByRef P_MaxDinv As Boolean, ByRef P_MaxDAmt As Object, ByRef P_MaxInvAmt As Object, Optional ByRef P_Salesman As Object = Nothing, Optional ByRef P_STx As Object = Nothing, Optional ByRef P_Cancel As Boolean = False)
        ' Every runtime error jumps to L4, which resumes at the statement after the one that
        ' failed. A failed query, conversion or field read is skipped, and the code carries on
        ' with whatever values the variables already held.
        On Error GoTo L4
        ' Unset Object arguments become empty strings so that the later ToString, Trim and Val
        ' calls work on them. Val of an empty string is 0, which turns numeric switches such as
        ' P_Miss and P_STx off.
        If P_Name Is Nothing Then
            P_Name = ""
        End If
        If p_Dt1 Is Nothing Then
            p_Dt1 = ""
        End If
        If p_Dt2 Is Nothing Then
            p_Dt2 = ""
        End If
        If P_StockFld Is Nothing Then
            P_StockFld = ""
        End If
        If P_Rtx Is Nothing Then
            P_Rtx = ""
        End If
        If P_TaxPlan Is Nothing Then
            P_TaxPlan = ""
        End If
        If P_BSeries Is Nothing Then
            P_BSeries = ""
        End If
        If P_Startno Is Nothing Then
            P_Startno = ""
        End If
        If P_SngBill Is Nothing Then
            P_SngBill = ""
        End If
        If P_Miss Is Nothing Then
            P_Miss = ""
        End If
        If P_Missingno Is Nothing Then
            P_Missingno = ""
        End If
        If P_Salesman Is Nothing Then
            P_Salesman = ""
        End If
        If P_STx Is Nothing Then
            P_STx = ""
        End If
        Dim Sq As String, arg As String, Ss As String
        Dim aqq As String, ans As String, Sqt As String
        Dim Fld As String, Tout As String, ksr As String
        Dim MstTbl As String, DetTbl As String, RetTbl As String
        Dim Bname As String, Pname As Object
        ' Rs serves the numbering queries on Con, and Rs1 holds the transfer selection for the
        ' whole loop. Rs2 is reopened for each nested query, so every Rs2.Open below must be
        ' matched by a Close before the next Open.
        Dim Rs As New ADODB.Recordset
        Dim Rs1 As New ADODB.Recordset
        Dim Rs2 As New ADODB.Recordset
        Dim Sb As New ADODB.Recordset
        Dim I As Integer, J As Integer, For_inv As Integer, Stp As Integer, flg As Integer
        Dim Dok As Integer, Pok As Integer, sc As Integer, sd As Integer
        Dim Tcount As Integer, Wcount As Integer, Exist As Integer
        ' Parano and EXPTAX carry each product number and tax plan of an invoice to the export
        ' checks before its rows are copied.
        Dim Parano As Integer, EXPTAX As Object
        Dim tax As Double, Amt As Double, Disc As Double, paid As Double
        ' In maximum-amount mode, mplace is the running net of the current day and con_roff the
        ' running net of the open sale; From_tbill carries the quantity for each stock update.
        Dim mplace As Double, From_tbill As Double, con_roff As Double
        Dim Pnet As Double, Plim As Double, Ptot As Double
        Dim ditem As Integer, nums As Integer, inv_type As Integer, inv_len As Integer
        ' In_str is the series prefix chosen for the current sale and n_str its counter value; Bno
        ' and Pno are the next numbers of the two series, and RcptNo numbers the receipts.
        Dim In_str As Object, n_str As Object, New_Pcode As Object
        Dim Bno As Object, Pno As Object, Likestr As Object, Slen As Object, Smax As Object
        Dim Tcsr As Object, Tcgm As Object, Tadj As Object
        Dim Rcheck As Object, Recpos As Object, RcptNo As Object
        Dim Ptv As String, Ptt As String
        ' prod_tax, Adis and prod_dis accumulate the sale's line total, tax and discount, despite
        ' their names; Troff is the rounded gross and tt1 the rounding adjustment.
        Dim Adis As Double, prod_dis As Double, prod_tax As Double, Troff As Double
        Dim tt1 As Double, tt2 As Double
        ' The C-prefixed values hold the same figures for the return lines of an invoice.
        Dim Citem As Integer, CAmt As Double, CTax As Double, CDisc As Double
        Dim Ctt1 As Double, Ctt2 As Double, CTroff As Double, Troffk As Double
        Dim BankName As String = ""
        ' Mnos is the number of the sale being written and Mdate its date; Or1 keeps the date of
        ' the last accepted line so that a change of day can be detected.
        Dim Mnos As String, Mdate As String, Rdate As String, Or1 As String
        Dim Mms As Object, Mdd As Object, Mmx As Integer
        Dim Fin As String, Fin1 As String, Fin2 As String, Serl As String
        Dim Chaltey As String, Kr As String, OImp As String
        Dim Hdr As String, Msg As String
        'TRANSFEROUT/TOUTRETURN->SALE/SALRETURN
        aqq = "Sale" 'Master
        ans = "Saledetail" 'Detail
        Sqt = "Salesreturndetail"
        Fld = "Transferout"
        Tout = "Transferoutdetail"
        ksr = "toutreturndetail"
        ' Exf, Ext and ExC are column lists from Sk_TablesSameField for each source/target table
        ' pair, given the named columns as a fourth argument. They are appended to the SELECT
        ' lists of the INSERT ... SELECT statements below, after the explicitly aliased Invno and
        ' Invdate (and SeriesName, CSNO or Creditno) expressions.
        Dim Exf As String = SK_ModExportData.Sk_TablesSameField(Fld, aqq, Con, con1, "Invno,Invdate,SeriesName,CSNO")
        Dim Ext As String = SK_ModExportData.Sk_TablesSameField(Tout, ans, Con, con1, "Invno")
        Dim ExC As String = SK_ModExportData.Sk_TablesSameField(ksr, Sqt, Con, con1, "Creditno")
        ' When a series prefix is given, sales of every party share that one prefix: Bname and
        ' Pname are equal, and Bno and Pno start from the same number.
        If P_BSeries.ToString.Trim <> "" Then
            Bname = P_BSeries.ToString.Trim
            Pname = P_BSeries.ToString.Trim
            ' A positive P_Startno fixes the first number. Otherwise numbering continues after the
            ' highest numeric suffix already present for this prefix in Sale on Con.
            If Val(P_Startno) > 0 Then
                Bno = P_Startno
                Pno = P_Startno
            Else
                Likestr = Pname & "%"
                Slen = Pname.ToString.Trim.Length
                Slen = Slen + 1
                ' Slen is the 1-based position just after the prefix, so Mid strips the prefix
                ' before Val. With prefix "A" and existing A7 and A12, Slen is 2, the suffixes
                ' give 7 and 12, Max is 12 and the next number is 13. When no row matches, Max
                ' returns Null, its string form is empty, Smax becomes 0 and numbering starts at
                ' 1.
                arg = "Select Max(Val(Mid(Invno," & Slen & "))) As Sv From Sale Where Invno Like '" & Likestr & "'"
                Rs.Open(arg, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If Rs.Fields("Sv").Value.ToString <> "" Then
                    Smax = Rs.Fields("Sv").Value
                Else
                    Smax = 0
                End If
                If Not Rs Is Nothing Then
                    Rs.Close()
                End If
                Bno = Val(Smax) + 1
                Pno = Val(Smax) + 1
            End If
        Else
            ' Without a prefix argument, the first Billseries row of Invoicetype 1 supplies Bname,
            ' used below for parties whose bstno is filled. The first row of Invoicetype 2
            ' supplies Pname for all other parties. Each series gets its own counter from the
            ' highest suffix found in Sale.
            Sq = "Select * From Billseries Where Val(Invoicetype) = '1'"
            Rs.Open(Sq, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If Not IsDBNull(Rs.Fields("SeriesName").Value) Then
                If Rs.Fields("SeriesName").Value.ToString <> "" Then
                    Bname = Rs.Fields("Seriesname").Value
                Else
                    Bname = ""
                End If
            Else
                Bname = ""
            End If
            If Not Rs Is Nothing Then
                Rs.Close()
            End If
            ' Likestr limits the search to numbers that start with the prefix. With an empty Bname
            ' it matches every Sale number and Slen is 1, so Mid keeps the whole number.
            Likestr = Bname & "%"
            Slen = Bname.Trim.Length
            Slen = Slen + 1
            Ss = "Select Max(Val(Mid(Invno," & Slen & "))) As Sv From Sale Where Invno Like '" & Likestr & "'"
            Rs.Open(Ss, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If Rs.Fields("Sv").Value.ToString <> "" Then
                Smax = Rs.Fields("Sv").Value
            Else
                Smax = 0
            End If
            If Not Rs Is Nothing Then
                Rs.Close()
            End If
            Bno = Val(Smax) + 1
            Sq = "Select * From Billseries Where Val(Invoicetype) = '2'"
            Rs.Open(Sq, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If Not IsDBNull(Rs.Fields("Seriesname").Value) Then
                If Rs.Fields("SeriesName").Value.ToString <> "" Then
                    Pname = Rs.Fields("Seriesname").Value
                Else
                    Pname = ""
                End If
            Else
                Pname = ""
            End If
            If Not Rs Is Nothing Then
                Rs.Close()
            End If
            Likestr = Pname & "%"
            Slen = Pname.ToString.Trim.Length
            Slen = Slen + 1
            Ss = "Select Max(Val(Mid(Invno," & Slen & "))) As Sv From Sale Where Invno Like '" & Likestr & "'"
            Rs.Open(Ss, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If Rs.Fields("Sv").Value.ToString <> "" Then
                Smax = Rs.Fields("Sv").Value
            Else
                Smax = 0
            End If
            Rs.Close()
            Pno = Val(Smax) + 1
        End If
        ' In maximum-amount mode the transfers are read line by line, grouped by invoice, Recpos,
        ' product, batch, tax and discount. Qty sums quantity, free quantity and replacement
        ' quantity, and Total sums quantity times rate. Ordering by date and then invoice lets the
        ' loop close a sale when the date changes, and flg starts at 5 so that the first row opens
        ' a new sale.
        If P_MaxDinv = True Then
            flg = 5
            ' The salesperson filter applies only when P_STx is positive and P_Salesman is not
            ' blank. P_Salesman and P_TaxPlan are pasted inside In (...), so they must already be
            ' comma-separated SQL value lists; the dates go into #...# date literals.
            If Val(P_STx) > 0 And P_Salesman.ToString.Trim <> "" Then
                ' A positive P_Rtx adds the Taxper In (P_TaxPlan) filter. The four query variants
                ' in this mode differ only in these two filters.
                If Val(P_Rtx) > 0 Then
                    Sq = "Select " & Fld & ".Invno As Invno," & Fld & ".Invdate As Invdate," & Fld & ".Invoicetype As Invoicetype," & Tout & ".Recpos As Recpos," & Tout & ".Pno1 As Pno1," & Tout & ".Batchno As Batchno,Sum(" & Tout & ".Quantity + " & Tout & ".freequantity + " & Tout & ".repqty) As Qty,Sum(" & Tout & ".Quantity * " & Tout & ".rate) As Total," & Tout & ".Tax As Tax," & Tout & ".discount As Dis," & Fld & ".Pcode As Pcode,Party.bstno As bstno "
                    Sq = Sq & " From (" & Fld & " INNER JOIN Party On " & Fld & ".Pcode = Party.Pcode) INNER JOIN " & Tout & " On " & Fld & ".Invno = " & Tout & ".Invno Where " & Fld & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And " & Tout & ".Taxper In (" & P_TaxPlan & ") And " & Fld & ".Salespersonno In (" & P_Salesman & ")"
                    Sq = Sq & " Group By " & Fld & ".Invdate," & Fld & ".Invno," & Tout & ".Recpos," & Tout & ".Tax," & Tout & ".discount," & Tout & ".Pno1," & Tout & ".Batchno," & Fld & ".Invoicetype," & Fld & ".Pcode,Party.bstno Order By " & Fld & ".Invdate," & Fld & ".Invno"
                    ' Each variant opens Rs1 on con1, while the numbering queries above ran on
                    ' Con.
                    Rs1.Open(Sq, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                Else
                    Sq = "Select " & Fld & ".Invno As Invno," & Fld & ".Invdate As Invdate," & Fld & ".Invoicetype As Invoicetype," & Tout & ".Recpos As Recpos," & Tout & ".Pno1 As Pno1," & Tout & ".Batchno As Batchno,Sum(" & Tout & ".Quantity + " & Tout & ".freequantity + " & Tout & ".repqty) As Qty,Sum(" & Tout & ".Quantity * " & Tout & ".rate) As Total," & Tout & ".Tax As Tax," & Tout & ".discount As Dis," & Fld & ".Pcode As Pcode,Party.bstno As bstno "
                    Sq = Sq & " From (" & Fld & " INNER JOIN Party On " & Fld & ".Pcode = Party.Pcode) INNER JOIN " & Tout & " On " & Fld & ".Invno = " & Tout & ".Invno Where " & Fld & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And " & Fld & ".Salespersonno In (" & P_Salesman & ")"
                    Sq = Sq & " Group By " & Fld & ".Invdate," & Fld & ".Invno," & Tout & ".Recpos," & Tout & ".Tax," & Tout & ".discount," & Tout & ".Pno1," & Tout & ".Batchno," & Fld & ".Invoicetype," & Fld & ".Pcode,Party.bstno Order By " & Fld & ".Invdate," & Fld & ".Invno"
                    Rs1.Open(Sq, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                End If
            Else
                If Val(P_Rtx) > 0 Then
                    Sq = "Select " & Fld & ".Invno As Invno," & Fld & ".Invdate As Invdate," & Fld & ".Invoicetype As Invoicetype," & Tout & ".Recpos As Recpos," & Tout & ".Pno1 As Pno1," & Tout & ".Batchno As Batchno,Sum(" & Tout & ".Quantity + " & Tout & ".freequantity + " & Tout & ".repqty) As Qty,Sum(" & Tout & ".Quantity * " & Tout & ".rate) As Total," & Tout & ".Tax As Tax," & Tout & ".discount As Dis," & Fld & ".Pcode As Pcode,Party.bstno As bstno "
                    Sq = Sq & " From (" & Fld & " INNER JOIN Party On " & Fld & ".Pcode = Party.Pcode) INNER JOIN " & Tout & " On " & Fld & ".Invno = " & Tout & ".Invno Where " & Fld & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And " & Tout & ".Taxper In (" & P_TaxPlan & ")"
                    Sq = Sq & " Group By " & Fld & ".Invdate," & Fld & ".Invno," & Tout & ".Recpos," & Tout & ".Tax," & Tout & ".discount," & Tout & ".Pno1," & Tout & ".Batchno," & Fld & ".Invoicetype," & Fld & ".Pcode,Party.bstno Order By " & Fld & ".Invdate," & Fld & ".Invno"
                    Rs1.Open(Sq, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                Else
                    Sq = "Select " & Fld & ".Invno As Invno," & Fld & ".Invdate As Invdate," & Fld & ".Invoicetype As Invoicetype," & Tout & ".Recpos As Recpos," & Tout & ".Pno1 As Pno1," & Tout & ".Batchno As Batchno,Sum(" & Tout & ".Quantity + " & Tout & ".freequantity + " & Tout & ".repqty) As Qty,Sum(" & Tout & ".Quantity * " & Tout & ".rate) As Total," & Tout & ".Tax As Tax," & Tout & ".discount As Dis," & Fld & ".Pcode As Pcode,Party.bstno As bstno "
                    Sq = Sq & " From (" & Fld & " INNER JOIN Party On " & Fld & ".Pcode = Party.Pcode) INNER JOIN " & Tout & " On " & Fld & ".Invno = " & Tout & ".Invno Where " & Fld & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
                    Sq = Sq & " Group By " & Fld & ".Invdate," & Fld & ".Invno," & Tout & ".Recpos," & Tout & ".Tax," & Tout & ".discount," & Tout & ".Pno1," & Tout & ".Batchno," & Fld & ".Invoicetype," & Fld & ".Pcode,Party.bstno Order By " & Fld & ".Invdate," & Fld & ".Invno"
                    Rs1.Open(Sq, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                End If
            End If
        Else
            ' Outside maximum-amount mode, only distinct invoice headers with their party and
            ' bstno are read, one row per transfer invoice, and Taxper is trimmed before it is
            ' matched against the tax plan list. Because of the inner join to the detail table, an
            ' invoice with no detail line passing the filter is not selected.
            If Val(P_STx) > 0 And P_Salesman.ToString.Trim <> "" Then
                If P_Rtx > 0 Then
                    Sq = "Select Distinct " & Fld & ".Invno As Invno," & Fld & ".Invdate As Invdate," & Fld & ".Pcode As Pcode,Party.bstno As bstno From (" & Fld & " INNER JOIN Party On " & Fld & ".Pcode = Party.Pcode) INNER JOIN " & Tout & " On " & Fld & ".Invno = " & Tout & ".Invno Where " & Fld & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & Tout & ".Taxper)) In (" & P_TaxPlan & ") And " & Fld & ".Salespersonno In (" & P_Salesman & ")"
                    Rs1.Open(Sq, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                Else
                    Sq = "Select Distinct " & Fld & ".Invno As Invno," & Fld & ".Invdate As Invdate," & Fld & ".Pcode As Pcode,Party.bstno As bstno From (" & Fld & " INNER JOIN Party On " & Fld & ".Pcode = Party.Pcode) INNER JOIN " & Tout & " On " & Fld & ".Invno = " & Tout & ".Invno Where " & Fld & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And " & Fld & ".Salespersonno In (" & P_Salesman & ")"
                    Rs1.Open(Sq, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                End If
            Else
                If P_Rtx > 0 Then
                    Sq = "Select Distinct " & Fld & ".Invno As Invno," & Fld & ".Invdate As Invdate," & Fld & ".Pcode As Pcode,Party.bstno As bstno From (" & Fld & " INNER JOIN Party On " & Fld & ".Pcode = Party.Pcode) INNER JOIN " & Tout & " On " & Fld & ".Invno = " & Tout & ".Invno Where " & Fld & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & Tout & ".Taxper)) In (" & P_TaxPlan & ")"
                    Rs1.Open(Sq, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                Else
                    Sq = "Select Distinct " & Fld & ".Invno As Invno," & Fld & ".Invdate As Invdate," & Fld & ".Pcode As Pcode,Party.bstno As bstno From (" & Fld & " INNER JOIN Party On " & Fld & ".Pcode = Party.Pcode) INNER JOIN " & Tout & " On " & Fld & ".Invno = " & Tout & ".Invno Where " & Fld & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
                    Rs1.Open(Sq, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                End If
            End If
        End If
        Tcount = Rs1.RecordCount
        If Tcount > 0 Then
            For_inv = Tcount + 2
        End If
        J = 1
        Hdr = "Date Wise Import From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")
        ' A single pass over the selected rows, with every counter, total and the current sale
        ' number carried across iterations in the locals declared above.
        Do While Rs1.EOF = False
            If P_MaxDinv = True Then
                ' Rdate is this row's date as dd/MM/yyyy and is compared with Or1 to detect a new
                ' day. Dok is reset to 5 on every row, so only the daily-limit test below can stop
                ' this line from being written.
                Rdate = Format(CDate(Rs1.Fields("Invdate").Value), "dd/MM/yyyy")
                Dok = 5
                ' In this block a Null or empty field falls back to 0 or an empty string, so one
                ' missing value does not stop the row.
                If Not IsDBNull(Rs1.Fields("Pcode").Value) Then
                    If Rs1.Fields("Pcode").Value.ToString <> "" Then
                        New_Pcode = Rs1.Fields("Pcode").Value
                    Else
                        New_Pcode = 0
                    End If
                Else
                    New_Pcode = 0
                End If
                ' inv_type is an Integer, so the source Invno is converted to a whole number here.
                ' It is later written back as text into the WHERE clauses and the remark.
                If Not IsDBNull(Rs1.Fields("Invno").Value) Then
                    If Rs1.Fields("Invno").Value.ToString <> "" Then
                        inv_type = Rs1.Fields("Invno").Value
                    Else
                        inv_type = 0
                    End If
                Else
                    inv_type = 0
                End If
                ' Recpos, Pno1 and Batchno identify the exact source detail line and the stock row
                ' that this grouped line came from.
                If Not IsDBNull(Rs1.Fields("Recpos").Value) Then
                    If Rs1.Fields("Recpos").Value.ToString <> "" Then
                        Recpos = Rs1.Fields("Recpos").Value
                    Else
                        Recpos = 0
                    End If
                Else
                    Recpos = 0
                End If
                If Not IsDBNull(Rs1.Fields("Pno1").Value) Then
                    If Rs1.Fields("Pno1").Value.ToString <> "" Then
                        Rcheck = Rs1.Fields("Pno1").Value
                    Else
                        Rcheck = 0
                    End If
                Else
                    Rcheck = 0
                End If
                If Not IsDBNull(Rs1.Fields("Batchno").Value) Then
                    If Rs1.Fields("Batchno").Value.ToString <> "" Then
                        Tcgm = Rs1.Fields("Batchno").Value
                    Else
                        Tcgm = ""
                    End If
                Else
                    Tcgm = ""
                End If
                ' Qty is the full outgoing quantity used for the stock update; Total, Tax and Dis
                ' are the money values of the line.
                If Not IsDBNull(Rs1.Fields("Qty").Value) Then
                    If Rs1.Fields("Qty").Value.ToString <> "" Then
                        From_tbill = Rs1.Fields("Qty").Value
                    Else
                        From_tbill = 0
                    End If
                Else
                    From_tbill = 0
                End If
                If Not IsDBNull(Rs1.Fields("Total").Value) Then
                    If Rs1.Fields("Total").Value.ToString <> "" Then
                        ' Money values are rounded to two decimals through Format and converted
                        ' back to Double on assignment.
                        Amt = Format(Val(Rs1.Fields("Total").Value.ToString), "########0.00")
                    Else
                        Amt = 0
                    End If
                Else
                    Amt = 0
                End If
                If Not IsDBNull(Rs1.Fields("Tax").Value) Then
                    If Rs1.Fields("Tax").Value.ToString <> "" Then
                        tax = Format(Rs1.Fields("Tax").Value, "########0.00")
                    Else
                        tax = 0
                    End If
                Else
                    tax = 0
                End If
                If Not IsDBNull(Rs1.Fields("Dis").Value) Then
                    If Rs1.Fields("Dis").Value.ToString <> "" Then
                        Disc = Format(Rs1.Fields("Dis").Value, "########0.00")
                    Else
                        Disc = 0
                    End If
                Else
                    Disc = 0
                End If
                ' Pnet is the line's net value: quantity times rate, plus tax, minus discount. A
                ' line whose net alone exceeds P_MaxInvAmt plus a tolerance of 300 is skipped
                ' entirely (Pok 0). For P_MaxInvAmt 1000, Plim is 1300, so a line of 1350 is never
                ' imported.
                Pnet = Val(Amt) + Val(tax) - Val(Disc)
                Plim = Val(P_MaxInvAmt) + 300
                If Val(Pnet) > Val(Plim) Then
                    Pok = 0
                Else
                    Pok = 5
                End If
                If Val(Pok) > 0 Then
                    ' Ptot is what the open sale would total with this line added; con_roff holds
                    ' the net already written to it.
                    Ptot = Val(con_roff) + Val(Pnet)
                    ' A change of date closes the open sale and resets the day total mplace. On
                    ' the first row Or1 is still empty, so a sale is opened there too.
                    If Rdate <> Or1 Then
                        flg = 5
                        mplace = 0
                        Dok = 5
                    End If
                    ' The open sale is also closed once it has reached P_MaxInvAmt, or when it
                    ' would reach the limit including the tolerance with this line. With a limit
                    ' of 1000, an open sale at 900 plus a 350 line gives 1250, under both bounds,
                    ' so the line is added. The next line then sees con_roff 1250, at or above
                    ' 1000, and starts a new sale.
                    If Val(con_roff) >= Val(P_MaxInvAmt) Or Val(Ptot) >= Val(Plim) Then
                        flg = 5
                    End If
                    ' Or1 is updated only after the comparison above, so it holds the date of the
                    ' last accepted line.
                    Or1 = Format(CDate(Rs1.Fields("Invdate").Value), "dd/MM/yyyy")
                    ' The daily cap compares the day total before this line is added, so a day can
                    ' exceed P_MaxDAmt by up to one line. With a cap of 5000 and 4900 already
                    ' written, a 400 line is still written (day total 5300), and every later line
                    ' that day is skipped. A P_MaxDAmt of 0 disables the cap.
                    If Val(P_MaxDAmt) > 0 Then
                        If Val(mplace) > Val(P_MaxDAmt) Then
                            Dok = 0
                        End If
                    End If
                    ' This opens a new sale. A no-op UPDATE on Sale counts the rows already
                    ' holding the current number Mnos. RecordsAffected is 0 when the previous sale
                    ' was never written, for example because the daily cap blocked all its lines,
                    ' and the same number is then reused instead of drawing a new one. sc starts
                    ' at 5, so the first sale, with Mnos still empty, draws a number.
                    If Val(flg) > 0 Then
                        sc = 5
                        If Mnos <> "" Then
                            P_Db.Execute("Update Sale Set Invno = Invno Where Ltrim(Rtrim(Invno)) = '" & Mnos.Trim & "'")
                            sc = P_Db.RecordsAffected
                        End If
                        If sc > 0 Then
                            If Val(P_Miss) > 0 Then
                                Mms = Split(P_Missingno, "$")
                                Mdd = Split(P_Missingdate, "$")
                                Mmx = UBound(Mms, 1)
                                Mnos = Mms(I)
                                Mdate = Mdd(I)
                                I = Val(I) + 1
                                If Val(I) > Val(Mmx) Then
                                    P_Miss = 0
                                End If
                            Else
                                ' A party with a non-blank bstno is numbered in the Bname series
                                ' using Bno; any other party is numbered in the Pname series using
                                ' Pno.
                                If Not IsDBNull(Rs1.Fields("Bstno").Value) Then
                                    If Rs1.Fields("bstno").Value.ToString <> "" Then
                                        BankName = Rs1.Fields("Bstno").Value
                                    Else
                                        BankName = ""
                                    End If
                                Else
                                    BankName = ""
                                End If
                                If BankName.Trim <> "" Then
                                    In_str = Bname
                                    n_str = Bno
                                Else
                                    In_str = Pname
                                    n_str = Pno
                                End If
                                ' The number is the prefix followed by the counter; prefix A with
                                ' counter 13 gives A13.
                                Mnos = In_str & n_str
                                Mdate = Format(CDate(Rs1.Fields("Invdate").Value), "dd/MM/yyyy")
                                ' When both series share one prefix, both counters advance
                                ' together, so the two never hand out the same number. With
                                ' distinct prefixes, only the counter just used moves.
                                If Bname.Trim = Pname.ToString.Trim Then
                                    Bno = Val(Bno) + 1
                                    Pno = Val(Pno) + 1
                                Else
                                    If BankName.Trim <> "" Then
                                        Bno = Val(Bno) + 1
                                    Else
                                        Pno = Val(Pno) + 1
                                    End If
                                End If
                            End If
                            ' RcptNo advances once per newly drawn sale number and keys the
                            ' receipt rows posted for Invoicetype 1 below, so each new sale gets
                            ' its own receipt number.
                            RcptNo = Val(RcptNo) + 1
                        Else
                            ' When an unwritten number is being reused outside missing mode, only
                            ' its date moves to this row's date.
                            If Val(P_Miss) = 0 Then
                                Mdate = Format(Rs1.Fields("Invdate").Value, "dd/MM/yyyy")
                            End If
                        End If
                        ' Fin and Fin1 become the literal Invno and Invdate columns of the
                        ' inserts. The running totals restart at zero for the new sale, and flg is
                        ' cleared until the next closing condition.
                        con_roff = 0
                        Fin1 = "'" & Mdate & "' As Invdate"
                        Fin = "'" & Mnos & "' As Invno"
                        ditem = 0
                        prod_tax = 0
                        Adis = 0
                        prod_dis = 0
                        flg = 0
                    End If
                    ' This writes the line into the open sale. prod_tax accumulates the line
                    ' totals, Adis the tax and prod_dis the discount, and tt2 is their net.
                    If Val(Dok) > 0 Then
                        prod_tax = Val(prod_tax) + Val(Amt)
                        Adis = Val(Adis) + Val(tax)
                        prod_dis = Val(prod_dis) + Val(Disc)
                        tt2 = Val(prod_tax) + Val(Adis) - Val(prod_dis)
                        ' The net is rounded as follows. Troff starts at the whole part plus 0.5,
                        ' drops back to the whole part if that overshoots, and moves up to the
                        ' next whole number if it falls short. So 123.30 gives 123, 123.70 gives
                        ' 124, and exactly 123.50 stays 123.50. tt1 is Troff minus tt2 (0.30 for
                        ' 123.70) and is stored as Roundedoff.
                        Troff = Fix(Val(tt2))
                        Troff += 0.5
                        If Val(Troff) > Val(tt2) Then
                            Troff -= 0.5
                        Else
                            If Val(Troff) < Val(tt2) Then
                                Troff += 0.5
                            End If
                        End If
                        tt1 = Val(Troff) - Val(tt2)
                        tt1 = Format(Val(tt1), "########0.00")
                        ditem = Val(ditem) + 1
                        ' The remark records the source transfer as "T-" plus its number and date.
                        ' Only transfers of Invoicetype 1 are marked as paid, at the rounded
                        ' gross.
                        Kr = "T-" & inv_type & " Dated " & Format(Rs1.Fields("Invdate").Value, "dd/MM/yyyy")
                        If Rs1.Fields("Invoicetype").Value = 1 Then
                            paid = Val(Troff)
                        Else
                            paid = 0
                        End If
                        ' A no-op UPDATE checks for an existing header. The sale header is
                        ' inserted into the target database only while no Sale row holds Mnos, so
                        ' later lines of the same sale add details only. nums counts these header
                        ' inserts and becomes the function's result.
                        P_Db.Execute("Update Sale Set Invno = Invno Where Ltrim(Rtrim(Invno)) = '" & Mnos.Trim & "'")
                        Tcount = P_Db.RecordsAffected
                        If Tcount = 0 Then
                            nums = Val(nums) + 1
                            P_Db1.Execute("INSERT Into Sale In '" & P_Tdb & "' Select " & Fin & "," & Fin1 & "," & Exf & " From [" & Fld & "] Where Ltrim(Rtrim(Invno)) = '" & inv_type.ToString.Trim & "'")
                        End If
                        If Chaltey = "" Then
                            Chaltey = "'" & Mnos & "'"
                        Else
                            Chaltey = Chaltey & ",'" & Mnos & "'"
                        End If
                        ' Copies only the source detail line identified by invoice and Recpos,
                        ' under the new sale number, into Saledetail of the target database.
                        P_Db1.Execute("INSERT Into Saledetail In '" & P_Tdb & "' Select " & Fin & "," & Ext & " From [" & Tout & "] Where Ltrim(Rtrim(Invno)) = '" & inv_type.ToString.Trim & "' And Val(Recpos) = '" & Recpos & "'")
                        ' The header totals are rewritten after every added line with the running
                        ' sums, so the stored Sale reflects all lines written so far. Cash
                        ' discount, freight and every return-side field are set to zero, because
                        ' this mode writes no return lines.
                        P_Db.Execute("UPDATE sale SET Sale.Remarks = '" & Kr & "',sale.noitem = " & Val(ditem) & ", sale.Total = " & Val(prod_tax) & ", sale.ProdwiseTax = " & Val(Adis) & ", sale.Prodwisediscount = " & Val(prod_dis) & ", Sale.Paid = " & Val(paid) & ", sale.Cashdiscounton = 0, sale.Cashdiscountper = 0, sale.Cashdiscount = 0, Sale.frieght = 0, sale.Roundedoff = " & Val(tt1) & ", sale.Gross = " & Val(Troff) & ",Sale.Cnoofitem = 0, Sale.Camount =0, Sale.Cprodtax = 0, Sale.Cproddiscount = 0, Sale.Croundedoff = 0, Sale.Cgross = 0 Where Ltrim(Rtrim(Sale.Invno)) = '" & Mnos.Trim & "'")
                        ' Stock for the product and batch drops by the line's full quantity,
                        ' including free and replacement units. If no Stock row matched, a row
                        ' with the negated quantity is inserted into the target database, taking
                        ' the remaining P_StockFld columns from the first Stock row with that
                        ' product and batch that P_Db1 can read. If no such row exists there
                        ' either, nothing is inserted.
                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(From_tbill) & " ) Where Val(Stock.Pno1) = '" & Rcheck & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Tcgm.ToString.Trim & "'")
                        Tcsr = P_Db.RecordsAffected
                        If Val(Tcsr) = 0 Then
                            From_tbill = -Val(From_tbill)
                            P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(From_tbill) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Rcheck & "' And Ltrim(Rtrim(Batchno)) = '" & Tcgm.ToString.Trim & "'")
                        End If

                        ' The day total and the open-sale total both grow by the line's net, and
                        ' the limit tests on the next row compare against them.
                        mplace = Val(mplace) + Val(Pnet)
                        con_roff = Val(con_roff) + Val(Pnet)
                        ' For Invoicetype 1, a cash receipt is linked to the sale through
                        ' Adjustvalue (type 15, to-type Distribution). The first line of a sale
                        ' finds no link and creates the debit and credit Moneydetail rows, the
                        ' Money header and the link, all for the rounded gross. Each later line of
                        ' the same sale finds the link and overwrites the three amounts with the
                        ' new gross.
                        If Rs1.Fields("Invoicetype").Value = 1 Then
                            Ptv = "15" 'For Adjuntment
                            Ptt = "Distribution" 'For Adjuntment
                            P_Db.Execute("Update Adjustvalue Set Amount = Amount Where Ltrim(Rtrim(Fromno)) = '" & RcptNo.ToString.Trim & "' And Ltrim(Rtrim(Tono)) = '" & Mnos.Trim & "' And Ltrim(Rtrim(ToType)) = '" & Ptt.Trim & "' And Val(Type) = '" & Ptv & "'")
                            Tadj = P_Db.RecordsAffected
                            If Tadj = 0 Then
                                ' The debit side uses party code 1 and the credit side uses the
                                ' transfer's party; the Money header records two items.
                                P_Db.Execute("Insert Into Moneydetail (Mno,Mdate,Acctype,Pcode,Dramount) VALUES ('" & RcptNo & "',#" & Mdate & "#,'Dr' ,'1','" & Val(Troff) & "')")
                                P_Db.Execute("Insert Into Moneydetail (Mno,Mdate,Acctype,Pcode,Cramount) VALUES ('" & RcptNo & "',#" & Mdate & "#,'Cr' ,'" & New_Pcode & "','" & Val(Troff) & "')")
                                P_Db.Execute("Insert Into [Money] (Mno,Mdate,noofitem,narration,Mop) VALUES ('" & RcptNo & "',#" & Mdate & "#,'2' ,'RECEIPT BY CASH','C')")
                                P_Db.Execute("Insert Into Adjustvalue ( [fromno], [tono], [type], [totype], [amount]) VALUES ( '" & RcptNo & "' , '" & Mnos & "' , '" & Ptv & "' , '" & Ptt & "' , '" & Troff & "' )")
                            Else
                                P_Db.Execute("Update Moneydetail Set dramount = " & Val(Troff) & " Where Ltrim(Rtrim(Mno)) = '" & RcptNo.ToString.Trim & "' And Ltrim(Rtrim(acctype)) = 'Dr'")
                                P_Db.Execute("Update Moneydetail Set Cramount = " & Val(Troff) & " Where Ltrim(Rtrim(Mno)) = '" & RcptNo.ToString.Trim & "' And Ltrim(Rtrim(acctype)) = 'Cr'")
                                P_Db.Execute("Update Adjustvalue Set Amount = " & Val(Troff) & " Where Ltrim(Rtrim(Fromno)) = '" & RcptNo.ToString.Trim & "' And Ltrim(Rtrim(Tono)) = '" & Mnos.Trim & "' And Ltrim(Rtrim(ToType)) = '" & Ptt.Trim & "' And Val(Type) = '" & Ptv & "'")
                            End If
                        End If
                    End If
                End If
            Else
                ' In whole-invoice mode, each selected transfer invoice becomes one sale and keeps
                ' its own date unless a missing date replaces it.
                inv_type = Rs1.Fields("Invno").Value
                Mdate = Rs1.Fields("Invdate").Value
                ' Missing numbers and dates are consumed in the same order as in the other mode,
                ' and the date goes in as a literal. Otherwise the number comes from the series
                ' chosen by bstno, and Fin1 copies the source Invdate column.
                If Val(P_Miss) > 0 Then
                    Mms = Split(P_Missingno, "$")
                    Mdd = Split(P_Missingdate, "$")
                    Mmx = UBound(Mms, 1)
                    Mnos = Mms(I)
                    Mdate = Mdd(I)
                    I = Val(I) + 1
                    If Val(I) > Val(Mmx) Then
                        P_Miss = 0
                    End If
                    Fin1 = "'" & Mdate & "' As Invdate"
                    Fin = "'" & Mnos & "' As Invno"
                    Fin2 = "'" & Mnos & "' As Creditno"
                Else
                    If Not IsDBNull(Rs1.Fields("Bstno").Value) Then
                        If Rs1.Fields("bstno").Value.ToString <> "" Then
                            BankName = Rs1.Fields("Bstno").Value
                        Else
                            BankName = ""
                        End If
                    End If
                    If BankName.Trim <> "" Then
                        In_str = Bname
                        n_str = Bno
                    Else
                        In_str = Pname
                        n_str = Pno
                    End If
                    Mnos = In_str & n_str
                    Fin1 = "Invdate"
                    Fin = "'" & Mnos & "' As Invno"
                    Fin2 = "'" & Mnos & "' As Creditno"
                End If
                ' CSNO stores the numeric part of the sale number: a purely numeric number is used
                ' whole; otherwise Val reads the characters after the series prefix. For prefix A
                ' and number A13, inv_len is 1 and Mid from position 2 gives 13.
                inv_len = Len(In_str)
                If IsNumeric(Mnos) Then
                    Serl = "'" & In_str & "' As SeriesName , " & "'" & Val(Mnos) & "' As CSNO"
                Else
                    Serl = "'" & In_str & "' As SeriesName , " & "'" & Val(Mid(Mnos, inv_len + 1)) & "' As CSNO"
                End If
                ' A no-op UPDATE on the transfer table through P_Db counts rows whose Invno
                ' already equals the new number, and the invoice is imported only when that count
                ' is 0.
                P_Db.Execute("Update " & Fld & " Set Invno = Invno Where Ltrim(Rtrim(Invno)) = '" & Mnos.Trim & "'")
                Exist = P_Db.RecordsAffected
                If Exist = 0 Then
                    ' Before any row of the invoice is copied, the party and then each product and
                    ' tax plan it uses go through the SK_ModExportData checks. A product is
                    ' checked only when its number is positive, and a tax plan only when it is not
                    ' blank.
                    New_Pcode = Rs1.Fields("Pcode").Value
                    If Val(New_Pcode) > 0 Then SK_ModExportData.Sk_CheckExportParty(New_Pcode, P_Db, P_Db1, Con, con1, P_Tdb)
                    If P_Rtx > 0 Then
                        Sq = "Select " & Tout & ".Pno1 As Pno1," & Tout & ".Taxper As Taxper From " & Fld & " INNER JOIN " & Tout & " On " & Fld & ".Invno = " & Tout & ".Invno Where Ltrim(Rtrim(" & Fld & ".Invno)) = '" & inv_type.ToString.Trim & "' And Ltrim(Rtrim(" & Tout & ".Taxper)) In (" & P_TaxPlan & ")"
                        Rs2.Open(Sq, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    Else
                        Sq = "Select " & Tout & ".* From " & Fld & " INNER JOIN " & Tout & " On " & Fld & ".Invno = " & Tout & ".Invno Where Ltrim(Rtrim(" & Fld & ".Invno)) = '" & inv_type.ToString.Trim & "'"
                        Rs2.Open(Sq, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    End If
                    Wcount = Rs2.RecordCount
                    If Wcount > 0 Then
                        Do While Rs2.EOF = False
                            Parano = Rs2.Fields("Pno1").Value
                            EXPTAX = Rs2.Fields("Taxper").Value
                            If Val(Parano) > 0 Then SK_ModExportData.Sk_CheckExportProduct(Parano, P_Db, P_Db1, Con, con1, P_Tdb)
                            If EXPTAX.ToString.Trim <> "" Then SK_ModExportData.Sk_CheckExportTaxPlan(EXPTAX, P_Db, P_Db1, Con, con1, P_Tdb)
                            Rs2.MoveNext()
                        Loop
                    End If
                    If Not Rs2 Is Nothing Then
                        Rs2.Close()
                    End If
                    'Field Copy 
                    If P_Rtx > 0 Then
                        ' The header is copied with the new number and date, the shared columns
                        ' and the series fields. Detail lines are copied under the new number,
                        ' limited to the selected tax plans when P_Rtx is positive.
                        P_Db1.Execute("INSERT Into " & aqq & " In '" & P_Tdb & "' Select " & Fin & "," & Fin1 & "," & Exf & "," & Serl & " From " & Fld & " Where Ltrim(Rtrim(Invno)) = '" & inv_type.ToString.Trim & "'")
                        P_Db1.Execute("INSERT Into " & ans & " In '" & P_Tdb & "' Select " & Fin & "," & Ext & " From " & Tout & " Where Ltrim(Rtrim(Invno)) = '" & inv_type.ToString.Trim & "' And Ltrim(Rtrim(Taxper)) In (" & P_TaxPlan & ")")
                    Else
                        P_Db1.Execute("INSERT Into " & aqq & " In '" & P_Tdb & "' Select " & Fin & "," & Fin1 & "," & Exf & "," & Serl & " From " & Fld & " Where Ltrim(Rtrim(Invno)) = '" & inv_type.ToString.Trim & "'")
                        P_Db1.Execute("INSERT Into " & ans & " In '" & P_Tdb & "' Select " & Fin & "," & Ext & " From " & Tout & " Where Ltrim(Rtrim(Invno)) = '" & inv_type.ToString.Trim & "'")
                    End If
                    If Chaltey = "" Then
                        Chaltey = "'" & Mnos & "'"
                    Else
                        Chaltey = Chaltey & ",'" & Mnos & "'"
                    End If
                    'Updating in Stock
                    If P_Rtx > 0 Then
                        ' Stock is updated per product and batch of this invoice, summed across
                        ' its lines. Here the quantity is added to the matching Stock row; when
                        ' none matches, a row carrying the positive quantity is built from the
                        ' first matching Stock row that P_Db1 can read.
                        Sq = "Select " & Tout & ".Pno1 As Pno1 ," & Tout & ".Batchno As Batchno,Sum(" & Tout & ".Quantity + " & Tout & ".freequantity + " & Tout & ".repqty) As Qty From " & Tout & " Where Ltrim(Rtrim(" & Tout & ".Invno)) = '" & LTrim(RTrim(CStr(inv_type))) & "' And Ltrim(Rtrim(" & Tout & ".Taxper)) In (" & P_TaxPlan & ") Group By " & Tout & ".Pno1 ," & Tout & ".Batchno"
                        Rs2.Open(Sq, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    Else
                        Sq = "Select " & Tout & ".Pno1 As Pno1 ," & Tout & ".Batchno As Batchno,Sum(" & Tout & ".Quantity + " & Tout & ".freequantity + " & Tout & ".repqty) As Qty From " & Tout & " Where Ltrim(Rtrim(" & Tout & ".Invno)) = '" & inv_type.ToString.Trim & "' Group By " & Tout & ".Pno1 ," & Tout & ".Batchno"
                        Rs2.Open(Sq, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    End If
                    Tcount = Rs2.RecordCount
                    If Tcount > 0 Then
                        sd = 0
                        Do While Rs2.EOF = False
                            If Not IsDBNull(Rs2.Fields("Pno1").Value) Then
                                If Rs2.Fields("Pno1").Value.ToString <> "" Then
                                    Rcheck = Rs2.Fields("Pno1").Value
                                Else
                                    Rcheck = 0
                                End If
                            Else
                                Rcheck = 0
                            End If
                            If Not IsDBNull(Rs2.Fields("Batchno").Value) Then
                                If Rs2.Fields("Batchno").Value.ToString <> "" Then
                                    Tcgm = Rs2.Fields("Batchno").Value
                                Else
                                    Tcgm = ""
                                End If
                            End If
                            If Not IsDBNull(Rs2.Fields("Qty").Value) Then
                                If Rs2.Fields("Qty").Value.ToString <> "" Then
                                    From_tbill = Rs2.Fields("Qty").Value
                                Else
                                    From_tbill = 0
                                End If
                            End If
                            ' RecordsAffected 0 means that no Stock row exists for this product
                            ' and batch.
                            P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(From_tbill) & " ) Where Val(Stock.Pno1) = '" & Rcheck & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Tcgm.ToString.Trim & "'")
                            Tcsr = P_Db.RecordsAffected
                            If Val(Tcsr) = 0 Then
                                P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(From_tbill) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Rcheck & "' And Ltrim(Rtrim(Batchno)) = '" & Tcgm.ToString.Trim & "'")
                            End If
                            Rs2.MoveNext()
                        Loop
                    End If
                    If Not Rs2 Is Nothing Then
                        Rs2.Close()
                    End If
                    If P_Rtx > 0 Then
                        ' Under a tax plan filter, the header totals are rebuilt from the filtered
                        ' detail lines, so that noitem, Total, tax, discount and gross count only
                        ' the lines that were copied.
                        Sq = "Select count(" & Tout & ".Pno1) As Nitem ,Sum(" & Tout & ".Quantity * " & Tout & ".rate) As Total,Sum(" & Tout & ".Tax) As Tax,Sum(" & Tout & ".discount) As dis From " & Tout & " Where Ltrim(Rtrim(" & Tout & ".Invno)) = '" & inv_type.ToString.Trim & "' And Ltrim(Rtrim(" & Tout & ".Taxper)) In (" & P_TaxPlan & ")"
                        Rs2.Open(Sq, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        sc = Rs2.RecordCount
                        If sc > 0 Then
                            If Not IsDBNull(Rs2.Fields("Nitem").Value) Then
                                If Rs2.Fields("Nitem").Value.ToString <> "" Then
                                    ditem = Rs2.Fields("Nitem").Value
                                Else
                                    ditem = 0
                                End If
                            Else
                                ditem = 0
                            End If
                            If Not IsDBNull(Rs2.Fields("Total").Value) Then
                                If Rs2.Fields("Total").Value.ToString <> "" Then
                                    prod_tax = Format(Rs2.Fields("Total").Value, "########0.00")
                                Else
                                    prod_tax = 0
                                End If
                            Else
                                prod_tax = 0
                            End If
                            If Not IsDBNull(Rs2.Fields("Tax").Value) Then
                                If Rs2.Fields("Tax").Value.ToString <> "" Then
                                    Adis = Format(Rs2.Fields("Tax").Value, "########0.00")
                                Else
                                    Adis = 0
                                End If
                            Else
                                Adis = 0
                            End If
                            If Not IsDBNull(Rs2.Fields("Dis").Value) Then
                                If Rs2.Fields("Dis").Value.ToString <> "" Then
                                    prod_dis = Format(Rs2.Fields("Dis").Value, "########0.00")
                                Else
                                    prod_dis = 0
                                End If
                            Else
                                prod_dis = 0
                            End If
                            ' The same rounding is applied as in maximum-amount mode; for example
                            ' a net of 1000.40 becomes a gross of 1000 with Roundedoff -0.40.
                            tt2 = Val(prod_tax) + Val(Adis) - Val(prod_dis)
                            Troff = Fix(Val(tt2))
                            Troff += 0.5
                            If Val(Troff) > Val(tt2) Then
                                Troff -= 0.5
                            Else
                                If Val(Troff) < Val(tt2) Then
                                    Troff += 0.5
                                End If
                            End If
                            sd = 5
                            tt1 = Val(Troff) - Val(tt2)
                            tt1 = Format(Val(tt1), "########0.00")
                            P_Db.Execute("UPDATE " & aqq & " SET " & aqq & ".noitem = " & Val(ditem) & ", " & aqq & ".Total = " & Val(prod_tax) & ", " & aqq & ".ProdwiseTax = " & Val(Adis) & ", " & aqq & ".Prodwisediscount = " & Val(prod_dis) & ", " & aqq & ".Paid = 0, " & aqq & ".Cashdiscounton = 0, " & aqq & ".Cashdiscountper = 0, " & aqq & ".Cashdiscount = 0, " & aqq & ".Frieght = 0, " & aqq & ".Roundedoff = " & Val(tt1) & ", " & aqq & ".Gross = " & Val(Troff) & " Where Ltrim(Rtrim(" & aqq & ".Invno)) = '" & Mnos.Trim & "'")
                        End If
                        If Not Rs2 Is Nothing Then
                            Rs2.Close()
                        End If
                    End If
                    ' With P_Ret set, the transfer's return lines (toutreturndetail rows whose
                    ' Creditno equals the source invoice number) are copied into Salesreturndetail
                    ' under the new number. Their products and tax types go through the same
                    ' export checks.
                    If P_Ret = True Then
                        If P_Rtx > 0 Then
                            P_Db1.Execute("INSERT Into " & Sqt & " In '" & P_Tdb & "' Select " & Fin2 & "," & ExC & " From [" & ksr & "] Where Ltrim(Rtrim(Creditno)) = '" & inv_type.ToString.Trim & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")")
                            Sq = "Select Distinct " & ksr & ".Pno1 As Pno1," & ksr & ".Taxtype As Taxtype From " & Fld & " INNER JOIN " & ksr & " On " & Fld & ".Invno = " & ksr & ".Creditno Where Ltrim(Rtrim(" & Fld & ".Invno)) = '" & inv_type.ToString.Trim & "' And Ltrim(Rtrim(" & ksr & ".Taxtype)) In (" & P_TaxPlan & ")"
                            Rs2.Open(Sq, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        Else
                            P_Db1.Execute("INSERT Into " & Sqt & " In '" & P_Tdb & "' Select " & Fin2 & "," & ExC & " From [" & ksr & "] Where Ltrim(Rtrim(Creditno)) = '" & inv_type.ToString.Trim & "'")
                            Sq = "Select " & ksr & ".* From " & Fld & " INNER JOIN " & ksr & " On " & Fld & ".Invno = " & ksr & ".Creditno Where Ltrim(Rtrim(" & Fld & ".Invno)) = '" & inv_type.ToString.Trim & "'"
                            Rs2.Open(Sq, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        End If
                        Wcount = Rs2.RecordCount
                        If Wcount > 0 Then
                            Do While Rs2.EOF = False
                                Parano = Rs2.Fields("Pno1").Value
                                EXPTAX = Rs2.Fields("Taxtype").Value
                                If Val(Parano) > 0 Then SK_ModExportData.Sk_CheckExportProduct(Parano, P_Db, P_Db1, Con, con1, P_Tdb)
                                If EXPTAX.ToString.Trim <> "" Then SK_ModExportData.Sk_CheckExportTaxPlan(EXPTAX, P_Db, P_Db1, Con, con1, P_Tdb)
                                Rs2.MoveNext()
                            Loop
                        End If
                        If Not Rs2 Is Nothing Then
                            Rs2.Close()
                        End If
                        If P_Rtx > 0 Then
                            ' Return stock is grouped by product, batch and Status. Status F
                            ' lowers stock by quantity plus free quantity, inserting a negated row
                            ' when none matches. Any other status leaves existing quantities
                            ' untouched and only ensures that a Stock row exists, inserting one
                            ' with zero quantity.
                            Sq = "Select " & ksr & ".Pno1 As Pno1 ," & ksr & ".Batchno As Batchno," & ksr & ".Status As Status,Sum(" & ksr & ".Quantity + " & ksr & ".quantityfree) As Qty From " & ksr & " Where Ltrim(Rtrim(" & ksr & ".Creditno)) = '" & inv_type.ToString.Trim & "' And Ltrim(Rtrim(" & ksr & ".Taxtype)) In (" & P_TaxPlan & ") Group By " & ksr & ".Pno1," & ksr & ".Batchno," & ksr & ".Status"
                            Rs2.Open(Sq, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        Else
                            Sq = "Select " & ksr & ".Pno1 As Pno1 ," & ksr & ".Batchno As Batchno," & ksr & ".Status As Status,Sum(" & ksr & ".Quantity + " & ksr & ".quantityfree) As Qty From " & ksr & " Where Ltrim(Rtrim(" & ksr & ".Creditno)) = '" & inv_type.ToString.Trim & "' Group By " & ksr & ".Pno1," & ksr & ".Batchno," & ksr & ".Status"
                            Rs2.Open(Sq, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        End If
                        Tcount = Rs2.RecordCount
                        If Tcount > 0 Then
                            Do While Rs2.EOF = False
                                If Not IsDBNull(Rs2.Fields("Pno1").Value) Then
                                    If Rs2.Fields("Pno1").Value.ToString <> "" Then
                                        Rcheck = Rs2.Fields("Pno1").Value
                                    Else
                                        Rcheck = 0
                                    End If
                                Else
                                    Rcheck = 0
                                End If
                                If Not IsDBNull(Rs2.Fields("Batchno").Value) Then
                                    If Rs2.Fields("Batchno").Value.ToString <> "" Then
                                        Tcgm = Rs2.Fields("Batchno").Value
                                    Else
                                        Tcgm = ""
                                    End If
                                Else
                                    Tcgm = ""
                                End If
                                If Not IsDBNull(Rs2.Fields("Qty").Value) Then
                                    If Rs2.Fields("Qty").Value.ToString <> "" Then
                                        From_tbill = Rs2.Fields("Qty").Value
                                    Else
                                        From_tbill = 0
                                    End If
                                Else
                                    From_tbill = 0
                                End If
                                If Not IsDBNull(Rs2.Fields("Status").Value) Then
                                    If Rs2.Fields("Status").Value.ToString <> "" Then
                                        OImp = Rs2.Fields("Status").Value
                                    Else
                                        OImp = ""
                                    End If
                                Else
                                    OImp = ""
                                End If
                                If OImp = "F" Then
                                    P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(From_tbill) & " ) Where Val(Stock.Pno1) = '" & Rcheck & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Tcgm.ToString.Trim & "'")
                                    Tcsr = P_Db.RecordsAffected
                                    If Val(Tcsr) = 0 Then
                                        From_tbill = -Val(From_tbill)
                                        P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(From_tbill) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Rcheck & "' And Ltrim(Rtrim(Batchno)) = '" & Tcgm.ToString.Trim & "'")
                                    End If
                                Else
                                    ' This no-op UPDATE only counts existing rows for the product
                                    ' and batch.
                                    P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & Rcheck & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Tcgm.ToString.Trim & "'")
                                    Tcsr = P_Db.RecordsAffected
                                    If Val(Tcsr) = 0 Then
                                        From_tbill = 0
                                        P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(From_tbill) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Rcheck & "' And Ltrim(Rtrim(Batchno)) = '" & Tcgm.ToString.Trim & "'")
                                    End If
                                End If
                                Rs2.MoveNext()
                            Loop
                        End If
                        If Not Rs2 Is Nothing Then
                            Rs2.Close()
                        End If
                        If P_Rtx > 0 Then
                            ' Return totals use rate1 and taxamount and are rounded like the sale.
                            ' The sale's gross is then rebuilt as its net minus the rounded return
                            ' gross, using prod_tax, Adis and prod_dis from the sale-total block,
                            ' which runs under the same P_Rtx condition. A sale net of 1000.40 and
                            ' a return of 190 + 10.30 - 0 give CTroff 200, Croundedoff -0.30,
                            ' frieght -200, gross 800 and roundedoff -0.40.
                            Sq = "SELECT Count(" & ksr & ".pno1) AS Nitem, Sum(" & ksr & ".quantity * " & ksr & ".rate1) AS Total, Sum(" & ksr & ".taxamount) AS Tax, Sum(" & ksr & ".discount) AS Dis FROM " & ksr & " Where Ltrim(Rtrim(" & ksr & ".Creditno)) = '" & inv_type.ToString.Trim & "' And Ltrim(Rtrim(" & ksr & ".Taxtype)) In (" & P_TaxPlan & ")"
                            Rs2.Open(Sq, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            sc = Rs2.RecordCount
                            If sc > 0 Then
                                If Not IsDBNull(Rs2.Fields("Nitem").Value) Then
                                    If Rs2.Fields("Nitem").Value.ToString <> "" Then
                                        Citem = Rs2.Fields("Nitem").Value
                                    Else
                                        Citem = 0
                                    End If
                                Else
                                    Citem = 0
                                End If
                                If Not IsDBNull(Rs2.Fields("Total").Value) Then
                                    If Rs2.Fields("Total").Value.ToString <> "" Then
                                        CAmt = Format(Rs2.Fields("Total").Value, "########0.00")
                                    Else
                                        CAmt = 0
                                    End If
                                Else
                                    CAmt = 0
                                End If
                                If Not IsDBNull(Rs2.Fields("Tax").Value) Then
                                    If Rs2.Fields("Tax").Value.ToString <> "" Then
                                        CTax = Format(Rs2.Fields("Tax").Value, "########0.00")
                                    Else
                                        CTax = 0
                                    End If
                                Else
                                    CTax = 0
                                End If
                                If Not IsDBNull(Rs2.Fields("Dis").Value) Then
                                    If Rs2.Fields("Dis").Value.ToString <> "" Then
                                        CDisc = Format(Rs2.Fields("Dis").Value, "########0.00")
                                    Else
                                        CDisc = 0
                                    End If
                                Else
                                    CDisc = 0
                                End If
                                Ctt2 = Val(CAmt) + Val(CTax) - Val(CDisc)
                                CTroff = Fix(Val(Ctt2))
                                CTroff += 0.5
                                If Val(CTroff) > Val(Ctt2) Then
                                    CTroff -= 0.5
                                Else
                                    If Val(CTroff) < Val(Ctt2) Then
                                        CTroff += 0.5
                                    End If
                                End If
                                Ctt1 = Val(CTroff) - Val(Ctt2)
                                Ctt1 = Format(Val(Ctt1), "########0.00")
                                Troffk = -Val(CTroff) 'Freight
                                tt2 = Val(prod_tax) + Val(Adis) - Val(prod_dis) - Val(CTroff)
                                Troff = Fix(Val(tt2))
                                Troff += 0.5
                                If Val(Troff) > Val(tt2) Then
                                    Troff -= 0.5
                                Else
                                    If Val(Troff) < Val(tt2) Then
                                        Troff += 0.5
                                    End If
                                End If
                                tt1 = Val(Troff) - Val(tt2)
                                tt1 = Format(Val(tt1), "########0.00")
                                ' Return-side header fields are filled here. The sale totals
                                ' written earlier stay, and only roundedoff and gross are replaced
                                ' with the figures net of returns.
                                P_Db.Execute("UPDATE " & aqq & " SET " & aqq & ".Cnoofitem = " & Val(Citem) & ", " & aqq & ".Camount =" & Val(CAmt) & ", " & aqq & ".Cprodtax = " & Val(CTax) & ", " & aqq & ".Cproddiscount = " & Val(CDisc) & ", " & aqq & ".frieght = " & Val(Troffk) & ", " & aqq & ".Croundedoff = " & Val(Ctt1) & ", " & aqq & ".Cgross = " & Val(CTroff) & ", " & aqq & ".roundedoff = " & Val(tt1) & ", " & aqq & ".gross = " & Val(Troff) & " Where Ltrim(Rtrim(" & aqq & ".Invno)) = '" & Mnos.Trim & "'")
                            End If
                            If Not Rs2 Is Nothing Then
                                Rs2.Close()
                            End If
                        End If
                    End If
                    ' Each imported invoice counts once in nums and advances only the counter of
                    ' the series it used.
                    nums = nums + 1
                    If BankName.Trim <> "" Then
                        Bno = Bno + 1
                    Else
                        Pno = Val(Pno) + 1
                    End If
                End If
            End If
            Msg = "TRANSFEROUT->SALE: " & inv_type & "->" & Mnos
            If Val(Stp) > 0 Then
                If Chaltey.Trim <> "" Then
                    MstTbl = "Sale"
                    DetTbl = "Saledetail"
                    RetTbl = "Salesreturndetail"
                    P_Db.Execute("UPDATE (" & MstTbl & " INNER JOIN " & DetTbl & " ON " & MstTbl & ".Invno = " & DetTbl & ".Invno) INNER JOIN stock ON (" & DetTbl & ".batchno = stock.batchno) AND (" & DetTbl & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & DetTbl & ".Quantity + " & DetTbl & ".freequantity + " & DetTbl & ".repqty) Where " & MstTbl & ".Invno In (" & Chaltey & ")")
                    If P_Ret = True Then
                        P_Db.Execute("UPDATE (" & MstTbl & " INNER JOIN " & RetTbl & " ON " & MstTbl & ".Invno = " & RetTbl & ".creditno) INNER JOIN stock ON (" & RetTbl & ".batchno = stock.batchno) AND (" & RetTbl & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & RetTbl & ".quantity - " & RetTbl & ".quantityfree) Where " & MstTbl & ".Invno In (" & Chaltey & ")")
                    End If
                    P_Db.Execute("Delete * From " & MstTbl & " Where Ltrim(Rtrim(Invno)) In (" & Chaltey & ")")
                    P_Db.Execute("Delete * From " & DetTbl & " Where Ltrim(Rtrim(Invno)) In (" & Chaltey & ")")
                    If P_Ret = True Then
                        P_Db.Execute("Delete * From " & RetTbl & " Where Ltrim(Rtrim(Creditno)) In (" & Chaltey & ")")
                    End If
                End If
                If Not Rs1 Is Nothing Then
                    Rs1.Close()
                End If
                Exit Function
            End If
            ' In maximum-amount mode, the open sale stays open across rows until one of the
            ' closing conditions is met.
            Rs1.MoveNext()
        Loop
        If Not Rs1 Is Nothing Then
            Rs1.Close()
        End If
        ' The result is nums: header inserts in maximum-amount mode, and imported invoices in
        ' whole-invoice mode.
        Sk_ImportToutToSale = nums
        Stp = 0
        RetTbl = Nothing
        DetTbl = Nothing
        MstTbl = Nothing
        Troffk = 0
        Ctt1 = 0
        CTroff = 0
        Ctt2 = 0
        CDisc = 0
        CTax = 0
        CAmt = 0
        Citem = 0
        OImp = Nothing
        sd = 0
        EXPTAX = Nothing
        Parano = 0
        Wcount = 0
        Exist = 0
        Serl = Nothing
        inv_len = 0
        Fin2 = Nothing
        Tadj = Nothing
        Ptt = Nothing
        Ptv = Nothing
        Tcsr = Nothing
        Chaltey = Nothing
        nums = 0
        paid = 0
        Kr = Nothing
        tt1 = 0
        Troff = 0
        tt2 = 0
        prod_dis = 0
        Adis = 0
        prod_tax = 0
        ditem = 0
        Fin = Nothing
        Fin1 = Nothing
        RcptNo = Nothing
        n_str = Nothing
        In_str = Nothing
        BankName = Nothing
        Mdate = Nothing
        I = 0
        Mmx = 0
        Mdd = Nothing
        Mms = Nothing
        Mnos = Nothing
        sc = 0
        Or1 = Nothing
        mplace = 0
        Ptot = 0
        con_roff = 0
        Pok = 0
        Plim = 0
        Pnet = 0
        Disc = 0
        tax = 0
        Amt = 0
        From_tbill = 0
        Tcgm = Nothing
        Rcheck = Nothing
        Recpos = Nothing
        inv_type = 0
        New_Pcode = Nothing
        Dok = 0
        Rdate = Nothing
        Hdr = Nothing
        Tcount = 0
        flg = 0
        Smax = Nothing
        Slen = Nothing
        Likestr = Nothing
        Pno = Nothing
        Bno = Nothing
        Pname = Nothing
        Bname = Nothing
        ExC = Nothing
        Ext = Nothing
        Exf = Nothing
        ksr = Nothing
        Tout = Nothing
        Fld = Nothing
        Sqt = Nothing
        ans = Nothing
        aqq = Nothing
        Rs = Nothing
        Rs2 = Nothing
        Rs1 = Nothing
        Sb = Nothing
        Msg = Nothing
        For_inv = 0
        J = 0
        arg = Nothing
        Sq = Nothing
        Ss = Nothing
        Exit Function
' Resume Next continues at the statement after the one that raised the error. A single bad row or
' SQL statement therefore does not stop the import, and the failure is not reported to the caller.
L4:
        Resume Next
    End Function

End Module
