' Builds a two-sided balance sheet for a date range chosen by the user, shown in a flex grid on
' the form passed in. BalanceSheet lets the user pick the account groups to list party by party,
' and reads the stock options from the picker's other grids. It then asks for opening and closing
' stock values and gets the profit-or-loss figure. It rebuilds the balancesheet work table in two
' passes: one 'G' row per balance-sheet group, then the group totals plus one 'L' row per party,
' summed from the voucher and invoice tables. The last phase reads that table back and places each
' top-level group and its party lines on the liabilities or assets side, ending with a grand-total
' row and a user-log entry.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Math
Partial Module Module2
    ''' <summary>
    ''' myform is late-bound. It must expose Show, Text, Label3 and an MSHFlexGrid1 with the members
    ''' used below. The report date range comes from the module-level cdt1 and cdt2, which this
    ''' routine sets and which the dialog may replace.
    ''' </summary>
    Sub BalanceSheet(ByVal myform As Object)
        ' With Resume Next, any failing statement is skipped and the next one runs. A recordset
        ' whose Open fails simply stays closed, which is why the summing code further down checks
        ' State = 1 before reading each recordset.
        On Error Resume Next
        Dim lstr As Object
        Dim LiabAmt As Double, AssetAmt As Double, SubAmt As Double, grptype As Object, tottax As Double, pcd As Integer
        Dim opamt As Double, closeamt As Double, calYears As Integer, cdebit As Double, ccredit As Double, ctotal As Double, balance As Double
        Dim dblDebit As Double, dblCredit As Double, dblTotalCredit As Double, pcode As Object, dblTotal As Double, profitloss As Double, totrec As Integer
        Dim acctype As Integer, pname As String = String.Empty, par As String = String.Empty
        Dim RsCusSaleAc As New ADODB.Recordset, RsPartyAC1 As New ADODB.Recordset, OpCusSale As New ADODB.Recordset, OpCusSale1 As New ADODB.Recordset
        Dim TrfOutPartyAC As New ADODB.Recordset, GrpPartyAC As New ADODB.Recordset, TrfOutPartyAC1 As New ADODB.Recordset, AcOpExp As New ADODB.Recordset
        Dim CrRec As New ADODB.Recordset, LRsNodebit As New ADODB.Recordset
        Dim OpTrfOut As New ADODB.Recordset, OpTrfIn As New ADODB.Recordset, OpCreditac As New ADODB.Recordset, OpCreditac1 As New ADODB.Recordset
        Dim OpDebitac As New ADODB.Recordset, OpDebitac1 As New ADODB.Recordset, OpCreditac2 As New ADODB.Recordset
        Dim RsParty11 As New ADODB.Recordset, RsClosingStock As New ADODB.Recordset, LRsCompany As New ADODB.Recordset
        Dim Company_DOB As Date, pdate As Date, bdate As Date, sdate As Date, edate As Date, dtmf As Date
        Dim CloseRec As Object, k As Object, pamt As Double, UnderAmt As Double, dstrq As Object
        Dim groupunder As Object, groupcode As Object, pstr As String = String.Empty
        Dim i As Integer, tt As Integer, tmprec As Integer, rowno As Integer, ii As Integer, mote As Integer, tottaxon As Integer, j1 As Integer
        Dim lnghandle1 As Integer, lstropen As Double, lngtransaction As Integer, lngi As Integer
        Dim tmpd As Double, tmpc As Double, taxonrec As Double, taxonpay As Double, tottaxrec As Object
        Dim moh As Double, dd As Double, amt As Double
        Dim strgroupname As String = String.Empty, Toreport As String = String.Empty, idDetail As String = String.Empty, strValue As String = String.Empty, STitle As String = String.Empty
        pstr = "select * from company"
        If LRsCompany.State = 1 Then LRsCompany.Close()
        ' The company row supplies the financial year bounds. Its yearfrom is kept in Company_DOB
        ' and later serves as the start date when the opening balance of tax accounts is computed.
        LRsCompany.Open(pstr, G_Con, CursorTypeEnum.adOpenStatic)
        dd = 0
        Company_DOB = LRsCompany("yearfrom").Value
        Dim RsPartyAC As New ADODB.Recordset, AcCloExp As New ADODB.Recordset, rsbalancesheet As New ADODB.Recordset
        Dim LRsCCusparty As New Recordset
        Dim Titles(10) As String
        Dim pRsParameter As New ADODB.Recordset, ByYear As Date
        pstr = "select * from parameter"
        If pRsParameter.State = 1 Then pRsParameter.Close()
        pRsParameter.Open(pstr, G_Con, CursorTypeEnum.adOpenStatic)

        ' The default range is one day wider than the company year on each side: the day before
        ' yearfrom to the day after yearto. The date-range dialog may replace both values.
        ByYear = LRsCompany("yearfrom").Value
        cdt1 = ByYear.AddDays(-1)
        ByYear = LRsCompany("yearto").Value
        cdt2 = ByYear.AddDays(1)

        ' When report dates are not shared across reports, the dialog always runs, and a return
        ' value of 5 ends the routine with nothing built. Otherwise the dialog runs only when
        ' either bound is not a date or holds only a midnight time, and its return value is
        ' ignored.
        If UseReportDateUniv = False Then
            If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub
        Else
            If Not IsDate(cdt1) Or cdt1 = "12:00:00 AM" Or Not IsDate(cdt2) Or cdt2 = "12:00:00 AM" Then
                Get_Dialog(0, 0, 0, 0, "report.date-range", "")
            End If
        End If

        ' pdate and bdate are the range handed to the stock calculation. They are set again,
        ' identically, after the group picker closes.
        pdate = Format(cdt1, "MM/dd/yyyy")
        bdate = Format(cdt2, "MM/dd/yyyy")

        ' This recordset holds every group whose accountbook is 'B', ordered by name. It is the
        ' source of the group rows written in the first pass, and the picker below is filled from
        ' the same filter and order.
        LRsCCusparty.Open("select groupaccount.* from  groupaccount where accountbook = 'B' order by groupname", G_Con, CursorTypeEnum.adOpenStatic)
        pstr = "select groupaccount.groupname,groupaccount.groupaccno from  groupaccount where accountbook = 'B' order by groupname"
        Toreport = "Group Name, Group No"
        idDetail = "1,1"
        strValue = "3000,1000"
        STitle = "Select Group Wise Report"
        ' The picker fills SK_FrmCusparty. In MSHFlexGrid1 of that form, column 1 holds 1 for a
        ' ticked row and column 2 holds the group name. Its MSHFlexGrid2 and MSHFlexGrid3 carry
        ' the stock options read further down.
        Call Sk_ModCusparty.Sk_LoadCusparty(pstr, 0, Toreport, strValue, idDetail, 1, G_Con,
                                        0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, STitle, "")
        ' A grid with only its header row means there are no balance-sheet groups, so the routine
        ' stops before touching the form.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub

        Dim strsname(100) As String, selid(100) As Integer
        Dim rno As Integer
        rno = Val(SK_FrmCusparty.MSHFlexGrid1.Rows)
        totrec = 0
        ' Ticked rows are recorded by grid row index: strsname(j1) holds the name and selid(j1) is
        ' set to 1. totrec counts them. Only rows with selid = 1 later get showdetail, which lists
        ' their parties under the group.
        For j1 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1

            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(j1, 1) = 1 Then

                If strgroupname = "" Then
                    strgroupname = "'" & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(j1, 2) & "'"
                Else
                    strgroupname = strgroupname & ",'" & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(j1, 2) & "'"
                End If
                strsname(j1) = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(j1, 2)
                selid(j1) = 1
                totrec = totrec + 1
            End If
        Next j1
        ' With nothing ticked, every group name is gathered, but selid stays 0 everywhere. As a
        ' result no group is shown in detail.
        If totrec = 0 Then
            For j1 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1

                If strgroupname = "" Then
                    strgroupname = "'" & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(j1, 2) & "'"
                Else
                    strgroupname = strgroupname & ",'" & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(j1, 2) & "'"
                End If
                strsname(j1) = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(j1, 2)

            Next j1
        End If


        If LRsCCusparty.RecordCount > 0 Then LRsCCusparty.MoveFirst()
        ' The form is shown and its grid reset to 3 rows and 8 columns with no fixed columns. The
        ' display phase later resizes the grid to 6 columns.
        myform.Show()
        myform.MSHFlexGrid1.Clear()
        myform.MSHFlexGrid1.Rows = 3
        myform.MSHFlexGrid1.set_Cols(8)
        myform.MSHFlexGrid1.FixedCols = 0
        myform.Show()

        lstropen = 0
        pdate = Format(cdt1, "MM/dd/yyyy")
        bdate = Format(cdt2, "MM/dd/yyyy")
        lngtransaction = 1
        moh = 0
        lnghandle1 = 0
        lngi = 0
        ' Rows 1 and 2 of the picker grid decide whether stock is computed. Both ticked gives i =
        ' 3, only row 1 gives i = 1, and only row 2 gives i = 2; any tick sets lnghandle1 = 1.
        ' With neither ticked, lnghandle1 stays 0 and the stock values come from the parameter
        ' table instead.
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 0 And SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 0 Then
            lnghandle1 = 0
        End If
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 And SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1 Then
            lnghandle1 = 1
            i = 3
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then
            lnghandle1 = 1
            i = 1
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1 Then
            lnghandle1 = 1
            i = 2
        End If
        ' Each of rows 1 to 6 of the second grid sets lngtransaction to its row number when
        ' ticked. Later tests override earlier ones, so the highest ticked row wins: ticking rows
        ' 2 and 5 gives 5. With none ticked it stays 1.
        If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(1, 1) = 1 Then
            lngtransaction = 1
        End If
        If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(2, 1) = 1 Then
            lngtransaction = 2
        End If
        If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(3, 1) = 1 Then
            lngtransaction = 3
        End If
        If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(4, 1) = 1 Then
            lngtransaction = 4
        End If
        If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(5, 1) = 1 Then
            lngtransaction = 5
        End If
        If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(6, 1) = 1 Then
            lngtransaction = 6
        End If
        ' Row 1 of the third grid sets moh, which is passed to the stock calculation. Row 2 sets
        ' lngi, which allows the stock values entered below to be saved back to the parameter
        ' table.
        If SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(1, 1) = 1 Then
            moh = 1
        End If
        If SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(2, 1) = 1 Then
            lngi = 1
        End If

        Dim stockstr As String
        Dim ss1() As Object
        stockstr = String.Empty
        lstropen = 0
        closeamt = 0
        ' ReturnOpeningclosingstock returns both figures in one string joined by "|PMS|". The
        ' opening value is the first part and the closing value the second, and each is read with
        ' Val.
        If lnghandle1 = 1 Then
            stockstr = ReturnOpeningclosingstock(ADOStrcnn, pdate, bdate, i, lngtransaction, moh)
            ss1 = Split(stockstr, "|PMS|")
            lstropen = Val(ss1(0))
            closeamt = Val(ss1(1))
        End If


        ' When stock is not computed, a non-zero stored opening value becomes the default.
        ' Otherwise the computed value, or 0, is offered.
        If pRsParameter("opstockvalue").Value <> 0 And lnghandle1 = 0 Then
            lstropen = pRsParameter("opstockvalue").Value

        End If
        ' The user can override the default. The reply is converted to Double. An empty or
        ' non-numeric reply fails the conversion, and Resume Next then leaves the previous value
        ' in place.
        lstropen = InputBox("Enter Opening Stock Value", "Profit & Loss A/c", Format(lstropen, "#########0.00"))

        ' The edited opening value is written back only when the save option is ticked and the
        ' value differs from the stored one. The closing value below follows the same rule.
        If lngi = 1 Then
            If pRsParameter("opstockvalue").Value <> lstropen Then
                pRsParameter.Edit()
                pRsParameter("opstockvalue").Value = lstropen
                pRsParameter.Update()
            End If
        End If
        If Val(pRsParameter("clstockvalue").Value) <> 0 And lnghandle1 = 0 Then
            closeamt = Val(pRsParameter("clstockvalue").Value)

        End If
        closeamt = InputBox("Enter Closing Stock Value", "Balance Sheet", Format(closeamt, "########0.00"))

        If lngi = 1 Then
            If Val(pRsParameter("clstockvalue").Value) <> closeamt Then
                pRsParameter.Edit()
                pRsParameter("clstockvalue").Value = closeamt
                pRsParameter.Update()
            End If
        End If

        profitloss = 0
        ' The profit-or-loss figure depends on both stock values just confirmed. It is later added
        ' to the group whose account number is 14.
        profitloss = ReturnProfitLossAc(cdt1, cdt2, lstropen, closeamt)

        dblCredit = 0
        dblDebit = 0
        LiabAmt = 0
        AssetAmt = 0
        tottaxrec = 0
        ' The balancesheet table is a work table. It is emptied on every run and fully rebuilt
        ' before anything is displayed.
        dstrq = "delete * from Balancesheet"
        Db.Execute(dstrq)

        If rsbalancesheet.State = 1 Then rsbalancesheet.Close()
        rsbalancesheet.Open("select balancesheet.* from  balancesheet", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If rsbalancesheet.RecordCount > 0 Then rsbalancesheet.MoveFirst()
        k = 1
        ' First pass: one row per balance-sheet group, with Gtype 'G' and ShowRec True. With no
        ' groups the routine exits here, leaving the table empty.
        If LRsCCusparty.RecordCount > 0 Then
            LRsCCusparty.MoveFirst()
            Do While LRsCCusparty.EOF = False
                rsbalancesheet.AddNew()
                rsbalancesheet("groupname").Value = LRsCCusparty("groupname").Value
                rsbalancesheet("groupaccno").Value = LRsCCusparty("groupaccno").Value
                rsbalancesheet("grouptype").Value = LRsCCusparty("grouptype").Value
                rsbalancesheet("groupunder").Value = LRsCCusparty("groupunder").Value
                rsbalancesheet("accountbook").Value = LRsCCusparty("accountbook").Value
                rsbalancesheet("ShowRec").Value = True
                rsbalancesheet("Gtype").Value = "G"

                ' showdetail is set only when this group's name matches a ticked picker row. The
                ' lookup stops at the first match.
                For j1 = 1 To rno - 1
                    If selid(j1) = 1 Then
                        If LRsCCusparty("groupname").Value = strsname(j1) Then
                            rsbalancesheet("showdetail").Value = True
                            Exit For

                        End If
                    End If
                Next j1
                rsbalancesheet.Update()
                k = k + 1
                LRsCCusparty.MoveNext()
            Loop
            If LRsCCusparty.RecordCount > 0 Then LRsCCusparty.MoveFirst()
        Else
            Exit Sub
        End If
        CloseRec = k
        k = 1
        ' Reopening reads back only the group rows just added, since the table was emptied first.
        ' Because the cursor is static, the 'L' party rows added through AcCloExp during the loop
        ' below do not join this iteration.
        If rsbalancesheet.State = 1 Then rsbalancesheet.Close()
        rsbalancesheet.Open("select balancesheet.* from  balancesheet", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If rsbalancesheet.RecordCount > 0 Then rsbalancesheet.MoveFirst()
        ' Second pass over the group rows. Each group's account number selects its parties, whose
        ' debit, credit and closing balance are summed into the group's totals and written back to
        ' the group row.
        Do While rsbalancesheet.EOF = False
            groupunder = rsbalancesheet("groupaccno").Value
            groupcode = rsbalancesheet("groupname").Value
            grptype = rsbalancesheet("grouptype").Value
            ' A group with account number 20 that is not shown in detail takes a single summary
            ' balance from ReturnBalanceTaxSumm instead of reading its parties, and writes no 'L'
            ' rows. The ctotal steps here add zero, so only that balance is sorted into the debit
            ' or credit totals.
            If rsbalancesheet("showdetail").Value = False And groupunder = 20 Then
                balance = ReturnBalanceTaxSumm(pcd, cdt2.AddDays(1), Nothing, Nothing)
                tmpc = 0
                tmpd = 0
                taxonrec = 0
                taxonpay = 0
                tottax = 0
                SubAmt = 0
                calYears = 1
                sdate = cdt1
                edate = cdt2
                ctotal = 0
                pamt = 0
                ctotal = ctotal + pamt
                cdebit = cdebit + ctotal
                balance = balance + ctotal
                dd = dd + ctotal
                ctotal = 0
                pamt = 0
                ctotal = ctotal + pamt
                ccredit = ccredit + ctotal * -1
                balance = balance - ctotal * -1
                dd = dd - ctotal * -1
                tottax = tottax + opamt
                tottaxrec = tottaxrec + opamt
                LiabAmt = LiabAmt + cdebit
                AssetAmt = AssetAmt + ccredit
                tmpc = tmpc + ccredit
                tmpd = tmpd + cdebit

                ' A positive balance counts as debit and raises SubAmt. A negative one is added,
                ' sign removed, to the credit totals and lowers SubAmt. For example, -250 adds 250
                ' to dblCredit and taxonpay and subtracts 250 from SubAmt.
                If balance > 0 Then
                    dblDebit = dblDebit + balance
                    taxonrec = taxonrec + balance
                    SubAmt = SubAmt + balance
                Else
                    dblCredit = dblCredit + balance * -1
                    taxonpay = taxonpay + balance * -1
                    SubAmt = SubAmt - balance * -1
                End If

            Else
                ' The parties of a group are those whose accounttype equals the group's account
                ' number, taken in name order.
                If RsPartyAC.State = 1 Then RsPartyAC.Close()
                RsPartyAC.Open("select party.* from  party where accounttype = " & LTrim(Str(groupunder)) & " order by pname", G_Con, CursorTypeEnum.adOpenStatic)

                ' This recordset is reopened per group only to give an updatable cursor for adding
                ' the 'L' party rows. Its existing rows are not read here.
                If AcCloExp.State = 1 Then AcCloExp.Close()
                AcCloExp.Open("select balancesheet.* from  balancesheet where gtype <> 'G'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

                ' These per-group totals restart for each group. LiabAmt and AssetAmt are not
                ' reset, so the debit and credit stored on each group row are running totals
                ' across all groups processed so far.
                tmpc = 0
                tmpd = 0
                taxonrec = 0
                taxonpay = 0
                tottax = 0
                SubAmt = 0
                If RsPartyAC.RecordCount > 0 Then RsPartyAC.MoveFirst()
                ' calYears is cleared for every party. The tax branch sets it to 1, which skips
                ' the money, voucher, journal and footer sums further down.
                Do While RsPartyAC.EOF = False
                    ccredit = 0
                    cdebit = 0
                    balance = 0
                    calYears = 0
                    pcd = RsPartyAC("pcode").Value
                    pstr = "select * from party where pcode=" & pcd
                    If RsParty11.State = 1 Then RsParty11.Close()
                    RsParty11.Open(pstr, G_Con, CursorTypeEnum.adOpenStatic)
                    par = " "
                    If RsParty11.RecordCount > 0 Then
                        opamt = 0
                        acctype = RsParty11("accounttype").Value
                        ' The opening balance depends on the party. Accounttype 20 uses
                        ' ReturnTaxBalance from Company_DOB to the day before cdt1. Pcodes 8, 9
                        ' and 10 use ReturnRoundBalance, ReturnDiscountBalance and
                        ' ReturnFreightBalance. Pcode 4 takes the confirmed closing stock, pcode 5
                        ' stays at 0, and every other party uses ReturnBalance.
                        If acctype = 20 Then
                            balance = ReturnTaxBalance(pcd, Company_DOB, cdt1.AddDays(-1), Nothing, Nothing)
                        ElseIf pcd = 8 Then
                            balance = ReturnRoundBalance(pcd, cdt1, cdt2, Nothing, Nothing)
                        ElseIf pcd = 9 Then
                            balance = ReturnDiscountBalance(pcd, cdt1, cdt2, Nothing, Nothing)
                        ElseIf pcd = 10 Then
                            balance = ReturnFreightBalance(pcd, cdt1, cdt2, Nothing, Nothing)
                        ElseIf pcd = 4 Then
                            balance = closeamt
                        ElseIf pcd = 5 Then
                        Else
                            balance = ReturnBalance(pcd, cdt1, 1, 1, Nothing, Nothing)
                        End If
                        ' opamt keeps the opening figure apart from balance, which the period's
                        ' movements change below. opamt feeds tottax and tottaxrec for the group.
                        opamt = balance
                        pname = RsParty11("pname").Value
                    Else
                        MsgBox("party Not Found", MsgBoxStyle.OkOnly)
                    End If

                    ' Every sum recordset is closed before each party. A recordset that is not
                    ' reopened for this party then fails its State = 1 test, instead of
                    ' contributing the previous party's sum.
                    If RsCusSaleAc.State = 1 Then RsCusSaleAc.Close()
                    If RsPartyAC1.State = 1 Then RsPartyAC1.Close()
                    If OpCusSale.State = 1 Then OpCusSale.Close()
                    If OpCusSale1.State = 1 Then OpCusSale1.Close()
                    If TrfOutPartyAC.State = 1 Then TrfOutPartyAC.Close()
                    If GrpPartyAC.State = 1 Then GrpPartyAC.Close()
                    If OpTrfOut.State = 1 Then OpTrfOut.Close()
                    If OpTrfIn.State = 1 Then OpTrfIn.Close()
                    If OpCreditac.State = 1 Then OpCreditac.Close()
                    If OpCreditac1.State = 1 Then OpCreditac1.Close()
                    If OpDebitac.State = 1 Then OpDebitac.Close()
                    If OpDebitac1.State = 1 Then OpDebitac1.Close()
                    If OpCreditac2.State = 1 Then OpCreditac2.Close()

                    ' For tax accounts, ReturnTax mode 1 is added to the debit side and mode 2 is
                    ' entered with its sign flipped. For example, mode 1 = 100 and mode 2 = -40
                    ' give cdebit 100 and ccredit 40, and balance moves by +100 then -40.
                    If acctype = 20 Then
                        calYears = 1
                        sdate = cdt1
                        edate = cdt2
                        ctotal = 0
                        pamt = ReturnTax(pcd, sdate, edate, 1, Nothing, Nothing)
                        ctotal = ctotal + pamt
                        cdebit = cdebit + ctotal
                        balance = balance + ctotal
                        dd = dd + ctotal
                        ctotal = 0
                        pamt = ReturnTax(pcd, sdate, edate, 2, Nothing, Nothing)
                        ctotal = ctotal + pamt
                        ccredit = ccredit + ctotal * -1
                        balance = balance - ctotal * -1
                        dd = dd - ctotal * -1
                    End If

                    ' Pcodes 4, 5, 8, 9 and 10 open none of the money, voucher, journal or footer
                    ' sums. Their closed recordsets are skipped when the sums are read, so these
                    ' parties get only their opening figure and the invoice sums below.
                    If pcd = 4 Then
                        If RsCusSaleAc.State = 1 Then RsCusSaleAc.Close()
                        If RsPartyAC1.State = 1 Then RsPartyAC1.Close()
                        If OpCusSale.State = 1 Then OpCusSale.Close()
                        If OpCusSale1.State = 1 Then OpCusSale1.Close()
                        If TrfOutPartyAC.State = 1 Then TrfOutPartyAC.Close()
                        If GrpPartyAC.State = 1 Then GrpPartyAC.Close()
                        If OpTrfOut.State = 1 Then OpTrfOut.Close()
                        If OpTrfIn.State = 1 Then OpTrfIn.Close()
                        If OpCreditac.State = 1 Then OpCreditac.Close()
                        If OpCreditac1.State = 1 Then OpCreditac1.Close()
                        If OpDebitac.State = 1 Then OpDebitac.Close()
                        If OpDebitac1.State = 1 Then OpDebitac1.Close()
                        If OpCreditac2.State = 1 Then OpCreditac2.Close()
                    ElseIf pcd = 8 Then
                    ElseIf pcd = 9 Then
                    ElseIf pcd = 10 Then
                    ElseIf pcd = 5 Then
                    Else
                        If RsCusSaleAc.State = 1 Then RsCusSaleAc.Close()
                        If RsPartyAC1.State = 1 Then RsPartyAC1.Close()
                        If OpCusSale.State = 1 Then OpCusSale.Close()
                        If OpCusSale1.State = 1 Then OpCusSale1.Close()
                        If TrfOutPartyAC.State = 1 Then TrfOutPartyAC.Close()
                        If GrpPartyAC.State = 1 Then GrpPartyAC.Close()
                        If TrfOutPartyAC1.State = 1 Then TrfOutPartyAC1.Close()
                        If AcOpExp.State = 1 Then AcOpExp.Close()
                        If CrRec.State = 1 Then CrRec.Close()
                        If LRsNodebit.State = 1 Then LRsNodebit.Close()

                        ' The date literal is taken from fixed character positions of the string
                        ' form of cdt1 and cdt2. If that form is dd/MM/yyyy, the pieces are
                        ' reordered into #MM-dd-yyyy#, so the query depends on the current date
                        ' format. Across the five detail tables, each dramount sum counts as debit
                        ' and each cramount sum as credit.
                        RsCusSaleAc.Open("select sum(moneydetail.cramount) as mtotfrom from  moneydetail where mdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and pcode = " & LTrim(Str(pcd)), G_Con, CursorTypeEnum.adOpenStatic)
                        RsPartyAC1.Open("select sum(moneydetail.dramount) as mtotto from  moneydetail where mdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and pcode = " & LTrim(Str(pcd)), G_Con, CursorTypeEnum.adOpenStatic)
                        OpCusSale.Open("select sum(voucherdetail.cramount) as mtotfrom from  voucherdetail where mdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and pcode = " & LTrim(Str(pcd)), G_Con, CursorTypeEnum.adOpenStatic)
                        OpCusSale1.Open("select sum(voucherdetail.dramount) as mtotto from  voucherdetail where mdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and pcode = " & LTrim(Str(pcd)), G_Con, CursorTypeEnum.adOpenStatic)
                        TrfOutPartyAC.Open("select sum(journaldetail.cramount) as mtotfrom from  journaldetail where mdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and pcode = " & LTrim(Str(pcd)), G_Con, CursorTypeEnum.adOpenStatic)
                        GrpPartyAC.Open("select sum(journaldetail.dramount) as mtotto from  journaldetail where mdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and pcode = " & LTrim(Str(pcd)), G_Con, CursorTypeEnum.adOpenStatic)
                        TrfOutPartyAC1.Open("select sum(mjournaldetail.cramount) as mtotfrom from  mjournaldetail where mdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and pcode = " & LTrim(Str(pcd)), G_Con, CursorTypeEnum.adOpenStatic)
                        AcOpExp.Open("select sum(mjournaldetail.dramount) as mtotto from  mjournaldetail where mdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and pcode = " & LTrim(Str(pcd)), G_Con, CursorTypeEnum.adOpenStatic)
                        CrRec.Open("select sum(footerdetail.cramount) as mtotfrom from  footerdetail where mdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and pcode = " & LTrim(Str(pcd)), G_Con, CursorTypeEnum.adOpenStatic)
                        LRsNodebit.Open("select sum(footerdetail.dramount) as mtotto from  footerdetail where mdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and pcode = " & LTrim(Str(pcd)), G_Con, CursorTypeEnum.adOpenStatic)
                    End If

                    If OpTrfOut.State = 1 Then OpTrfOut.Close()
                    If OpTrfIn.State = 1 Then OpTrfIn.Close()
                    If OpCreditac.State = 1 Then OpCreditac.Close()
                    If OpCreditac1.State = 1 Then OpCreditac1.Close()
                    If OpDebitac.State = 1 Then OpDebitac.Close()
                    If OpDebitac1.State = 1 Then OpDebitac1.Close()
                    If OpCreditac2.State = 1 Then OpCreditac2.Close()

                    ' These invoice sums run for every party, special pcodes included. Sale,
                    ' wholesale and posted transferout gross, plus debit-note gross, count as
                    ' debit. Purchase and posted transferin invamt, plus credit-note gross, count
                    ' as credit.
                    OpTrfOut.Open("select sum(sale.gross) as saletot from  sale where invdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and pcode = " & LTrim(Str(pcd)), G_Con, CursorTypeEnum.adOpenStatic)
                    OpTrfIn.Open("select sum(wholesale.gross) as saletot from  wholesale where invdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and pcode = " & LTrim(Str(pcd)), G_Con, CursorTypeEnum.adOpenStatic)
                    OpCreditac.Open("select sum(transferout.gross) as saletot from  transferout where invdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(pcd)), G_Con, CursorTypeEnum.adOpenStatic)
                    OpCreditac1.Open("select sum(purchase.invamt) as purtot from  purchase where sdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and pcode = " & LTrim(Str(pcd)), G_Con, CursorTypeEnum.adOpenStatic)
                    OpDebitac.Open("select sum(transferin.invamt) as purtot from  transferin where sdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(pcd)), G_Con, CursorTypeEnum.adOpenStatic)
                    OpDebitac1.Open("select sum(credit.gross) as credittot from  credit where creditdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and pcode = " & LTrim(Str(pcd)) & " and postinginaccount = true", G_Con, CursorTypeEnum.adOpenStatic)
                    OpCreditac2.Open("select sum(debit.gross) as credittot from  debit where creditdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(pcd)), G_Con, CursorTypeEnum.adOpenStatic)

                    ' Only non-tax parties reach these sums, since the tax branch set calYears to
                    ' 1.
                    If calYears = 0 Then

                        If RsPartyAC1.State = 1 Then
                            If RsPartyAC1.RecordCount > 0 Then
                                ' A SUM over no matching rows still returns one row, whose value
                                ' is Null. The IsDBNull test lets such a party contribute nothing
                                ' instead of failing.
                                If Not IsDBNull(RsPartyAC1("mtotto").Value) Then
                                    cdebit = cdebit + Val(RsPartyAC1("mtotto").Value)
                                    balance = balance + Val(RsPartyAC1("mtotto").Value)
                                    dd = dd + Val(RsPartyAC1("mtotto").Value)
                                End If
                            End If
                        End If
                        If RsCusSaleAc.State = 1 Then
                            If RsCusSaleAc.RecordCount > 0 Then
                                If Not IsDBNull(RsCusSaleAc("mtotfrom").Value) Then
                                    ccredit = ccredit + Val(RsCusSaleAc("mtotfrom").Value)
                                    balance = balance - Val(RsCusSaleAc("mtotfrom").Value)
                                    dd = dd - Val(RsCusSaleAc("mtotfrom").Value)
                                End If
                            End If
                        End If
                        If OpCusSale1.State = 1 Then
                            If OpCusSale1.RecordCount > 0 Then
                                If Not IsDBNull(OpCusSale1("mtotto").Value) Then
                                    cdebit = cdebit + Val(OpCusSale1("mtotto").Value)
                                    balance = balance + Val(OpCusSale1("mtotto").Value)
                                    dd = dd + Val(OpCusSale1("mtotto").Value)
                                End If
                            End If
                        End If
                        If OpCusSale.State = 1 Then
                            If OpCusSale.RecordCount > 0 Then
                                If Not IsDBNull(OpCusSale("mtotfrom").Value) Then
                                    ccredit = ccredit + Val(OpCusSale("mtotfrom").Value)
                                    balance = balance - Val(OpCusSale("mtotfrom").Value)
                                    dd = dd - Val(OpCusSale("mtotfrom").Value)
                                End If
                            End If
                        End If
                        If GrpPartyAC.State = 1 Then
                            If GrpPartyAC.RecordCount > 0 Then
                                If Not IsDBNull(GrpPartyAC("mtotto").Value) Then
                                    cdebit = cdebit + Val(GrpPartyAC("mtotto").Value)
                                    balance = balance + Val(GrpPartyAC("mtotto").Value)
                                    dd = dd + Val(GrpPartyAC("mtotto").Value)
                                End If
                            End If
                        End If
                        If TrfOutPartyAC.State = 1 Then
                            If TrfOutPartyAC.RecordCount > 0 Then
                                If Not IsDBNull(TrfOutPartyAC("mtotfrom").Value) Then
                                    ccredit = ccredit + Val(TrfOutPartyAC("mtotfrom").Value)
                                    balance = balance - Val(TrfOutPartyAC("mtotfrom").Value)
                                    dd = dd - Val(TrfOutPartyAC("mtotfrom").Value)
                                End If
                            End If
                        End If
                        If AcOpExp.State = 1 Then
                            If AcOpExp.RecordCount > 0 Then
                                If Not IsDBNull(AcOpExp("mtotto").Value) Then
                                    cdebit = cdebit + Val(AcOpExp("mtotto").Value)
                                    balance = balance + Val(AcOpExp("mtotto").Value)
                                    dd = dd + Val(AcOpExp("mtotto").Value)
                                End If
                            End If
                        End If
                        If TrfOutPartyAC1.State = 1 Then
                            If TrfOutPartyAC1.RecordCount > 0 Then
                                If Not IsDBNull(TrfOutPartyAC1("mtotfrom").Value) Then
                                    ccredit = ccredit + Val(TrfOutPartyAC1("mtotfrom").Value)
                                    balance = balance - Val(TrfOutPartyAC1("mtotfrom").Value)
                                    dd = dd - Val(TrfOutPartyAC1("mtotfrom").Value)
                                End If
                            End If
                        End If
                        If LRsNodebit.State = 1 Then
                            If LRsNodebit.RecordCount > 0 Then
                                If Not IsDBNull(LRsNodebit("mtotto").Value) Then
                                    cdebit = cdebit + Val(LRsNodebit("mtotto").Value)
                                    balance = balance + Val(LRsNodebit("mtotto").Value)
                                    dd = dd + Val(LRsNodebit("mtotto").Value)
                                End If
                            End If
                        End If
                        If CrRec.State = 1 Then
                            If CrRec.RecordCount > 0 Then
                                If Not IsDBNull(CrRec("mtotfrom").Value) Then
                                    ccredit = ccredit + Val(CrRec("mtotfrom").Value)
                                    balance = balance - Val(CrRec("mtotfrom").Value)
                                    dd = dd - Val(CrRec("mtotfrom").Value)
                                End If
                            End If
                        End If

                    End If
                    ' Debit sums raise both balance and the overall dd tally, and credit sums
                    ' lower both. So balance ends as the opening figure plus debits minus credits
                    ' for the period.
                    If OpTrfOut.State = 1 Then
                        If OpTrfOut.RecordCount > 0 Then
                            If Not IsDBNull(OpTrfOut("saletot").Value) Then
                                cdebit = cdebit + Val(OpTrfOut("saletot").Value)
                                balance = balance + Val(OpTrfOut("saletot").Value)
                                dd = dd + Val(OpTrfOut("saletot").Value)
                            End If
                        End If
                    End If
                    If OpTrfIn.State = 1 Then
                        If OpTrfIn.RecordCount > 0 Then
                            If Not IsDBNull(OpTrfIn("saletot").Value) Then
                                cdebit = cdebit + Val(OpTrfIn("saletot").Value)
                                balance = balance + Val(OpTrfIn("saletot").Value)
                                dd = dd + Val(OpTrfIn("saletot").Value)
                            End If
                        End If
                    End If
                    If OpCreditac.State = 1 Then
                        If OpCreditac.RecordCount > 0 Then
                            If Not IsDBNull(OpCreditac("saletot").Value) Then
                                cdebit = cdebit + Val(OpCreditac("saletot").Value)
                                balance = balance + Val(OpCreditac("saletot").Value)
                                dd = dd + Val(OpCreditac("saletot").Value)
                            End If
                        End If
                    End If
                    If OpCreditac1.State = 1 Then
                        If OpCreditac1.RecordCount > 0 Then
                            If Not IsDBNull(OpCreditac1("purtot").Value) Then
                                ccredit = ccredit + Val(OpCreditac1("purtot").Value)
                                balance = balance - Val(OpCreditac1("purtot").Value)
                                dd = dd - Val(OpCreditac1("purtot").Value)
                            End If
                        End If
                    End If
                    If OpDebitac.State = 1 Then
                        If OpDebitac.RecordCount > 0 Then
                            If Not IsDBNull(OpDebitac("purtot").Value) Then
                                ccredit = ccredit + Val(OpDebitac("purtot").Value)
                                balance = balance - Val(OpDebitac("purtot").Value)
                                dd = dd - Val(OpDebitac("purtot").Value)
                            End If
                        End If
                    End If
                    If OpDebitac1.State = 1 Then
                        If OpDebitac1.RecordCount > 0 Then
                            If Not IsDBNull(OpDebitac1("credittot").Value) Then
                                ccredit = ccredit + Val(OpDebitac1("credittot").Value)
                                balance = balance - Val(OpDebitac1("credittot").Value)
                                dd = dd - Val(OpDebitac1("credittot").Value)
                            End If
                        End If
                    End If
                    If OpCreditac2.State = 1 Then
                        If OpCreditac2.RecordCount > 0 Then
                            If Not IsDBNull(OpCreditac2("credittot").Value) Then
                                cdebit = cdebit + Val(OpCreditac2("credittot").Value)
                                balance = balance + Val(OpCreditac2("credittot").Value)
                                dd = dd + Val(OpCreditac2("credittot").Value)
                            End If
                        End If
                    End If

                    ' The party's figures roll into the group totals before the balance is sorted
                    ' by sign. LiabAmt gathers debit and AssetAmt gathers credit.
                    tottax = tottax + opamt
                    tottaxrec = tottaxrec + opamt
                    LiabAmt = LiabAmt + cdebit
                    AssetAmt = AssetAmt + ccredit
                    tmpc = tmpc + ccredit
                    tmpd = tmpd + cdebit

                    If balance > 0 Then
                        dblDebit = dblDebit + balance
                        taxonrec = taxonrec + balance
                        SubAmt = SubAmt + balance
                    Else
                        dblCredit = dblCredit + balance * -1
                        taxonpay = taxonpay + balance * -1
                        SubAmt = SubAmt - balance * -1
                    End If
                    ' One 'L' row is written per party. Its groupunder is the parent group's
                    ' account number, which lets the display phase find it again, and amounts are
                    ' stored as two-decimal text. showrec is set only for groups shown in detail.
                    AcCloExp.AddNew()
                    AcCloExp("groupaccno").Value = RsPartyAC("pcode").Value
                    AcCloExp("groupname").Value = RsPartyAC("pname").Value
                    AcCloExp("debit").Value = Format(cdebit, "##########0.00")
                    AcCloExp("credit").Value = Format(ccredit, "##########0.00")
                    AcCloExp("clbalance").Value = Format(balance, "##########0.00")
                    AcCloExp("groupunder").Value = rsbalancesheet("groupaccno").Value

                    AcCloExp("gtype").Value = "L"
                    If rsbalancesheet("showdetail").Value = True Then AcCloExp("showrec").Value = True
                    AcCloExp.Update()

                    dtmf = cdt1
                    mote = 0
                    RsPartyAC.MoveNext()
                Loop
            End If

            ' Group 14 carries the profit or loss. A negative figure is added to LiabAmt and a
            ' positive one to AssetAmt. In both cases SubAmt becomes the figure itself, because
            ' UnderAmt keeps its initial zero.
            If groupunder = 14 Then
                If profitloss < 0 Then
                    SubAmt = UnderAmt + profitloss
                    LiabAmt = LiabAmt + profitloss
                Else
                    AssetAmt = AssetAmt + profitloss
                    SubAmt = UnderAmt + profitloss
                End If
            End If

            ' The group row receives the accumulated debit, credit and SubAmt as its closing
            ' balance, and is saved before the cursor moves on.
            rsbalancesheet("debit").Value = Format(LiabAmt, "##########0.00")
            rsbalancesheet("credit").Value = Format(AssetAmt, "##########0.00")
            rsbalancesheet("clbalance").Value = Format(SubAmt, "##########0.00")
            rsbalancesheet.Update()
            rsbalancesheet.MoveNext()

        Loop

        ' Display phase. Columns 0 to 2 are the liabilities side (name, amount, group total) and
        ' columns 3 to 5 the assets side.
        myform.Text = "Balance Sheet"
        myform.Label3.Text = "Balance Sheet From :" & Format(CStr(cdt1), "Long date") & " To: " & Format(CStr(cdt2), "long date")
        rowno = 1
        myform.MSHFlexGrid1.set_Cols(6)
        myform.MSHFlexGrid1.Rows = 2
        Titles(1) = "Liabilities"
        Titles(2) = "Amount"
        Titles(3) = "G. Total"
        Titles(4) = "Assets"
        Titles(5) = "Amount"
        Titles(6) = "G. Total"
        ' Titles is filled from index 1, so the loop shifts by one to put Titles(1) into column 0.
        For ii = 0 To 5
            myform.MSHFlexGrid1.set_TextMatrix(0, ii, Titles(ii + 1))
        Next ii

        myform.MSHFlexGrid1.set_ColWidth(0, 3000)
        myform.MSHFlexGrid1.set_ColWidth(1, 2000)
        myform.MSHFlexGrid1.set_ColWidth(2, 3000)
        myform.MSHFlexGrid1.set_ColWidth(3, 3000)
        myform.MSHFlexGrid1.set_ColWidth(4, 2000)
        myform.MSHFlexGrid1.set_ColWidth(5, 2000)

        myform.MSHFlexGrid1.set_ColAlignment(0, 1)
        myform.MSHFlexGrid1.set_ColAlignment(1, 7)
        myform.MSHFlexGrid1.set_ColAlignment(2, 7)
        myform.MSHFlexGrid1.set_ColAlignment(3, 1)
        myform.MSHFlexGrid1.set_ColAlignment(4, 7)
        myform.MSHFlexGrid1.set_ColAlignment(5, 7)
        dblTotalCredit = 0
        dblTotal = 0
        LRsCCusparty.Close()

        ' tt is the next free liabilities row and tmprec the next free assets row. Both start at 1
        ' so the two sides fill independently under the header row.
        tt = 1
        tmprec = 1
        If rsbalancesheet.RecordCount > 0 Then rsbalancesheet.MoveFirst()
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        Do While rsbalancesheet.EOF = False
            tottaxon = 0
            ' Only top-level group rows are placed here: groupunder 0, Gtype 'G', and not group
            ' 14, which is added after the loop.
            If rsbalancesheet("groupunder").Value = 0 And rsbalancesheet("gtype").Value = "G" And rsbalancesheet("groupaccno").Value <> 14 Then
                pcode = rsbalancesheet("groupaccno").Value
                amt = 0
                ' BsheetVal supplies a further amount for the group, which is added to the group's
                ' own closing balance. The side chosen below tests amt plus the closing balance
                ' once more.
                amt = amt + BsheetVal(pcode)
                amt = amt + rsbalancesheet("clbalance").Value
                If AcCloExp.State = 1 Then AcCloExp.Close()
                AcCloExp.Open("select balancesheet.* from  balancesheet where gtype = 'L' and groupunder = " & LTrim(Str(pcode)) & " and clbalance <> 0 ", G_Con, CursorTypeEnum.adOpenStatic)
                ' Groups of grouptype "L" with a positive test value go to the assets side. Any
                ' other group with a test value of zero or more also goes there. Everything else
                ' goes to the liabilities side. tottaxon records the chosen side so the group's
                ' party lines follow it.
                If rsbalancesheet("grouptype").Value = "L" Then
                    If amt + rsbalancesheet("clbalance").Value > 0 Then
                        ' The grid gains a row whenever a side's next index reaches Rows - 2. This
                        ' keeps a spare row below both columns, so a write never lands past the
                        ' last row.
                        If tmprec = myform.MSHFlexGrid1.Rows - 2 Then
                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                        End If
                        myform.MSHFlexGrid1.Row = tmprec
                        myform.MSHFlexGrid1.Col = 3
                        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
                        myform.MSHFlexGrid1.set_TextMatrix(tmprec, 3, rsbalancesheet("groupname").Value)
                        ' When the group is not shown in detail, its own closing balance fills the
                        ' amount column. On the liabilities side that balance is shown with its
                        ' sign reversed. The total column always shows the absolute value of amt.
                        If rsbalancesheet("showdetail").Value = False Then
                            myform.MSHFlexGrid1.set_TextMatrix(tmprec, 4, Format(rsbalancesheet("clbalance").Value, "########0.00"))
                        End If
                        tottaxon = 1
                        ' Only magnitudes are shown and totalled. An amt of -300 prints 300.00 and
                        ' adds 300 to dblTotalCredit.
                        If amt >= 0 Then
                            myform.MSHFlexGrid1.set_TextMatrix(tmprec, 5, Format(amt, "########0.00"))
                            dblTotalCredit = dblTotalCredit + amt
                        Else
                            myform.MSHFlexGrid1.set_TextMatrix(tmprec, 5, Format(amt * -1, "########0.00"))
                            dblTotalCredit = dblTotalCredit + amt * -1
                        End If

                        tmprec = tmprec + 1
                    Else
                        If tt = myform.MSHFlexGrid1.Rows - 2 Then
                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                        End If
                        myform.MSHFlexGrid1.Row = tt
                        myform.MSHFlexGrid1.Col = 0
                        myform.MSHFlexGrid1.CellBackColor = Color.Yellow

                        myform.MSHFlexGrid1.set_TextMatrix(tt, 0, rsbalancesheet("groupname").Value)
                        If rsbalancesheet("showdetail").Value = False Then
                            myform.MSHFlexGrid1.set_TextMatrix(tt, 1, Format(rsbalancesheet("clbalance").Value * -1, "########0.00"))
                        End If
                        tottaxon = 0
                        If amt >= 0 Then
                            myform.MSHFlexGrid1.set_TextMatrix(tt, 2, Format(amt, "########0.00"))
                            dblTotal = dblTotal + amt
                        Else
                            myform.MSHFlexGrid1.set_TextMatrix(tt, 2, Format(amt * -1, "########0.00"))
                            dblTotal = dblTotal + amt * -1
                        End If

                        tt = tt + 1
                    End If

                    rowno = rowno + 1
                    ' The party rows of a detailed group are its 'L' rows with a non-zero balance.
                    ' Each goes to the same side as its group: tottaxon 0 sends it to liabilities
                    ' and 1 to assets.
                    If rsbalancesheet("showdetail").Value = True Then

                        If AcCloExp.RecordCount > 0 Then
                            AcCloExp.MoveFirst()
                            Do While AcCloExp.EOF = False
                                If tottaxon = 0 Then
                                    If tt = myform.MSHFlexGrid1.Rows - 2 Then
                                        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                    End If

                                    myform.MSHFlexGrid1.set_TextMatrix(tt, 0, AcCloExp("groupname").Value)

                                    ' Under "L" groups, a positive party balance is marked "(-)"
                                    ' and a negative one shows as positive. For example, 120
                                    ' prints (-)120.00 and -80 prints 80.00.
                                    If AcCloExp("clbalance").Value > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(tt, 1, "(-)" & Format(AcCloExp("clbalance").Value, "########0.00"))
                                    Else
                                        myform.MSHFlexGrid1.set_TextMatrix(tt, 1, Format(AcCloExp("clbalance").Value * -1, "#########0.00"))
                                    End If
                                    tt = tt + 1
                                Else
                                    If tmprec = myform.MSHFlexGrid1.Rows - 2 Then
                                        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                    End If

                                    myform.MSHFlexGrid1.set_TextMatrix(tmprec, 3, AcCloExp("groupname").Value)

                                    If AcCloExp("clbalance").Value > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(tmprec, 4, "(-)" & Format(AcCloExp("clbalance").Value, "########0.00"))
                                    Else
                                        myform.MSHFlexGrid1.set_TextMatrix(tmprec, 4, Format(AcCloExp("clbalance").Value * -1, "#########0.00"))
                                    End If
                                    tmprec = tmprec + 1

                                End If
                                rowno = rowno + 1

                                AcCloExp.MoveNext()
                            Loop
                        End If

                    End If
                Else
                    ' Groups of other types go to assets when the test value is zero or more.
                    If amt + rsbalancesheet("clbalance").Value >= 0 Then
                        If tmprec = myform.MSHFlexGrid1.Rows - 2 Then
                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                        End If
                        myform.MSHFlexGrid1.Row = tmprec
                        myform.MSHFlexGrid1.Col = 3
                        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
                        myform.MSHFlexGrid1.set_TextMatrix(tmprec, 3, rsbalancesheet("groupname").Value)
                        If rsbalancesheet("showdetail").Value = False Then
                            myform.MSHFlexGrid1.set_TextMatrix(tmprec, 4, Format(rsbalancesheet("clbalance").Value, "########0.00"))
                        End If
                        tottaxon = 0
                        If amt >= 0 Then
                            myform.MSHFlexGrid1.set_TextMatrix(tmprec, 5, Format(amt, "########0.00"))
                            dblTotalCredit = dblTotalCredit + amt
                        Else
                            myform.MSHFlexGrid1.set_TextMatrix(tmprec, 5, Format(amt * -1, "########0.00"))
                            dblTotalCredit = dblTotalCredit + amt * -1
                        End If

                        tmprec = tmprec + 1
                    Else
                        If tt = myform.MSHFlexGrid1.Rows - 2 Then
                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                        End If
                        myform.MSHFlexGrid1.Row = tt
                        myform.MSHFlexGrid1.Col = 0
                        myform.MSHFlexGrid1.CellBackColor = Color.Yellow

                        myform.MSHFlexGrid1.set_TextMatrix(tt, 0, rsbalancesheet("groupname").Value)
                        If rsbalancesheet("showdetail").Value = False Then
                            myform.MSHFlexGrid1.set_TextMatrix(tt, 1, Format(rsbalancesheet("clbalance").Value * -1, "########0.00"))
                        End If
                        tottaxon = 1
                        If amt >= 0 Then
                            myform.MSHFlexGrid1.set_TextMatrix(tt, 2, Format(amt, "########0.00"))
                            dblTotal = dblTotal + amt
                        Else
                            myform.MSHFlexGrid1.set_TextMatrix(tt, 2, Format(amt * -1, "########0.00"))
                            dblTotal = dblTotal + amt * -1
                        End If

                        tt = tt + 1
                    End If
                    ' For group 4, the closing stock's magnitude is added to amt. This happens
                    ' after the group's total has already been written and summed.
                    If rsbalancesheet("groupaccno").Value = 4 Then
                        If closeamt >= 0 Then
                            amt = amt + closeamt
                        Else
                            amt = amt + closeamt * -1
                        End If
                    End If

                    rowno = rowno + 1
                    If rsbalancesheet("showdetail").Value = True Then

                        If AcCloExp.RecordCount > 0 Then
                            AcCloExp.MoveFirst()
                            Do While AcCloExp.EOF = False
                                If tottaxon = 0 Then
                                    If tmprec = myform.MSHFlexGrid1.Rows - 2 Then
                                        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                    End If

                                    myform.MSHFlexGrid1.set_TextMatrix(tmprec, 3, AcCloExp("groupname").Value)

                                    ' Under groups of other types, the sign rule is reversed: a
                                    ' positive balance prints plain and a negative one is marked
                                    ' "(-)". For example, -80 prints (-)80.00.
                                    If Val(AcCloExp("clbalance").Value) > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(tmprec, 4, Format(AcCloExp("clbalance").Value, "########0.00"))
                                    Else
                                        myform.MSHFlexGrid1.set_TextMatrix(tmprec, 4, "(-)" & Format(AcCloExp("clbalance").Value * -1, "#########0.00"))
                                    End If
                                    tmprec = tmprec + 1
                                Else
                                    If tt = myform.MSHFlexGrid1.Rows - 2 Then
                                        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                    End If

                                    myform.MSHFlexGrid1.set_TextMatrix(tt, 0, AcCloExp("groupname").Value)

                                    If AcCloExp("clbalance").Value > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(tt, 1, Format(AcCloExp("clbalance").Value, "########0.00"))
                                    Else
                                        myform.MSHFlexGrid1.set_TextMatrix(tt, 1, "(-)" & Format(AcCloExp("clbalance").Value * -1, "#########0.00"))
                                    End If
                                    tt = tt + 1

                                End If
                                rowno = rowno + 1

                                AcCloExp.MoveNext()
                            Loop
                        End If

                    End If
                End If
                ' BsheetRecord receives the group number, the grid and both side row pointers
                ' after the group's own lines are written.
                BsheetRecord(pcode, myform.MSHFlexGrid1, tmprec, tt)
            End If

            rsbalancesheet.MoveNext()
        Loop

        ' Group 14 is placed last. A positive balance goes to the liabilities side and a negative
        ' one to the assets side with its sign removed, and the figure is added to that side's
        ' total.
        If RsClosingStock.State = 1 Then RsClosingStock.Close()
        RsClosingStock.Open("select balancesheet.* from  balancesheet where gtype = 'G' and groupaccno = 14 ", G_Con, CursorTypeEnum.adOpenStatic)
        If RsClosingStock.Fields("clbalance").Value > 0 Then
            If tt = myform.MSHFlexGrid1.Rows - 2 Then
                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
            End If
            ' The row index is advanced before writing, so this line lands one row below the next
            ' free liabilities row. The same happens on the assets side below.
            tt = tt + 1
            myform.MSHFlexGrid1.set_TextMatrix(tt, 0, RsClosingStock.Fields("groupname").Value)
            myform.MSHFlexGrid1.set_TextMatrix(tt, 2, Format(RsClosingStock.Fields("clbalance").Value, "#########0.00"))
            dblTotal = dblTotal + Format(RsClosingStock.Fields("clbalance").Value, "#########0.00")
        Else
            If tmprec = myform.MSHFlexGrid1.Rows - 2 Then
                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
            End If
            tmprec = tmprec + 1
            myform.MSHFlexGrid1.set_TextMatrix(tmprec, 3, RsClosingStock.Fields("groupname").Value)
            myform.MSHFlexGrid1.set_TextMatrix(tmprec, 5, Format(RsClosingStock.Fields("clbalance").Value * -1, "#########0.00"))
            dblTotalCredit = dblTotalCredit + Format(RsClosingStock.Fields("clbalance").Value * -1, "#########0.00")
        End If
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        rowno = myform.MSHFlexGrid1.Rows - 1
        ' The final row shows the larger side total under both G. Total columns. For example,
        ' liabilities of 1200 and assets of 1150 put 1200.00 in both.
        If dblTotal > dblTotalCredit Then
            myform.MSHFlexGrid1.set_TextMatrix(rowno, 2, Format(dblTotal, "########0.00"))
            myform.MSHFlexGrid1.set_TextMatrix(rowno, 5, Format(dblTotal, "########0.00"))
        Else
            myform.MSHFlexGrid1.set_TextMatrix(rowno, 2, Format(dblTotalCredit, "########0.00"))
            myform.MSHFlexGrid1.set_TextMatrix(rowno, 5, Format(dblTotalCredit, "########0.00"))
        End If

        ' The log entry records the report title and at most the first 200 characters of the range
        ' label.
        PmsUtl.WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), CStr(lstr), LoginOperator, "", "", "", "", Nothing, 1, 0)

    End Sub

End Module
