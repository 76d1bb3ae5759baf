' Computes money totals for one invoice from its saledetail rows, using ADODB recordsets opened on
' the shared connection pms.G_Con. SaleRplTotal sums rate times repqty over the detail lines.
' SaleFreeOnAmt takes each detail line through the taxplan rows named by its taxper value and adds
' up a taxable base amount. Both functions read the invoice number from the current row of the
' sale recordset passed in, so the caller must position that recordset first. Each returns a
' string with two decimals and runs under On Error Resume Next, so a failing step is skipped
' silently instead of raising.
Imports ADODB
Imports ELDETRO.common
Partial Module ModDos
    ''' <summary>
    ''' Returns the replacement value of the invoice. For example, lines with rate 12.5 and repqty
    ''' 2, and rate 3 and repqty 1, give 28, which is returned as "28.00".
    ''' </summary>
    Public Function SaleRplTotal(ByVal MyTempSale As Recordset) As Object
        On Error Resume Next
        Dim mytempsaledetail As New Recordset
        Dim myinvno, myretprice As Object
        myinvno = MyTempSale.Fields("invno").Value
        ' The invoice number is left-trimmed and its single quotes are doubled so it fits inside
        ' the quoted SQL literal. A static cursor makes RecordCount reliable for the check below.
        mytempsaledetail.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(myinvno), "'", "''") & "' order by recpos", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Dim mysum As Double = 0
        ' When the invoice has no detail rows, the loop is skipped and the result is "0.00".
        If mytempsaledetail.RecordCount > 0 Then
            mytempsaledetail.MoveFirst()
            Do While mytempsaledetail.EOF = False
                mysum = mysum + (mytempsaledetail.Fields("rate").Value * mytempsaledetail.Fields("repqty").Value)
                mytempsaledetail.MoveNext()
            Loop
        End If

        ' The format gives at least one integer digit and exactly two decimals, so 0.5 becomes
        ' "0.50".
        myretprice = Format(mysum, "######0.00")
        SaleRplTotal = myretprice
    End Function
    ''' <summary>
    ''' Returns the sum of the taxable base amounts seen by every taxplan row with a positive
    ''' percent, across all detail lines of the invoice. It walks detail lines in recpos order and
    ''' taxplan rows in orderby order, because later tax rows can build on tax computed by earlier
    ''' ones.
    ''' </summary>
    Public Function SaleFreeOnAmt(ByVal MyTempSale As Recordset) As Object
        On Error Resume Next
        Dim mytempsaledetail As New Recordset
        Dim mytaxplan As New Recordset
        Dim tempstr As String = String.Empty
        Dim myinvno, myprice, myqty, myfreeqty, mytaxper, mydiscper, myrate, totprice, mynos, myplanname As Object
        Dim mysgst As Object
        Dim mycess As Object
        Dim mytotaltax As Object
        Dim myigst As Object
        Dim myonfreeto As Object
        Dim myigstamt As Object
        Dim mysgstamt As Object
        Dim mycessamt As Object
        Dim mytaxtot As Object
        Dim MyTaxOnAmount As Object
        Dim mynetamount As Object
        Dim myafterbefore As Object
        Dim MyTaxSur As Object
        Dim myonrate As Object
        Dim mysaleon As Object
        Dim myreimb As Object
        Dim mylesper As Object
        Dim myspecialtax As Object = Nothing
        Dim myspecialtaxval As Object = Nothing
        Dim myincludrate As Object = Nothing
        Dim mypertotal As Object
        Dim mypercent As Object
        Dim mytaxduty As Object
        Dim mytaxonfree As Object
        Dim myadditonaltax As Object = Nothing
        Dim taxamt, tottaxamt As Object
        Dim totDisc As Object
        Dim ret As Double
        Dim IldAmt As Double
        Dim rportamount As Double
        myinvno = MyTempSale.Fields("invno").Value
        mytempsaledetail.Open("select saledetail.* from  saledetail where invno ='" & Replace(LTrim(myinvno), "'", "''") & "' order by recpos", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' When there are no detail rows, ret stays 0 and "0.00" is returned.
        If mytempsaledetail.RecordCount > 0 Then
            mytempsaledetail.MoveFirst()
            mynos = 0
            ret = 0
            Do While mytempsaledetail.EOF = False
                myprice = mytempsaledetail.Fields("mrp").Value
                myqty = mytempsaledetail.Fields("quantity").Value
                myfreeqty = mytempsaledetail.Fields("freequantity").Value
                mytaxper = mytempsaledetail.Fields("taxper").Value
                mydiscper = mytempsaledetail.Fields("discountper").Value
                myrate = mytempsaledetail.Fields("rate").Value
                ' These accumulators are reset for each detail line, so compounding of earlier
                ' taxes only happens within a single line.
                tt = 0
                mytotaltax = 0
                mynetamount = MyTaxOnAmount
                tt = mynetamount
                mysgst = 0
                mycess = 0
                IldAmt = 0
                mysgstamt = 0
                totDisc = 0
                tottaxamt = 0
                Dim mytaxname As String = String.Empty
                mytaxname = mytaxper
                ' An open ADODB recordset must be closed before it is opened again; a State of 1
                ' means it is open.
                If mytaxplan.State = 1 Then
                    mytaxplan.Close()
                End If
                mytaxplan.Open("select taxplan.* from  taxplan where (taxname ='" & Replace(LTrim(RTrim(mytaxname)), "'", "''") & "') order by orderby asc", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                mytaxtot = 0
                If mytaxplan.RecordCount > 0 Then
                    mytaxplan.MoveFirst()
                Else

                End If
                Do While mytaxplan.EOF = False
                    myonfreeto = mytaxplan.Fields("taxsur").Value
                    myafterbefore = mytaxplan.Fields("afterbefore").Value
                    myonrate = mytaxplan.Fields("taxonrate").Value
                    myincludrate = mytaxplan.Fields("taxonfree").Value
                    mysaleon = mytaxplan.Fields("calculateon").Value
                    mylesper = mytaxplan.Fields("LessPerOnAmt").Value
                    ' taxonrate picks the base. With 1, the base is rate times quantity, or rate
                    ' times free quantity when taxonfree is set. With 2, it is mrp times free
                    ' quantity. With 3, it is mrp with this row's percent taken out, times free
                    ' quantity: for percent 12, mrp 112 and 2 free, 100/112*112*2 gives 200. Modes
                    ' 2 and 3 give 0 when taxonfree is not set.
                    If myonrate = 1 Then
                        If myincludrate = False Then
                            MyTaxOnAmount = (myrate * myqty)
                            mypertotal = 0
                        Else
                            MyTaxOnAmount = (myrate * myfreeqty)
                            mypertotal = 0
                        End If
                        If myspecialtax > 0 Then
                            mypercent = myspecialtax
                        Else
                            mypercent = ((mypertotal * mydiscper) / 100)
                        End If
                        If mytaxduty > 0 Then
                            mypercent = mypercent + mytaxduty
                        End If
                    ElseIf myonrate = 2 Then
                        If myincludrate = False Then
                            MyTaxOnAmount = 0
                        Else
                            MyTaxOnAmount = (myprice * myfreeqty)
                        End If
                        mypercent = 0
                    ElseIf myonrate = 3 Then
                        If myincludrate = False Then
                            MyTaxOnAmount = 0
                        Else
                            MyTaxOnAmount = (((100 / (100 + Val(mytaxplan.Fields("percent").Value))) * myprice) * myfreeqty)
                        End If
                        mypercent = 0
                    End If
                    ' When calculateon is 2, the base stands alone. Otherwise the tax already
                    ' computed for this line is added to it. For example, a 5% row on 200 leaves
                    ' tottaxamt at 10, so the next row sees a base of 210.
                    If mysaleon = 2 Then
                        MyTaxOnAmount = MyTaxOnAmount
                    Else
                        MyTaxOnAmount = MyTaxOnAmount + tottaxamt
                    End If
                    ' LessPerOnAmt cuts the base by that percentage; for instance, a base of 200
                    ' with 10 becomes 180.
                    If mylesper <> 0 Then
                        MyTaxOnAmount = MyTaxOnAmount - ((MyTaxOnAmount * mylesper) / 100)
                    End If
                    If myadditonaltax <> 0 Then
                        MyTaxOnAmount = MyTaxOnAmount + (myadditonaltax * myqty)
                    End If
                    ' A positive pms.less reduces the deduction in proportion, so 20 with less 25
                    ' becomes 15.
                    If pms.less > 0 Then
                        mypercent = mypercent - ((mypercent * pms.less) / 100)
                    End If
                    mynetamount = MyTaxOnAmount
                    tt = mynetamount
                    ' Rows whose percent is zero or non-numeric add nothing; only the cursor moves
                    ' past them.
                    If Val(mytaxplan.Fields("percent").Value) > 0 Then
                        ' For taxsur 2, the base switches either to totDisc, which is the first
                        ' tax amount recorded on the line, or to the running mysgst, depending on
                        ' calculateon.
                        If mytaxplan.Fields("taxsur").Value = 2 Then
                            If mysaleon = 2 Then
                                tt = totDisc
                            Else
                                tt = mysgst
                            End If
                        End If
                        ' When afterbefore is 1, the deduction mypercent is removed from the base
                        ' before the rate is applied.
                        If mytaxplan.Fields("afterbefore").Value = 1 Then
                            taxamt = (tt - mypercent)
                        Else
                            taxamt = tt
                        End If
                        ' For taxsur 3, the computed amount goes into the cess fields and is
                        ' subtracted from mynetamount. For any other taxsur, it is added to
                        ' tottaxamt and IldAmt, which later rows and the reimbursable total use.
                        If mytaxplan.Fields("afterbefore").Value = 1 Then
                            If mytaxplan.Fields("taxsur").Value = 3 Then
                                mycess = (mysgst - mycess) + (((tt - mypercent) * mytaxplan.Fields("percent").Value) / 100)
                                mycessamt = mycessamt + (((tt - mypercent) * mytaxplan.Fields("percent").Value) / 100)
                                mynetamount = mynetamount - (((tt - mypercent) * mytaxplan.Fields("percent").Value) / 100)
                            Else
                                mysgst = (mysgst - mycess) + (((tt - mypercent) * mytaxplan.Fields("percent").Value) / 100)
                                tottaxamt = tottaxamt + (((tt - mypercent) * mytaxplan.Fields("percent").Value) / 100)
                                IldAmt = (((tt - mypercent) * mytaxplan.Fields("percent").Value) / 100)
                                mynetamount = mynetamount + (((tt - mypercent) * mytaxplan.Fields("percent").Value) / 100)
                            End If
                        Else
                            If mytaxplan.Fields("taxsur").Value = 3 Then
                                mycess = (mysgst - mycess) + (((tt - mypercent) * mytaxplan.Fields("percent").Value) / 100)
                                mycessamt = mycessamt + (((tt - mypercent) * mytaxplan.Fields("percent").Value) / 100)
                                mynetamount = mynetamount - (((tt - mypercent) * mytaxplan.Fields("percent").Value) / 100)
                            Else
                                mysgst = (mysgst - mycess) + ((tt * mytaxplan.Fields("percent").Value) / 100)
                                tottaxamt = tottaxamt + ((tt * mytaxplan.Fields("percent").Value) / 100)
                                IldAmt = ((tt * mytaxplan.Fields("percent").Value) / 100)
                                mynetamount = mynetamount + ((tt * mytaxplan.Fields("percent").Value) / 100)
                            End If
                        End If
                        ' Only the first non-zero tottaxamt is kept in totDisc, because once it is
                        ' set it is no longer zero.
                        If totDisc = 0 Then
                            totDisc = tottaxamt
                        End If
                        If (mytaxplan.Fields("taxsur").Value = 1) Then
                            tt = mynetamount
                        ElseIf (mytaxplan.Fields("taxsur").Value = 3) Then
                            tt = mynetamount
                        End If
                        ' What is accumulated is the base (less mypercent when afterbefore is 1),
                        ' not the tax amount. So two positive rows on bases 200 and 210 add 410.
                        ret = ret + taxamt
                        ' The tax amounts of reimbursable rows are collected separately in
                        ' rportamount.
                        If (mytaxplan.Fields("reimbursable").Value = True) Then
                            rportamount += IldAmt
                        End If
                    End If

                    mytaxplan.MoveNext()
                    ' Holds the tax amount of the row that was just processed.
                    mysgstamt = IldAmt
                Loop
                mytempsaledetail.MoveNext()
            Loop

        End If
        ' The wider mask still gives exactly two decimals, with at least one integer digit.
        SaleFreeOnAmt = Format(ret, "###########0.00")
    End Function
End Module
