' Copies sale, transfer-out or packing invoices that the user picks, with their detail lines,
' optional adjustments, linked side records and credit-return lines, from the tables reached
' through con1 and P_Db1 into the database file named by P_Tdb, adjusting the Stock table through
' P_Db as each invoice is copied. The single function first derives the table names from P_Name
' and the column lists for every copy. It then queries the invoices in a date range and tax-plan
' filter, shows them in the cusParty list for the user to pick, and walks the same recordset again
' to import only the picked ones. Invoices already present in P_Db are skipped, and when P_Rtx is
' positive only lines of the listed tax plans are copied and the header totals are recomputed from
' them. Every visited invoice key is finally removed from the XXX table, and the count of imported
' invoices is returned.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Module Sk_ModImportData
    ''' <summary>
    ''' Returns the number of invoices actually copied. P_TaxPlan and P_Salesman are pasted
    ''' unchanged into SQL In (...) clauses, so they must already be comma-separated lists, with tax
    ''' plans quoted, for example '5','12'. p_Dt1 and p_Dt2 are placed between # signs as Access
    ''' date literals. P_Adj turns on adjustment copying, P_Ret turns on return copying, and a
    ''' positive P_Rtx turns on tax-plan filtering. P_AdjFld and P_StockFld are the column lists
    ''' used for the Adjustvalue and Stock copies.
    ''' </summary>
    Public Function JK_ImportSaleBySelectedSno(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Db1 As Microsoft.Office.Interop.Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByRef P_StockFld As Object, ByRef P_Ret As Boolean, ByRef P_Rtx As Object, ByRef P_TaxPlan As Object, Optional ByRef P_Salesman As Object = Nothing, Optional ByRef P_STx As Object = Nothing, Optional ByRef P_Cancel As Boolean = False) As Object
        ' Any runtime error jumps to the handler at the end, whose Resume Next continues with the
        ' statement after the failing one, so a failed query or insert does not stop the loop;
        ' only that step is skipped.
        On Error GoTo ErrorHandlerExit
        Dim I As Integer
        Dim cr As Integer
        Dim ct As Integer
        Dim J As Integer
        Dim dis As Double
        Dim TAx As Double
        Dim Amt As Double
        Dim Addd As Double
        Dim Talamt As Double
        Dim Qty As Double
        Dim Itemc As Integer
        Dim X As Integer
        Dim K As Integer
        Dim Y As Integer
        Dim strsql As String
        Dim Sno As String
        Dim Sno1 As String
        Dim GRSM As New ADODB.Recordset
        Dim RS2 As New ADODB.Recordset
        Dim GRS As New ADODB.Recordset
        Dim GRSDet As New ADODB.Recordset
        Dim Fld As String
        Dim fld_Detail As String
        Dim fld_Sizeman As String
        Dim Fld_Adjust As String
        Dim Fld_Footer As Object
        Dim AddFields As String
        Dim Stype As String
        Dim sstr As String
        Dim SstrDetail As String
        Dim SstrSizedata As String
        Dim SstrFooter As String
        Dim SstrRsDetail As Object
        Dim SstrReturn As String
        Dim SstrDetailRet As String
        Dim cr1 As Integer
        Dim sre1 As String
        Dim Sstr1 As Object
        Dim netamt1 As Double
        Dim netAmt As Double
        Dim TAxRret As Double
        Dim DisRret As Double
        Dim AddRret As Double
        Dim NitemRret As Integer
        Dim AlAmtRret As Double
        Dim I_Ret As Double
        Dim S_Ret As Double

        Dim [type] As String
        Dim Batchno As String
        Dim Pno As Integer
        Dim Str2 As String
        Dim Strr As String
        Dim StrD As String
        Dim StrDr As String
        Dim strt As String
        Dim strcr As String

        Dim I_Ct As Integer
        Dim Pcde As Integer
        Dim Sman As String
        Dim B_Str As String
        Dim W_Str As String
        Dim Ll As Integer
        Dim EDay As Integer
        Dim Ss_Ret As Integer
        Dim Subj As String
        Dim sales As Collection
        Dim J_Str As String
        Dim BL As Integer
        Dim ML As Integer
        Dim jj As Integer
        ' Missing Object arguments become empty strings so the comparisons and string building
        ' below do not meet Nothing; because the parameters are ByRef, the caller's variables are
        ' changed as well.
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
        If P_Salesman Is Nothing Then
            P_Salesman = ""
        End If
        If P_STx Is Nothing Then
            P_STx = ""
        End If
        ' P_Name selects the header table, its detail table and its credit-return table;
        ' Fld_Adjust holds the Adjustvalue Type codes for this kind of document, later compared
        ' with Val(Type).
        If P_Name = "SALE" Then
            Stype = "Sale"
            SstrReturn = "Saledetail"
            sre1 = "Salesreturndetail"
            Fld_Adjust = "'1','11'"
        End If
        If P_Name = "TRANSFEROUT" Then
            Stype = "transferout"
            SstrReturn = "TransferOutdetail"
            sre1 = "Toutreturndetail"
            Fld_Adjust = "'31','32'"
        End If
        If P_Name = "PACKING" Then
            Stype = "Pack"
            SstrReturn = "Packdetail"
            sre1 = "Packreturndetail"
            ' Packing has no adjustment codes, so adjustment copying is forced off here, and since
            ' P_Adj is ByRef the caller sees False afterwards.
            P_Adj = False
        End If
        ' The returned text is used as the column list of an INSERT ... SELECT copy. For the
        ' header, SeriesName and CSNO are named in the last argument and their values are supplied
        ' separately through AddFields for each invoice.
        Fld = Sk_TablesSameField(Stype, Stype, Con, con1, "SeriesName,CSNO")
        SstrRsDetail = Sk_TablesSameField(SstrReturn, SstrReturn, Con, con1, "")
        Sstr1 = Sk_TablesSameField(sre1, sre1, Con, con1, "")

        ' Only sales and transfer-outs have footer, Sdatadetail, size and collection-detail rows;
        ' for packing these names stay Nothing and the per-type copy blocks below are never
        ' entered.
        If P_Name = "SALE" Or P_Name = "TRANSFEROUT" Then
            SstrFooter = "Footerdetail"
            Fld_Footer = Sk_TablesSameField(SstrFooter, SstrFooter, Con, con1, "")
            SstrDetailRet = "Sdatadetail"
            SstrDetail = Sk_TablesSameField(SstrDetailRet, SstrDetailRet, Con, con1, "")
            SstrSizedata = "Sizedata"
            fld_Sizeman = Sk_TablesSameField(SstrSizedata, SstrSizedata, Con, con1, "")
            sstr = "RsCollectionDetail"
            fld_Detail = Sk_TablesSameField(sstr, sstr, Con, con1, "")
        End If
        ' There are four query shapes. A positive Val(P_STx) with a non-blank P_Salesman adds a
        ' salesperson filter, and a positive P_Rtx reads only Invno, Pcode and Invdate instead of
        ' every header column. The INNER JOIN with the detail table, plus Distinct, lists each
        ' invoice once, and only if at least one of its detail lines has a tax plan in P_TaxPlan.
        If Val(P_STx) > 0 And P_Salesman.ToString.Trim <> "" Then
            If P_Rtx > 0 Then
                strsql = "Select Distinct " & Stype & ".Invno As Invno," & Stype & ".Pcode As Pcode ," & Stype & ".Invdate as Invdate From " & Stype & " INNER JOIN " & SstrReturn & " On " & Stype & ".Invno = " & SstrReturn & ".Invno Where " & Stype & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & SstrReturn & ".Taxper)) In (" & P_TaxPlan & ") And " & Stype & ".Salespersonno In (" & P_Salesman & ")"
                GRS.Open(strsql, con1, ADODB.CursorTypeEnum.adOpenStatic)
            Else
                strsql = "Select Distinct " & Stype & ".* From " & Stype & " INNER JOIN " & SstrReturn & " On " & Stype & ".Invno = " & SstrReturn & ".Invno Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & SstrReturn & ".Taxper)) In (" & P_TaxPlan & ") And " & Stype & ".Salespersonno In (" & P_Salesman & ")"
                GRS.Open(strsql, con1, ADODB.CursorTypeEnum.adOpenStatic)
            End If
        Else
            If P_Rtx > 0 Then
                strsql = "Select Distinct " & Stype & ".Invno As Invno," & Stype & ".Pcode As Pcode ," & Stype & ".invdate as Invdate From " & Stype & " INNER JOIN " & SstrReturn & " On " & Stype & ".Invno = " & SstrReturn & ".Invno Where " & Stype & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & SstrReturn & ".Taxper)) In (" & P_TaxPlan & ")"
                GRS.Open(strsql, con1, ADODB.CursorTypeEnum.adOpenStatic)
            Else
                strsql = "Select Distinct " & Stype & ".* From " & Stype & " INNER JOIN " & SstrReturn & " On " & Stype & ".Invno = " & SstrReturn & ".Invno  Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & SstrReturn & ".Taxper)) In (" & P_TaxPlan & ")"
                GRS.Open(strsql, con1, ADODB.CursorTypeEnum.adOpenStatic)
            End If
        End If
        ' A static cursor is used so RecordCount holds the real number of rows and the recordset
        ' can be rewound with MoveFirst for the later passes.
        Itemc = GRS.RecordCount
        sales = New Collection
        If Itemc > 0 Then
            ' The first pass fills List1 with one line per invoice, in recordset order: number,
            ' date and party name separated by four spaces. The party name is looked up through
            ' SK_CodeStr from the Pcode.
            With cusParty
                .List1.Items.Clear()
                .List1.ColumnWidth = 750
                GRS.MoveFirst()
                Do While Not GRS.EOF
                    .List1.Items.Add(GRS.Fields("Invno").Value & "    " & GRS.Fields("Invdate").Value & "    " & SK_CodeStr("pname", "pcode", GRS.Fields("Pcode").Value, "party", con1))
                    GRS.MoveNext()
                Loop
                ' Rewinds so the selection pass below starts again at the first record.
                GRS.MoveFirst()
                .List1.SelectionMode = SelectionMode.MultiExtended
                .List2.Visible = False
                .List3.Visible = False
                .List4.Visible = False
                .Label2.Visible = False
                .Text1.Visible = False
                .Check1.Visible = False
                ' ShowDialog is modal, so execution waits here until the user closes the picker;
                ' List1 allows several lines to be selected at once.
                .ShowDialog()

                ' The second pass walks the list index and the recordset in step, relying on both
                ' having the same order. A selected line whose text equals the text rebuilt from
                ' the current record adds that invoice number to sales.
                For jj = 0 To .List1.Items.Count - 1
                    If .List1.GetSelected(jj) = True And .List1.Items(jj) = GRS.Fields("Invno").Value & "    " & GRS.Fields("Invdate").Value & "    " & SK_CodeStr("pname", "pcode", GRS.Fields("Pcode").Value, "party", con1) Then
                        sales.Add(GRS.Fields("Invno").Value)
                    Else
                    End If
                    GRS.MoveNext()
                Next
                GRS.MoveFirst()
            End With
            Ss_Ret = Itemc + 2
            Ll = 1
            strt = "Date Wise Import From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")
            W_Str = ""
            ' The third pass visits every invoice in the query result, but only those found in
            ' sales are imported.
            Do While Not GRS.EOF
                Sno = GRS.Fields("Invno").Value
                BL = 0
                ' Linear search through the picked invoice numbers; BL is set to 5 as the found
                ' marker.
                For ML = 1 To sales.Count
                    If Sno = sales.Item(ML) Then
                        BL = 5
                        Exit For
                    End If
                Next
                ' Doubling single quotes lets the invoice number sit inside the quoted SQL
                ' literals below. The trimmed form is compared with Ltrim(Rtrim(...)) so padded
                ' stored values still match.
                Sno = Replace(Sno, "'", "''")
                If BL = 0 Then
                Else
                    ' billseriessize gives the length of the series prefix plus one. With a value
                    ' of 3 and invoice AB123, Mid takes the first 2 characters as SeriesName AB,
                    ' and Val of the rest from position 3 gives CSNO 123. A purely numeric invoice
                    ' number uses Sno1 as the series and its own value as CSNO.
                    EDay = GetParameterDataTable("billseriessize", False, 0)
                    If Not IsNumeric(Sno) Then
                        AddFields = "'" & Replace(Mid(CStr(GRS.Fields("Invno").Value), 1, EDay - 1), "'", "''") & "' As SeriesName , '" & Val(Mid(CStr(GRS.Fields("Invno").Value), EDay)) & "' As CSNO"
                    Else
                        AddFields = "'" & Sno1 & "' As SeriesName , '" & Val(Sno) & "' As CSNO"
                    End If
                    ' The update changes nothing and is run only so RecordsAffected shows whether
                    ' the invoice already exists in P_Db. A non-zero count skips the whole import
                    ' for that invoice, so repeating the run does not duplicate it.
                    P_Db.Execute("Update " & Stype & " Set Invno = Invno Where Ltrim(Rtrim(Invno)) = '" & Sno.Trim & "'")
                    cr1 = P_Db.RecordsAffected
                    If cr1 = 0 Then

                        ' The party code and the salesperson code are each passed to
                        ' Sk_CheckExportParty only when positive, before any invoice rows are
                        ' copied.
                        cr = CType(GRS.Fields("Pcode").Value, Integer)
                        If Val(cr) > 0 Then
                            Sk_CheckExportParty(cr, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        cr = CType(GRS.Fields("Salespersonno").Value, Integer)
                        If Val(cr) > 0 Then
                            Sk_CheckExportParty(cr, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If

                        ' Collects the product number and tax plan of each detail line, restricted
                        ' to the chosen plans when P_Rtx is positive. Each referenced product and
                        ' tax plan is then passed to its Sk_CheckExport helper ahead of the detail
                        ' copy.
                        If P_Rtx > 0 Then
                            strsql = "Select " & SstrReturn & ".Pno1 As Pno1," & SstrReturn & ".Taxper As Taxper From " & Stype & " INNER JOIN " & SstrReturn & " On " & Stype & ".Invno = " & SstrReturn & ".Invno Where Ltrim(Rtrim(" & Stype & ".Invno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(" & SstrReturn & ".Taxper)) In (" & P_TaxPlan & ")"
                            RS2.Open(strsql, con1, ADODB.CursorTypeEnum.adOpenStatic)
                        Else
                            strsql = "Select " & SstrReturn & ".* From " & Stype & " INNER JOIN " & SstrReturn & " On " & Stype & ".Invno = " & SstrReturn & ".Invno Where Ltrim(Rtrim(" & Stype & ".Invno)) = '" & Sno.Trim & "'"
                            RS2.Open(strsql, con1, ADODB.CursorTypeEnum.adOpenStatic)
                        End If
                        ct = RS2.RecordCount
                        If ct > 0 Then
                            Do While Not RS2.EOF
                                Pcde = CType(RS2.Fields("Pno1").Value, Integer)
                                Sman = RS2.Fields("Taxper").Value
                                If Val(Pcde) > 0 Then
                                    Sk_CheckExportProduct(Pcde, P_Db, P_Db1, Con, con1, P_Tdb)
                                End If
                                If Sman.Trim <> "" Then
                                    Sk_CheckExportTaxPlan(Sman, P_Db, P_Db1, Con, con1, P_Tdb)
                                End If
                                RS2.MoveNext()
                            Loop
                        End If
                        ' RS2 is reused for each following query, and an ADO recordset must be
                        ' closed before it can be opened again.
                        If (Not RS2 Is Nothing) Then RS2.Close()

                        ' INSERT ... In 'file' SELECT writes into the database file named by P_Tdb
                        ' while reading from the database behind P_Db1. With a positive P_Rtx,
                        ' only detail lines of the listed tax plans are copied and adjustments are
                        ' not copied. Otherwise all lines are copied, and when P_Adj is True so
                        ' are the Adjustvalue rows whose Fromno is this invoice and whose Type is
                        ' in Fld_Adjust.
                        If P_Rtx > 0 Then
                            P_Db1.Execute("INSERT Into " & Stype & " In '" & P_Tdb & "' Select " & Fld & "," & AddFields & " From " & Stype & " Where Ltrim(Rtrim(Invno)) = '" & Sno.Trim & "'")
                            P_Db1.Execute("INSERT Into " & SstrReturn & " In '" & P_Tdb & "' Select " & SstrRsDetail & " From " & SstrReturn & " Where Ltrim(Rtrim(Invno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(Taxper)) In (" & P_TaxPlan & ")")
                        Else
                            P_Db1.Execute("INSERT Into " & Stype & " In '" & P_Tdb & "' Select " & Fld & "," & AddFields & " From " & Stype & " Where Ltrim(Rtrim(Invno)) = '" & Sno.Trim & "'")
                            P_Db1.Execute("INSERT Into " & SstrReturn & " In '" & P_Tdb & "' Select " & SstrRsDetail & " From " & SstrReturn & " Where Ltrim(Rtrim(Invno)) = '" & Sno.Trim & "'")
                            If P_Adj = True Then
                                P_Db1.Execute("INSERT Into Adjustvalue In '" & P_Tdb & "' Select " & P_AdjFld & " From Adjustvalue Where Ltrim(Rtrim(Fromno)) = '" & Sno.Trim & "' And Val(Type) In (" & Fld_Adjust & ")")
                            End If
                        End If
                        ' Side tables tag their rows with the document kind, SALE for sales and
                        ' TOUT for transfer-outs, each keyed by its own column (Sno, rno, mno or
                        ' Invno). A table whose column list came back blank is skipped.
                        If P_Name = "SALE" Then
                            If SstrDetail.Trim <> "" Then
                                P_Db1.Execute("INSERT Into " & SstrDetailRet & " In '" & P_Tdb & "' Select " & SstrDetail & " From " & SstrDetailRet & " Where Ltrim(Rtrim(Sno)) = '" & Sno.Trim & "' And Stype = 'SALE'")
                            End If
                            If fld_Sizeman.Trim <> "" Then
                                P_Db1.Execute("INSERT Into " & SstrSizedata & " In '" & P_Tdb & "' Select " & fld_Sizeman & " From " & SstrSizedata & " Where Ltrim(Rtrim(rno)) = '" & Sno.Trim & "' And recordof = 'SALE'")
                            End If
                            If Fld_Footer.trim <> "" Then
                                P_Db1.Execute("INSERT Into " & SstrFooter & " In '" & P_Tdb & "' Select " & Fld_Footer & " From " & SstrFooter & " Where Ltrim(Rtrim(mno)) = '" & Sno.Trim & "' And Type = 'SALE'")
                            End If
                            If fld_Detail.Trim <> "" Then
                                P_Db1.Execute("INSERT Into " & sstr & " In '" & P_Tdb & "' Select " & fld_Detail & " From " & sstr & " Where Ltrim(Rtrim(Invno)) = '" & Sno.Trim & "' And Invtype = 'SALE'")
                            End If
                        ElseIf P_Name = "TRANSFEROUT" Then
                            If SstrDetail.Trim <> "" Then
                                P_Db1.Execute("INSERT Into " & SstrDetailRet & " In '" & P_Tdb & "' Select " & SstrDetail & " From " & SstrDetailRet & " Where Ltrim(Rtrim(Sno)) = '" & Sno.Trim & "' And Stype = 'TOUT'")
                            End If
                            If fld_Sizeman.Trim <> "" Then
                                P_Db1.Execute("INSERT Into " & SstrSizedata & " In '" & P_Tdb & "' Select " & fld_Sizeman & " From " & SstrSizedata & " Where Ltrim(Rtrim(rno)) = '" & Sno.Trim & "' And recordof = 'TOUT'")
                            End If
                            If Fld_Footer.trim <> "" Then
                                P_Db1.Execute("INSERT Into " & SstrFooter & " In '" & P_Tdb & "' Select " & Fld_Footer & " From " & SstrFooter & " Where Ltrim(Rtrim(mno)) = '" & Sno.Trim & "' And Type = 'TOUT'")
                            End If
                            If fld_Detail.Trim <> "" Then
                                P_Db1.Execute("INSERT Into " & sstr & " In '" & P_Tdb & "' Select " & fld_Detail & " From " & sstr & " Where Ltrim(Rtrim(Invno)) = '" & Sno.Trim & "' And Invtype = 'TOUT'")
                            End If
                        End If
                        ' B_Str collects every imported invoice as a quoted, comma-separated list,
                        ' for example 'A1','A2', ready for an In clause.
                        If B_Str = "" Then
                            B_Str = "'" & Sno & "'"
                        Else
                            B_Str = B_Str & ",'" & Sno & "'"
                        End If
                        ' Stock out: detail lines are grouped by product and batch, and their
                        ' quantity, free quantity and replacement quantity are summed. A product
                        ' and batch sold on three lines therefore causes a single stock change.
                        If P_Rtx > 0 Then
                            Strr = "Select " & SstrReturn & ".Pno1 As Pno1 ," & SstrReturn & ".Batchno As Batchno,Sum(" & SstrReturn & ".Quantity + " & SstrReturn & ".freequantity + " & SstrReturn & ".repqty) As Qty From " & SstrReturn & " Where Ltrim(Rtrim(" & SstrReturn & ".Invno)) = '" & LTrim(RTrim(Sno)) & "' And Ltrim(Rtrim(" & SstrReturn & ".Taxper)) In (" & P_TaxPlan & ") Group By " & SstrReturn & ".Pno1 ," & SstrReturn & ".Batchno"
                            RS2.Open(Strr, con1, ADODB.CursorTypeEnum.adOpenStatic)
                        Else
                            Strr = "Select " & SstrReturn & ".Pno1 As Pno1 ," & SstrReturn & ".Batchno As Batchno,Sum(" & SstrReturn & ".Quantity + " & SstrReturn & ".freequantity + " & SstrReturn & ".repqty) As Qty From " & SstrReturn & " Where Ltrim(Rtrim(" & SstrReturn & ".Invno)) = '" & Sno.Trim & "' Group By " & SstrReturn & ".Pno1 ," & SstrReturn & ".Batchno"
                            RS2.Open(Strr, con1, ADODB.CursorTypeEnum.adOpenStatic)
                        End If
                        ' Itemc is reused here for the line count; the outer count was only needed
                        ' before the picker and import loop started.
                        Itemc = RS2.RecordCount
                        If Itemc > 0 Then
                            J = 0
                            Do While Not RS2.EOF
                                ' Null or blank product, batch and quantity values fall back to 0,
                                ' an empty batch and 0, so the Stock statements below still run
                                ' with those values.
                                If Not IsDBNull(RS2.Fields("Pno1").Value) Then
                                    If RS2.Fields("Pno1").Value.ToString <> "" Then
                                        Pno = CType(RS2.Fields("Pno1").Value, Integer)
                                    Else
                                        Pno = 0
                                    End If
                                Else
                                    Pno = 0
                                End If

                                If Not IsDBNull(RS2.Fields("Batchno").Value) Then
                                    If RS2.Fields("Batchno").Value.ToString <> "" Then
                                        Batchno = Replace(CType(RS2.Fields("Batchno").Value, String), "'", "''")
                                    Else
                                        Batchno = ""
                                    End If
                                Else
                                    Batchno = ""
                                End If

                                If Not IsDBNull(RS2.Fields("Qty").Value) Then
                                    If RS2.Fields("Qty").Value.ToString <> "" Then
                                        Qty = CType(RS2.Fields("Qty").Value, Double)
                                    Else
                                        Qty = 0
                                    End If
                                Else
                                    Qty = 0
                                End If
                                ' The summed quantity is taken off the matching Stock row in P_Db;
                                ' for example 10 sold plus 2 free plus 0 replaced reduces a stock
                                ' of 50 to 38. Batch numbers are compared after trimming.
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(Qty) & " ) Where Val(Stock.Pno1) = '" & Pno & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Batchno.Trim & "'")
                                K = P_Db.RecordsAffected
                                ' When no Stock row matched, a new row is copied into the P_Tdb
                                ' file from the first source Stock row for that product and batch,
                                ' with the quantity set to the negated sum. A sale of 12 from a
                                ' batch not yet stocked therefore leaves -12. P_StockFld supplies
                                ' the remaining columns.
                                If Val(K) = 0 Then
                                    Qty = -Val(Qty)
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Qty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Pno & "' And Ltrim(Rtrim(Batchno)) = '" & Batchno.Trim & "'")
                                End If
                                RS2.MoveNext()
                            Loop
                        End If
                        If (Not RS2 Is Nothing) Then RS2.Close()

                        ' With tax-plan filtering, the copied header still carries the totals of
                        ' the whole invoice. Item count, value (quantity times rate), tax and
                        ' discount are therefore recomputed from the filtered lines only.
                        If P_Rtx > 0 Then
                            Str2 = "Select count(" & SstrReturn & ".Pno1) As Nitem ,Sum(" & SstrReturn & ".Quantity * " & SstrReturn & ".rate) As Total,Sum(" & SstrReturn & ".Tax) As Tax,Sum(" & SstrReturn & ".discount) As dis From " & SstrReturn & " Where Ltrim(Rtrim(" & SstrReturn & ".Invno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(" & SstrReturn & ".Taxper)) In (" & P_TaxPlan & ")"
                            RS2.Open(Str2, con1, ADODB.CursorTypeEnum.adOpenStatic)
                            Y = RS2.RecordCount
                            If Y > 0 Then
                                If Not IsDBNull(RS2.Fields("Nitem").Value) Then
                                    If RS2.Fields("Nitem").Value.ToString <> "" Then
                                        X = CType(RS2.Fields("Nitem").Value, Integer)
                                    Else
                                        X = 0
                                    End If
                                Else
                                    X = 0
                                End If
                                If Not IsDBNull(RS2.Fields("Total").Value) Then
                                    If RS2.Fields("Total").Value.ToString <> "" Then
                                        ' Format rounds to two decimals and returns text, which is
                                        ' converted back to Double on assignment under Option
                                        ' Strict Off.
                                        netAmt = Format(Val(RS2.Fields("Total").Value.ToString), "########0.00")
                                    Else
                                        netAmt = 0
                                    End If
                                Else
                                    netAmt = 0
                                End If
                                If Not IsDBNull(RS2.Fields("Tax").Value) Then
                                    If RS2.Fields("Tax").Value.ToString <> "" Then
                                        TAx = Format(Val(RS2.Fields("Tax").Value.ToString), "########0.00")
                                    Else
                                        TAx = 0
                                    End If
                                Else
                                    TAx = 0
                                End If
                                If Not IsDBNull(RS2.Fields("Dis").Value) Then
                                    If RS2.Fields("Dis").Value.ToString <> "" Then
                                        dis = Format(Val(RS2.Fields("Dis").Value.ToString), "########0.00")
                                    Else
                                        dis = 0
                                    End If
                                Else
                                    dis = 0
                                End If

                                ' Rounding of the bill total: Fix truncates, then adding 0.5 and
                                ' comparing decides the direction. A total of 123.40 gives 123.5,
                                ' which is above it, so the gross becomes 123. A total of 123.70
                                ' gives 123.5, which is below it, so the gross becomes 124.
                                ' Exactly 123.50 is kept. Addd is gross minus total, here -0.40 or
                                ' 0.30.
                                Talamt = Val(netAmt) + Val(TAx) - Val(dis)
                                AlAmtRret = Fix(Val(Talamt))
                                AlAmtRret = AlAmtRret + 0.5
                                If Val(AlAmtRret) > Val(Talamt) Then
                                    AlAmtRret = AlAmtRret - 0.5
                                ElseIf Val(AlAmtRret) < Val(Talamt) Then
                                    AlAmtRret = AlAmtRret + 0.5
                                End If
                                J = 5
                                Addd = Val(AlAmtRret) - Val(Talamt)
                                Addd = Format(Val(Addd), "########0.00")
                                ' Writes the recomputed totals onto the header in P_Db and clears
                                ' the paid amount, cash discount and freight. Roundedoff stores
                                ' the rounding difference and Gross the rounded amount.
                                P_Db.Execute("UPDATE " & Stype & " SET " & Stype & ".noitem = " & Val(X) & ", " & Stype & ".Total = " & Val(netAmt) & ", " & Stype & ".ProdwiseTax = " & Val(TAx) & ", " & Stype & ".Prodwisediscount = " & Val(dis) & ", " & Stype & ".Paid = 0, " & Stype & ".Cashdiscounton = 0, " & Stype & ".Cashdiscountper = 0, " & Stype & ".Cashdiscount = 0, " & Stype & ".Frieght = 0, " & Stype & ".Roundedoff = " & Val(Addd) & ", " & Stype & ".Gross = " & Val(AlAmtRret) & " Where Ltrim(Rtrim(" & Stype & ".Invno)) = '" & Sno.Trim & "'")
                            End If
                            If (Not RS2 Is Nothing) Then RS2.Close()
                        End If

                        ' Credit returns are found through Creditno equal to the invoice number.
                        ' They are copied, filtered by Taxtype when P_Rtx is positive, and their
                        ' products and tax plans pass through the same Sk_CheckExport helpers.
                        If P_Ret = True Then
                            If P_Rtx > 0 Then
                                P_Db1.Execute("INSERT Into " & sre1 & " In '" & P_Tdb & "' Select " & Sstr1 & " From [" & sre1 & "] Where Ltrim(Rtrim(Creditno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")")
                                ' Distinct keeps each product and tax type pair once, so the
                                ' helpers run once per pair rather than once per return line.
                                RS2.Open("Select Distinct " & sre1 & ".Pno1 As Pno1," & sre1 & ".Taxtype As Taxtype From " & Stype & " INNER JOIN " & sre1 & " On " & Stype & ".Invno = " & sre1 & ".Creditno Where Ltrim(Rtrim(" & Stype & ".Invno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(" & sre1 & ".Taxtype)) In (" & P_TaxPlan & ")", con1, ADODB.CursorTypeEnum.adOpenStatic)
                            Else
                                P_Db1.Execute("INSERT Into " & sre1 & " In '" & P_Tdb & "' Select " & Sstr1 & " From [" & sre1 & "] Where Ltrim(Rtrim(Creditno)) = '" & Sno.Trim & "'")
                                strcr = "Select " & sre1 & ".* From " & Stype & " INNER JOIN " & sre1 & " On " & Stype & ".Invno = " & sre1 & ".Creditno Where Ltrim(Rtrim(" & Stype & ".Invno)) = '" & Sno.Trim & "'"
                                RS2.Open(strcr, con1, ADODB.CursorTypeEnum.adOpenStatic)
                            End If
                            ct = RS2.RecordCount
                            If ct > 0 Then
                                Do While Not RS2.EOF
                                    Pcde = CType(RS2.Fields("Pno1").Value, Integer)
                                    Sman = CType(RS2.Fields("Taxtype").Value, String)
                                    If Val(Pcde) > 0 Then
                                        Sk_CheckExportProduct(Pcde, P_Db, P_Db1, Con, con1, P_Tdb)
                                    End If
                                    If Sman.Trim <> "" Then
                                        Sk_CheckExportTaxPlan(Sman, P_Db, P_Db1, Con, con1, P_Tdb)
                                    End If
                                    RS2.MoveNext()
                                Loop
                            End If
                            If (Not RS2 Is Nothing) Then RS2.Close()
                            ' Returned quantities are grouped by product, batch and Status,
                            ' summing quantity and free quantity, because Status decides whether
                            ' the goods go back into stock.
                            If P_Rtx > 0 Then
                                StrD = "Select " & sre1 & ".Pno1 As Pno1 ," & sre1 & ".Batchno As Batchno," & sre1 & ".Status As Status,Sum(" & sre1 & ".Quantity + " & sre1 & ".quantityfree) As Qty From " & sre1 & " Where Ltrim(Rtrim(" & sre1 & ".Creditno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(" & sre1 & ".Taxtype)) In (" & P_TaxPlan & ") Group By " & sre1 & ".Pno1," & sre1 & ".Batchno," & sre1 & ".Status"
                                RS2.Open(StrD, con1, ADODB.CursorTypeEnum.adOpenStatic)
                            Else
                                StrDr = "Select " & sre1 & ".Pno1 As Pno1 ," & sre1 & ".Batchno As Batchno," & sre1 & ".Status As Status,Sum(" & sre1 & ".Quantity + " & sre1 & ".quantityfree) As Qty From " & sre1 & " Where Ltrim(Rtrim(" & sre1 & ".Creditno)) = '" & Sno.Trim & "' Group By " & sre1 & ".Pno1," & sre1 & ".Batchno," & sre1 & ".Status"
                                RS2.Open(StrDr, con1, ADODB.CursorTypeEnum.adOpenStatic)
                            End If
                            Itemc = RS2.RecordCount
                            If Itemc > 0 Then
                                Do While Not RS2.EOF
                                    If Not IsDBNull(RS2.Fields("Pno1").Value) Then
                                        If RS2.Fields("Pno1").Value.ToString <> "" Then
                                            Pno = CType(RS2.Fields("Pno1").Value, Integer)
                                        Else
                                            Pno = 0
                                        End If
                                    Else
                                        Pno = 0
                                    End If

                                    If Not IsDBNull(RS2.Fields("Batchno").Value) Then
                                        If RS2.Fields("Batchno").Value.ToString <> "" Then
                                            Batchno = Replace(CType(RS2.Fields("Batchno").Value, String), "'", "''")
                                        Else
                                            Batchno = ""
                                        End If
                                    Else
                                        Batchno = ""
                                    End If

                                    If Not IsDBNull(RS2.Fields("Qty").Value) Then
                                        If RS2.Fields("Qty").Value.ToString <> "" Then
                                            Qty = CType(RS2.Fields("Qty").Value, Double)
                                        Else
                                            Qty = 0
                                        End If
                                    Else
                                        Qty = 0
                                    End If

                                    If Not IsDBNull(RS2.Fields("Status").Value) Then
                                        If RS2.Fields("Status").Value.ToString <> "" Then
                                            [type] = CType(RS2.Fields("Status").Value, String)
                                        Else
                                            [type] = ""
                                        End If
                                    Else
                                        [type] = ""
                                    End If

                                    ' Status F adds the returned quantity back to the Stock row.
                                    ' When no row matched, a new row with that positive quantity
                                    ' is copied into the P_Tdb file.
                                    If [type] = "F" Then
                                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(Qty) & " ) Where Val(Stock.Pno1) = '" & Pno & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Batchno.Trim & "'")
                                        K = P_Db.RecordsAffected
                                        If Val(K) = 0 Then
                                            P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Qty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Pno & "' And Ltrim(Rtrim(Batchno)) = '" & Batchno.Trim & "'")
                                        End If
                                    Else
                                        ' Any other status leaves the quantity unchanged. The
                                        ' no-op update only tests whether a Stock row exists, and
                                        ' a missing one is created in the P_Tdb file with quantity
                                        ' 0.
                                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & Pno & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Batchno.Trim & "'")
                                        K = P_Db.RecordsAffected
                                        If Val(K) = 0 Then
                                            Qty = 0
                                            P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Qty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Pno & "' And Ltrim(Rtrim(Batchno)) = '" & Batchno.Trim & "'")
                                        End If
                                    End If
                                    RS2.MoveNext()
                                Loop
                            End If
                            If (Not RS2 Is Nothing) Then RS2.Close()

                            ' Return totals are recomputed for the filtered lines from rate1 and
                            ' taxamount in the return table, then rounded with the same half-step
                            ' rule used for the sale.
                            If P_Rtx > 0 Then
                                Str2 = "SELECT Count(" & sre1 & ".pno1) AS Nitem, Sum(" & sre1 & ".quantity * " & sre1 & ".rate1) AS Total, Sum(" & sre1 & ".taxamount) AS Tax, Sum(" & sre1 & ".discount) AS Dis FROM " & sre1 & " Where Ltrim(Rtrim(" & sre1 & ".Creditno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(" & sre1 & ".Taxtype)) In (" & P_TaxPlan & ")"
                                RS2.Open(Str2, con1, ADODB.CursorTypeEnum.adOpenStatic)
                                Y = RS2.RecordCount
                                If Y > 0 Then
                                    If Not IsDBNull(RS2.Fields("Nitem").Value) Then
                                        If RS2.Fields("Nitem").Value.ToString <> "" Then
                                            NitemRret = CType(RS2.Fields("Nitem").Value, Integer)
                                        Else
                                            NitemRret = 0
                                        End If
                                    Else
                                        NitemRret = 0
                                    End If

                                    If Not IsDBNull(RS2.Fields("Total").Value) Then
                                        If RS2.Fields("Total").Value.ToString <> "" Then
                                            netamt1 = Format(Val(RS2.Fields("Total").Value.ToString), "########0.00")
                                        Else
                                            netamt1 = 0
                                        End If
                                    Else
                                        netamt1 = 0
                                    End If

                                    If Not IsDBNull(RS2.Fields("Tax").Value) Then
                                        If RS2.Fields("Tax").Value.ToString <> "" Then
                                            TAxRret = Format(Val(RS2.Fields("Tax").Value.ToString), "########0.00")
                                        Else
                                            TAxRret = 0
                                        End If
                                    Else
                                        TAxRret = 0
                                    End If

                                    If Not IsDBNull(RS2.Fields("Dis").Value) Then
                                        If RS2.Fields("Dis").Value.ToString <> "" Then
                                            DisRret = Format(Val(RS2.Fields("Dis").Value.ToString), "########0.00")
                                        Else
                                            DisRret = 0
                                        End If
                                    Else
                                        DisRret = 0
                                    End If
                                    ' Worked case: a return value of 200 plus tax of 10.30 gives
                                    ' 210.30, which rounds to S_Ret 210 with AddRret -0.30, and
                                    ' I_Ret becomes -210. A sale total of 1000.40 then leaves
                                    ' Talamt 790.40, which rounds to gross 790 with Roundedoff
                                    ' -0.40. netAmt, TAx and dis are the sale figures computed in
                                    ' the block above.
                                    Amt = Val(netamt1) + Val(TAxRret) - Val(DisRret)
                                    S_Ret = Fix(Val(Amt))
                                    S_Ret = S_Ret + 0.5
                                    If Val(S_Ret) > Val(Amt) Then
                                        S_Ret = S_Ret - 0.5
                                    ElseIf Val(S_Ret) < Val(Amt) Then
                                        S_Ret = S_Ret + 0.5
                                    End If

                                    AddRret = Val(S_Ret) - Val(Amt)
                                    AddRret = Format(Val(AddRret), "########0.00")
                                    I_Ret = -Val(S_Ret)

                                    ' The net bill subtracts the rounded return amount, not the
                                    ' unrounded one, before being rounded again.
                                    Talamt = Val(netAmt) + Val(TAx) - Val(dis) - Val(S_Ret)
                                    AlAmtRret = Fix(Val(Talamt))
                                    AlAmtRret = AlAmtRret + 0.5
                                    If Val(AlAmtRret) > Val(Talamt) Then
                                        AlAmtRret = AlAmtRret - 0.5
                                    ElseIf Val(AlAmtRret) < Val(Talamt) Then
                                        AlAmtRret = AlAmtRret + 0.5
                                    End If

                                    Addd = Val(AlAmtRret) - Val(Talamt)
                                    Addd = Format(Val(Addd), "########0.00")
                                    ' The return figures go into the C columns, the negated return
                                    ' gross goes into frieght, and the net rounded total and its
                                    ' rounding go into gross and roundedoff; both kinds of
                                    ' document write the same columns.
                                    If P_Name = "TRANSFEROUT" Then
                                        P_Db.Execute("UPDATE " & Stype & " SET " & Stype & ".Cnoofitem = " & Val(NitemRret) & ", " & Stype & ".Camount =" & Val(netamt1) & ", " & Stype & ".Cprodtax = " & Val(TAxRret) & ", " & Stype & ".Cproddiscount = " & Val(DisRret) & ", " & Stype & ".frieght = " & Val(I_Ret) & ", " & Stype & ".Croundedoff = " & Val(AddRret) & ", " & Stype & ".Cgross = " & Val(S_Ret) & ", " & Stype & ".roundedoff = " & Val(Addd) & ", " & Stype & ".gross = " & Val(AlAmtRret) & " Where Ltrim(Rtrim(" & Stype & ".Invno)) = '" & Sno.Trim & "'")
                                    Else
                                        P_Db.Execute("UPDATE " & Stype & " SET " & Stype & ".Cnoofitem = " & Val(NitemRret) & ", " & Stype & ".Camount =" & Val(netamt1) & ", " & Stype & ".Cprodtax = " & Val(TAxRret) & ", " & Stype & ".Cproddiscount = " & Val(DisRret) & ", " & Stype & ".frieght = " & Val(I_Ret) & ", " & Stype & ".Croundedoff = " & Val(AddRret) & ", " & Stype & ".Cgross = " & Val(S_Ret) & ", " & Stype & ".roundedoff = " & Val(Addd) & ", " & Stype & ".gross = " & Val(AlAmtRret) & " Where Ltrim(Rtrim(" & Stype & ".Invno)) = '" & Sno.Trim & "'")
                                    End If

                                End If
                                If (Not RS2 Is Nothing) Then RS2.Close()
                            End If
                        End If
                        I = I + 1
                    End If

                    Subj = P_Name & " : " & GRS.Fields("Invno").Value

                    ' When I_Ct is positive, the invoices in B_Str are reversed in P_Db. Sold
                    ' quantities are added back to Stock, returned quantities are taken off again,
                    ' and the header, detail, adjustment, return and side rows are deleted. The
                    ' XXX row for the current invoice is then removed, and the function exits
                    ' without setting a return value.
                    If Val(I_Ct) > 0 Then
                        If B_Str.Trim <> "" Then
                            ' Joins header, detail and Stock on product and batch, so each detail
                            ' line adds its quantity, free quantity and replacement quantity back
                            ' to its own Stock row.
                            P_Db.Execute("UPDATE (" & Stype & " INNER JOIN " & SstrReturn & " ON " & Stype & ".Invno = " & SstrReturn & ".Invno) INNER JOIN stock ON (" & SstrReturn & ".batchno = stock.batchno) AND (" & SstrReturn & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & SstrReturn & ".Quantity + " & SstrReturn & ".freequantity + " & SstrReturn & ".repqty) Where " & Stype & ".Invno In (" & B_Str & ")")
                            If P_Ret = True Then
                                ' Takes return quantity and free quantity off each matching Stock
                                ' row, using the creditno join to the header.
                                P_Db.Execute("UPDATE (" & Stype & " INNER JOIN " & sre1 & " ON " & Stype & ".Invno = " & sre1 & ".creditno) INNER JOIN stock ON (" & sre1 & ".batchno = stock.batchno) AND (" & sre1 & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & sre1 & ".quantity - " & sre1 & ".quantityfree) Where " & Stype & ".Invno In (" & B_Str & ")")
                            End If
                            P_Db.Execute("Delete * From " & Stype & " Where Ltrim(Rtrim(Invno)) In (" & B_Str & ")")
                            P_Db.Execute("Delete * From " & SstrReturn & " Where Ltrim(Rtrim(Invno)) In (" & B_Str & ")")
                            If P_Adj = True Then
                                P_Db.Execute("Delete * From Adjustvalue Where Ltrim(Rtrim(Fromno)) In (" & B_Str & ") And Val(Type) In (" & Fld_Adjust & ")")
                            End If
                            If P_Ret = True Then
                                P_Db.Execute("Delete * From " & sre1 & " Where Ltrim(Rtrim(Creditno)) In (" & B_Str & ")")
                            End If

                            If P_Name = "SALE" Then
                                If SstrDetail.Trim <> "" Then
                                    P_Db.Execute("Delete * From " & SstrDetailRet & " Where Ltrim(Rtrim(Sno)) In (" & B_Str & ") And Stype = 'SALE'")
                                End If
                                If fld_Sizeman.Trim <> "" Then
                                    P_Db.Execute("Delete * From " & SstrSizedata & " Where Ltrim(Rtrim(rno)) In (" & B_Str & ") And recordof = 'SALE'")
                                End If
                                If Fld_Footer.trim <> "" Then
                                    P_Db.Execute("Delete * From " & SstrFooter & " Where Ltrim(Rtrim(mno)) In (" & B_Str & ") And Type = 'SALE'")
                                End If
                                If fld_Detail.Trim <> "" Then
                                    P_Db1.Execute("Delete * From " & sstr & " Where Ltrim(Rtrim(Invno)) In (" & B_Str & ") And Invtype = 'SALE'")
                                End If
                            ElseIf P_Name = "TRANSFEROUT" Then
                                If SstrDetail.Trim <> "" Then
                                    P_Db.Execute("Delete * From " & SstrDetailRet & " Where Ltrim(Rtrim(Sno)) In (" & B_Str & ") And Stype = 'TOUT'")
                                End If
                                If fld_Sizeman.Trim <> "" Then
                                    P_Db.Execute("Delete * From " & SstrSizedata & " Where Ltrim(Rtrim(rno)) In (" & B_Str & ") And recordof = 'TOUT'")
                                End If
                                If Fld_Footer.ToString.Trim <> "" Then
                                    P_Db.Execute("Delete * From " & SstrFooter & " Where Ltrim(Rtrim(mno)) In (" & B_Str & ") And Type = 'TOUT'")
                                End If
                                If fld_Detail.Trim <> "" Then
                                    P_Db1.Execute("Delete * From " & sstr & " Where Ltrim(Rtrim(Invno)) In (" & B_Str & ") And Invtype = 'TOUT'")
                                End If
                            End If
                        End If
                        If (Not GRS Is Nothing) Then
                            GRS.Close()
                        End If
                        ' The XXX key is P_Name in capitals followed by the escaped invoice number
                        ' in capitals, matched against UCASE(sno).
                        P_Db.Execute("Delete * from XXX where UCASE(sno)='" & P_Name.ToUpper & Sno.ToUpper & "'")
                        Exit Function
                    End If
                End If
                ' Every visited invoice, whether imported or not, adds its key to W_Str; for
                ' example SALE and A1 give 'SALEA1'. The single delete after the loop then clears
                ' them all.
                If W_Str = "" Then
                    W_Str = "'" & P_Name.ToUpper & Sno.ToUpper & "'"
                Else
                    W_Str = W_Str & ",'" & P_Name.ToUpper & Sno.ToUpper & "'"
                End If
                GRS.MoveNext()
            Loop
            ' Runs once after the loop. When the date range yields no invoices, the whole picker
            ' and import block is skipped and nothing is deleted here.
            P_Db.Execute("Delete * from XXX where UCASE(sno) in (" & W_Str & ")")
        End If
        If (Not GRS Is Nothing) Then
            GRS.Close()
        End If
        ' The count is stored as the function result before the locals are cleared. Invoices that
        ' were not selected, or were skipped because they already existed, are not counted.
        JK_ImportSaleBySelectedSno = I
        I_Ct = 0
        I = 0
        I_Ret = 0
        AddRret = 0
        S_Ret = 0
        Amt = 0
        DisRret = 0
        TAxRret = 0
        netamt1 = 0
        NitemRret = 0
        [type] = Nothing
        Addd = 0
        AlAmtRret = 0
        Talamt = 0
        dis = 0
        TAx = 0
        netAmt = 0
        X = 0
        Y = 0
        K = 0
        Qty = 0
        Batchno = Nothing
        Pno = 0
        J = 0
        B_Str = Nothing
        Sman = Nothing
        Pcde = 0
        ct = 0
        cr = 0
        cr1 = 0
        Sno1 = Nothing
        AddFields = Nothing
        EDay = 0
        ML = 0
        BL = 0
        Sno = Nothing
        strt = Nothing
        jj = 0
        Itemc = 0
        fld_Detail = Nothing
        sstr = Nothing
        fld_Sizeman = Nothing
        SstrSizedata = Nothing
        SstrDetail = Nothing
        SstrDetailRet = Nothing
        Fld_Footer = Nothing
        SstrFooter = Nothing
        Sstr1 = Nothing
        SstrRsDetail = Nothing
        Fld = Nothing
        Fld_Adjust = Nothing
        sre1 = Nothing
        SstrReturn = Nothing
        Stype = Nothing
        GRSM = Nothing
        RS2 = Nothing
        GRS = Nothing
        GRSDet = Nothing
        sales = Nothing
        Subj = Nothing
        Ss_Ret = 0
        Ll = 0
        strsql = Nothing
        Strr = Nothing
        Str2 = Nothing
        strcr = Nothing
        StrD = Nothing
        StrDr = Nothing
        J_Str = Nothing
        Exit Function
' Resume Next returns to the statement after whichever one failed. For example, a failed INSERT
' leaves that table uncopied while the rest of the invoice is still processed.
ErrorHandlerExit:
        Resume Next
    End Function
End Module
