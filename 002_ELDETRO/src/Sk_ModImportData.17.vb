' Copies transfer-out invoices within a date range from a source database into the transfer-in
' tables of a destination database, and gives each copied invoice the next serial number. For each
' invoice it first calls the Sk_CheckExport helpers for the party, products and tax codes. It then
' copies the header and detail rows, adds the moved quantities to the destination Stock table and,
' when P_Ret is set, copies the return rows and adjusts stock for them. When P_Rtx is positive,
' only rows whose tax code is in P_TaxPlan are copied, and the destination totals, rounding and
' gross are recomputed from those rows. Source reads use con1 and destination reads use Con.
' Writes go through P_Db on the destination and through P_Db1 with a Jet IN clause that targets
' the destination file P_Tdb.
Imports Microsoft.Office.Interop.Access

Partial Module Sk_ModImportData
    ''' <summary>
    ''' Returns the count of invoices copied. P_Startno is ByRef: a positive value fixes the first
    ''' new serial, otherwise the computed first serial is written back to it for the caller.
    ''' P_TaxPlan is pasted into SQL In (...) clauses, so it must be a comma-separated list of
    ''' quoted literals. P_StockFld must be the Stock column list that follows Quantity in the
    ''' copied row.
    ''' </summary>
    Public Function Sk_ImportTOUTToTIN(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Dao.Database, ByRef P_Db1 As Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByRef P_StockFld As Object, ByRef P_Ret As Boolean, ByRef P_Rtx As Object, ByRef P_TaxPlan As Object, ByRef P_Startno As Object, Optional ByRef P_Cancel As Boolean = False, Optional ByRef Tax_Mp As Object = Nothing)
        On Error Resume Next
        ' The second On Error statement replaces the first, so every runtime error goes to
        ' ErrorHandler, and execution then resumes at the statement after the failing one.
        On Error GoTo ErrorHandler
        Dim P_Sql As String, P_Sql1 As String, p_Sql2 As String
        Dim noofinvoice As Integer, cInvNo As Integer, nCancel As Integer
        Dim mc_Table As String, mc_SubTable As String, mc_RetTable As String
        Dim mf_Table As String, mf_SubTable As String, mf_RetTable As String
        Dim P_CTable As String, P_CSubTable As String, P_CReturnTable As String
        Dim P_FldSql As String, P_FldSql1 As String
        Dim NewBno As String, PrevBno As String
        Dim P_InvNo
        Dim P_SnoList As String
        Dim P_RsTmp As New ADODB.Recordset, P_RsTmp1 As New ADODB.Recordset, P_RsTmp2 As New ADODB.Recordset
        Dim P_RsTmp3 As New ADODB.Recordset
        Dim P_RsMap As ADODB.Recordset
        Dim P_TaxPer As String = String.Empty
        Dim bNoOfItem As Integer
        Dim Bamount As Double, BTax As Double, bdis As Double, P_Groos As Double, Bexcise As Double
        Dim GroosRoundOff As Double, P_Rounding As Double
        Dim ncamount As Double, ncTax As Double, ncDis As Double, ncgroos As Double
        Dim ncgrooFrd As Double, nCrnRoundOff As Double, ncfrieght As Double
        Dim rCinvNo As Integer
        Dim rNoofItem As Integer
        Dim nCrnCount As Integer
        Dim TaxCode As String
        Dim rfldlist As String
        Dim CntRecord, recCnt As Integer
        Dim recPos As Integer
        Dim CntRec2 As Integer
        Dim sKMessage As String
        Dim nchk As String
        Dim nExist As Integer
        Dim P_Pcode As Integer
        Dim P_Tpcode As Integer
        Dim nstockno As Integer
        Dim nBatchNo As String
        Dim NQty As Double
        Dim P_Status As String
        Dim Aval As String
        Dim Aval2 As String
        Dim P_DRs As Object

        ' Missing optional or Object arguments become empty text, so the string concatenations and
        ' comparisons below never see Nothing.
        If P_Name Is Nothing Then P_Name = ""
        If p_Dt1 Is Nothing Then p_Dt1 = ""
        If p_Dt2 Is Nothing Then p_Dt2 = ""
        If P_StockFld Is Nothing Then P_StockFld = ""
        If P_Rtx Is Nothing Then P_Rtx = ""
        If P_TaxPlan Is Nothing Then P_TaxPlan = ""
        If Tax_Mp Is Nothing Then Tax_Mp = ""

        ' The mc_ names are the transfer-out tables read from the source, and the mf_ names are
        ' the transfer-in tables written in the destination. The cancel block further down uses
        ' its own copies of the destination names.
        mc_Table = "transferout"
        mc_SubTable = "transferoutdetail"
        mc_RetTable = "toutreturndetail"

        mf_Table = "Transferin"
        mf_SubTable = "Transferindetail"
        mf_RetTable = "tinreturndetail"

        ' These column lists follow the leading Sno expression in the INSERT ... SELECT statements
        ' below. The AS aliases rename source columns to the transfer-in names, for example Gross
        ' to Invamt and quantity to qtybilled.
        P_FldSql = "Invno,Invdate,Invdate as Sdate,Pcode,ChallanNo,Challandate,nofcases,duedate,noitem,total,prodwisetax as Prodtax,Prodwisediscount as Proddis, transport,remarks,frieght,lrno,lrdate,otheradj,Gross as Invamt,postinginaccount,postinginreport,mastertax,masterdis,cashdiscounton,cashdiscountper,cashdiscount,invoicetype,ExciseValue as ExciseAmt,camount,cprodtax,cproddiscount,croudedoff as croundedoff,cgross,cnoofitem,remarks2,INVMODE,GSTUPLOADED,GSTRESPONSE"
        P_FldSql1 = "batchno,pno1,pno2,quantity as qtybilled, freequantity as qtyfree,repqty as qtyrepl,rate as purchaserate,discount as discountamount,discountper, scheme,amount as total,netrate,netamount,godownname,mrp,orgrate as actualrate,batchtoprint,taxper,ProdDetail,Excise,LessPerExcise,ExciseValue as ExciseCstAmt"

        ' The list returned here is used as the column list after the Creditno alias when return
        ' rows are copied. It is looked up once, because both return tables keep the same
        ' structure for the whole run.
        rfldlist = Sk_TablesSameField(mc_RetTable, mf_RetTable, Con, con1, "Creditno")

        ' When tax mapping is requested, P_RsMap is filled with FField/ToField pairs. They are
        ' applied to each copied invoice at the end of the loop body. TaxCode is not read again
        ' afterwards.
        If Tax_Mp > 0 Then
            P_RsMap = New ADODB.Recordset
            TaxCode = JK_Display("taxper", "TRANSFER OUT TAXES", "transferoutdetail", "taxname", "CHOOSE TRANSFER IN TAXES", "taxplan", con1, Con, P_RsMap, 2)
        End If

        ' A positive P_Startno is used as the first serial. Otherwise the highest numeric Sno
        ' already in the destination header is found and incremented. For example, a maximum of 57
        ' gives 58, and 58 is also stored back into P_Startno.
        If Val(P_Startno) > 0 Then
            NewBno = P_Startno
        Else
            P_Sql = "Select Max(Val(Sno)) As Sv From " & mf_Table & ""
            ' Cursor type 3 is the ADO static cursor. It makes RecordCount a real row count, which
            ' the CntRecord and CntRec2 checks in this function rely on.
            P_RsTmp.Open(P_Sql, Con, 3, -1)
            ' An empty destination table gives a Null maximum. That falls to zero here, so
            ' numbering then starts at 1.
            If Not IsDBNull(P_RsTmp.Fields("Sv").Value) Then
                If P_RsTmp.Fields("Sv").Value.ToString <> "" Then
                    noofinvoice = P_RsTmp.Fields("Sv").Value
                Else
                    noofinvoice = 0
                End If
            Else
                noofinvoice = 0
            End If
            P_RsTmp.Close()

            NewBno = Val(noofinvoice) + 1
            P_Startno = NewBno
        End If

        ' These are literal SELECT expressions that stamp the new serial into every copied row:
        ' Sno for header and detail rows, Creditno for return rows. They are rebuilt after each
        ' invoice is copied.
        p_Sql2 = "'" & NewBno & "' As Sno"
        P_Sql1 = "'" & NewBno & "' As Creditno"

        ' In tax-filtered mode, only invoices that have at least one detail line with a tax code
        ' in P_TaxPlan are selected, and Distinct collapses the join to one row per invoice.
        ' Otherwise every header in the date range is taken.
        If P_Rtx > 0 Then
            P_Sql = "Select Distinct " & mc_Table & ".Invno As Sno,"
            P_Sql = P_Sql & "" & mc_Table & ".Pcode As Pcode"
            P_Sql = P_Sql & " From " & mc_Table & " INNER JOIN " & mc_SubTable & ""
            P_Sql = P_Sql & " On " & mc_Table & ".Invno = " & mc_SubTable & ".Invno"

            ' The dates are pasted between # delimiters as Jet date literals, so p_Dt1 and p_Dt2
            ' must be text that Jet can parse as dates.
            P_Sql = P_Sql & " Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
            P_Sql = P_Sql & " And Ltrim(Rtrim(" & mc_SubTable & ".Taxper)) In (" & P_TaxPlan & ")"
            P_RsTmp2.Open(P_Sql, con1, 3, -1)
        Else
            P_Sql = "Select " & mc_Table & ".Invno As Sno,* From " & mc_Table & " Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
            P_RsTmp2.Open(P_Sql, con1, 3, -1)
        End If

        CntRecord = P_RsTmp2.RecordCount
        If CntRecord > 0 Then recCnt = CntRecord + 2
        recPos = 1

        sKMessage = "Date Wise Import From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")
        While Not P_RsTmp2.EOF
            ' Single quotes in the source invoice number are doubled, because the number is pasted
            ' into quoted SQL literals in every statement below.
            P_InvNo = Replace(P_RsTmp2.Fields("Sno").Value.ToString(), "'", "''")

            nchk = "TRANSFEROUT->TRANSFERIN: " & P_InvNo & "->" & NewBno
            ' This no-op update probes whether the candidate serial is already used in the
            ' destination. RecordsAffected is 0 only when no header row has that Sno.
            P_Db.Execute("Update " & mf_Table & " Set Sno = Sno Where Ltrim(Rtrim(Sno)) = '" & NewBno.Trim() & "'")
            nExist = P_Db.RecordsAffected
            ' NewBno advances only inside this branch. If the serial is already taken, the invoice
            ' is not copied and the same serial is probed again for the next source invoice.
            If nExist = 0 Then

                ' The party is checked in the destination before the header is copied. A zero or
                ' blank code skips the check.
                P_Pcode = P_RsTmp2.Fields("Pcode").Value
                If Val(P_Pcode) > 0 Then
                    Sk_CheckExportParty(P_Pcode, P_Db, P_Db1, Con, con1, P_Tdb)
                End If

                ' These are the product and tax codes of the lines about to be copied. In filtered
                ' mode only lines with a tax code in P_TaxPlan are included, so each one can be
                ' checked before the detail insert.
                If P_Rtx > 0 Then
                    P_Sql = "Select " & mc_SubTable & ".Pno1 As Pno1,"
                    P_Sql = P_Sql & "" & mc_SubTable & ".Taxper As Taxper"
                    P_Sql = P_Sql & " From " & mc_Table & " INNER JOIN " & mc_SubTable & ""
                    P_Sql = P_Sql & " On " & mc_Table & ".Invno = " & mc_SubTable & ".Invno"

                    P_Sql = P_Sql & " Where Ltrim(Rtrim(" & mc_Table & ".Invno)) = '" & P_InvNo.ToString().Trim() & "'"
                    P_Sql = P_Sql & " And Ltrim(Rtrim(" & mc_SubTable & ".Taxper)) In (" & P_TaxPlan & ")"

                    P_RsTmp1.Open(P_Sql, con1, 3, -1)
                Else
                    P_Sql = "Select " & mc_SubTable & ".* From " & mc_Table & ""
                    P_Sql = P_Sql & " INNER JOIN " & mc_SubTable & " On"
                    P_Sql = P_Sql & " " & mc_Table & ".Invno = " & mc_SubTable & ".Invno"
                    P_Sql = P_Sql & " Where Ltrim(Rtrim(" & mc_Table & ".Invno)) = '" & P_InvNo.ToString().Trim() & "'"
                    P_RsTmp1.Open(P_Sql, con1, 3, -1)
                End If
                CntRec2 = P_RsTmp1.RecordCount
                If CntRec2 > 0 Then
                    While Not P_RsTmp1.EOF
                        P_Tpcode = P_RsTmp1.Fields("Pno1").Value
                        P_TaxPer = P_RsTmp1.Fields("Taxper").Value
                        If Val(P_Tpcode) > 0 Then
                            Sk_CheckExportProduct(P_Tpcode, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If

                        If Left(P_TaxPer, 1) = "S" Then
                            P_TaxPer = P_TaxPer & Mid(P_TaxPer, 2)
                        End If
                        ' Blank tax codes are not passed to the tax plan check.
                        If P_TaxPer.ToString().Trim() <> "" Then
                            Sk_CheckExportTaxPlan(P_TaxPer, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        P_RsTmp1.MoveNext()
                    End While
                End If

                ' The recordset is closed before it is reused. ADO will not open a Recordset
                ' object that is already open, and P_RsTmp1 is opened again for the stock totals.
                If Not P_RsTmp1 Is Nothing Then
                    P_RsTmp1.Close()
                End If

                ' P_Db1 runs against the source, and IN 'P_Tdb' sends the rows into the
                ' destination file. In filtered mode the header is copied whole, but only the
                ' matching detail lines are copied.
                If P_Rtx > 0 Then
                    P_Db1.Execute("INSERT Into " & mf_Table & " In '" & P_Tdb & "' Select " & p_Sql2 & "," & P_FldSql & " From " & mc_Table & " Where Ltrim(Rtrim(Invno)) = '" & P_InvNo.ToString().Trim() & "'")
                    P_Db1.Execute("INSERT Into " & mf_SubTable & " In '" & P_Tdb & "' Select " & p_Sql2 & "," & P_FldSql1 & " From " & mc_SubTable & " Where Ltrim(Rtrim(Invno)) = '" & P_InvNo.ToString().Trim() & "' And Ltrim(Rtrim(Taxper)) In (" & P_TaxPlan & ")")
                Else
                    Aval = "INSERT Into " & mf_Table & " In '" & P_Tdb & "' Select " & p_Sql2 & "," & P_FldSql & " From " & mc_Table & " Where Ltrim(Rtrim(Invno)) = '" & P_InvNo.ToString().Trim() & "'"
                    P_Db1.Execute("INSERT Into " & mf_Table & " In '" & P_Tdb & "' Select " & p_Sql2 & "," & P_FldSql & " From " & mc_Table & " Where Ltrim(Rtrim(Invno)) = '" & P_InvNo.ToString().Trim() & "'")
                    Aval2 = "INSERT Into " & mf_SubTable & " In '" & P_Tdb & "' Select " & p_Sql2 & "," & P_FldSql1 & " From " & mc_SubTable & " Where Ltrim(Rtrim(Invno)) = '" & P_InvNo.ToString().Trim() & "'"
                    P_Db1.Execute("INSERT Into " & mf_SubTable & " In '" & P_Tdb & "' Select " & p_Sql2 & "," & P_FldSql1 & " From " & mc_SubTable & " Where Ltrim(Rtrim(Invno)) = '" & P_InvNo.ToString().Trim() & "'")
                    ' The first character of every copied tax code is replaced with P. For
                    ' example, a copied taxper of S12 becomes P12 in the destination detail rows
                    ' of the new serial.
                    P_Db1.Execute("update  " & mf_SubTable & " In '" & P_Tdb & "' set taxper = 'P'+mid(taxper,2) where sno =  '" & NewBno & "'")
                End If

                ' The serials of the copied invoices are collected as a quoted list, for example
                ' '58','59'. The cancel block uses this list in its In (...) clauses.
                If P_SnoList = "" Then
                    P_SnoList = "'" & NewBno & "'"
                Else
                    P_SnoList = P_SnoList & ",'" & NewBno & "'"
                End If

                ' Quantities are totalled per product and batch across billed, free and
                ' replacement units. This gives one stock adjustment per product and batch rather
                ' than one per line.
                If P_Rtx > 0 Then
                    P_Sql = "Select " & mc_SubTable & ".Pno1 As Pno1 ,"
                    P_Sql = P_Sql & "" & mc_SubTable & ".Batchno As Batchno,"
                    P_Sql = P_Sql & "Sum(" & mc_SubTable & ".Quantity + " & mc_SubTable & ".freeQuantity + " & mc_SubTable & ".repQty)"
                    P_Sql = P_Sql & " As Qty From " & mc_SubTable & " Where Ltrim(Rtrim(" & mc_SubTable & ".Invno)) = '" & P_InvNo.ToString().Trim() & "' And Ltrim(Rtrim(" & mc_SubTable & ".Taxper)) In (" & P_TaxPlan & ") Group By "
                    P_Sql = P_Sql & "" & mc_SubTable & ".Pno1,"
                    P_Sql = P_Sql & "" & mc_SubTable & ".Batchno"
                    P_RsTmp1.Open(P_Sql, con1, 3, -1)
                Else
                    ' p_Sql2 is reused here as the query text. That overwrites the Sno expression,
                    ' which is why it is rebuilt after the invoice is finished.
                    p_Sql2 = "Select " & mc_SubTable & ".Pno1 As Pno1 ,"
                    p_Sql2 = p_Sql2 & "" & mc_SubTable & ".Batchno As Batchno,"
                    p_Sql2 = p_Sql2 & "Sum(" & mc_SubTable & ".Quantity + " & mc_SubTable & ".freeQuantity + " & mc_SubTable & ".repQty) As Qty"
                    p_Sql2 = p_Sql2 & " From " & mc_SubTable & " Where Ltrim(Rtrim(" & mc_SubTable & ".Invno)) = '" & P_InvNo.ToString().Trim() & "' Group By "
                    p_Sql2 = p_Sql2 & "" & mc_SubTable & ".Pno1,"
                    p_Sql2 = p_Sql2 & "" & mc_SubTable & ".Batchno"
                    P_RsTmp1.Open(p_Sql2, con1, 3, -1)
                End If
                CntRecord = P_RsTmp1.RecordCount
                If CntRecord > 0 Then
                    While Not P_RsTmp1.EOF
                        ' Null or empty product, batch and quantity values fall back to 0 or empty
                        ' text, so the stock SQL below always receives a value.
                        If Not IsDBNull(P_RsTmp1.Fields("Pno1").Value) Then
                            If P_RsTmp1.Fields("Pno1").Value.ToString <> "" Then
                                nstockno = P_RsTmp1.Fields("Pno1").Value
                            Else
                                nstockno = 0
                            End If
                        Else
                            nstockno = 0
                        End If
                        If Not IsDBNull(P_RsTmp1.Fields("Batchno").Value) Then
                            If P_RsTmp1.Fields("Batchno").Value.ToString <> "" Then
                                ' Quotes in batch numbers are doubled because the value is pasted
                                ' into a quoted SQL literal.
                                nBatchNo = Replace(P_RsTmp1.Fields("Batchno").Value, "'", "''")
                            Else
                                nBatchNo = ""
                            End If
                        Else
                            nBatchNo = ""
                        End If
                        If Not IsDBNull(P_RsTmp1.Fields("Qty").Value) Then
                            If P_RsTmp1.Fields("Qty").Value.ToString <> "" Then
                                NQty = P_RsTmp1.Fields("Qty").Value
                            Else
                                NQty = 0
                            End If
                        Else
                            NQty = 0
                        End If

                        ' The transferred quantity is added to the destination stock row for the
                        ' same product and batch. RecordsAffected shows whether such a row
                        ' existed.
                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(NQty) & " ) Where Val(Stock.Pno1) = '" & nstockno & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & nBatchNo.Trim() & "'")
                        rCinvNo = P_Db.RecordsAffected

                        If Val(rCinvNo) = 0 Then
                            ' When the destination has no stock row, one row is copied from the
                            ' source Stock table for the same product and batch, with Quantity
                            ' replaced by the transferred amount. If the source has no such row
                            ' either, nothing is inserted.
                            P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(NQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & nstockno & "' And Ltrim(Rtrim(Batchno)) = '" & LTrim(RTrim(nBatchNo)) & "'")
                            rCinvNo = P_Db1.RecordsAffected
                        End If
                        P_RsTmp1.MoveNext()
                    End While
                End If

                If Not P_RsTmp1 Is Nothing Then
                    P_RsTmp1.Close()
                End If


                ' In filtered mode the copied header totals still describe the whole source
                ' invoice. They are therefore recomputed from only the detail lines that matched
                ' P_TaxPlan.
                If P_Rtx > 0 Then
                    p_Sql2 = "Select count(" & mc_SubTable & ".Pno1) As Nitem ,"
                    p_Sql2 = p_Sql2 & "Sum(" & mc_SubTable & ".Quantity * " & mc_SubTable & ".Rate) As Total,"
                    p_Sql2 = p_Sql2 & "Sum(" & mc_SubTable & ".Tax) As Tax,"
                    p_Sql2 = p_Sql2 & "Sum(" & mc_SubTable & ".discount) As dis,"
                    p_Sql2 = p_Sql2 & "Sum(" & mc_SubTable & ".ExciseValue) As Excise"
                    p_Sql2 = p_Sql2 & " From " & mc_SubTable & " Where Ltrim(Rtrim(" & mc_SubTable & ".Invno)) = '" & P_InvNo.ToString().Trim() & "' And Ltrim(Rtrim(" & mc_SubTable & ".Taxper)) In (" & P_TaxPlan & ")"
                    P_RsTmp1.Open(p_Sql2, con1, 3, -1)

                    If Not IsDBNull(P_RsTmp1.Fields("Nitem").Value) Then
                        If P_RsTmp1.Fields("Nitem").Value.ToString <> "" Then
                            bNoOfItem = P_RsTmp1.Fields("Nitem").Value
                        Else
                            bNoOfItem = 0
                        End If
                    Else
                        bNoOfItem = 0
                    End If

                    If Not IsDBNull(P_RsTmp1.Fields("Total").Value) Then
                        If P_RsTmp1.Fields("Total").Value.ToString <> "" Then
                            ' Format to two decimals and back to Double rounds each total to cents
                            ' before the gross is built.
                            Bamount = Format(Val(P_RsTmp1.Fields("Total").Value.ToString), "########0.00")
                        Else
                            Bamount = 0
                        End If
                    Else
                        Bamount = 0
                    End If

                    If Not IsDBNull(P_RsTmp1.Fields("Tax").Value) Then
                        If P_RsTmp1.Fields("Tax").Value.ToString <> "" Then
                            BTax = Format(Val(P_RsTmp1.Fields("Tax").Value.ToString), "########0.00")
                        Else
                            BTax = 0
                        End If
                    Else
                        BTax = 0
                    End If

                    If Not IsDBNull(P_RsTmp1.Fields("Dis").Value) Then
                        If P_RsTmp1.Fields("Dis").Value.ToString <> "" Then
                            bdis = Format(Val(P_RsTmp1.Fields("Dis").Value.ToString), "########0.00")
                        Else
                            bdis = 0
                        End If
                    Else
                        bdis = 0
                    End If

                    If Not IsDBNull(P_RsTmp1.Fields("Excise").Value) Then
                        If P_RsTmp1.Fields("Excise").Value.ToString <> "" Then
                            Bexcise = Format(Val(P_RsTmp1.Fields("Excise").Value.ToString), "########0.00")
                        Else
                            Bexcise = 0
                        End If
                    Else
                        Bexcise = 0
                    End If


                    ' Gross is goods value plus excise plus tax, minus discount.
                    P_Groos = Val(Bamount) + Val(Bexcise) + Val(BTax) - Val(bdis)
                    ' This rounds to the nearest whole unit, and an exact .5 is kept.
                    ' Fix(123.30)+0.5 = 123.5 is above 123.30, so the result is 123. For 123.70,
                    ' 123.5 is below, so the result is 124. For 123.50 the two are equal and 123.5
                    ' stays.
                    GroosRoundOff = Fix(Val(P_Groos))
                    GroosRoundOff = GroosRoundOff + 0.5
                    If Val(GroosRoundOff) > Val(P_Groos) Then
                        GroosRoundOff = GroosRoundOff - 0.5
                    Else
                        If Val(GroosRoundOff) < Val(P_Groos) Then
                            GroosRoundOff = GroosRoundOff + 0.5
                        End If
                    End If

                    ' Round-off is the signed adjustment from the computed gross to the rounded
                    ' gross. For example, 123 - 123.30 gives -0.30.
                    P_Rounding = Val(GroosRoundOff) - Val(P_Groos)
                    P_Rounding = Format(Val(P_Rounding), "########0.00")
                    ' The new header's item count, totals, excise, round-off, gross and invoice
                    ' amount are overwritten, and payment, cash discount and freight are reset to
                    ' zero.
                    P_Db.Execute("UPDATE " & mf_Table & " SET " & mf_Table & ".noitem = " & Val(bNoOfItem) & ", " & mf_Table & ".total =" & Val(Bamount) & ", " & mf_Table & ".prodtax = " & Val(BTax) & ", " & mf_Table & ".proddis = " & Val(bdis) & ", " & mf_Table & ".Paid = 0, " & mf_Table & ".cashdiscounton = 0, " & mf_Table & ".cashdiscountper = 0, " & mf_Table & ".cashdiscountamount = 0, " & mf_Table & ".frieght = 0, " & mf_Table & ".ExciseAmt = " & Val(Bexcise) & ", " & mf_Table & ".roundedoff = " & Val(P_Rounding) & ", " & mf_Table & ".gross = " & Val(GroosRoundOff) & " , " & mf_Table & ".Invamt = " & Val(GroosRoundOff) & " Where Ltrim(Rtrim(" & mf_Table & ".Sno)) = '" & NewBno.Trim() & "'")
                    If Not P_RsTmp1 Is Nothing Then
                        P_RsTmp1.Close()
                    End If
                End If

                If P_Ret = True Then
                    If P_Rtx > 0 Then

                        ' Return rows whose Creditno is the source invoice number are copied, and
                        ' P_Sql1 restamps Creditno with the new serial. In filtered mode only rows
                        ' whose Taxtype is in P_TaxPlan are copied.
                        P_Db1.Execute("INSERT Into " & mf_RetTable & " In '" & P_Tdb & "' Select " & P_Sql1 & "," & rfldlist & " From [" & mc_RetTable & "] Where Ltrim(Rtrim(Creditno)) = '" & P_InvNo.ToString().Trim() & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")")

                        P_Sql = "Select Distinct " & mc_RetTable & ".Pno1 As Pno1,"
                        P_Sql = P_Sql & "" & mc_RetTable & ".Taxtype As Taxtype"
                        P_Sql = P_Sql & " From " & mc_Table & " INNER JOIN " & mc_RetTable & ""
                        P_Sql = P_Sql & " On " & mc_Table & ".Invno = " & mc_RetTable & ".Creditno"
                        P_Sql = P_Sql & " Where Ltrim(Rtrim(" & mc_Table & ".Invno)) = '" & P_InvNo.ToString().Trim() & "'"
                        P_Sql = P_Sql & " And Ltrim(Rtrim(" & mc_RetTable & ".Taxtype)) In (" & P_TaxPlan & ")"
                        P_RsTmp1.Open(P_Sql, con1, 3, -1)
                    Else
                        P_Db1.Execute("INSERT Into " & mf_RetTable & " In '" & P_Tdb & "' Select " & P_Sql1 & "," & rfldlist & " From [" & mc_RetTable & "] Where Ltrim(Rtrim(Creditno)) = '" & P_InvNo.ToString().Trim() & "'")
                        P_Sql = "Select " & mc_RetTable & ".* From " & mc_Table & ""
                        P_Sql = P_Sql & " INNER JOIN " & mc_RetTable & " On"
                        P_Sql = P_Sql & " " & mc_Table & ".Invno = " & mc_RetTable & ".Creditno"
                        P_Sql = P_Sql & " Where Ltrim(Rtrim(" & mc_Table & ".Invno)) = '" & P_InvNo.ToString().Trim() & "'"
                        P_RsTmp1.Open(P_Sql, con1, 3, -1)
                    End If

                    ' Each product and tax type on the returns is checked, in the same way as for
                    ' the detail lines above.
                    CntRec2 = P_RsTmp1.RecordCount
                    If CntRec2 > 0 Then
                        While Not P_RsTmp1.EOF
                            P_Tpcode = P_RsTmp1.Fields("Pno1").Value
                            P_TaxPer = P_RsTmp1.Fields("Taxtype").Value
                            If Val(P_Tpcode) > 0 Then
                                Sk_CheckExportProduct(P_Tpcode, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            If P_TaxPer.ToString().Trim() <> "" Then
                                Sk_CheckExportTaxPlan(P_TaxPer, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            P_RsTmp1.MoveNext()
                        End While
                    End If

                    If Not P_RsTmp1 Is Nothing Then
                        P_RsTmp1.Close()
                    End If

                    ' Return quantities, including free quantity, are totalled per product, batch
                    ' and Status. Status decides below whether stock changes.
                    If P_Rtx > 0 Then
                        P_Sql = "Select " & mc_RetTable & ".Pno1 As Pno1 ,"
                        P_Sql = P_Sql & "" & mc_RetTable & ".Batchno As Batchno,"
                        P_Sql = P_Sql & "" & mc_RetTable & ".Status As Status,"
                        P_Sql = P_Sql & "Sum(" & mc_RetTable & ".Quantity + " & mc_RetTable & ".quantityfree) As Qty"
                        P_Sql = P_Sql & " From " & mc_RetTable & " Where Ltrim(Rtrim(" & mc_RetTable & ".Creditno)) = '" & P_InvNo.ToString().Trim() & "' And Ltrim(Rtrim(" & mc_RetTable & ".Taxtype)) In (" & P_TaxPlan & ") Group By "
                        P_Sql = P_Sql & "" & mc_RetTable & ".Pno1,"
                        P_Sql = P_Sql & "" & mc_RetTable & ".Batchno,"
                        P_Sql = P_Sql & "" & mc_RetTable & ".Status"
                        P_RsTmp1.Open(P_Sql, con1, 3, -1)
                    Else
                        p_Sql2 = "Select " & mc_RetTable & ".Pno1 As Pno1 ,"
                        p_Sql2 = p_Sql2 & "" & mc_RetTable & ".Batchno As Batchno,"
                        p_Sql2 = p_Sql2 & "" & mc_RetTable & ".Status As Status,"
                        p_Sql2 = p_Sql2 & "Sum(" & mc_RetTable & ".Quantity + " & mc_RetTable & ".quantityfree) As Qty"
                        p_Sql2 = p_Sql2 & " From " & mc_RetTable & " Where Ltrim(Rtrim(" & mc_RetTable & ".Creditno)) = '" & P_InvNo.ToString().Trim() & "' Group By "
                        p_Sql2 = p_Sql2 & "" & mc_RetTable & ".Pno1,"
                        p_Sql2 = p_Sql2 & "" & mc_RetTable & ".Batchno,"
                        p_Sql2 = p_Sql2 & "" & mc_RetTable & ".Status"
                        P_RsTmp1.Open(p_Sql2, con1, 3, -1)
                    End If
                    CntRecord = P_RsTmp1.RecordCount
                    If CntRecord > 0 Then
                        While Not P_RsTmp1.EOF
                            If Not IsDBNull(P_RsTmp1.Fields("Pno1").Value) Then
                                If P_RsTmp1.Fields("Pno1").Value.ToString <> "" Then
                                    nstockno = P_RsTmp1.Fields("Pno1").Value
                                Else
                                    nstockno = 0
                                End If
                            Else
                                nstockno = 0
                            End If
                            If Not IsDBNull(P_RsTmp1.Fields("Batchno").Value) Then
                                If P_RsTmp1.Fields("Batchno").Value.ToString <> "" Then
                                    nBatchNo = Replace(P_RsTmp1.Fields("Batchno").Value, "'", "''")
                                Else
                                    nBatchNo = ""
                                End If
                            Else
                                nBatchNo = ""
                            End If
                            If Not IsDBNull(P_RsTmp1.Fields("Qty").Value) Then
                                If P_RsTmp1.Fields("Qty").Value.ToString <> "" Then
                                    NQty = P_RsTmp1.Fields("Qty").Value
                                Else
                                    NQty = 0
                                End If
                            Else
                                NQty = 0
                            End If
                            If Not IsDBNull(P_RsTmp1.Fields("Status").Value) Then
                                If P_RsTmp1.Fields("Status").Value.ToString <> "" Then
                                    P_Status = P_RsTmp1.Fields("Status").Value
                                Else
                                    P_Status = ""
                                End If
                            Else
                                P_Status = ""
                            End If
                            ' Returns with Status F are taken out of destination stock. If no
                            ' stock row exists, one is created with the negative quantity. For
                            ' example, a return of 5 with no row present is inserted as -5.
                            If P_Status = "F" Then
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(NQty) & " ) Where Val(Stock.Pno1) = '" & nstockno & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & nBatchNo.Trim() & "'")
                                rCinvNo = P_Db.RecordsAffected
                                If Val(rCinvNo) = 0 Then
                                    NQty = -Val(NQty)
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(NQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & nstockno & "' And Ltrim(Rtrim(Batchno)) = '" & nBatchNo.Trim() & "'")
                                End If
                            Else
                                ' For any other Status, stock is left unchanged. This no-op update
                                ' only tests whether the row exists, and a missing product/batch
                                ' row is created with quantity 0.
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & nstockno & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & nBatchNo.Trim() & "'")
                                rCinvNo = P_Db.RecordsAffected
                                If Val(rCinvNo) = 0 Then
                                    NQty = 0
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(NQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & nstockno & "' And Ltrim(Rtrim(Batchno)) = '" & nBatchNo.Trim() & "'")
                                End If
                            End If
                            P_RsTmp1.MoveNext()
                        End While
                    End If

                    If Not P_RsTmp1 Is Nothing Then
                        P_RsTmp1.Close()
                    End If

                    ' In filtered mode the credit totals for the copied returns are recomputed
                    ' from the matching return lines, using rate1 and taxamount.
                    If P_Rtx > 0 Then
                        P_Sql = "SELECT Count(" & mc_RetTable & ".pno1) AS Nitem, Sum(" & mc_RetTable & ".quantity * " & mc_RetTable & ".rate1) AS Total, Sum(" & mc_RetTable & ".taxamount) AS Tax, Sum(" & mc_RetTable & ".discount) AS Dis FROM " & mc_RetTable & " Where Ltrim(Rtrim(" & mc_RetTable & ".Creditno)) = '" & P_InvNo.ToString().Trim() & "' And Ltrim(Rtrim(" & mc_RetTable & ".Taxtype)) In (" & P_TaxPlan & ")"
                        P_RsTmp1.Open(P_Sql, con1, 3, -1)
                        ' An aggregate without Group By returns one row even when no return lines
                        ' match. The Null sums are then turned into zeros below.
                        nCrnCount = P_RsTmp1.RecordCount
                        If nCrnCount > 0 Then
                            If Not IsDBNull(P_RsTmp1.Fields("Nitem").Value) Then
                                If P_RsTmp1.Fields("Nitem").Value.ToString <> "" Then
                                    rNoofItem = P_RsTmp1.Fields("Nitem").Value
                                Else
                                    rNoofItem = 0
                                End If
                            Else
                                rNoofItem = 0
                            End If

                            If Not IsDBNull(P_RsTmp1.Fields("Total").Value) Then
                                If P_RsTmp1.Fields("Total").Value.ToString <> "" Then
                                    ncamount = Format(Val(P_RsTmp1.Fields("Total").Value.ToString), "########0.00")
                                Else
                                    ncamount = 0
                                End If
                            Else
                                ncamount = 0
                            End If

                            If Not IsDBNull(P_RsTmp1.Fields("Tax").Value) Then
                                If P_RsTmp1.Fields("Tax").Value.ToString <> "" Then
                                    ncTax = Format(Val(P_RsTmp1.Fields("Tax").Value.ToString), "########0.00")
                                Else
                                    ncTax = 0
                                End If
                            Else
                                ncTax = 0
                            End If

                            If Not IsDBNull(P_RsTmp1.Fields("Dis").Value) Then
                                If P_RsTmp1.Fields("Dis").Value.ToString <> "" Then
                                    ncDis = Format(Val(P_RsTmp1.Fields("Dis").Value.ToString), "########0.00")
                                Else
                                    ncDis = 0
                                End If
                            Else
                                ncDis = 0
                            End If

                            ' Credit gross is amount plus tax minus discount. It is rounded with
                            ' the same half-unit rule used for the invoice gross.
                            ncgrooFrd = Val(ncamount) + Val(ncTax) - Val(ncDis)

                            ncgroos = Fix(Val(ncgrooFrd))
                            ncgroos = ncgroos + 0.5
                            If Val(ncgroos) > Val(ncgrooFrd) Then
                                ncgroos = ncgroos - 0.5
                            Else
                                If Val(ncgroos) < Val(ncgrooFrd) Then
                                    ncgroos = ncgroos + 0.5
                                End If
                            End If
                            nCrnRoundOff = Val(ncgroos) - Val(ncgrooFrd)
                            nCrnRoundOff = Format(Val(nCrnRoundOff), "########0.00")
                            ' The rounded credit gross is stored as a negative freight value on
                            ' the header.
                            ncfrieght = -Val(ncgroos)

                            ' Net gross subtracts the rounded credit from the invoice figures. For
                            ' example, 1000 + 50 - 0 - 210 gives 840, which is then rounded the
                            ' same way.
                            P_Groos = Val(Bamount) + Val(BTax) - Val(bdis) - Val(ncgroos)
                            GroosRoundOff = Fix(Val(P_Groos))

                            GroosRoundOff = GroosRoundOff + 0.5
                            If Val(GroosRoundOff) > Val(P_Groos) Then
                                GroosRoundOff = GroosRoundOff - 0.5
                            Else
                                If Val(GroosRoundOff) < Val(P_Groos) Then
                                    GroosRoundOff = GroosRoundOff + 0.5
                                End If
                            End If
                            P_Rounding = Val(GroosRoundOff) - Val(P_Groos)
                            P_Rounding = Format(Val(P_Rounding), "########0.00")
                            ' The credit fields, the negative freight and the recomputed round-off
                            ' and gross are written to the new header.
                            P_Db.Execute("UPDATE " & mf_Table & " SET " & mf_Table & ".Cnoofitem = " & Val(rNoofItem) & ", " & mf_Table & ".Camount =" & Val(ncamount) & ", " & mf_Table & ".Cprodtax = " & Val(ncTax) & ", " & mf_Table & ".Cproddiscount = " & Val(ncDis) & ", " & mf_Table & ".frieght = " & Val(ncfrieght) & ", " & mf_Table & ".Croundedoff = " & Val(nCrnRoundOff) & ", " & mf_Table & ".Cgross = " & Val(ncgroos) & ", " & mf_Table & ".roundedoff = " & Val(P_Rounding) & ", " & mf_Table & ".gross = " & Val(GroosRoundOff) & " Where Ltrim(Rtrim(" & mf_Table & ".Sno)) = '" & NewBno.Trim() & "'")
                        End If

                        If Not P_RsTmp1 Is Nothing Then
                            P_RsTmp1.Close()
                        End If
                    End If
                End If
                ' PrevBno keeps the serial just used, so that the tax mapping below still targets
                ' this invoice after NewBno has moved on.
                PrevBno = NewBno
                cInvNo = cInvNo + 1
                NewBno = Val(NewBno) + 1

                ' The Sno and Creditno expressions are rebuilt for the next serial. This also
                ' restores p_Sql2 after it was reused as query text.
                p_Sql2 = "'" & NewBno & "' As Sno"
                P_Sql1 = "'" & NewBno & "' As Creditno"
            End If

            ' Each mapping with a non-empty ToField renames matching tax codes in the last copied
            ' invoice's detail and return rows. Matching compares against the trimmed FField. In
            ' unfiltered mode the codes have already been rewritten with a leading P.
            If Tax_Mp > 0 Then
                If P_RsMap.RecordCount > 0 Then
                    P_RsMap.MoveFirst()
                    While Not P_RsMap.EOF
                        If P_RsMap.Fields("ToField").Value <> "" Then
                            P_Db.Execute("UPDATE " & mf_SubTable & " SET " & mf_SubTable & ".taxper = '" & Replace(P_RsMap.Fields("ToField").Value.ToString(), "'", "''") & "' Where Ltrim(Rtrim(" & mf_SubTable & ".taxper)) = '" & Replace(P_RsMap.Fields("FField").Value.ToString().Trim(), "'", "''") & "' And Ltrim(Rtrim(" & mf_SubTable & ".sno)) = '" & PrevBno.Trim() & "'")
                            P_Db.Execute("UPDATE " & mf_RetTable & " SET " & mf_RetTable & ".taxtype = '" & Replace(P_RsMap.Fields("ToField").Value.ToString(), "'", "''") & "' Where Ltrim(Rtrim(" & mf_RetTable & ".taxtype)) = '" & Replace(P_RsMap.Fields("FField").Value.ToString().Trim(), "'", "''") & "' And Ltrim(Rtrim(" & mf_RetTable & ".creditno)) = '" & PrevBno.Trim() & "'")
                        End If
                        P_RsMap.MoveNext()
                    End While
                End If
            End If

            ' This block reverses the stock effect of every serial in P_SnoList, deletes those
            ' transfer-in rows and leaves the function.
            If Val(nCancel) > 0 Then
                If P_SnoList.Trim() <> "" Then
                    P_CTable = "Transferin"
                    P_CSubTable = "Transferindetail"
                    P_CReturnTable = "tinreturndetail"
                    ' For each copied detail line, billed, free and replacement quantities are
                    ' taken back out of the destination stock row with the same product and batch.
                    P_Db.Execute("UPDATE (" & P_CTable & " INNER JOIN " & P_CSubTable & " " & _
     "ON " & P_CTable & ".Sno = " & P_CSubTable & ".Sno) INNER JOIN " & _
     "stock ON (" & P_CSubTable & ".batchno = stock.batchno) AND (" & P_CSubTable & ".pno1 = stock.pno1) " & _
     "SET stock.quantity = (Stock.quantity - " & P_CSubTable & ".qtybilled - " & P_CSubTable & ".qtyfree - " & P_CSubTable & ".qtyrepl) " & _
     "Where " & P_CTable & ".Sno In (" & P_SnoList & ")")

                    If P_Ret = True Then
                        ' Return quantities are added back to stock, reversing the earlier stock
                        ' change for returns.
                        P_Db.Execute("UPDATE (" & P_CTable & " INNER JOIN " & P_CReturnTable & " " & _
     "ON " & P_CTable & ".Sno = " & P_CReturnTable & ".creditno) INNER JOIN " & _
     "stock ON (" & P_CReturnTable & ".batchno = stock.batchno) AND (" & P_CReturnTable & ".pno1 = stock.pno1)" & _
     " SET stock.quantity = (Stock.quantity + " & P_CReturnTable & ".quantity + " & P_CReturnTable & ".quantityfree)" & _
     " Where " & P_CTable & ".Sno In (" & P_SnoList & ")")
                    End If
                    ' Headers and details, and returns when P_Ret is set, are deleted for every
                    ' serial in the list.
                    P_Db.Execute("Delete * From " & P_CTable & " Where Ltrim(Rtrim(Sno)) In (" & P_SnoList & ")")
                    P_Db.Execute("Delete * From " & P_CSubTable & " Where Ltrim(Rtrim(Sno)) In (" & P_SnoList & ")")

                    If P_Ret = True Then
                        P_Db.Execute("Delete * From " & P_CReturnTable & " Where Ltrim(Rtrim(Creditno)) In (" & P_SnoList & ")")
                    End If
                End If
                If Not P_RsTmp2 Is Nothing Then
                    P_RsTmp2.Close()
                End If
                ' The function is left before the return value is assigned, so the caller gets the
                ' function's default value instead of a count.
                Exit Function
            End If
            P_RsTmp2.MoveNext()
        End While

        If Not P_RsTmp2 Is Nothing Then
            P_RsTmp2.Close()
        End If

        ' The result is the count of invoices actually copied. Invoices skipped because their
        ' serial was already taken are not counted.
        Sk_ImportTOUTToTIN = cInvNo
        Exit Function
ErrorHandler:
        ' The error text is shown and execution resumes after the failing statement, so a failed
        ' query or insert does not stop the import of the remaining invoices.
        MsgBox(Err.Description)
        Resume Next
        nCancel = Nothing
        P_CReturnTable = Nothing
        P_CSubTable = Nothing
        P_CTable = Nothing
        cInvNo = Nothing
        PrevBno = Nothing
        ncfrieght = Nothing
        nCrnRoundOff = Nothing
        ncgroos = Nothing
        ncgrooFrd = Nothing
        ncDis = Nothing
        ncTax = Nothing
        ncamount = Nothing
        rNoofItem = Nothing
        nCrnCount = Nothing
        P_Status = Nothing
        P_Rounding = Nothing
        GroosRoundOff = Nothing
        P_Groos = Nothing
        Bexcise = Nothing
        bdis = Nothing
        BTax = Nothing
        Bamount = Nothing
        bNoOfItem = Nothing
        rCinvNo = Nothing
        NQty = Nothing
        nBatchNo = Nothing
        nstockno = Nothing
        P_SnoList = Nothing
        Aval2 = Nothing
        Aval = Nothing
        P_DRs = Nothing
        P_TaxPer = Nothing
        P_Tpcode = Nothing
        CntRec2 = Nothing
        P_Pcode = Nothing
        nExist = Nothing
        sKMessage = Nothing
        CntRecord = Nothing
        P_Sql1 = Nothing
        p_Sql2 = Nothing
        NewBno = Nothing
        noofinvoice = Nothing
        P_InvNo = Nothing
        rfldlist = Nothing
        P_FldSql1 = Nothing
        P_FldSql = Nothing
        mf_RetTable = Nothing
        mf_SubTable = Nothing
        mf_Table = Nothing
        mc_RetTable = Nothing
        mc_SubTable = Nothing
        mc_Table = Nothing
        P_RsTmp = Nothing
        P_RsTmp1 = Nothing
        P_RsTmp2 = Nothing
        P_RsTmp3 = Nothing
        TaxCode = Nothing
        P_RsMap = Nothing
        nchk = Nothing
        recCnt = Nothing
        recPos = Nothing
        P_Sql = Nothing
        Exit Function
        Resume Next
    End Function
End Module
