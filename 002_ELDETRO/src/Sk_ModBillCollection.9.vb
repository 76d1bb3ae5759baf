' Fills the bill-collection grid MSHFlexGrid1 on the form passed in with unpaid bills from three
' tables: sale, transferout and openingbalance. It first reads the grid to build lists of invoice
' numbers to leave out. It then picks one of eight query sets, based on whether the salesperson
' box (Text13) and the district box (Text14) hold numbers and whether the exact-date box
' (MaskEdBox2) is filled. The three SELECTs are joined with UNION and opened as one ADO recordset.
' Each returned bill not already in grid column 0 is added as a new row, and
' SK_GetTotalBillCollection is then called with the same form.
Partial Module Sk_ModBillCollection
    ''' <summary>
    ''' The parameter has no declared type, so it arrives as Object. The function never assigns a
    ''' return value, so callers get Nothing. Its work is done entirely through side effects on the
    ''' form's grid.
    ''' </summary>
    Public Function Sk_InsertBillsForCurrentColl(ByVal Sk_FrmBillCollection) ' THIS MODULE IS FOR SHOWING PENDING BILLS IN COLLECTION FORM 
        ' Every runtime error jumps to ERR1, whose Resume Next continues at the statement after
        ' the failing one. Errors therefore never reach the caller; a failed statement is just
        ' skipped.
        On Error GoTo ERR1
        Dim I, J, K, M1 As Integer
        Dim Sk_S As String = String.Empty
        Dim Sk_Row, Sk_Col As Integer
        Dim M As String = String.Empty
        Dim G, STRSQL As String
        Dim Sk_WHR As String = String.Empty
        Dim Sk_Invdte As String = String.Empty
        Dim Sk_Invno As String = String.Empty
        Dim Sk_Type As String = String.Empty
        Dim FRMSTR As String = String.Empty
        ' These three strings first hold comma-separated NOT IN lists. Sk_Tr and Sk_Opnbal are
        ' later overwritten with full query text.
        Dim Sk_Inv, Sk_Tr, Sk_Opnbal As String
        Dim Sk_Rs As ADODB.Recordset
        Dim Sk_Invwhere As String = String.Empty, Sk_Tr_Where As String = String.Empty, Sk_Opn_Where As String = String.Empty
        Dim Sk_Union As String = String.Empty

        ' The form is used late-bound, so MSHFlexGrid1, Text13, Text14, Text15, MaskEdBox1 and
        ' MaskEdBox2 are resolved at run time on whatever object is passed.
        Dim Sk_Bill_Dtls_Coll As Object = Sk_FrmBillCollection
        Sk_Rs = New ADODB.Recordset
        ' Each exclusion list starts with '0', so every NOT IN (...) clause has at least one entry
        ' and stays valid SQL even when the grid has no data rows.
        Sk_Opnbal = "'0'"
        Sk_Tr = "'0'"
        Sk_Inv = "'0'"
        ' Row 0 is the header, so only data rows 1 to Rows-1 are scanned for invoice numbers
        ' already on screen.
        For Sk_Row = 1 To Sk_Bill_Dtls_Coll.MSHFlexGrid1.Rows - 1
            ' Column 15 holds the unprefixed invoice number and column 16 its type; both are
            ' written by this function when it adds a row.
            Sk_Invno = Sk_Bill_Dtls_Coll.MSHFlexGrid1.get_TextMatrix(Sk_Row, 15) 'Invno
            ' Doubling apostrophes keeps a number like A'1 from ending the SQL literal: it becomes
            ' 'A''1' in the list.
            Sk_Invno = Replace(Sk_Invno, "'", "''")
            Sk_Type = Sk_Bill_Dtls_Coll.MSHFlexGrid1.get_TextMatrix(Sk_Row, 16) 'Type
            ' The test is trimmed and upper-cased, so a grid type of "Distribution" matches. For
            ' example, two such rows with numbers 12 and 15 turn Sk_Inv into '0','12','15'.
            If Sk_Type.Trim.ToUpper = "DISTRIBUTION" Then
                If Sk_Inv = "" Then
                    Sk_Inv = "'" & Sk_Invno & "'"
                Else
                    Sk_Inv = Sk_Inv & "," & "'" & Sk_Invno & "'"
                End If
            ElseIf Sk_Type.Trim.ToUpper = "DISTRIBUTION" Then
                If Sk_Tr = "" Then
                    Sk_Tr = "'" & Sk_Invno & "'"
                Else
                    Sk_Tr = Sk_Tr & "," & "'" & Sk_Invno & "'"
                End If
            ElseIf Sk_Type.Trim.ToUpper = "DISTRIBUTION" Then
                If Sk_Opnbal = "" Then
                    Sk_Opnbal = "'" & Sk_Invno & "'"
                Else
                    Sk_Opnbal = Sk_Opnbal & "," & "'" & Sk_Invno & "'"
                End If
            End If
        Next

        ' The typed prefix from Text15 is turned into one LIKE filter per table, with apostrophes
        ' doubled. Typing 10 matches 10, 105 and 10A. When the box is blank, all three filters
        ' stay empty and add nothing to the queries.
        If Sk_Bill_Dtls_Coll.Text15.Text.trim <> "" Then
            Sk_Invwhere = " And Sale.Invno Like '" & Replace(Sk_Bill_Dtls_Coll.Text15.Text.ToString.Trim, "'", "''") & "%'"
            Sk_Tr_Where = " And transferout.Invno Like '" & Replace(Sk_Bill_Dtls_Coll.Text15.Text.ToString.Trim, "'", "''") & "%'"
            Sk_Opn_Where = " And openingbalance.no1 Like '" & Replace(Sk_Bill_Dtls_Coll.Text15.Text.ToString.Trim, "'", "''") & "%'"
        End If
        ' Val reads the leading number of the text, so a blank box gives 0 and "12abc" gives 12.
        ' Zero means no filter on that field. The four branches cover salesperson and district
        ' both set, only salesperson, only district, and neither.
        If Val(Sk_Bill_Dtls_Coll.Text13.Text) > 0 And Val(Sk_Bill_Dtls_Coll.Text14.Text) > 0 Then
            ' An empty masked date box shows only its separators and spaces; removing the spaces
            ' leaves "//". Any other text means a specific date was entered.
            If Replace(Sk_Bill_Dtls_Coll.MaskEdBox2.Text, " ", "") <> "//" Then
                ' Comparing Format(...,'dd/MM/yyyy') strings on both sides matches on the calendar
                ' day alone, so any time part stored in invdate does not stop a match. Only bills
                ' with Gross above Paid are returned, and Dues is Gross minus Paid: gross 1500 and
                ' paid 400 gives dues 1100.
                M = "SELECT 'SALE-' + sale.invno AS Invno, sale.invdate AS Invdate, sale.gross AS Gross, sale.paid AS Paid, (Sale.gross-Sale.Paid) AS Dues,Len(Sale.Invno) As Linv,Sale.Invno As Invno1,'Distribution' As Type,Sale.Pcode As Pcode,Party.Pname As Party FROM sale INNER JOIN Party On Sale.Pcode = Party.Pcode Where Sale.Invno Not In (" & Sk_Inv & ") And Sale.salespersonno = (" & Val(Sk_Bill_Dtls_Coll.Text13.Text) & ") And Party.partydistrict = (" & Val(Sk_Bill_Dtls_Coll.Text14.Text) & ") And Format(Sale.Invdate,'dd/MM/yyyy') = '" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox2.Text), "dd/MM/yyyy") & "' " & Sk_Invwhere & " And Sale.Gross > Sale.Paid"
                ' Sk_Tr is read as the NOT IN list inside this expression and then replaced by the
                ' finished query in the same assignment. Its list value must therefore be used
                ' before it is overwritten.
                Sk_Tr = "SELECT 'TOUT-' + Transferout.invno AS Invno, Transferout.invdate AS Invdate, Transferout.gross AS Gross, Transferout.paid AS Paid, (Transferout.gross-Transferout.Paid) AS Dues,Len(Transferout.Invno) As Linv,TransferOut.Invno As Invno1,'TransferOut' As Type,Transferout.Pcode As Pcode,Party.Pname As Party FROM Transferout INNER JOIN Party On Transferout.Pcode = Party.Pcode Where Transferout.Invno Not In (" & Sk_Tr & ") And Transferout.salespersonno = (" & Val(Sk_Bill_Dtls_Coll.Text13.Text) & ") And Party.partydistrict = (" & Val(Sk_Bill_Dtls_Coll.Text14.Text) & ") " & Sk_Tr_Where & " And Format(Transferout.Invdate,'dd/MM/yyyy') = '" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox2.Text), "dd/MM/yyyy") & "' And Transferout.Gross > Transferout.Paid"
                ' Opening balances are limited to rows typed 'Distribution' with a positive
                ' dramount. The 'O-DIST-' prefix keeps their displayed numbers apart from sale
                ' ('SALE-') and transfer ('TOUT-') numbers.
                Sk_Opnbal = "SELECT 'O-DIST-' + openingbalance.no1 AS Invno, openingbalance.date AS Invdate, openingbalance.dramount AS Gross, openingbalance.paid AS Paid, (openingbalance.dramount-openingbalance.Paid) AS Dues,Len(openingbalance.no1) As Linv,openingbalance.no1 As Invno1,'Opening' As Type,Openingbalance.Pcode As Pcode,Party.Pname As Party FROM openingbalance INNER JOIN Party On Openingbalance.Pcode = Party.Pcode Where Openingbalance.no1 Not In (" & Sk_Opnbal & ") And  openingbalance.salespersonno = (" & Val(Sk_Bill_Dtls_Coll.Text13.Text) & ") And Party.partydistrict = (" & Val(Sk_Bill_Dtls_Coll.Text14.Text) & ") And Format(openingbalance.date,'dd/MM/yyyy') = '" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox2.Text), "dd/MM/yyyy") & "' " & Sk_Opn_Where & " And openingbalance.dramount > openingbalance.Paid And openingbalance.Type = 'Distribution' And openingbalance.dramount > (0)"
            Else
                ' With no exact date, MaskEdBox1 is an inclusive upper bound. It is formatted
                ' month-first inside #...# because that date-literal syntax reads month before
                ' day.
                M = "SELECT 'SALE-' + sale.invno AS Invno, sale.invdate AS Invdate, sale.gross AS Gross, sale.paid AS Paid, (Sale.gross-Sale.Paid) AS Dues,Len(Sale.Invno) As Linv,Sale.Invno As Invno1,'Distribution' As Type,Sale.Pcode As Pcode,Party.Pname As Party FROM sale INNER JOIN Party On Sale.Pcode = Party.Pcode Where Sale.Invno Not In (" & Sk_Inv & ") And Sale.invdate <= #" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox1.Text), "MM/dd/yyyy") & "# And Sale.salespersonno = (" & Val(Sk_Bill_Dtls_Coll.Text13.Text) & ") And Party.partydistrict = (" & Val(Sk_Bill_Dtls_Coll.Text14.Text) & ") " & Sk_Invwhere & " And Sale.Gross > Sale.Paid"
                Sk_Tr = "SELECT 'TOUT-' + Transferout.invno AS Invno, Transferout.invdate AS Invdate, Transferout.gross AS Gross, Transferout.paid AS Paid, (Transferout.gross-Transferout.Paid) AS Dues,Len(Transferout.Invno) As Linv,TransferOut.Invno As Invno1,'TransferOut' As Type,Transferout.Pcode As Pcode,Party.Pname As Party FROM Transferout INNER JOIN Party On Transferout.Pcode = Party.Pcode Where Transferout.Invno Not In (" & Sk_Tr & ") And Transferout.invdate <= #" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox1.Text), "MM/dd/yyyy") & "# And Transferout.salespersonno = (" & Val(Sk_Bill_Dtls_Coll.Text13.Text) & ") And Party.partydistrict = (" & Val(Sk_Bill_Dtls_Coll.Text14.Text) & ") " & Sk_Tr_Where & " And Transferout.Gross > Transferout.Paid"
                Sk_Opnbal = "SELECT 'O-DIST-' + openingbalance.no1 AS Invno, openingbalance.date AS Invdate, openingbalance.dramount AS Gross, openingbalance.paid AS Paid, (openingbalance.dramount-openingbalance.Paid) AS Dues,Len(openingbalance.no1) As Linv,openingbalance.no1 As Invno1,'Opening' As Type,Openingbalance.Pcode As Pcode,Party.Pname As Party FROM openingbalance INNER JOIN Party On Openingbalance.Pcode = Party.Pcode Where Openingbalance.no1 Not In (" & Sk_Opnbal & ") And openingbalance.date <= #" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox1.Text), "MM/dd/yyyy") & "# And openingbalance.salespersonno = (" & Val(Sk_Bill_Dtls_Coll.Text13.Text) & ") And Party.partydistrict = (" & Val(Sk_Bill_Dtls_Coll.Text14.Text) & ") And openingbalance.dramount > openingbalance.Paid " & Sk_Opn_Where & " And openingbalance.Type = 'Distribution' And openingbalance.dramount > (0)"
            End If
        ElseIf Val(Sk_Bill_Dtls_Coll.Text13.Text) > 0 And Val(Sk_Bill_Dtls_Coll.Text14.Text) = 0 Then
            If Replace(Sk_Bill_Dtls_Coll.MaskEdBox2.Text, " ", "") <> "//" Then
                ' Same as the branch above, except the Party.partydistrict condition is dropped,
                ' since Text14 is 0.
                M = "SELECT 'SALE-' + sale.invno AS Invno, sale.invdate AS Invdate, sale.gross AS Gross, sale.paid AS Paid, (Sale.gross-Sale.Paid) AS Dues,Len(Sale.Invno) As Linv,Sale.Invno As Invno1,'Distribution' As Type,Sale.Pcode As Pcode,Party.Pname As Party FROM sale INNER JOIN Party On Sale.Pcode = Party.Pcode Where Sale.Invno Not In (" & Sk_Inv & ") And Sale.salespersonno = (" & Val(Sk_Bill_Dtls_Coll.Text13.Text) & ") And Format(Sale.Invdate,'dd/MM/yyyy') = '" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox2.Text), "dd/MM/yyyy") & "' " & Sk_Invwhere & " And Sale.Gross > Sale.Paid"
                Sk_Tr = "SELECT 'TOUT-' + Transferout.invno AS Invno, Transferout.invdate AS Invdate, Transferout.gross AS Gross, Transferout.paid AS Paid, (Transferout.gross-Transferout.Paid) AS Dues,Len(Transferout.Invno) As Linv,TransferOut.Invno As Invno1,'TransferOut' As Type,Transferout.Pcode As Pcode,Party.Pname As Party FROM Transferout INNER JOIN Party On Transferout.Pcode = Party.Pcode Where Transferout.Invno Not In (" & Sk_Tr & ") And Transferout.salespersonno = (" & Val(Sk_Bill_Dtls_Coll.Text13.Text) & ") And Format(Transferout.Invdate,'dd/MM/yyyy') = '" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox2.Text), "dd/MM/yyyy") & "' " & Sk_Tr_Where & " And Transferout.Gross > Transferout.Paid"
                Sk_Opnbal = "SELECT 'O-DIST-' + openingbalance.no1 AS Invno, openingbalance.date AS Invdate, openingbalance.dramount AS Gross, openingbalance.paid AS Paid, (openingbalance.dramount-openingbalance.Paid) AS Dues,Len(openingbalance.no1) As Linv,openingbalance.no1 As Invno1,'Opening' As Type,Openingbalance.Pcode As Pcode,Party.Pname As Party FROM openingbalance INNER JOIN Party On Openingbalance.Pcode = Party.Pcode Where Openingbalance.no1 Not In (" & Sk_Opnbal & ") And openingbalance.salespersonno = (" & Val(Sk_Bill_Dtls_Coll.Text13.Text) & ") And Format(openingbalance.date,'dd/MM/yyyy') = '" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox2.Text), "dd/MM/yyyy") & "' " & Sk_Opn_Where & " And openingbalance.dramount > openingbalance.Paid And openingbalance.Type = 'Distribution' And openingbalance.dramount > (0)"
            Else
                M = "SELECT 'SALE-' + sale.invno AS Invno, sale.invdate AS Invdate, sale.gross AS Gross, sale.paid AS Paid, (Sale.gross-Sale.Paid) AS Dues,Len(Sale.Invno) As Linv,Sale.Invno As Invno1,'Distribution' As Type,Sale.Pcode As Pcode,Party.Pname As Party FROM sale INNER JOIN Party On Sale.Pcode = Party.Pcode Where Sale.Invno Not In (" & Sk_Inv & ") And Sale.invdate <= #" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox1.Text), "MM/dd/yyyy") & "# And Sale.salespersonno = (" & Val(Sk_Bill_Dtls_Coll.Text13.Text) & ") " & Sk_Invwhere & " And Sale.Gross > Sale.Paid"
                Sk_Tr = "SELECT 'TOUT-' + Transferout.invno AS Invno, Transferout.invdate AS Invdate, Transferout.gross AS Gross, Transferout.paid AS Paid, (Transferout.gross-Transferout.Paid) AS Dues,Len(Transferout.Invno) As Linv,TransferOut.Invno As Invno1,'TransferOut' As Type,Transferout.Pcode As Pcode,Party.Pname As Party FROM Transferout INNER JOIN Party On Transferout.Pcode = Party.Pcode Where Transferout.Invno Not In (" & Sk_Tr & ") And Transferout.invdate <= #" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox1.Text), "MM/dd/yyyy") & "# And Transferout.salespersonno = (" & Val(Sk_Bill_Dtls_Coll.Text13.Text) & ") " & Sk_Tr_Where & " And Transferout.Gross > Transferout.Paid"
                Sk_Opnbal = "SELECT 'O-DIST-' + openingbalance.no1 AS Invno, openingbalance.date AS Invdate, openingbalance.dramount AS Gross, openingbalance.paid AS Paid, (openingbalance.dramount-openingbalance.Paid) AS Dues,Len(openingbalance.no1) As Linv,openingbalance.no1 As Invno1,'Opening' As Type,Openingbalance.Pcode As Pcode,Party.Pname As Party FROM openingbalance INNER JOIN Party On Openingbalance.Pcode = Party.Pcode Where Openingbalance.no1 Not In (" & Sk_Opnbal & ") And openingbalance.date <= #" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox1.Text), "MM/dd/yyyy") & "# And openingbalance.salespersonno = (" & Val(Sk_Bill_Dtls_Coll.Text13.Text) & ") And openingbalance.dramount > openingbalance.Paid And openingbalance.Type = 'Distribution' " & Sk_Opn_Where & " And openingbalance.dramount > (0)"
            End If
        ElseIf Val(Sk_Bill_Dtls_Coll.Text13.Text) = 0 And Val(Sk_Bill_Dtls_Coll.Text14.Text) > 0 Then
            If Replace(Sk_Bill_Dtls_Coll.MaskEdBox2.Text, " ", "") <> "//" Then
                ' Only the district filter applies here; salesperson is not restricted because
                ' Text13 is 0.
                M = "SELECT 'SALE-' + sale.invno AS Invno, sale.invdate AS Invdate, sale.gross AS Gross, sale.paid AS Paid, (Sale.gross-Sale.Paid) AS Dues,Len(Sale.Invno) As Linv,Sale.Invno As Invno1,'Distribution' As Type,Sale.Pcode As Pcode,Party.Pname As Party FROM sale INNER JOIN Party On Sale.Pcode = Party.Pcode Where Sale.Invno Not In (" & Sk_Inv & ") And Party.partydistrict = (" & Val(Sk_Bill_Dtls_Coll.Text14.Text) & ") And Format(Sale.Invdate,'dd/MM/yyyy') = '" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox2.Text), "dd/MM/yyyy") & "' " & Sk_Invwhere & " And Sale.Gross > Sale.Paid"
                Sk_Tr = "SELECT 'TOUT-' + Transferout.invno AS Invno, Transferout.invdate AS Invdate, Transferout.gross AS Gross, Transferout.paid AS Paid, (Transferout.gross-Transferout.Paid) AS Dues,Len(Transferout.Invno) As Linv,TransferOut.Invno As Invno1,'TransferOut' As Type,Transferout.Pcode As Pcode,Party.Pname As Party FROM Transferout INNER JOIN Party On Transferout.Pcode = Party.Pcode Where Transferout.Invno Not In (" & Sk_Tr & ") And Party.partydistrict = (" & Val(Sk_Bill_Dtls_Coll.Text14.Text) & ") " & Sk_Tr_Where & " And Format(Transferout.Invdate,'dd/MM/yyyy') = '" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox2.Text), "dd/MM/yyyy") & "' And Transferout.Gross > Transferout.Paid"
                Sk_Opnbal = "SELECT 'O-DIST-' + openingbalance.no1 AS Invno, openingbalance.date AS Invdate, openingbalance.dramount AS Gross, openingbalance.paid AS Paid, (openingbalance.dramount-openingbalance.Paid) AS Dues,Len(openingbalance.no1) As Linv,openingbalance.no1 As Invno1,'Opening' As Type,Openingbalance.Pcode As Pcode,Party.Pname As Party FROM openingbalance INNER JOIN Party On Openingbalance.Pcode = Party.Pcode Where Openingbalance.no1 Not In (" & Sk_Opnbal & ") And Party.partydistrict = (" & Val(Sk_Bill_Dtls_Coll.Text14.Text) & ") And Format(openingbalance.date,'dd/MM/yyyy') = '" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox2.Text), "dd/MM/yyyy") & "' " & Sk_Opn_Where & " And openingbalance.dramount > openingbalance.Paid And openingbalance.Type = 'Distribution' And openingbalance.dramount > (0)"
            Else
                M = "SELECT 'SALE-' + sale.invno AS Invno, sale.invdate AS Invdate, sale.gross AS Gross, sale.paid AS Paid, (Sale.gross-Sale.Paid) AS Dues,Len(Sale.Invno) As Linv,Sale.Invno As Invno1,'Distribution' As Type,Sale.Pcode As Pcode,Party.Pname As Party FROM sale INNER JOIN Party On Sale.Pcode = Party.Pcode Where Sale.Invno Not In (" & Sk_Inv & ") And Sale.invdate <= #" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox1.Text), "MM/dd/yyyy") & "# And Party.partydistrict = (" & Val(Sk_Bill_Dtls_Coll.Text14.Text) & ") " & Sk_Invwhere & " And Sale.Gross > Sale.Paid"
                Sk_Tr = "SELECT 'TOUT-' + Transferout.invno AS Invno, Transferout.invdate AS Invdate, Transferout.gross AS Gross, Transferout.paid AS Paid, (Transferout.gross-Transferout.Paid) AS Dues,Len(Transferout.Invno) As Linv,TransferOut.Invno As Invno1,'TransferOut' As Type,Transferout.Pcode As Pcode,Party.Pname As Party FROM Transferout INNER JOIN Party On Transferout.Pcode = Party.Pcode Where Transferout.Invno Not In (" & Sk_Tr & ") And Transferout.invdate <= #" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox1.Text), "MM/dd/yyyy") & "# And Party.partydistrict = (" & Val(Sk_Bill_Dtls_Coll.Text14.Text) & ") " & Sk_Tr_Where & " And Transferout.Gross > Transferout.Paid"
                Sk_Opnbal = "SELECT 'O-DIST-' + openingbalance.no1 AS Invno, openingbalance.date AS Invdate, openingbalance.dramount AS Gross, openingbalance.paid AS Paid, (openingbalance.dramount-openingbalance.Paid) AS Dues,Len(openingbalance.no1) As Linv,openingbalance.no1 As Invno1,'Opening' As Type,Openingbalance.Pcode As Pcode,Party.Pname As Party FROM openingbalance INNER JOIN Party On Openingbalance.Pcode = Party.Pcode Where Openingbalance.no1 Not In (" & Sk_Opnbal & ") And openingbalance.date <= #" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox1.Text), "MM/dd/yyyy") & "# And Party.partydistrict = (" & Val(Sk_Bill_Dtls_Coll.Text14.Text) & ") And openingbalance.dramount > openingbalance.Paid And openingbalance.Type = 'Distribution' " & Sk_Opn_Where & " And openingbalance.dramount > (0)"
            End If
        ElseIf Val(Sk_Bill_Dtls_Coll.Text13.Text) = 0 And Val(Sk_Bill_Dtls_Coll.Text14.Text) = 0 Then
            If Replace(Sk_Bill_Dtls_Coll.MaskEdBox2.Text, " ", "") <> "//" Then
                ' With neither number set, only the exclusion list, the exact day, the invoice
                ' prefix and the unpaid condition remain.
                M = "SELECT 'SALE-' + sale.invno AS Invno, sale.invdate AS Invdate, sale.gross AS Gross, sale.paid AS Paid,  (Sale.gross-Sale.Paid) AS Dues,Len(Sale.Invno) As Linv,Sale.Invno As Invno1,'Distribution' As Type, Sale.Pcode As Pcode,Party.Pname As Party  FROM sale INNER JOIN Party On Sale.Pcode = Party.Pcode  Where Sale.Invno Not In (" & Sk_Inv & ") And Format(Sale.Invdate,'dd/MM/yyyy') = '" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox2.Text), "dd/MM/yyyy") & "'  " & Sk_Invwhere & " And Sale.Gross > Sale.Paid"
                Sk_Tr = "SELECT 'TOUT-' + Transferout.invno AS Invno, Transferout.invdate AS Invdate, Transferout.gross AS Gross, Transferout.paid AS Paid, (Transferout.gross-Transferout.Paid) AS Dues,Len(Transferout.Invno) As Linv,TransferOut.Invno As Invno1,'TransferOut' As Type,Transferout.Pcode As Pcode,Party.Pname As Party FROM Transferout INNER JOIN Party On Transferout.Pcode = Party.Pcode Where Transferout.Invno Not In (" & Sk_Tr & ") And Format(Transferout.Invdate,'dd/MM/yyyy') = '" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox2.Text), "dd/MM/yyyy") & "' " & Sk_Tr_Where & " And Transferout.Gross > Transferout.Paid"
                Sk_Opnbal = "SELECT 'O-DIST-' + openingbalance.no1 AS Invno, openingbalance.date AS Invdate, openingbalance.dramount AS Gross, openingbalance.paid AS Paid, (openingbalance.dramount-openingbalance.Paid) AS Dues,Len(openingbalance.no1) As Linv,openingbalance.no1 As Invno1,'Opening' As Type,Openingbalance.Pcode As Pcode,Party.Pname As Party FROM openingbalance INNER JOIN Party On Openingbalance.Pcode = Party.Pcode Where Openingbalance.no1 Not In (" & Sk_Opnbal & ") And Format(openingbalance.date,'dd/MM/yyyy') = '" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox2.Text), "dd/MM/yyyy") & "' And openingbalance.dramount > openingbalance.Paid " & Sk_Opn_Where & " And openingbalance.Type = 'Distribution' And openingbalance.dramount > (0)"
            Else
                ' Here Sk_Invwhere is appended after the unpaid condition rather than before it.
                ' The clauses are all joined with And, so the result is the same.
                M = "SELECT 'SALE-' + sale.invno AS Invno, sale.invdate AS Invdate, sale.gross AS Gross, sale.paid AS Paid, (Sale.gross-Sale.Paid) AS Dues,Len(Sale.Invno) As Linv,Sale.Invno As Invno1,'Distribution' As Type,Sale.Pcode As Pcode,Party.Pname As Party FROM sale INNER JOIN Party On Sale.Pcode = Party.Pcode Where Sale.Invno Not In (" & Sk_Inv & ") And Sale.invdate <= #" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox1.Text), "MM/dd/yyyy") & "# And Sale.Gross > Sale.Paid " & Sk_Invwhere
                Sk_Tr = "SELECT 'TOUT-' + Transferout.invno AS Invno, Transferout.invdate AS Invdate, Transferout.gross AS Gross, Transferout.paid AS Paid, (Transferout.gross-Transferout.Paid) AS Dues,Len(Transferout.Invno) As Linv,TransferOut.Invno As Invno1,'TransferOut' As Type,Transferout.Pcode As Pcode,Party.Pname As Party FROM Transferout INNER JOIN Party On Transferout.Pcode = Party.Pcode Where Transferout.Invno Not In (" & Sk_Tr & ") And Transferout.invdate <= #" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox1.Text), "MM/dd/yyyy") & "# And Transferout.Gross > Transferout.Paid " & Sk_Tr_Where
                Sk_Opnbal = "SELECT 'O-DIST-' + openingbalance.no1 AS Invno, openingbalance.date AS Invdate, openingbalance.dramount AS Gross, openingbalance.paid AS Paid, (openingbalance.dramount-openingbalance.Paid) AS Dues,Len(openingbalance.no1) As Linv,openingbalance.no1 As Invno1,'Opening' As Type,Openingbalance.Pcode As Pcode,Party.Pname As Party FROM openingbalance INNER JOIN Party On Openingbalance.Pcode = Party.Pcode Where Openingbalance.no1 Not In (" & Sk_Opnbal & ") And Openingbalance.date <= #" & Format(CDate(Sk_Bill_Dtls_Coll.MaskEdBox1.Text), "MM/dd/yyyy") & "# And openingbalance.dramount > openingbalance.Paid And openingbalance.Type = 'Distribution' " & Sk_Opn_Where & " And openingbalance.dramount > (0)"
            End If
        End If
        ' UNION drops identical rows across the three selects. Sorting by Linv, the length of the
        ' raw number, before Invno puts invoice 9 ahead of invoice 10 on the same date; a plain
        ' text sort would put 10 first.
        Sk_Union = M & " UNION " & Sk_Tr & " UNION " & Sk_Opnbal & " Order By Invdate,linv,Invno"
        ' Cursor type 3 is ADO's static cursor, which gives a usable RecordCount on the next line.
        Sk_Rs.Open(Sk_Union, G_Con, 3)
        ' J is only used to decide whether any rows came back before the grid is touched.
        J = Sk_Rs.RecordCount
        If J > 0 Then
            Do While Not Sk_Rs.EOF
                K = 0
                ' Each recordset row is checked against every grid row, including the header, by
                ' scanning column 0. K ends as 1 if the row is already shown.
                For M1 = 0 To Sk_Bill_Dtls_Coll.MSHFlexGrid1.Rows - 1
                    ' The comparison uses the prefixed number, such as SALE-12. A sale and a
                    ' transfer that share the raw number 12 are therefore treated as different
                    ' rows.
                    If Sk_Bill_Dtls_Coll.MSHFlexGrid1.get_TextMatrix(M1, 0).ToString.Trim = Sk_Rs.Fields("Invno").Value Then
                        K = 1
                        Exit For
                    End If
                Next
                If K = 0 Then
                    ' Sk_Row is reused as the index of the new last row. For example, with Rows at
                    ' 4 the bill goes into row 4 and Rows becomes 5.
                    Sk_Row = Sk_Bill_Dtls_Coll.MSHFlexGrid1.Rows
                    Sk_Bill_Dtls_Coll.MSHFlexGrid1.Rows = Sk_Row + 1
                    Sk_Bill_Dtls_Coll.MSHFlexGrid1.set_TextMatrix(Sk_Row, 0, Sk_Rs.Fields("Invno").Value)
                    If Not IsDBNull(Sk_Rs.Fields("Invdate").Value) Then
                        ' Dates are shown as two-digit-year dd/MM/yy; a null date leaves the cell
                        ' blank.
                        Sk_Bill_Dtls_Coll.MSHFlexGrid1.set_TextMatrix(Sk_Row, 1, Format(Sk_Rs.Fields("Invdate").Value, "dd/MM/yy"))
                    Else
                        Sk_Bill_Dtls_Coll.MSHFlexGrid1.set_TextMatrix(Sk_Row, 1, "")
                    End If
                    If Not IsDBNull(Sk_Rs.Fields("Party").Value) Then
                        Sk_Bill_Dtls_Coll.MSHFlexGrid1.set_TextMatrix(Sk_Row, 2, Sk_Rs.Fields("Party").Value)
                    Else
                        Sk_Bill_Dtls_Coll.MSHFlexGrid1.set_TextMatrix(Sk_Row, 2, "")
                    End If
                    ' A null amount gives an empty ToString, and Val of that is 0, so it shows as
                    ' 0.00. The pattern gives two decimals with no thousands separator, for
                    ' example 1100 shows as 1100.00.
                    Sk_Bill_Dtls_Coll.MSHFlexGrid1.set_TextMatrix(Sk_Row, 3, Format(Val(Sk_Rs.Fields("gross").Value.ToString), "########0.00"))
                    Sk_Bill_Dtls_Coll.MSHFlexGrid1.set_TextMatrix(Sk_Row, 4, Format(Val(Sk_Rs.Fields("Paid").Value.ToString), "########0.00"))
                    Sk_Bill_Dtls_Coll.MSHFlexGrid1.set_TextMatrix(Sk_Row, 5, Format(Val(Sk_Rs.Fields("Dues").Value.ToString), "########0.00"))
                    ' Columns 6 and 7 start at 0.00 for each new bill, and column 8 starts as
                    ' CASH.
                    Sk_Bill_Dtls_Coll.MSHFlexGrid1.set_TextMatrix(Sk_Row, 6, "0.00")
                    Sk_Bill_Dtls_Coll.MSHFlexGrid1.set_TextMatrix(Sk_Row, 7, "0.00")
                    ' Column 13 gets a second copy of the outstanding amount, separate from the
                    ' Dues shown in column 5.
                    Sk_Bill_Dtls_Coll.MSHFlexGrid1.set_TextMatrix(Sk_Row, 13, Format(Val(Sk_Rs.Fields("Dues").Value.ToString), "########0.00"))
                    Sk_Bill_Dtls_Coll.MSHFlexGrid1.set_TextMatrix(Sk_Row, 8, "CASH")
                    ' The unprefixed number goes into column 15 and the type into column 16. These
                    ' are the cells read at the top of the next call to build the exclusion lists.
                    Sk_Bill_Dtls_Coll.MSHFlexGrid1.set_TextMatrix(Sk_Row, 15, Sk_Rs.Fields("Invno1").Value)
                    If Not IsDBNull(Sk_Rs.Fields("Type").Value) Then
                        Sk_Bill_Dtls_Coll.MSHFlexGrid1.set_TextMatrix(Sk_Row, 16, Sk_Rs.Fields("Type").Value)
                    Else
                        Sk_Bill_Dtls_Coll.MSHFlexGrid1.set_TextMatrix(Sk_Row, 16, "")
                    End If
                    ' Column 17 keeps the party code for the row.
                    Sk_Bill_Dtls_Coll.MSHFlexGrid1.set_TextMatrix(Sk_Row, 17, Sk_Rs.Fields("Pcode").Value)
                End If
                Sk_Rs.MoveNext()
            Loop
            ' Called only when the query returned rows, after all new bills have been added.
            SK_GetTotalBillCollection(Sk_FrmBillCollection)
        End If
        If Not Sk_Rs Is Nothing Then Sk_Rs.Close()
        ' FixedRows is set to 1 only when at least one data row exists below the header. The
        ' current cell is then placed on the first data row in column 6.
        If Sk_Bill_Dtls_Coll.MSHFlexGrid1.rows > 1 Then
            Sk_Bill_Dtls_Coll.MSHFlexGrid1.FixedRows = 1
            Sk_Bill_Dtls_Coll.MSHFlexGrid1.row = 1
            Sk_Bill_Dtls_Coll.MSHFlexGrid1.col = 6
        End If
        ' The references and locals are cleared before returning. This changes no result, since
        ' all of them are local to the function.
        Sk_Bill_Dtls_Coll = Nothing
        I = 0
        J = 0
        K = 0
        M1 = 0
        Sk_S = Nothing
        Sk_Row = 0
        Sk_Col = 0
        M = Nothing
        G = Nothing
        STRSQL = Nothing
        Sk_WHR = Nothing
        Sk_Invdte = Nothing
        Sk_Invno = Nothing
        Sk_Type = Nothing
        FRMSTR = Nothing
        Sk_Inv = Nothing
        Sk_Tr = Nothing
        Sk_Opnbal = Nothing
        Sk_Rs = Nothing
        Sk_Invwhere = Nothing
        Sk_Tr_Where = Nothing
        Sk_Opn_Where = Nothing
        Sk_Union = Nothing
        ' Ends the normal path here so that it does not run into the ERR1 label and its Resume
        ' Next.
        Exit Function
' Reached only after an error; control returns to the statement after the one that failed.
ERR1:   Resume Next
    End Function
End Module
