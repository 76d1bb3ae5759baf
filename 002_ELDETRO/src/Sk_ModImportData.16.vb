' Copies transfer-in documents in a date range from a source database into the purchase tables of
' a target database, and gives each copied document a new sequential number. For each source
' header it checks that the new number is free and sends the party, products and tax plans to the
' export check routines. It then copies the header and detail rows into the target file and adds
' the summed quantities to target stock. In tax-filtered mode it also recomputes the header totals
' with half-unit rounding. Linked returns can be copied and applied to stock the same way, and the
' function returns how many documents were copied.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access.Dao

Partial Module Sk_ModImportData

    ''' <summary>
    ''' Con and P_Db work on the target side, since the next free number is read from Purchase
    ''' through Con and stock is updated through P_Db. con1 and P_Db1 read the source: transfer
    ''' headers come from con1, and P_Db1 runs the INSERT…SELECT statements whose target is the
    ''' database file named by P_Tdb. P_Startno is ByRef, so the caller gets back the first number
    ''' used. P_Rtx above zero turns on tax-plan filtering, and P_Ret turns on the copying of
    ''' returns.
    ''' </summary>
    Function Sk_ImportTINTOPUR(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Db1 As Microsoft.Office.Interop.Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByRef P_StockFld As Object, ByRef P_Ret As Boolean, ByRef P_Rtx As Object, ByRef P_TaxPlan As Object, ByRef P_Startno As Object, Optional ByRef P_Cancel As Boolean = False) As Object
        ' Every runtime error jumps to the handler at the end, which resumes at the next
        ' statement. A failing query, insert or field read is therefore skipped, and the import
        ' carries on.
        On Error GoTo LogError
        ' Missing arguments become empty strings so that the later Val calls and string
        ' concatenations have a value to work on.
        If P_Name Is Nothing Then P_Name = ""
        If p_Dt1 Is Nothing Then p_Dt1 = ""
        If p_Dt2 Is Nothing Then p_Dt2 = ""
        If P_StockFld Is Nothing Then P_StockFld = ""
        If P_Rtx Is Nothing Then P_Rtx = ""
        If P_TaxPlan Is Nothing Then P_TaxPlan = ""
        If P_Startno Is Nothing Then P_Startno = ""
        Dim rr As New ADODB.Recordset
        Dim rk As New ADODB.Recordset
        Dim rs As New ADODB.Recordset
        Dim rt As New ADODB.Recordset
        Dim Ftable1, Ftable2, Ttable1, Ttable2, Tretur, Pretur, rstrn As String
        Dim Ftable3, Ftable4, Ttable3 As String
        Dim Rsn, rss, rss1, qr1, tlogmsg As String
        Dim qr As Integer
        Dim srcnttt As Integer
        Ftable1 = "Transferin" : Ftable2 = "Transferindetail" : Pretur = "tinreturndetail"
        Ttable1 = "Purchase" : Ttable2 = "Purchasedetail" : Tretur = "Purreturndetail"
        Const rname = "TRANSFERIN->PURCHASE"

        ' These field lists come after the renumbered key column in each INSERT…SELECT below. F1
        ' is used for headers, F2 for details and R1 for return lines.
        Dim F1 As String = SK_ModExportData.Sk_TablesSameField(Ftable1, Ttable1, Con, con1, "Sno")
        Dim F2 As String = SK_ModExportData.Sk_TablesSameField(Ftable2, Ttable2, Con, con1, "Sno")
        Dim R1 As String = SK_ModExportData.Sk_TablesSameField(Pretur, Tretur, Con, con1, "Creditno")
        ' A positive P_Startno is used as is for the first new number. Otherwise the number is one
        ' more than the highest numeric Sno already in the target Purchase table.
        If Val(P_Startno) > 0 Then
            qr1 = P_Startno
        Else
            ' Val is applied inside the query so that the maximum is numeric and not textual.
            ' Compared as text, "9" would sort above "10".
            Rsn = "Select Max(Val(Sno)) As Sv From " & Ttable1 & ""
            rt.Open(Rsn, Con, CursorTypeEnum.adOpenStatic)
            ' When the target table is empty, Max returns Null, and the numbering then starts at
            ' 1. For example, a highest Sno of 57 makes qr1 "58", and that value is written back
            ' to P_Startno.
            If IsDBNull(rt.Fields("Sv").Value) = False Then
                If rt.Fields("Sv").Value.ToString <> "" Then
                    qr = rt.Fields("Sv").Value
                Else
                    qr = 0
                End If
            Else
                qr = 0
            End If
            If rt IsNot Nothing Then
                rt.Close()
            End If
            qr1 = Val(qr) + 1
            P_Startno = qr1
        End If
        ' These are SQL expressions that put the new number in as a constant column named after
        ' the target key. For example, qr1 "58" gives "'58' As Sno". The header and detail copies
        ' use the Sno form, and the return copies use the Creditno form.
        Dim nxfld As String = "'" & Sk_SqlText(qr1) & "' As Sno"
        Dim nxfld1 As String = "'" & Sk_SqlText(qr1) & "' As Creditno"
        If P_Rtx > 0 Then
            ' In filtered mode, headers are selected only if at least one of their detail lines
            ' has a trimmed Taxper in P_TaxPlan. Distinct removes the repeats that the join would
            ' give, one per matching line. P_TaxPlan goes into IN (...) unchanged, so it must
            ' already be a comma-separated list of SQL literals.
            rss1 = "Select Distinct " & Ftable1 & ".Sno As Sno," & Ftable1 & ".Pcode As Pcode From " & Ftable1 & " INNER JOIN " & Ftable2 & " On " & Ftable1 & ".Sno = " & Ftable2 & ".Sno Where " & Ftable1 & ".Sdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & Ftable2 & ".Taxper)) In (" & P_TaxPlan & ")"
            rr.Open(rss1, con1, CursorTypeEnum.adOpenStatic)
        Else
            ' Without filtering, every transfer header whose Sdate falls in the range is taken.
            ' The dates go between # delimiters, so they must be in a form the Access SQL engine
            ' can parse.
            rss1 = "Select * From " & Ftable1 & " Where Sdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
            rr.Open(rss1, con1, CursorTypeEnum.adOpenStatic)
        End If
        Dim rcntt As Integer = rr.RecordCount
        If rcntt > 0 Then
            srcnttt = rcntt + 2
        End If
        Dim srcntt1 As Integer = 1
        Dim newtsfld As String = "Date Wise Import From " & Format(cdt1, "dd/MM/yy") & " To " & Format(cdt2, "dd/MM/yy")

        Dim rcount As Integer
        Dim ITEM As Integer
        Dim cntr As Integer
        Dim Strsno As String
        Dim Newstrsno As String
        Dim P_RecAffect, mPcode, pr, PNo1 As Integer
        Dim PTexPl, PBatchNo1, Status As String
        Dim PQty As Double
        Dim Pup As Object
        Dim Nitem, RNitem, Rrcount As Integer
        Dim tot, tax, dis, excise, gtot, roff, Rngdiff As Double
        Dim Rtot, Rtax, Rdis, Rgtot, Rroff, RRngdiff, TFrmRoff As Double
        ' Each source header is processed in turn. The copy happens only when the current new
        ' number is still unused in the target.
        While rr.EOF = False
            Strsno = rr.Fields("Sno").Value
            tlogmsg = rname & ": " & Strsno & "->" & qr1

            ' This update changes nothing. Its RecordsAffected count only shows whether a purchase
            ' with number qr1 already exists. If the number is taken, this source document is
            ' skipped and qr1 does not change.
            P_Db.Execute("Update " & Ttable1 & " Set Sno = Sno Where Ltrim(Rtrim(Sno)) = '" & Sk_SqlText(qr1.Trim) & "'")
            P_RecAffect = P_Db.RecordsAffected
            If P_RecAffect = 0 Then

                ' Only party codes whose Val is above zero are passed to Sk_CheckExportParty. A
                ' zero, empty or non-numeric code skips the call.
                mPcode = rr.Fields("Pcode").Value
                If Val(mPcode) > 0 Then
                    Sk_CheckExportParty(mPcode, P_Db, P_Db1, Con, con1, P_Tdb)
                End If
                ' The product and tax-plan checks run for every selected detail line before any
                ' rows of this document are inserted. In filtered mode, only lines in the chosen
                ' tax plans are visited.
                If P_Rtx > 0 Then
                    rss = "Select " & Ftable2 & ".Pno1 As Pno1," & Ftable2 & ".Taxper As Taxper From " & Ftable1 & " INNER JOIN " & Ftable2 & " On " & Ftable1 & ".Sno = " & Ftable2 & ".Sno Where Ltrim(Rtrim(" & Ftable1 & ".Sno)) = '" & Sk_SqlText(Strsno.Trim) & "' And Ltrim(Rtrim(" & Ftable2 & ".Taxper)) In (" & P_TaxPlan & ")"
                    rk.Open(rss, con1, CursorTypeEnum.adOpenStatic)
                Else
                    rss = "Select " & Ftable2 & ".* From " & Ftable1 & " INNER JOIN " & Ftable2 & " On " & Ftable1 & ".Sno = " & Ftable2 & ".Sno Where Ltrim(Rtrim(" & Ftable1 & ".Sno)) = '" & Sk_SqlText(Strsno.Trim) & "'"
                    rk.Open(rss, con1, CursorTypeEnum.adOpenStatic)
                End If
                ITEM = rk.RecordCount
                If ITEM > 0 Then
                    While rk.EOF = False
                        pr = rk.Fields("Pno1").Value
                        PTexPl = rk.Fields("Taxper").Value
                        ' A product number is passed on only if its Val is above zero. A tax plan
                        ' is passed on only if it is non-blank after trimming.
                        If Val(pr) > 0 Then
                            Sk_CheckExportProduct(pr, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        If PTexPl.Trim <> "" Then
                            Sk_CheckExportTaxPlan(PTexPl, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        rk.MoveNext()
                    End While
                End If
                If rk IsNot Nothing Then
                    rk.Close()
                End If
                ' The header is always copied whole under the new number. In filtered mode, only
                ' the detail lines whose tax plan is in P_TaxPlan are copied with it.
                If P_Rtx > 0 Then
                    P_Db1.Execute("INSERT Into " & Ttable1 & " In '" & P_Tdb & "' Select " & nxfld & "," & F1 & " From " & Ftable1 & " Where Ltrim(Rtrim(Sno)) = '" & Sk_SqlText(Strsno.Trim) & "'")
                    P_Db1.Execute("INSERT Into " & Ttable2 & " In '" & P_Tdb & "' Select " & nxfld & "," & F2 & " From " & Ftable2 & " Where Ltrim(Rtrim(Sno)) = '" & Sk_SqlText(Strsno.Trim) & "' And Ltrim(Rtrim(Taxper)) In (" & P_TaxPlan & ")")
                Else
                    P_Db1.Execute("INSERT Into " & Ttable1 & " In '" & P_Tdb & "' Select " & nxfld & "," & F1 & " From " & Ftable1 & " Where Ltrim(Rtrim(Sno)) = '" & Sk_SqlText(Strsno.Trim) & "'")
                    P_Db1.Execute("INSERT Into " & Ttable2 & " In '" & P_Tdb & "' Select " & nxfld & "," & F2 & " From " & Ftable2 & " Where Ltrim(Rtrim(Sno)) = '" & Sk_SqlText(Strsno.Trim) & "'")
                End If
                ' Each copied document adds its new number to a quoted, comma-separated IN list.
                ' For example, numbers 58 and 59 give "'58','59'".
                If Newstrsno = "" Then
                    Newstrsno = "'" & Sk_SqlText(qr1) & "'"
                Else
                    Newstrsno = Newstrsno & ",'" & Sk_SqlText(qr1) & "'"
                End If
                ' Quantities are grouped by product and batch. Billed, free and replacement
                ' quantities are added together, so each product/batch pair gives one stock
                ' movement.
                If P_Rtx > 0 Then
                    rss = "Select " & Ftable2 & ".Pno1 As Pno1 ," & Ftable2 & ".Batchno As Batchno,Sum(" & Ftable2 & ".Qtybilled + " & Ftable2 & ".qtyfree + " & Ftable2 & ".qtyrepl) As Qty From " & Ftable2 & " Where Ltrim(Rtrim(" & Ftable2 & ".Sno)) = '" & Sk_SqlText(Strsno.Trim) & "' And Ltrim(Rtrim(" & Ftable2 & ".Taxper)) In (" & P_TaxPlan & ") Group By " & Ftable2 & ".Pno1," & Ftable2 & ".Batchno"
                    rk.Open(rss, con1, CursorTypeEnum.adOpenStatic)
                Else
                    rss = "Select " & Ftable2 & ".Pno1 As Pno1 ," & Ftable2 & ".Batchno As Batchno,Sum(" & Ftable2 & ".Qtybilled + " & Ftable2 & ".qtyfree + " & Ftable2 & ".qtyrepl) As Qty From " & Ftable2 & " Where Ltrim(Rtrim(" & Ftable2 & ".Sno)) = '" & Sk_SqlText(Strsno.Trim) & "' Group By " & Ftable2 & ".Pno1," & Ftable2 & ".Batchno"
                    rk.Open(rss, con1, CursorTypeEnum.adOpenStatic)
                End If
                rcntt = rk.RecordCount
                If rcntt > 0 Then
                    While rk.EOF = False
                        ' A Null or empty Pno1, Batchno or Qty is read as 0, empty or 0. A line
                        ' with missing values then still produces a stock statement and does not
                        ' fail when the field is read.
                        If IsDBNull(rk.Fields("Pno1").Value) = False Then
                            If rk.Fields("Pno1").Value.ToString <> "" Then
                                PNo1 = rk.Fields("Pno1").Value
                            Else
                                PNo1 = 0
                            End If
                        Else
                            PNo1 = 0
                        End If
                        If IsDBNull(rk.Fields("Batchno").Value) = False Then
                            If rk.Fields("Batchno").Value.ToString <> "" Then
                                PBatchNo1 = rk.Fields("Batchno").Value
                            Else
                                PBatchNo1 = ""
                            End If
                        Else
                            PBatchNo1 = ""
                        End If
                        If IsDBNull(rk.Fields("Qty").Value) = False Then
                            If rk.Fields("Qty").Value.ToString <> "" Then
                                PQty = rk.Fields("Qty").Value
                            Else
                                PQty = 0
                            End If
                        Else
                            PQty = 0
                        End If
                        ' Target stock is matched on the numeric product number and the trimmed
                        ' batch, and the summed quantity is added to it. RecordsAffected then
                        ' shows whether any stock row matched.
                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(PQty) & " ) Where Val(Stock.Pno1) = '" & PNo1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Sk_SqlText(PBatchNo1.Trim) & "'")
                        Pup = P_Db.RecordsAffected
                        If Val(Pup) = 0 Then
                            ' When the target has no matching stock row, one is created. It copies
                            ' the first matching source Stock row with the columns in P_StockFld,
                            ' and its Quantity is set to the moved quantity. If the source also
                            ' has no such row, nothing is inserted.
                            P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(PQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & PNo1 & "' And Ltrim(Rtrim(Batchno)) = '" & Sk_SqlText(PBatchNo1.Trim) & "'")
                        End If
                        rk.MoveNext()
                    End While
                End If
                If rk IsNot Nothing Then
                    rk.Close()
                End If
                ' Header totals are recomputed from the copied detail lines only in tax-filtered
                ' mode. Without filtering, the header keeps the values it was copied with.
                If P_Rtx > 0 Then
                    rss = "Select count(" & Ftable2 & ".Pno1) As Nitem ,Sum(" & Ftable2 & ".Qtybilled * " & Ftable2 & ".Purchaserate) As Total,Sum(" & Ftable2 & ".Tax) As Tax,Sum(" & Ftable2 & ".discountAmount) As dis,Sum(" & Ftable2 & ".ExciseCstAmt) As Excise From " & Ftable2 & " Where Ltrim(Rtrim(" & Ftable2 & ".Sno)) = '" & Sk_SqlText(Strsno.Trim) & "' And Ltrim(Rtrim(" & Ftable2 & ".Taxper)) In (" & P_TaxPlan & ")"
                    rk.Open("Select count(" & Ftable2 & ".Pno1) As Nitem ,Sum(" & Ftable2 & ".Qtybilled * " & Ftable2 & ".Purchaserate) As Total,Sum(" & Ftable2 & ".Tax) As Tax,Sum(" & Ftable2 & ".discountAmount) As dis,Sum(" & Ftable2 & ".ExciseCstAmt) As Excise From " & Ftable2 & " Where Ltrim(Rtrim(" & Ftable2 & ".Sno)) = '" & Sk_SqlText(Strsno.Trim) & "' And Ltrim(Rtrim(" & Ftable2 & ".Taxper)) In (" & P_TaxPlan & ")", con1, CursorTypeEnum.adOpenStatic)
                    ' Each aggregate is turned into a number. Null or empty becomes 0, and other
                    ' values go through Format with two decimals. For example, a Total of 10.456
                    ' becomes "10.46", which is then stored back as the Double 10.46.
                    If IsDBNull(rk.Fields("Nitem").Value) = False Then
                        If rk.Fields("Nitem").Value.ToString <> "" Then
                            Nitem = rk.Fields("Nitem").Value
                        Else
                            Nitem = 0
                        End If
                    Else
                        Nitem = 0
                    End If
                    If IsDBNull(rk.Fields("Total").Value) = False Then
                        If rk.Fields("Total").Value.ToString <> "" Then
                            tot = Format(Val(rk.Fields("Total").Value.ToString), "########0.00")
                        Else
                            tot = 0
                        End If
                    Else
                        tot = 0
                    End If
                    If IsDBNull(rk.Fields("Tax").Value) = False Then
                        If rk.Fields("Tax").Value.ToString <> "" Then
                            tax = Format(Val(rk.Fields("Tax").Value.ToString), "########0.00")
                        Else
                            tax = 0
                        End If
                    Else
                        tax = 0
                    End If
                    If IsDBNull(rk.Fields("Dis").Value) = False Then
                        If rk.Fields("Dis").Value.ToString <> "" Then
                            dis = Format(Val(rk.Fields("Dis").Value.ToString), "########0.00")
                        Else
                            dis = 0
                        End If
                    Else
                        dis = 0
                    End If
                    If IsDBNull(rk.Fields("Excise").Value) = False Then
                        If rk.Fields("Excise").Value.ToString <> "" Then
                            excise = Format(Val(rk.Fields("Excise").Value.ToString), "########0.00")
                        Else
                            excise = 0
                        End If
                    Else
                        excise = 0
                    End If
                    ' Gross is item value plus excise plus tax, minus discount. The steps that
                    ' follow round it to the nearest half unit.
                    gtot = Val(tot) + Val(excise) + Val(tax) - Val(dis)
                    ' The rounding takes the whole part and adds 0.5, then moves down or up by
                    ' 0.5. For example, 123.30 gives 123.5, which is above 123.30, so the result
                    ' is 123.00. 123.70 gives 123.5, which is below 123.70, so the result is
                    ' 124.00. 123.50 stays at 123.50.
                    roff = Fix(Val(gtot))
                    roff = roff + 0.5
                    If Val(roff) > Val(gtot) Then
                        roff = roff - 0.5
                    ElseIf Val(roff) < Val(gtot) Then
                        roff = roff + 0.5
                    End If
                    ' The rounding difference is the rounded value minus the exact gross, kept to
                    ' two decimals. For example, 123.00 − 123.30 gives −0.30.
                    Rngdiff = Val(roff) - Val(gtot)
                    Rngdiff = Format(Val(Rngdiff), "########0.00")
                    ' This writes the recomputed totals onto the new purchase header. Paid, cash
                    ' discount and freight are reset to zero, and gross and invoice amount get the
                    ' rounded value.
                    P_Db.Execute("UPDATE " & Ttable1 & " SET " & Ttable1 & ".noitem = " & Val(Nitem) & ", " & Ttable1 & ".total =" & Val(tot) & ", " & Ttable1 & ".prodtax = " & Val(tax) & ", " & Ttable1 & ".proddis = " & Val(dis) & ", " & Ttable1 & ".Paid = 0, " & Ttable1 & ".cashdiscounton = 0, " & Ttable1 & ".cashdiscountper = 0, " & Ttable1 & ".cashdiscountamount = 0, " & Ttable1 & ".frieght = 0, " & Ttable1 & ".ExciseAmt = " & Val(excise) & ", " & Ttable1 & ".roundedoff = " & Val(Rngdiff) & ", " & Ttable1 & ".gross = " & Val(roff) & " , " & Ttable1 & ".Invamt = " & Val(roff) & " Where Ltrim(Rtrim(" & Ttable1 & ".Sno)) = '" & Sk_SqlText(qr1.Trim) & "'")
                    If rk IsNot Nothing Then
                        rk.Close()
                    End If
                End If

                ' Return lines are taken from rows whose Creditno equals the source transfer
                ' number. They are copied to the target return table with Creditno replaced by the
                ' new number. In filtered mode, only lines whose Taxtype is in P_TaxPlan are
                ' copied.
                If P_Ret = True Then
                    If P_Rtx > 0 Then
                        P_Db1.Execute("INSERT Into " & Tretur & " In '" & P_Tdb & "' Select " & nxfld1 & "," & R1 & " From [" & Pretur & "] Where Ltrim(Rtrim(Creditno)) = '" & Sk_SqlText(Strsno.Trim) & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")")
                        rstrn = "Select Distinct " & Pretur & ".Pno1 As Pno1," & Pretur & ".Taxtype As Taxtype From " & Ftable1 & " INNER JOIN " & Pretur & " On " & Ftable1 & ".Invno = " & Pretur & ".Creditno Where Ltrim(Rtrim(" & Ftable1 & ".Invno)) = '" & Sk_SqlText(VB.LTrim(VB.RTrim(Strsno))) & "' And Ltrim(Rtrim(" & Pretur & ".Taxtype)) In (" & P_TaxPlan & ")"
                        rk.Open(rstrn, con1, CursorTypeEnum.adOpenStatic)
                    Else
                        P_Db1.Execute("INSERT Into " & Tretur & " In '" & P_Tdb & "' Select " & nxfld1 & "," & R1 & " From [" & Pretur & "] Where Ltrim(Rtrim(Creditno)) = '" & Sk_SqlText(Strsno.Trim) & "'")
                        rss = "Select " & Pretur & ".* From " & Ftable1 & " INNER JOIN " & Pretur & " On " & Ftable1 & ".Invno = " & Pretur & ".Creditno Where Ltrim(Rtrim(" & Ftable1 & ".Invno)) = '" & Sk_SqlText(Strsno.Trim) & "'"
                        rk.Open(rss, con1, CursorTypeEnum.adOpenStatic)
                    End If
                    ' As with the detail lines, each return line's product and tax type are sent
                    ' to the export checks.
                    ITEM = rk.RecordCount
                    If ITEM > 0 Then
                        While rk.EOF = False
                            pr = rk.Fields("Pno1").Value
                            PTexPl = rk.Fields("Taxtype").Value
                            If Val(pr) > 0 Then
                                Sk_CheckExportProduct(pr, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            If PTexPl.Trim <> "" Then
                                Sk_CheckExportTaxPlan(PTexPl, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            rk.MoveNext()
                        End While
                    End If
                    If rk IsNot Nothing Then
                        rk.Close()
                    End If
                    ' Return quantities are grouped by product, batch and Status, and the regular
                    ' and free quantities are added together. Each group then becomes one stock
                    ' action.
                    If P_Rtx > 0 Then
                        rss = "Select " & Pretur & ".Pno1 As Pno1 ," & Pretur & ".Batchno As Batchno," & Pretur & ".Status As Status,Sum(" & Pretur & ".Quantity + " & Pretur & ".quantityfree) As Qty From " & Pretur & " Where Ltrim(Rtrim(" & Pretur & ".Creditno)) = '" & Sk_SqlText(Strsno.Trim) & "' And Ltrim(Rtrim(" & Pretur & ".Taxtype)) In (" & P_TaxPlan & ") Group By " & Pretur & ".Pno1," & Pretur & ".Batchno," & Pretur & ".Status"
                        rk.Open(rss, con1, CursorTypeEnum.adOpenStatic)
                    Else
                        rss = "Select " & Pretur & ".Pno1 As Pno1 ," & Pretur & ".Batchno As Batchno," & Pretur & ".Status As Status,Sum(" & Pretur & ".Quantity + " & Pretur & ".quantityfree) As Qty From " & Pretur & " Where Ltrim(Rtrim(" & Pretur & ".Creditno)) = '" & Sk_SqlText(Strsno.Trim) & "' Group By " & Pretur & ".Pno1," & Pretur & ".Batchno," & Pretur & ".Status"
                        rk.Open(rss, con1, CursorTypeEnum.adOpenStatic)
                    End If
                    rcntt = rk.RecordCount
                    If rcntt > 0 Then
                        While rk.EOF = False
                            If IsDBNull(rk.Fields("Pno1").Value) = False Then
                                If rk.Fields("Pno1").Value.ToString <> "" Then
                                    PNo1 = rk.Fields("Pno1").Value
                                Else
                                    PNo1 = 0
                                End If
                            Else
                                PNo1 = 0
                            End If
                            If IsDBNull(rk.Fields("Batchno").Value) = False Then
                                If rk.Fields("Batchno").Value.ToString <> "" Then
                                    PBatchno1 = rk.Fields("Batchno").Value
                                Else
                                    PBatchno1 = ""
                                End If
                            Else
                                PBatchno1 = ""
                            End If
                            If IsDBNull(rk.Fields("Qty").Value) = False Then
                                If rk.Fields("Qty").Value.ToString <> "" Then
                                    PQty = rk.Fields("Qty").Value
                                Else
                                    PQty = 0
                                End If
                            Else
                                PQty = 0
                            End If
                            If IsDBNull(rk.Fields("Status").Value) = False Then
                                If rk.Fields("Status").Value.ToString <> "" Then
                                    Status = rk.Fields("Status").Value
                                Else
                                    Status = ""
                                End If
                            Else
                                Status = ""
                            End If
                            ' Status "F" lines reduce target stock by the returned quantity. If no
                            ' stock row matches, a new row is created from the source Stock row
                            ' with a negative quantity. For example, a returned 5 becomes −5.
                            If Status = "F" Then
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(PQty) & " ) Where Val(Stock.Pno1) = '" & PNo1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Sk_SqlText(PBatchno1.Trim) & "'")
                                Pup = P_Db.RecordsAffected
                                If Val(Pup) = 0 Then
                                    PQty = 0 - Val(PQty)
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(PQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & PNo1 & "' And Ltrim(Rtrim(Batchno)) = '" & Sk_SqlText(PBatchno1.Trim) & "'")
                                End If
                            Else
                                ' For other statuses, stock quantity is left alone. This update
                                ' only tests whether the product/batch row exists, and if it does
                                ' not, a row with quantity 0 is created so the pair is present in
                                ' the target.
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & PNo1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Sk_SqlText(PBatchno1.Trim) & "'")
                                Pup = P_Db.RecordsAffected
                                If Val(Pup) = 0 Then
                                    PQty = 0
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(PQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & PNo1 & "' And Ltrim(Rtrim(Batchno)) = '" & Sk_SqlText(PBatchno1.Trim) & "'")
                                End If
                            End If
                            rk.MoveNext()
                        End While
                    End If
                    If rk IsNot Nothing Then
                        rk.Close()
                    End If
                    ' Return totals are computed only in filtered mode. They give the credit
                    ' fields on the header, and the header's gross is reduced by the rounded
                    ' credit.
                    If P_Rtx > 0 Then
                        rss = "SELECT Count(" & Pretur & ".pno1) AS Nitem, Sum(" & Pretur & ".quantity * " & Pretur & ".rate1) AS Total, Sum(" & Pretur & ".taxamount) AS Tax, Sum(" & Pretur & ".discount) AS Dis FROM " & Pretur & " Where Ltrim(Rtrim(" & Pretur & ".Creditno)) = '" & Sk_SqlText(Strsno.Trim) & "' And Ltrim(Rtrim(" & Pretur & ".Taxtype)) In (" & P_TaxPlan & ")"
                        rk.Open(rss, con1, CursorTypeEnum.adOpenStatic)
                        Rrcount = rk.RecordCount
                        If Rrcount > 0 Then
                            If IsDBNull(rk.Fields("Nitem").Value) = False Then
                                If rk.Fields("Nitem").Value.ToString <> "" Then
                                    RNitem = rk.Fields("Nitem").Value
                                Else
                                    RNitem = 0
                                End If
                            Else
                                RNitem = 0
                            End If
                            If IsDBNull(rk.Fields("Total").Value) = False Then
                                If rk.Fields("Total").Value.ToString <> "" Then
                                    Rtot = Format(Val(rk.Fields("Total").Value.ToString), "########0.00")
                                Else
                                    Rtot = 0
                                End If
                            Else
                                Rtot = 0
                            End If
                            If IsDBNull(rk.Fields("Tax").Value) = False Then
                                If rk.Fields("Tax").Value.ToString <> "" Then
                                    Rtax = Format(Val(rk.Fields("Tax").Value.ToString), "########0.00")
                                Else
                                    Rtax = 0
                                End If
                            Else
                                Rtax = 0
                            End If
                            If IsDBNull(rk.Fields("Dis").Value) = False Then
                                If rk.Fields("Dis").Value.ToString <> "" Then
                                    Rdis = Format(Val(rk.Fields("Dis").Value.ToString), "########0.00")
                                Else
                                    Rdis = 0
                                End If
                            Else
                                Rdis = 0
                            End If
                            ' Return gross is value plus tax minus discount. It uses the same
                            ' half-unit rounding as the main gross, so 105.40 rounds to 105.00
                            ' with a difference of −0.40.
                            Rgtot = Val(Rtot) + Val(Rtax) - Val(Rdis)
                            Rroff = Fix(Val(Rgtot))
                            Rroff = Rroff + 0.5
                            If Val(Rroff) > Val(Rgtot) Then
                                Rroff = Rroff - 0.5
                            ElseIf Val(Rroff) < Val(Rgtot) Then
                                Rroff = Rroff + 0.5
                            End If
                            RRngdiff = Val(Rroff) - Val(Rgtot)
                            RRngdiff = Format(Val(RRngdiff), "########0.00")
                            '*****FROM ROFF******
                            TFrmRoff = 0 - Val(Rroff)
                            ' The net gross is recomputed as total plus tax minus discount minus
                            ' the rounded credit, and rounded again. For example, 1000 + 50 − 0 −
                            ' 105 gives 945, which rounds to 945.00 with a difference of 0.
                            gtot = Val(tot) + Val(tax) - Val(dis) - Val(Rroff)
                            roff = Fix(Val(gtot))
                            roff = roff + 0.5
                            If Val(roff) > Val(gtot) Then
                                roff = roff - 0.5
                            ElseIf Val(roff) < Val(gtot) Then
                                roff = roff + 0.5
                            End If
                            Rngdiff = Val(roff) - Val(gtot)
                            Rngdiff = Format(Val(Rngdiff), "########0.00")
                            ' This writes the return count, value, tax, discount and rounding to
                            ' the credit columns of the header. It also overwrites the header's
                            ' roundedoff and gross with the net figures.
                            P_Db.Execute("UPDATE " & Ttable1 & " SET " & Ttable1 & ".Cnoofitem = " & Val(RNitem) & ", " & Ttable1 & ".Camount =" & Val(Rtot) & ", " & Ttable1 & ".Cprodtax = " & Val(Rtax) & ", " & Ttable1 & ".Cproddiscount = " & Val(Rdis) & ", " & Ttable1 & ".frieght = " & Val(TFrmRoff) & ", " & Ttable1 & ".Croundedoff = " & Val(RRngdiff) & ", " & Ttable1 & ".Cgross = " & Val(Rroff) & ", " & Ttable1 & ".roundedoff = " & Val(Rngdiff) & ", " & Ttable1 & ".gross = " & Val(roff) & " Where Ltrim(Rtrim(" & Ttable1 & ".Invno)) = '" & Sk_SqlText(qr1.Trim) & "'")
                        End If
                        If rk IsNot Nothing Then
                            rk.Close()
                        End If
                    End If
                End If
                ' The copied-document count and the next number advance only after a document has
                ' actually been copied. The number goes through Val, so "58" becomes 59, and both
                ' key expressions are rebuilt from it.
                cntr += 1
                qr1 = Val(qr1) + 1
                nxfld = "'" & Sk_SqlText(qr1) & "' As Sno"
                nxfld1 = "'" & Sk_SqlText(qr1) & "' As Creditno"
            End If
            If Val(rcount) > 0 Then
                If Newstrsno.Trim <> "" Then
                    Ftable3 = "Transferin" : Ftable4 = "Transferindetail" : Ttable3 = "tinreturndetail"
                    P_Db.Execute("UPDATE (" & Ftable3 & " INNER JOIN " & Ftable4 & " ON " & Ftable3 & ".Sno = " & Ftable4 & ".Sno) INNER JOIN stock ON (" & Ftable4 & ".batchno = stock.batchno) AND (" & Ftable4 & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & Ftable4 & ".qtybilled - " & Ftable4 & ".qtyfree - " & Ftable4 & ".qtyrepl) Where " & Ftable3 & ".Sno In (" & Newstrsno & ")")
                    If P_Ret = True Then
                        P_Db.Execute("UPDATE (" & Ftable3 & " INNER JOIN " & Ttable3 & " ON " & Ftable3 & ".Sno = " & Ttable3 & ".creditno) INNER JOIN stock ON (" & Ttable3 & ".batchno = stock.batchno) AND (" & Ttable3 & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & Ttable3 & ".quantity + " & Ttable3 & ".quantityfree) Where " & Ftable3 & ".Sno In (" & Newstrsno & ")")
                    End If
                    P_Db.Execute("Delete * From " & Ftable3 & " Where Ltrim(Rtrim(Sno)) In (" & Newstrsno & ")")
                    P_Db.Execute("Delete * From " & Ftable4 & " Where Ltrim(Rtrim(Sno)) In (" & Newstrsno & ")")
                    If P_Ret = True Then
                        P_Db.Execute("Delete * From " & Ttable3 & " Where Ltrim(Rtrim(Creditno)) In (" & Newstrsno & ")")
                    End If
                End If
                If rr IsNot Nothing Then
                    rr.Close()
                End If
                Exit Function
            End If
            rr.MoveNext()
        End While

        ' After the last source header is read, the recordset is closed and the count of copied
        ' documents becomes the return value.
        If rr IsNot Nothing Then
            rr.Close()
        End If
        Sk_ImportTINTOPUR = cntr

        ' Clearing the locals does not change the result, which has already been assigned.
        cntr = Nothing
        Ftable1 = Nothing
        Ftable2 = Nothing
        Ttable1 = Nothing
        Ttable2 = Nothing
        tlogmsg = Nothing
        qr = Nothing
        qr1 = Nothing
        nxfld = Nothing
        nxfld1 = Nothing
        rcount = Nothing
        Strsno = Nothing
        Newstrsno = Nothing
        Ftable3 = Nothing
        F1 = Nothing
        F2 = Nothing
        R1 = Nothing
        Ftable4 = Nothing
        Ttable3 = Nothing
        Rngdiff = Nothing
        ITEM = Nothing
        rk = Nothing
        rr = Nothing
        rs = Nothing
        rt = Nothing
        excise = Nothing
        dis = Nothing
        tot = Nothing
        gtot = Nothing
        roff = Nothing
        tax = Nothing
        Nitem = Nothing
        Pretur = Nothing
        newtsfld = Nothing
        rstrn = Nothing
        srcntt1 = Nothing
        srcnttt = Nothing
        rcntt = Nothing
        rss = Nothing
        rss1 = Nothing
        Tretur = Nothing
        Rsn = Nothing
        P_RecAffect = Nothing
        mPcode = Nothing
        pr = Nothing
        PTexPl = Nothing
        PNo1 = Nothing
        PBatchNo1 = Nothing
        PQty = Nothing
        Status = Nothing
        Pup = Nothing
        RNitem = Nothing
        Rrcount = Nothing
        Rtot = Nothing
        Rtax = Nothing
        Rdis = Nothing
        Rgtot = Nothing
        Rroff = Nothing
        RRngdiff = Nothing
        TFrmRoff = Nothing
        Exit Function
' With Resume Next, execution continues at the statement after the one that failed. The loop and
' the final count assignment are still reached after an error.
LogError:
        Resume Next
    End Function

    ''' <summary>
    ''' Doubles every single quote so that the value can be placed inside a quoted SQL literal. For
    ''' example, a'b becomes a''b. A Nothing value gives an empty string.
    ''' </summary>
    Private Function Sk_SqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

End Module
