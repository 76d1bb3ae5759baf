' Copies sales invoices read through con1 into the transfer-in tables of the database file P_Tdb,
' gives each one a new serial number, and returns how many invoices were copied. An outer loop
' walks the selected invoices. For each one it checks that the serial number is free, passes the
' party, product and tax codes to the Sk_CheckExport helpers, and copies the header and detail
' rows. It then adds the sold quantities to Stock and, when P_Ret is set, copies the linked
' sales-return lines and takes returned quantities back out. When P_Rtx is positive only lines
' whose tax code is in P_TaxPlan are copied, and the header totals are recomputed from those
' lines. The counter EO, with its SQL fragments EM and EL, moves forward only after an invoice has
' been copied. After the loop, rows of table XXX are deleted for every key gathered in EK.
Imports ADODB
Imports DAO = Microsoft.Office.Interop.Access.Dao
Partial Module Sk_ModImportData

    '*********************************************************************************************
    'PURPOSE       : This function is used to Import Sale to transfer In Functionality
    '---------------------------------------------------------------------------------------------
    Function JK_ImportSALEToTIN(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As DAO.Database, ByRef P_Db1 As DAO.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByRef P_StockFld As Object, ByRef P_Ret As Boolean, ByRef P_Rtx As Object, ByRef P_TaxPlan As Object, ByRef P_Startno As Object, Optional ByRef P_Cancel As Boolean = False, Optional ByRef FilterBillSeries As Object = Nothing, Optional ByRef Tax_Mp As Object = Nothing) As Object
        ' Any runtime error jumps to L2, which resumes at the statement after the one that failed.
        ' A failing query is therefore skipped without any message and the import carries on.
        On Error GoTo L2
        ' Missing optional or Nothing arguments become empty strings so that the string
        ' concatenations and Val calls below do not meet Nothing.
        If P_Name Is Nothing Then P_Name = ""
        If p_Dt1 Is Nothing Then p_Dt1 = ""
        If p_Dt2 Is Nothing Then p_Dt2 = ""
        If P_StockFld Is Nothing Then P_StockFld = ""
        If P_Rtx Is Nothing Then P_Rtx = ""
        If P_TaxPlan Is Nothing Then P_TaxPlan = ""
        If P_Startno Is Nothing Then P_Startno = ""
        If FilterBillSeries Is Nothing Then FilterBillSeries = ""
        If Tax_Mp Is Nothing Then Tax_Mp = ""
        Dim FG As Integer
        Dim CH As String
        Dim FR As Integer
        Dim AC As Double
        Dim X As Double
        Dim W As Double
        Dim V As String
        Dim S As String
        Dim T As Double
        Dim Q As Double
        Dim P As Double
        Dim O As Double
        Dim N As Double
        Dim M As Double
        Dim L As Double
        Dim K As Integer
        Dim J As Integer
        Dim IT As String
        Dim HL As Double
        Dim HJ As Double
        Dim HI As String
        Dim HG As String
        Dim HF As String
        Dim HC As String
        Dim GZ As Double
        Dim GV As Double
        Dim GU As Double
        Dim GT As Integer
        Dim GR As Integer
        Dim GQ As Integer
        Dim GP As String
        Dim GO As String
        Dim GM As String
        Dim GL As Integer
        Dim GJ As Integer
        Dim GI As Integer
        Dim GH As String
        Dim GG As Integer
        Dim GF As String
        Dim GE As String
        Dim GD As String
        Dim GC As Integer
        Dim GB As Integer
        Dim FV As Integer
        Dim FT As String
        Dim FS As String
        Dim FN As String
        Dim FI As String
        Dim FH As Integer
        Dim FE As String
        Dim FD As String
        Dim FC As String
        Dim FA As String
        Dim EX As String
        Dim EW As String
        Dim EV As String
        Dim EU As String
        Dim ES As String
        Dim ER As String
        Dim EQ As String
        Dim EP As String
        Dim EO As String
        Dim EN As String
        Dim EM As String
        Dim EL As String
        Dim EK As String
        ' rmp is created only when Tax_Mp is positive. It holds the tax-code mapping rows, read
        ' later through the FField and ToField columns.
        Dim rmp As ADODB.Recordset
        Dim R1 As New ADODB.Recordset
        Dim R2 As New ADODB.Recordset
        Dim R3 As New ADODB.Recordset
        Dim R4 As New ADODB.Recordset
        FC = "sale"
        EV = "saledetail"
        FN = "salesreturndetail"
        FT = "Transferin"
        FS = "Transferindetail"
        FI = "tinreturndetail"
        ' This is the header column list copied from Sale into Transferin. The aliases rename sale
        ' columns to transfer-in names, for example Gross is copied both as gross and as Invamt,
        ' and Invdate both as invdate and as Sdate.
        IT = "Invno,invdate,Invdate as Sdate , lrno, transport, nofcases, challanno, challandate, pcode, saletax, saletaxper, tot, totper, gross,Gross as Invamt, cashdiscount as cashdiscountamount , cashdiscountper, noitem, paid, total, lrdate, frieght, remarks, taxno, duedate, InvoiceType,prodwisetax as prodtax,prodwisediscount as proddis,rdpermit as rdpermitno, adjustment, postinginaccount, postinginreport, mastertax,masterdis, padjustment, roundedoff, numberd, cashdiscounton, camount, cprodtax, cproddiscount, croundedoff, cgross, cnoofitem, otheradj"
        ' This is the detail column list copied from saledetail into Transferindetail. It renames
        ' quantity to qtybilled, freequantity to qtyfree, repqty to qtyrepl and rate to
        ' purchaserate.
        HC = "pno1,pno2,quantity as qtybilled,amount as total,freequantity as qtyfree ,TAX,discount as discountamount ,discountper,rate as purchaserate,scheme,orgrate as actualrate ,batchno,expdate,mrp,repqty as qtyrepl,taxper,BatchToPrint,packing,godownname,netrate,netamount,Excise,ProductPos,OrgMrp"
        ' GM becomes the column list used when copying salesreturndetail rows into
        ' tinreturndetail. Creditno is passed separately because it is replaced by the new serial
        ' in EL.
        GM = Sk_TablesSameField(FN, FI, Con, con1, "Creditno")
        ' This builds the mapping recordset that later rewrites tax codes in the copied detail and
        ' return rows.
        If Tax_Mp > 0 Then
            rmp = New ADODB.Recordset
            GP = JK_Display("taxper", "SALE TAXES", "saledetail", "taxname", "CHOOSE TRANSFER IN TAXES", "taxplan", con1, Con, rmp, 2)
        End If
        ' A positive P_Startno is taken as the first serial. Otherwise the next serial is one more
        ' than the largest numeric Sno already in Transferin read through Con, so a maximum of 57
        ' gives 58, and an empty table gives 1.
        If Val(P_Startno) > 0 Then
            EO = P_Startno
        Else
            FD = "Select Max(Val(Sno)) As Sv From " & FT & ""
            R1.Open(FD, Con, 3, -1)
            If R1.Fields("Sv").Value.ToString <> "" Then
                FG = R1.Fields("Sv").Value
            Else
                FG = 0
            End If
            If Not R1 Is Nothing Then R1.Close()
            EO = Val(FG) + 1
            P_Startno = EO
        End If
        ' EM and EL are literal SQL select items that stamp the current serial into the copied
        ' rows, for example '58' As Sno. They must be rebuilt whenever EO changes.
        EM = "'" & EO & "' As Sno"
        EL = "'" & EO & "' As Creditno"
        ' With P_Rtx positive, only invoices that have at least one detail line whose trimmed
        ' Taxper is in P_TaxPlan are chosen, and DISTINCT removes the repeats caused by the join.
        ' Both branches also require Invno to start with FilterBillSeries, with its quotes
        ' doubled.
        If P_Rtx > 0 Then
            EQ = "Select Distinct " & FC & ".Invno As Sno," & FC & ".Pcode As Pcode From " & FC & " INNER JOIN " & EV & " On " & FC & ".Invno = " & EV & ".Invno Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & EV & ".Taxper)) In (" & P_TaxPlan & ") And " & FC & ".Invno Like '" & Replace(FilterBillSeries, "'", "''") & "%'"
            R3.Open(EQ, con1, 3, -1)
        Else
            ER = "Select " & FC & ".Invno As Sno,* From " & FC & " Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Invno Like '" & Replace(FilterBillSeries, "'", "''") & "%'"
            R3.Open(ER, con1, 3, -1)
        End If
        Dim Stw As String
        Dim INV As String
        K = R3.RecordCount
        If K > 0 Then
            J = K + 2
        End If
        GR = 1
        S = "Date Wise Import From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")
        EK = ""
        ' Each pass handles one source invoice. EN is its number as stored, and INV is the
        ' trimmed, quote-escaped form used in every WHERE clause.
        Do While Not R3.EOF
            EN = R3.Fields("Sno").Value
            INV = Replace(EN.Trim, "'", "''")
            Stw = "SALE->TRANSFERIN: " & EN & "->" & EO
            ' This no-op update serves as an existence test. RecordsAffected gives the number of
            ' Transferin rows already carrying serial EO. The test only means something if P_Db
            ' opens the same file that the inserts target through P_Tdb.
            P_Db.Execute("Update " & FT & " Set Sno = Sno Where Ltrim(Rtrim(Sno)) = '" & EO.Trim & "'")
            GT = P_Db.RecordsAffected
            ' When the serial is already taken, nothing is copied and EO is not advanced, so the
            ' next invoice is tested against the same serial.
            If GT = 0 Then
                ' The invoice's party code is passed on only when it is positive. The product and
                ' tax codes in the loop below are handled the same way.
                GB = R3.Fields("Pcode").Value
                If Val(GB) > 0 Then
                    Sk_CheckExportParty(GB, P_Db, P_Db1, Con, con1, P_Tdb)
                End If
                ' These detail rows feed only the per-product and per-tax-code export checks. In
                ' the P_Rtx branch the query selects just Pno1 and Taxper for the matching tax
                ' codes.
                If P_Rtx > 0 Then
                    EX = "Select " & EV & ".Pno1 As Pno1," & EV & ".Taxper As Taxper From " & FC & " INNER JOIN " & EV & " On " & FC & ".Invno = " & EV & ".Invno Where Ltrim(Rtrim(" & FC & ".Invno)) = '" & INV & "' And Ltrim(Rtrim(" & EV & ".Taxper)) In (" & P_TaxPlan & ")"
                    R2.Open(EX, con1, 3, -1)
                Else
                    FA = "Select " & EV & ".* From " & FC & " INNER JOIN " & EV & " On " & FC & ".Invno = " & EV & ".Invno Where Ltrim(Rtrim(" & FC & ".Invno)) = '" & INV & "'"
                    R2.Open(FA, con1, 3, -1)
                End If
                FH = R2.RecordCount
                If FH > 0 Then
                    Do While Not R2.EOF
                        GC = R2.Fields("Pno1").Value
                        GH = R2.Fields("Taxper").Value
                        If Val(GC) > 0 Then
                            Sk_CheckExportProduct(GC, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        If Left(GH, 1) = "S" Then GH = GH & Mid(GH, 2)
                        If GH.Trim <> "" Then
                            Sk_CheckExportTaxPlan(GH, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        R2.MoveNext()
                    Loop
                End If
                If Not R2 Is Nothing Then R2.Close()
                If P_Rtx > 0 Then
                    ' The header and detail rows are copied with INSERT ... IN into the external
                    ' file P_Tdb, reading from the Sale-side tables of P_Db1's own database. In
                    ' this branch only detail lines whose tax code is in P_TaxPlan are copied.
                    P_Db1.Execute("INSERT Into " & FT & " In '" & P_Tdb & "' Select " & EM & "," & IT & " From " & FC & " Where Ltrim(Rtrim(Invno)) = '" & INV & "'")
                    P_Db1.Execute("INSERT Into " & FS & " In '" & P_Tdb & "' Select " & EM & "," & HC & " From " & EV & " Where Ltrim(Rtrim(Invno)) = '" & INV & "' And Ltrim(Rtrim(Taxper)) In (" & P_TaxPlan & ")")
                Else
                    EW = "INSERT Into " & FT & " In '" & P_Tdb & "' Select " & EM & "," & IT & " From " & FC & " Where Ltrim(Rtrim(Invno)) = '" & INV & "'"
                    P_Db1.Execute("INSERT Into " & FT & " In '" & P_Tdb & "' Select " & EM & "," & IT & " From " & FC & " Where Ltrim(Rtrim(Invno)) = '" & INV & "'")
                    EU = "INSERT Into " & FS & " In '" & P_Tdb & "' Select " & EM & "," & HC & " From " & EV & " Where Ltrim(Rtrim(Invno)) = '" & INV & "'"
                    P_Db1.Execute("INSERT Into " & FS & " In '" & P_Tdb & "' Select " & EM & "," & HC & " From " & EV & " Where Ltrim(Rtrim(Invno)) = '" & INV & "'")
                    ' In the unfiltered branch, every copied detail row of the new serial has the
                    ' first character of its tax code replaced by P, so S12 becomes P12.
                    P_Db1.Execute("update  " & FS & " In '" & P_Tdb & "' set taxper = 'P'+mid(taxper,2) where sno =  '" & EO & "'")
                End If
                ' CH gathers the quoted serials created in this run, such as '58','59'. It is used
                ' only by the block that removes them again.
                If CH = "" Then
                    CH = "'" & EO & "'"
                Else
                    CH = CH & ",'" & EO & "'"
                End If
                ' Quantities are summed per product and batch, adding billed, free and replacement
                ' units. In the P_Rtx branch only the selected tax codes are summed, so stock
                ' matches the copied lines.
                If P_Rtx > 0 Then
                    R2.Open("Select " & EV & ".Pno1 As Pno1 ," & EV & ".Batchno As Batchno,Sum(" & EV & ".Quantity + " & EV & ".freeQuantity + " & EV & ".repQty) As Qty From " & EV & " Where Ltrim(Rtrim(" & EV & ".Invno)) = '" & INV & "' And Ltrim(Rtrim(" & EV & ".Taxper)) In (" & P_TaxPlan & ") Group By " & EV & ".Pno1," & EV & ".Batchno", con1, 3, -1)
                Else
                    R2.Open("Select " & EV & ".Pno1 As Pno1 ," & EV & ".Batchno As Batchno,Sum(" & EV & ".Quantity + " & EV & ".freeQuantity + " & EV & ".repQty) As Qty From " & EV & " Where Ltrim(Rtrim(" & EV & ".Invno)) = '" & INV & "' Group By " & EV & ".Pno1," & EV & ".Batchno", con1, 3, -1)
                End If
                FH = R2.RecordCount
                If FH > 0 Then
                    Do While Not R2.EOF
                        If Not IsDBNull(R2.Fields("Pno1").Value) Then
                            If R2.Fields("Pno1").Value.ToString <> "" Then
                                GJ = R2.Fields("Pno1").Value
                            Else
                                GJ = 0
                            End If
                        End If
                        If Not IsDBNull(R2.Fields("Batchno").Value) Then
                            If R2.Fields("Batchno").Value.ToString <> "" Then
                                GD = R2.Fields("Batchno").Value
                            Else
                                GD = ""
                            End If
                        Else
                            GD = ""
                        End If
                        If Not IsDBNull(R2.Fields("Qty").Value) Then
                            If R2.Fields("Qty").Value.ToString <> "" Then
                                GU = R2.Fields("Qty").Value
                            Else
                                GU = 0
                            End If
                        Else
                            GU = 0
                        End If
                        ' A transfer-in adds stock, so the summed quantity is added to the
                        ' matching Stock row. Rows are matched on the numeric product code and the
                        ' trimmed batch number.
                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(GU) & " ) Where Val(Stock.Pno1) = '" & GJ & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Replace(GD.Trim, "'", "''") & "'")
                        GI = P_Db.RecordsAffected
                        ' When no Stock row matched, the first source Stock row for that product
                        ' and batch is copied into P_Tdb, with the summed quantity in place of its
                        ' own quantity. P_StockFld must list the remaining Stock columns. If the
                        ' source has no such row, nothing is inserted.
                        If Val(GI) = 0 Then
                            P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(GU) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & GJ & "' And Ltrim(Rtrim(Batchno)) = '" & Replace(GD.Trim, "'", "''") & "'")
                        End If
                        R2.MoveNext()
                    Loop
                End If
                If Not R2 Is Nothing Then R2.Close()
                ' Only part of the invoice may have been copied, so the header totals are rebuilt
                ' from the selected lines. The aggregate query always returns one row, and its
                ' null sums become 0.
                If P_Rtx > 0 Then
                    R2.Open("Select count(" & EV & ".Pno1) As Nitem ,Sum(" & EV & ".Quantity * " & EV & ".Rate) As Total,Sum(" & EV & ".Tax) As Tax,Sum(" & EV & ".discount) As dis,Sum(" & EV & ".ExciseValue) As Excise From " & EV & " Where Ltrim(Rtrim(" & EV & ".Invno)) = '" & INV & "' And Ltrim(Rtrim(" & EV & ".Taxper)) In (" & P_TaxPlan & ")", con1, 3, -1)
                    If Not IsDBNull(R2.Fields("Nitem").Value) Then
                        If R2.Fields("Nitem").Value.ToString <> "" Then
                            GQ = R2.Fields("Nitem").Value
                        Else
                            GQ = 0
                        End If
                    Else
                        GQ = 0
                    End If
                    If Not IsDBNull(R2.Fields("Total").Value) Then
                        If R2.Fields("Total").Value.ToString <> "" Then
                            GV = Format(Val(R2.Fields("Total").Value.ToString), "########0.00")
                        Else
                            GV = 0
                        End If
                    Else
                        GV = 0
                    End If
                    If Not IsDBNull(R2.Fields("Tax").Value) Then
                        If R2.Fields("Tax").Value.ToString <> "" Then
                            GZ = Format(Val(R2.Fields("Tax").Value.ToString), "########0.00")
                        Else
                            GZ = 0
                        End If
                    Else
                        GZ = 0
                    End If
                    If Not IsDBNull(R2.Fields("Dis").Value) Then
                        If R2.Fields("Dis").Value.ToString <> "" Then
                            HL = Format(Val(R2.Fields("Dis").Value.ToString), "########0.00")
                        Else
                            HL = 0
                        End If
                    Else
                        HL = 0
                    End If
                    If Not IsDBNull(R2.Fields("Excise").Value) Then
                        If R2.Fields("Excise").Value.ToString <> "" Then
                            HJ = Format(Val(R2.Fields("Excise").Value.ToString), "########0.00")
                        Else
                            HJ = 0
                        End If
                    Else
                        HJ = 0
                    End If
                    ' X is the net amount: line total plus excise plus tax minus discount. Each
                    ' part has already been cut to two decimals through Format.
                    X = Val(GV) + Val(HJ) + Val(GZ) - Val(HL)
                    ' This rounds X to a whole number. A fraction below .5 rounds down and a
                    ' fraction above .5 rounds up, while exactly .5 is kept. For example, 1234.30
                    ' becomes 1234 and 1234.70 becomes 1235.
                    W = Fix(Val(X))
                    W = W + 0.5
                    If Val(W) > Val(X) Then
                        W = W - 0.5
                    ElseIf Val(W) < Val(X) Then
                        W = W + 0.5
                    End If
                    ' The rounding adjustment is the rounded value minus the exact one. For
                    ' 1234.30 it is -0.30, and for 1234.70 it is 0.30.
                    AC = Val(W) - Val(X)
                    AC = Format(Val(AC), "########0.00")
                    ' This writes the rebuilt totals into the new header and sets paid, freight
                    ' and every cash-discount field to zero. Gross and Invamt both receive the
                    ' rounded W.
                    P_Db.Execute("UPDATE " & FT & " SET " & FT & ".noitem = " & Val(GQ) & ", " & FT & ".total =" & Val(GV) & ", " & FT & ".prodtax = " & Val(GZ) & ", " & FT & ".proddis = " & Val(HL) & ", " & FT & ".Paid = 0, " & FT & ".cashdiscounton = 0, " & FT & ".cashdiscountper = 0, " & FT & ".cashdiscountamount = 0, " & FT & ".frieght = 0, " & FT & ".ExciseAmt = " & Val(HJ) & ", " & FT & ".roundedoff = " & Val(AC) & ", " & FT & ".gross = " & Val(W) & " , " & FT & ".Invamt = " & Val(W) & " Where Ltrim(Rtrim(" & FT & ".Sno)) = '" & EO.Trim & "'")
                    If Not R2 Is Nothing Then R2.Close()
                End If
                ' Sales returns are linked to the invoice by Creditno being equal to the sale's
                ' Invno. Their copies take the new serial as Creditno.
                If P_Ret Then
                    If P_Rtx > 0 Then
                        ' The return lines are copied with the column list GM. In this branch only
                        ' lines whose trimmed Taxtype is in P_TaxPlan are copied.
                        P_Db1.Execute("INSERT Into " & FI & " In '" & P_Tdb & "' Select " & EL & "," & GM & " From [" & FN & "] Where Ltrim(Rtrim(Creditno)) = '" & INV & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")")
                        GE = "Select Distinct " & FN & ".Pno1 As Pno1," & FN & ".Taxtype As Taxtype From " & FC & " INNER JOIN " & FN & " On " & FC & ".Invno = " & FN & ".Creditno Where Ltrim(Rtrim(" & FC & ".Invno)) = '" & INV & "' And Ltrim(Rtrim(" & FN & ".Taxtype)) In (" & P_TaxPlan & ")"
                        R2.Open(GE, con1, 3, -1)
                    Else
                        P_Db1.Execute("INSERT Into " & FI & " In '" & P_Tdb & "' Select " & EL & "," & GM & " From [" & FN & "] Where Ltrim(Rtrim(Creditno)) = '" & INV & "'")
                        GF = "Select " & FN & ".* From " & FC & " INNER JOIN " & FN & " On " & FC & ".Invno = " & FN & ".Creditno Where Ltrim(Rtrim(" & FC & ".Invno)) = '" & INV & "'"
                        R2.Open(GF, con1, 3, -1)
                    End If
                    FH = R2.RecordCount
                    If FH > 0 Then
                        Do While Not R2.EOF
                            GC = R2.Fields("Pno1").Value
                            GH = R2.Fields("Taxtype").Value
                            If Val(GC) > 0 Then
                                Sk_CheckExportProduct(GC, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            If GH.Trim <> "" Then
                                Sk_CheckExportTaxPlan(GH, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            R2.MoveNext()
                        Loop
                    End If
                    If Not R2 Is Nothing Then R2.Close()
                    ' Returned quantities are summed per product, batch and Status, adding
                    ' quantity and quantityfree. Status decides below whether stock changes.
                    If P_Rtx > 0 Then
                        EP = "Select " & FN & ".Pno1 As Pno1 ," & FN & ".Batchno As Batchno," & FN & ".Status As Status,Sum(" & FN & ".Quantity + " & FN & ".quantityfree) As Qty From " & FN & " Where Ltrim(Rtrim(" & FN & ".Creditno)) = '" & INV & "' And Ltrim(Rtrim(" & FN & ".Taxtype)) In (" & P_TaxPlan & ") Group By " & FN & ".Pno1," & FN & ".Batchno," & FN & ".Status"
                        R2.Open(EP, con1, 3, -1)
                    Else
                        ES = "Select " & FN & ".Pno1 As Pno1 ," & FN & ".Batchno As Batchno," & FN & ".Status As Status,Sum(" & FN & ".Quantity + " & FN & ".quantityfree) As Qty From " & FN & " Where Ltrim(Rtrim(" & FN & ".Creditno)) = '" & INV & "' Group By " & FN & ".Pno1," & FN & ".Batchno," & FN & ".Status"
                        R2.Open(ES, con1, 3, -1)
                    End If
                    FH = R2.RecordCount
                    If FH > 0 Then
                        Do While Not R2.EOF
                            If Not IsDBNull(R2.Fields("Pno1").Value) Then
                                If R2.Fields("Pno1").Value.ToString <> "" Then
                                    GJ = R2.Fields("Pno1").Value
                                Else
                                    GJ = 0
                                End If
                            Else
                                GJ = 0
                            End If
                            If Not IsDBNull(R2.Fields("Batchno").Value) Then
                                If R2.Fields("Batchno").Value.ToString <> "" Then
                                    GD = R2.Fields("Batchno").Value
                                Else
                                    GD = ""
                                End If
                            Else
                                GD = ""
                            End If
                            If Not IsDBNull(R2.Fields("Qty").Value) Then
                                If R2.Fields("Qty").Value.ToString <> "" Then
                                    GU = R2.Fields("Qty").Value
                                Else
                                    GU = 0
                                End If
                            Else
                                GU = 0
                            End If
                            If Not IsDBNull(R2.Fields("Status").Value) Then
                                If R2.Fields("Status").Value.ToString <> "" Then
                                    V = R2.Fields("Status").Value
                                Else
                                    V = ""
                                End If
                            Else
                                V = ""
                            End If
                            ' Only lines with Status F reduce stock. If no Stock row matched, a
                            ' copied row is inserted holding the negated quantity, so 5 returned
                            ' units give -5.
                            If V = "F" Then
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(GU) & " ) Where Val(Stock.Pno1) = '" & GJ & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Replace(GD.Trim, "'", "''") & "'")
                                GI = P_Db.RecordsAffected
                                If Val(GI) = 0 Then
                                    GU = -(Val(GU))
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(GU) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & GJ & "' And Ltrim(Rtrim(Batchno)) = '" & Replace(GD.Trim, "'", "''") & "'")
                                End If
                            Else
                                ' For other statuses stock is left unchanged. The no-op update
                                ' only tests whether the product and batch exist, and a missing
                                ' pair is inserted with quantity 0.
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & GJ & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Replace(GD.Trim, "'", "''") & "'")
                                GI = P_Db.RecordsAffected
                                If Val(GI) = 0 Then
                                    GU = 0
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(GU) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & GJ & "' And Ltrim(Rtrim(Batchno)) = '" & Replace(GD.Trim, "'", "''") & "'")
                                End If
                            End If
                            R2.MoveNext()
                        Loop
                    End If
                    If Not R2 Is Nothing Then R2.Close()
                    If P_Rtx > 0 Then
                        ' This gathers totals for the selected return lines, using rate1 and
                        ' taxamount, for the return columns of the new header.
                        GO = "SELECT Count(" & FN & ".pno1) AS Nitem, Sum(" & FN & ".quantity * " & FN & ".rate1) AS Total, Sum(" & FN & ".taxamount) AS Tax, Sum(" & FN & ".discount) AS Dis FROM " & FN & " Where Ltrim(Rtrim(" & FN & ".Creditno)) = '" & INV & "' And Ltrim(Rtrim(" & FN & ".Taxtype)) In (" & P_TaxPlan & ")"
                        R2.Open(GO, con1, 3, -1)
                        FV = R2.RecordCount
                        If FV > 0 Then
                            If Not IsDBNull(R2.Fields("Nitem").Value) Then
                                If R2.Fields("Nitem").Value.ToString <> "" Then
                                    FR = R2.Fields("Nitem").Value
                                Else
                                    FR = 0
                                End If
                            Else
                                FR = 0
                            End If
                            If Not IsDBNull(R2.Fields("Total").Value) Then
                                If R2.Fields("Total").Value.ToString <> "" Then
                                    T = Format(Val(R2.Fields("Total").Value.ToString), "########0.00")
                                Else
                                    T = 0
                                End If
                            Else
                                T = 0
                            End If
                            If Not IsDBNull(R2.Fields("Tax").Value) Then
                                If R2.Fields("Tax").Value.ToString <> "" Then
                                    Q = Format(Val(R2.Fields("Tax").Value.ToString), "########0.00")
                                Else
                                    Q = 0
                                End If
                            Else
                                Q = 0
                            End If
                            If Not IsDBNull(R2.Fields("Dis").Value) Then
                                If R2.Fields("Dis").Value.ToString <> "" Then
                                    P = Format(Val(R2.Fields("Dis").Value.ToString), "########0.00")
                                Else
                                    P = 0
                                End If
                            Else
                                P = 0
                            End If
                            ' The return net amount is total plus tax minus discount. It is
                            ' rounded with the same half-step scheme as the sale amount, and M
                            ' holds the rounding difference.
                            O = Val(T) + Val(Q) - Val(P)
                            N = Fix(Val(O))
                            N = N + 0.5
                            If Val(N) > Val(O) Then
                                N = N - 0.5
                            ElseIf Val(N) < Val(O) Then
                                N = N + 0.5
                            End If
                            M = Val(N) - Val(O)
                            M = Format(Val(M), "########0.00")
                            ' The negated rounded return amount is stored in the frieght column.
                            ' For example, a return of 250 gives a frieght value of -250.
                            L = -(Val(N))
                            ' The header gross is recomputed as the sale total plus tax minus
                            ' discount minus the rounded return. Excise is not added here,
                            ' although the earlier sale-only gross included it.
                            X = Val(GV) + Val(GZ) - Val(HL) - Val(N)
                            W = Fix(Val(X))
                            W = W + 0.5
                            If Val(W) > Val(X) Then
                                W = W - 0.5
                            ElseIf Val(W) < Val(X) Then
                                W = W + 0.5
                            End If
                            AC = Val(W) - Val(X)
                            AC = Format(Val(AC), "########0.00")
                            ' This update finds the header by Invno, not by Sno. That works
                            ' because the copied header keeps the sale's invoice number.
                            P_Db.Execute("UPDATE " & FT & " SET " & FT & ".Cnoofitem = " & Val(FR) & ", " & FT & ".Camount =" & Val(T) & ", " & FT & ".Cprodtax = " & Val(Q) & ", " & FT & ".Cproddiscount = " & Val(P) & ", " & FT & ".frieght = " & Val(L) & ", " & FT & ".Croundedoff = " & Val(M) & ", " & FT & ".Cgross = " & Val(N) & ", " & FT & ".roundedoff = " & Val(AC) & ", " & FT & ".gross = " & Val(W) & " Where Ltrim(Rtrim(" & FT & ".Invno)) = '" & INV & "'")
                        End If
                        If Not R2 Is Nothing Then R2.Close()
                    End If
                End If
                ' FE keeps the serial just used, GG counts the invoices copied, and EO moves to
                ' the next serial. The EM and EL fragments are rebuilt for it.
                FE = EO
                GG = GG + 1
                EO = Val(EO) + 1
                EM = "'" & EO & "' As Sno"
                EL = "'" & EO & "' As Creditno"
            End If
            ' This runs on every pass, even for a skipped invoice. It always works on serial FE,
            ' which is the last one assigned.
            If Tax_Mp > 0 Then
                If rmp.RecordCount > 0 Then
                    rmp.MoveFirst()
                    Do While Not rmp.EOF
                        If rmp.Fields("ToField").Value.ToString <> "" Then
                            ' Each mapping row with a non-empty ToField rewrites matching tax
                            ' codes to ToField in the detail and return rows of serial FE.
                            ' Matching compares trimmed FField values.
                            P_Db.Execute("UPDATE " & FS & " SET " & FS & ".taxper = '" & Replace(rmp.Fields("ToField").Value.ToString, "'", "''") & "' Where Ltrim(Rtrim(" & FS & ".taxper)) = '" & Replace(rmp.Fields("FField").Value.ToString.Trim, "'", "''") & "' And Ltrim(Rtrim(" & FS & ".sno)) = '" & LTrim(RTrim(FE)) & "'")
                            P_Db.Execute("UPDATE " & FI & " SET " & FI & ".taxtype = '" & Replace(rmp.Fields("ToField").Value.ToString, "'", "''") & "' Where Ltrim(Rtrim(" & FI & ".taxtype)) = '" & Replace(rmp.Fields("FField").Value.ToString.Trim, "'", "''") & "' And Ltrim(Rtrim(" & FI & ".creditno)) = '" & FE.Trim & "'")
                        End If
                        rmp.MoveNext()
                    Loop
                End If
            End If
            ' GL must be positive for this branch. In that case, stock changes for every serial in
            ' CH are reversed through joins on batch and product, the copied header, detail and
            ' return rows are deleted, and the function exits at once.
            If Val(GL) > 0 Then
                If CH.Trim <> "" Then
                    HF = "Transferin"
                    HG = "Transferindetail"
                    HI = "tinreturndetail"
                    ' This subtracts billed, free and replacement quantities, which undoes the
                    ' additions made when the rows were copied. The return update after it adds
                    ' back returned quantities.
                    P_Db.Execute("UPDATE (" & HF & " INNER JOIN " & HG & " ON " & HF & ".Sno = " & HG & ".Sno) INNER JOIN stock ON (" & HG & ".batchno = stock.batchno) AND (" & HG & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & HG & ".qtybilled - " & HG & ".qtyfree - " & HG & ".qtyrepl) Where " & HF & ".Sno In (" & CH & ")")
                    If P_Ret Then
                        P_Db.Execute("UPDATE (" & HF & " INNER JOIN " & HI & " ON " & HF & ".Sno = " & HI & ".creditno) INNER JOIN stock ON (" & HI & ".batchno = stock.batchno) AND (" & HI & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & HI & ".quantity + " & HI & ".quantityfree) Where " & HF & ".Sno In (" & CH & ")")
                    End If
                    P_Db.Execute("Delete * From " & HF & " Where Ltrim(Rtrim(Sno)) In (" & CH & ")")
                    P_Db.Execute("Delete * From " & HG & " Where Ltrim(Rtrim(Sno)) In (" & CH & ")")
                    If P_Ret Then
                        P_Db.Execute("Delete * From " & HI & " Where Ltrim(Rtrim(Creditno)) In (" & CH & ")")
                    End If
                End If
                If Not R3 Is Nothing Then R3.Close()
                ' This deletes the XXX row keyed by the upper-cased table name followed by the
                ' next unused serial.
                P_Db.Execute("Delete * from XXX where UCASE(sno)='" & HF.ToUpper & EO.ToUpper & "'")
                Exit Function
            Else
                ' EK gathers the XXX keys as the upper-case table name followed by the serial, for
                ' example 'TRANSFERIN58'. A skipped invoice adds the key of the previous serial
                ' again.
                If EK = "" Then
                    EK = "'" & FT.ToUpper & FE.ToUpper & "'"
                Else
                    EK = EK & ",'" & FT.ToUpper & FE.ToUpper & "'"
                End If
            End If
            R3.MoveNext()
        Loop
        ' All gathered XXX keys are deleted at once. If EK is empty, the IN () clause is not valid
        ' SQL, and the error handler simply continues past it.
        P_Db.Execute("Delete * from XXX where UCASE(sno) in (" & EK & ")")
        If Not R3 Is Nothing Then R3.Close()
        If Not rmp Is Nothing Then rmp.Close()
        ' The result is the number of invoices copied. Invoices skipped because their serial was
        ' taken are not counted.
        JK_ImportSALEToTIN = GG
        Exit Function
        MsgBox(Err.Description)
        Resume Next
' The only error target. Resume Next continues with the statement after the one that raised the
' error.
L2:
        Resume Next
    End Function

End Module
