' Rebuilds the temp4 table with one summary row per purchase or credit document dated between frdt
' and todt, holding that document's GST tax split by GSTTYPE. It first adds up the balances of the
' tax accounts for each GSTTYPE over R_Dt1 to R_Dt2 through RG_ReturnDuty_Taxes_Bal. Then it reads
' purchase and credit detail lines in one ordered query. For each line it applies the matching tax
' plan rows in order, and adds each tax to one of three per-document totals. A row is written
' whenever the document number changes, and once more after the last line.
Option Strict Off
Option Explicit On

Imports ADODB
Partial Module Module3
    Public Function RG_PrepareInvoice_GstTax(ByVal constring As Object, ByVal frdt As Object, ByVal todt As Object, ByVal tx_period As Object, ByVal R_Dt1 As Object, ByVal R_Dt2 As Object)
        ' With Resume Next, any failing statement, such as an open, a field read or an insert, is
        ' skipped silently and the next line runs, so callers never see an error, and the function
        ' returns no value.
        On Error Resume Next
        Dim oraconstring As ADODB.Connection
        oraconstring = New ADODB.Connection
        oraconstring.Open(constring)
        ' temp4 is emptied first, so afterwards it holds only the rows written by this call.
        oraconstring.Execute("DELETE FROM temp4")
        Dim rsdetail As ADODB.Recordset
        Dim rsbody As ADODB.Recordset
        Dim rstax As ADODB.Recordset
        Dim st_sql As String
        Dim tbed As Double
        Dim tcvd As Double
        Dim cvd As Double
        Dim st As Double
        Dim taxon As Integer
        Dim bfdiscount As Double
        Dim adddiscount As Double
        Dim reduce As Double
        Dim sur As Double
        Dim ntaxable As Double
        Dim AddAmt As Double
        Dim bfamt As Double
        Dim addtotal As Double
        Dim amount As Double
        Dim OtExAmount As Double
        Dim tamount As Double
        Dim RTamount As Double
        Dim NetAmount As Double
        Dim taxablevalue As Double
        Dim taxamount As String
        Dim discount As Double
        Dim rate As Double
        Dim discountper As Double
        Dim Vqty As Double
        Dim FrQty As Double
        Dim mrp As Double
        Dim cntrec As Integer
        Dim RcDb As Double
        Dim RcCr As Double
        Dim RcCount As Double
        Dim insstnew As String
        Dim insstnew1 As String
        Dim adn As String
        Dim tp As Integer
        Dim inv1 As String
        Dim ifld1 As String
        Dim L3 As String
        Dim ifld3 As String
        Dim or_rate As Double
        Dim taxsurval As Object
        Dim afterbeforeval As Object


        rsdetail = New ADODB.Recordset
        rsbody = New ADODB.Recordset
        rstax = New ADODB.Recordset
        Dim taxonfree As Boolean
        Dim percent As Integer
        insstnew = String.Empty
        insstnew1 = String.Empty
        Dim CrAc1 As Double
        Dim CrAc2 As Double
        Dim CrAc3 As Double


        ' Purchase lines are tagged tp 1 and kept only when the purchase's bstno is not empty;
        ' frdt and todt are placed inside # delimiters as Access-style date literals.
        insstnew = "select invdate as invdate, 1 as tp,'Cr' as tp1,purchase.autoinc, purchase.sno as invno, invno as invno1, purchasedetail.total as amount,discountamount as discount,taxper,qtybilled as quantity, qtyfree as freequantity,purchaserate as rate,discountper,mrp,0 AS orgrate from purchase inner join purchasedetail on purchase.sno=purchasedetail.sno where purchase.sdate between #" & frdt & "# and #" & todt & "# and purchase.bstno<> ''"
        ' Credit lines are tagged tp 2 and kept only when posted and the party's bstno is not
        ' empty; the columns are aliased like the purchase half so UNION ALL lines up.
        insstnew1 = "select creditdate as invdate,2 as tp,'Cr' as tp1,credit.AutoInc, credit.creditno as invno,'0' as invno1, creditdetail.amount,discount,taxtype as taxper,quantity,quantityfree as freequantity, rate1 as rate,discountper,mrp,0 AS orgrate from (credit inner join creditdetail on credit.creditno=creditdetail.creditno) inner join party on credit.pcode=party.pcode where creditdate between #" & frdt & "# and #" & todt & "# and postinginaccount = true and party.bstno<> ''"


        '*****************CrAccount**********************

        rstax.Open("select * from taxplanstructure where GSTTYPE=0", oraconstring, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' CrAc1 sums the balances of every GSTTYPE 0 tax account; this same figure, like CrAc2 and
        ' CrAc3, is repeated on every temp4 row.
        While rstax.EOF = False
            CrAc1 = CrAc1 + RG_ReturnDuty_Taxes_Bal(R_Dt1, CStr(R_Dt2), constring, rstax.Fields("AccountNo").Value)
            rstax.MoveNext()
        End While
        rstax.Close()
        CrAc2 = 0
        ' Same summing for GSTTYPE 1 accounts into CrAc2, and next for GSTTYPE 2 into CrAc3.
        rstax.Open("select * from taxplanstructure where GSTTYPE=1", oraconstring, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        While rstax.EOF = False
            CrAc2 = CrAc2 + RG_ReturnDuty_Taxes_Bal(R_Dt1, CStr(R_Dt2), constring, rstax.Fields("AccountNo").Value)
            rstax.MoveNext()
        End While
        rstax.Close()
        CrAc3 = 0
        rstax.Open("select * from taxplanstructure where GSTTYPE=2", oraconstring, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        While rstax.EOF = False
            CrAc3 = CrAc3 + RG_ReturnDuty_Taxes_Bal(R_Dt1, CStr(R_Dt2), constring, rstax.Fields("AccountNo").Value)
            rstax.MoveNext()
        End While
        '*****************CrAccount**********************


        inv1 = String.Empty
        ifld1 = String.Empty
        L3 = String.Empty
        ifld3 = String.Empty
        adn = String.Empty
        taxamount = String.Empty


        ' Ordering by tp then AutoInc puts all purchases before all credits and keeps each
        ' document's lines together, which the break on invno below relies on.
        st_sql = insstnew & " UNION ALL " & insstnew1 & " order by tp,AutoInc"
        RcDb = 0
        RcCr = 0
        RcCount = 0
        cntrec = 0
        rsdetail.Open(st_sql, oraconstring, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        cntrec = 0
        inv1 = ""
        ifld1 = ""
        L3 = ""
        If rsdetail.RecordCount > 0 Then
            rsdetail.MoveFirst()
        End If
        ' Control-break loop: totals build up across lines that share an invno and are flushed
        ' when it changes.
        While rsdetail.EOF = False
            inv1 = rsdetail.Fields("invno").Value
            If cntrec > 0 Then

                If inv1 <> ifld1 Then
                    ' ifld1, L3, adn and tp still hold the previous line's values here, so the row
                    ' describes the finished document; double1 gets the GSTTYPE 2 total, double2
                    ' GSTTYPE 0, and double3 GSTTYPE 1.
                    ifld3 = "insert into temp4(InvNo,string1,string2,double1,double2,double3,double4,double5,double6,string8,double7) values('" & Replace(ifld1, "'", "''") & "','" & Replace(L3, "'", "''") & "','" & Replace(CStr(tx_period), "'", "''") & "'," & RcDb & "," & RcCr & "," & RcCount & "," & CrAc1 & "," & CrAc2 & "," & CrAc3 & ",'" & Replace(adn, "'", "''") & "'," & tp & ")"
                    oraconstring.Execute(ifld3)
                    RcDb = 0
                    RcCr = 0
                    RcCount = 0
                    cntrec = 0
                End If


            End If
            ' cntrec is only used so the first line of the run, and the first after a flush, does
            ' not trigger a flush.
            cntrec = cntrec + 1
            ifld1 = rsdetail.Fields("invno").Value
            L3 = rsdetail.Fields("invdate").Value
            adn = rsdetail.Fields("tp1").Value
            tp = rsdetail.Fields("tp").Value


            amount = rsdetail.Fields("amount").Value
            discount = rsdetail.Fields("discount").Value
            bfamt = 0
            taxamount = rsdetail.Fields("taxper").Value
            Vqty = rsdetail.Fields("quantity").Value
            FrQty = rsdetail.Fields("freequantity").Value
            rate = rsdetail.Fields("rate").Value
            discountper = rsdetail.Fields("discountper").Value
            mrp = rsdetail.Fields("mrp").Value
            ' rstax may still be open, from the last account loop or from the previous detail
            ' line, and a Recordset must be closed before it is reopened.
            If rstax.State = ObjectStateEnum.adStateOpen Then
                rstax.Close()
            End If
            ' Tax plan rows are matched on the line's trimmed taxper text and joined to
            ' taxplanstructure for GSTTYPE; the orderby sort matters because each row can build on
            ' the tax from the row before.
            rstax.Open("select taxplan.*,party.pname as tx, taxplanstructure.GSTTYPE from (taxplan inner join party on  taxplan.account=party.pcode) INNER JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo where taxname ='" & Replace(LTrim(RTrim(taxamount)), "'", "''") & "' order by orderby", oraconstring, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            or_rate = 0
            If IsDBNull(rsdetail.Fields("orgrate").Value) = False Then
                or_rate = Val(rsdetail.Fields("orgrate").Value)
            End If
            If rstax.RecordCount > 0 Then
                rstax.MoveFirst()
            End If
            taxablevalue = 0
            adddiscount = 0
            st = 0
            ntaxable = 0
            AddAmt = 0
            bfamt = 0
            tamount = 0
            addtotal = 0
            ' Each pass computes one tax for the current line; AddAmt carries the previous row's
            ' tax into the next pass.
            While rstax.EOF = False
                addtotal = addtotal + AddAmt
                taxsurval = rstax.Fields("taxsur").Value
                afterbeforeval = rstax.Fields("afterbefore").Value
                taxon = rstax.Fields("taxonrate").Value
                taxonfree = rstax.Fields("taxonfree").Value
                percent = rstax.Fields("calculateon").Value

                ' With taxonrate 1 the base is rate times quantity, and taxonfree adds free
                ' quantity to the base but not to the discount. Example: rate 10, 5 billed, 2
                ' free, 10% discount gives a base of 70 and a discount of 5.
                If taxon = 1 Then
                    If taxonfree = 0 Then
                        tamount = rate * Vqty
                        RTamount = rate * Vqty
                    Else
                        tamount = rate * (Vqty + FrQty)
                        RTamount = rate * Vqty
                    End If
                    If bfdiscount > 0 Then
                        discount = bfdiscount
                    Else
                        discount = (RTamount * discountper / 100)
                    End If

                ElseIf taxon = 2 Then
                    If taxonfree = 0 Then
                        tamount = mrp * Vqty
                    Else
                        tamount = mrp * (Vqty + FrQty)
                    End If
                    discount = 0
                ElseIf taxon = 3 Then
                    If taxonfree = 0 Then
                        tamount = (100 / (100 + Val(rstax.Fields("percent").Value))) * mrp * Vqty
                    Else
                        tamount = (100 / (100 + Val(rstax.Fields("percent").Value))) * mrp * (Vqty + FrQty)
                    End If
                    discount = 0
                End If
                ' When calculateon is not 2, the previous row's tax is added to the base, giving
                ' tax on tax. Example: a base of 100 with a prior tax of 9 is taxed on 109.
                If percent = 2 Then

                    tamount = tamount
                Else
                    tamount = tamount + AddAmt 'if above then both tax
                End If

                If Not (reduce = 0) Then
                    tamount = tamount + reduce * Vqty
                End If
                ' A positive pms.less cuts the discount by that percentage, for example 10 becomes
                ' 9 when pms.less is 10.
                If pms.less > 0 Then
                    discount = discount - (discount * pms.less / 100)
                End If
                ' AddAmt is reset so that after this row it holds only this row's tax.
                AddAmt = 0
                NetAmount = tamount
                ntaxable = NetAmount
                ' Rows with a negative percent compute nothing, and their AddAmt stays 0.
                If Val(rstax.Fields("percent").Value) >= 0 Then
                    ' taxsur 2 takes its base from bfamt, the running amount built by earlier
                    ' rows, instead of the line amount.
                    If rstax.Fields("taxsur").Value = 2 Then
                        ntaxable = bfamt
                    End If
                    ' afterbefore 1 takes the discount off before the percent is applied. Example:
                    ' (70 − 5) × 9% = 5.85; otherwise it is 70 × 9% = 6.3.
                    If rstax.Fields("afterbefore").Value = 1 Then

                        ' taxsur 3 amounts go into sur and are subtracted from NetAmount; AddAmt
                        ' stays 0, so they add nothing to the GST totals.
                        If rstax.Fields("taxsur").Value = 3 Then
                            OtExAmount = bfamt - OtExAmount + ((ntaxable - discount) * rstax.Fields("percent").Value / 100)
                            sur = sur + ((ntaxable - discount) * rstax.Fields("percent").Value / 100)
                            NetAmount = NetAmount - ((ntaxable - discount) * rstax.Fields("percent").Value / 100)
                        Else
                            bfamt = bfamt - OtExAmount + ((ntaxable - discount) * rstax.Fields("percent").Value / 100)
                            AddAmt = AddAmt + ((ntaxable - discount) * rstax.Fields("percent").Value / 100)
                            NetAmount = NetAmount + ((ntaxable - discount) * rstax.Fields("percent").Value / 100)
                            taxablevalue = (ntaxable - discount)
                        End If
                    Else
                        If rstax.Fields("taxsur").Value = 3 Then
                            OtExAmount = bfamt - OtExAmount + ((ntaxable - discount) * rstax.Fields("percent").Value / 100)
                            sur = sur + ((ntaxable - discount) * rstax.Fields("percent").Value / 100)
                            NetAmount = NetAmount - ((ntaxable - discount) * rstax.Fields("percent").Value / 100)
                        Else
                            bfamt = bfamt - OtExAmount + (ntaxable * rstax.Fields("percent").Value / 100)
                            AddAmt = AddAmt + (ntaxable * rstax.Fields("percent").Value / 100)
                            NetAmount = NetAmount + (ntaxable * rstax.Fields("percent").Value / 100)
                            taxablevalue = ntaxable
                        End If
                    End If

                    If rstax.Fields("taxsur").Value = 1 Then
                        ntaxable = NetAmount
                    ElseIf rstax.Fields("taxsur").Value = 3 Then
                        ntaxable = NetAmount
                    End If
                    ' The row's tax is added to the document total for its GSTTYPE; GSTTYPE values
                    ' other than 0, 1 or 2 are not totalled.
                    If rstax.Fields("GSTTYPE").Value = 0 Then
                        RcCr = RcCr + Val(AddAmt)
                        cvd = cvd + Val(AddAmt)
                    ElseIf rstax.Fields("GSTTYPE").Value = 1 Then
                        RcCount = RcCount + Val(AddAmt)
                        tbed = tbed + Val(AddAmt)
                    ElseIf rstax.Fields("GSTTYPE").Value = 2 Then
                        RcDb = RcDb + Val(AddAmt)
                        tcvd = tcvd + Val(AddAmt)
                    End If

                End If
                rstax.MoveNext()
            End While
            rsdetail.MoveNext()

        End While
        ' Flushes the last document, which no invno change follows. This also runs when no lines
        ' were read, and then writes empty strings and zero totals.
        ifld3 = "insert into temp4(InvNo,string1,string2,double1,double2,double3,double4,double5,double6,string8,double7) values('" & Replace(ifld1, "'", "''") & "','" & Replace(L3, "'", "''") & "','" & Replace(CStr(tx_period), "'", "''") & "'," & RcDb & "," & RcCr & "," & RcCount & "," & CrAc1 & "," & CrAc2 & "," & CrAc3 & ",'" & Replace(adn, "'", "''") & "'," & tp & ")"
        oraconstring.Execute(ifld3)


    End Function


End Module
