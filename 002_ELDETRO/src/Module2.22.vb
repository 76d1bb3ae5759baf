' Builds a day-by-day ledger for one tax account, PC, between cdt1 and cdt2 inclusive, and fills
' the caller's form grid with it. MRV_V2TaxLedger opens its own ADODB connection and loads each
' source table for the range into static recordsets up front. It then walks the range one calendar
' day at a time and visits the sources in a fixed order: purchases and transfers in, then sales,
' wholesale and transfers out, then credit notes, debit notes, and finally money, journal,
' voucher, footer and mjournal entries. Each matching document becomes one row, and a running
' balance is carried through all of them. That balance starts from MRV_ReturnTaxBalance and moves
' by MRV_TaxCal results or by posted amounts, and a positive balance is shown as Dr. At the end a
' total row is written, and the magnitude of the closing balance is returned in opcl2.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports ADODB
Imports System
Imports Microsoft.Office.Interop
Imports System.Drawing
Imports System.Drawing.Color
Partial Module Module2

    ''' <summary>
    ''' myform is late bound and must expose Text, Label3 and MSHFlexGrid1. PC is placed directly
    ''' into the SQL text and is also passed on to MRV_TaxCal. opcl2 is read and written: on entry
    ''' it is compared with the opening balance to colour that cell, and on exit it holds the
    ''' unsigned closing balance. cdt1 and cdt2 must be in a form whose default string is
    ''' dd/MM/yyyy, because the queries slice that string.
    ''' </summary>
    Public Sub MRV_V2TaxLedger(ByRef myform As Object, ByVal constring As String, ByVal cdt1 As Date, ByVal cdt2 As Date, ByRef PC As Integer, ByRef opcl2 As Double)
        ' Any statement that fails is skipped and execution carries on. For example, a party
        ' lookup that finds no row leaves the Particulars cell partly empty instead of stopping
        ' the report.
        On Error Resume Next
        Dim mnogc As Object
        ' The method uses its own connection, opened from constring, for every query. It is closed
        ' just before the progress window is dismissed.
        Dim _pmdb As New ADODB.Connection
        _pmdb.Open(constring)
        Dim rsnar As New ADODB.Recordset
        Dim rspname As New ADODB.Recordset
        Dim msstk, lsp0, IRN, mstr6, mstr5, sqry, pname1 As String
        Dim debitcolumnheaderstartcol, noofrec, mpos, r, X, Y5, I, Y6, Y2, Y1, Y4, Y3, Y0, Y As Integer
        ' For each document, csgstamt accumulates the rounded per-line tax. ptr and gstamt hold
        ' the value MRV_TaxCal returns for a single detail line.
        Dim fsum, gstamt, mrp, taxrate, cramt, csgstval, pcode, rcrdo, creditqty, pccode, pqty, csgstamt, ptr As Double
        Dim rspm As New ADODB.Recordset
        Dim rspft As New ADODB.Recordset
        Dim rspf As New ADODB.Recordset
        Dim PDC As New ADODB.Recordset
        Dim rsp6 As New ADODB.Recordset
        Dim ncount2, ncount, ncount1 As Object
        Dim rsp5 As New ADODB.Recordset
        Dim adowholesale As New ADODB.Recordset
        Dim rsrptail As New ADODB.Recordset
        Dim rsop1 As New ADODB.Recordset
        Dim rsplb As New ADODB.Recordset
        Dim rspo As New ADODB.Recordset
        Dim rsmoney As New ADODB.Recordset
        Dim rsvoucher As New ADODB.Recordset
        Dim rsjournal As New ADODB.Recordset
        Dim rs4 As New ADODB.Recordset
        Dim rs6 As New ADODB.Recordset
        Dim rsop As New ADODB.Recordset
        Dim rscompany As New ADODB.Recordset
        ' Every recordset is reopened with the same pattern. It is closed if its State is 1
        ' (open), released, and recreated, so that the same variable can safely take a new query.
        If rscompany.State = 1 Then rscompany.Close()
        rscompany = Nothing
        rscompany = New ADODB.Recordset
        sqry = "select * from Company"
        ' Only the first Company row is read. Its yearfrom field marks the start of the period
        ' used for the opening balance.
        rscompany.Open(sqry, _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rspo.State = 1 Then rspo.Close()
        rspo = Nothing
        rspo = New ADODB.Recordset
        sqry = "select * from party"
        ' The whole party table is loaded here. Inside the day loop rspo is reopened for each row
        ' to fetch one party by pcode.
        rspo.Open(sqry, _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rsmoney.State = 1 Then rsmoney.Close()
        rsmoney = Nothing
        rsmoney = New ADODB.Recordset
        ' Money is bracketed so that the table name is read as a name and not as an SQL keyword.
        ' This header table is later cloned so its mop field can be tested.
        sqry = "select * from [money]"
        rsmoney.Open(sqry, _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rsvoucher.State = 1 Then rsvoucher.Close()
        rsvoucher = Nothing
        rsvoucher = New ADODB.Recordset
        ' The voucher and journal header tables are loaded whole. They are cloned into rsp2 for
        ' the matching detail pass in the day loop.
        sqry = "select * from voucher"
        rsvoucher.Open(sqry, _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rsjournal.State = 1 Then rsjournal.Close()
        rsjournal = Nothing
        rsjournal = New ADODB.Recordset
        sqry = "select * from journal"
        rsjournal.Open(sqry, _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rsop.State = 1 Then rsop.Close()
        rsop = Nothing
        rsop = New ADODB.Recordset
        sqry = "select * from parameter"
        ' Only the first parameter row is used. It supplies tinreportword and toutreportword, the
        ' prefixes for transfer document numbers.
        rsop.Open(sqry, _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Dim rspl As New ADODB.Recordset
        Dim rsp As New ADODB.Recordset
        Dim pdate As Date
        Dim crtot, drtot As Double
        Dim cdt As Date
        Dim rsp1 As New ADODB.Recordset
        Dim rsp2 As New ADODB.Recordset
        crtot = 0
        drtot = 0
        Dim fnet, orgmrp1 As Double
        Dim rspom As New ADODB.Recordset
        Dim rspv As New ADODB.Recordset
        Dim rs7 As New ADODB.Recordset
        Dim HList(7) As String
        ' The opening balance covers the span from the company's yearfrom up to the day before
        ' cdt1. Because of this, rows dated earlier in the year are already included in the figure
        ' shown on the first line.
        cdt = rscompany.Fields("yearfrom").Value
        ' A positive pbal1 means a debit balance and a negative one a credit balance. The same
        ' variable then becomes the running balance for every row written below.
        Dim pbal1 As Double = MRV_ReturnTaxBalance(PC, constring, cdt, cdt1.AddDays(-1), Nothing, Nothing)
        ncount1 = 0
        ' The progress window is shown only when mnogc compares equal to zero.
        If mnogc = 0 Then
            Wait.ProgressBar1.Minimum = 0
            ' The maximum is the inclusive day count plus one. For example, if cdt2 is 29 days
            ' after cdt1, the maximum is 29 + 2 = 31, which is 30 days plus one.
            Wait.ProgressBar1.Maximum = CInt(cdt2.ToOADate - cdt1.ToOADate + 2)
            Wait.Command1.Text = "LEDGER PROCESSING ........"
            Wait.Show()
        End If
        ncount = 1
        If rsplb.State = 1 Then rsplb.Close()
        rsplb = Nothing
        rsplb = New ADODB.Recordset
        ' Mid slices the date's string form, read as dd/MM/yyyy, into MM-dd-yyyy inside #
        ' delimiters for the Access date literal. Characters 4–5 become the month, 1–2 the day and
        ' 7–10 the year. Rows are sorted by date and then by the numeric value of sno, so a text
        ' sno of "10" sorts after "9".
        rsplb.Open("select purchase.* from  purchase where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [sdate],val(sno)", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rsplb.RecordCount > 0 Then
            rsplb.MoveFirst()
            ' Walking to EOF counts the rows. The MoveFirst that follows puts the cursor back at
            ' the first record.
            Do While rsplb.EOF = False
                ncount = ncount + 1
                rsplb.MoveNext()
            Loop
        End If
        If rsplb.RecordCount > 0 Then
            rsplb.MoveFirst()
        End If
        Y = 0

        If rsop1.State = 1 Then rsop1.Close()
        rsop1 = Nothing
        rsop1 = New ADODB.Recordset
        ' Transfers in are listed only when postinginaccount is true. The same filter applies to
        ' transfers out, credit notes and debit notes, but not to purchases, sales or wholesale.
        rsop1.Open("select transferin.* from  transferin where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true Order by [sdate],val(sno)", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rsop1.RecordCount > 0 Then
            rsop1.MoveFirst()
            Do While rsop1.EOF = False
                ncount1 = ncount1 + 1
                rsop1.MoveNext()
            Loop
        End If
        If rsop1.RecordCount > 0 Then
            rsop1.MoveFirst()
        End If

        If rsrptail.State = 1 Then rsrptail.Close()
        rsrptail = Nothing
        rsrptail = New ADODB.Recordset
        ' Sales are ordered by invdate and then autoinc, so same-day sales appear in entry order.
        rsrptail.Open("select sale.* from  sale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [invdate],autoinc", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rsrptail.RecordCount > 0 Then
            rsrptail.MoveFirst()
            Do While rsrptail.EOF = False
                ncount1 = ncount1 + 1
                rsrptail.MoveNext()
            Loop
        End If
        If rsrptail.RecordCount > 0 Then
            rsrptail.MoveFirst()
        End If

        ' The counter is reset here, so the wholesale and transfer-out counts start again from
        ' zero.
        ncount1 = 0
        If adowholesale.State = 1 Then adowholesale.Close()
        adowholesale = Nothing
        adowholesale = New ADODB.Recordset
        adowholesale.Open("select wholesale.* from  wholesale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [invdate],[invno]", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If adowholesale.RecordCount > 0 Then
            adowholesale.MoveFirst()
            Do While adowholesale.EOF = False
                ncount1 = ncount1 + 1
                adowholesale.MoveNext()
            Loop
        End If
        If adowholesale.RecordCount > 0 Then
            adowholesale.MoveFirst()
        End If
        Y0 = 0
        If rsp5.State = 1 Then rsp5.Close()
        rsp5 = Nothing
        rsp5 = New ADODB.Recordset
        rsp5.Open("select transferout.* from  transferout where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true Order by [invdate],val(invno)", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rsp5.RecordCount > 0 Then
            rsp5.MoveFirst()
            Do While rsp5.EOF = False
                ncount1 = ncount1 + 1
                rsp5.MoveNext()
            Loop
        End If
        If rsp5.RecordCount > 0 Then
            rsp5.MoveFirst()
        End If
        ncount2 = 0
        If rsp6.State = 1 Then rsp6.Close()
        rsp6 = Nothing
        rsp6 = New ADODB.Recordset
        ' Credit notes are selected by creditdate. Their details are taxed later and added to the
        ' debit side.
        rsp6.Open("select credit.* from  credit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rsp6.RecordCount > 0 Then
            rsp6.MoveFirst()
            Do While rsp6.EOF = False
                ncount2 = ncount2 + 1
                rsp6.MoveNext()
            Loop
        End If
        If rsp6.RecordCount > 0 Then
            rsp6.MoveFirst()
        End If
        Y3 = 0
        If PDC.State = 1 Then PDC.Close()
        PDC = Nothing
        PDC = New ADODB.Recordset
        ' Debit notes use the same creditdate and creditno column names as credit notes. Their tax
        ' goes to the credit side.
        PDC.Open("select debit.* from  debit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If PDC.RecordCount > 0 Then
            PDC.MoveFirst()
            Do While PDC.EOF = False
                Y3 = Y3 + 1
                PDC.MoveNext()
            Loop
        End If
        If PDC.RecordCount > 0 Then
            PDC.MoveFirst()
        End If
        Y4 = 0
        If rspom.State = 1 Then rspom.Close()
        rspom = Nothing
        rspom = New ADODB.Recordset
        ' Money detail lines are filtered directly on the ledger account. Str puts a leading space
        ' before positive numbers, and LTrim removes it, so Str(15) gives " 15" and this gives
        ' "15".
        rspom.Open("select moneydetail.* from  moneydetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(PC)) & " order by [mdate],val(mno)", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rspom.RecordCount > 0 Then
            rspom.MoveFirst()
            Do While rspom.EOF = False
                Y4 = Y4 + 1
                rspom.MoveNext()
            Loop
        End If
        If rspom.RecordCount > 0 Then
            rspom.MoveFirst()
        End If
        Y1 = 0
        If rspv.State = 1 Then rspv.Close()
        rspv = Nothing
        rspv = New ADODB.Recordset
        ' The innermost query finds every voucher number that has a line for PC. The middle query
        ' keeps those whose header mdate is in range, and the outer query returns every detail
        ' line of those vouchers, including lines for other parties. The day loop keeps only the
        ' PC lines; the other lines supply the counter-party name.
        rspv.Open("select voucherdetail.* from  voucherdetail where mno in (select voucher.mno from  voucher where mno in (select voucherdetail.mno from  voucherdetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rspv.RecordCount > 0 Then
            rspv.MoveFirst()
            Do While rspv.EOF = False
                Y1 = Y1 + 1
                rspv.MoveNext()
            Loop
        End If
        If rspv.RecordCount > 0 Then
            rspv.MoveFirst()
        End If
        Y2 = 0
        If rspf.State = 1 Then rspf.Close()
        rspf = Nothing
        rspf = New ADODB.Recordset
        ' Journal detail uses the same three-level selection as voucher detail, filtered through
        ' the journal header's mdate.
        rspf.Open("select journaldetail.* from  journaldetail where mno in (select journal.mno from  journal where mno in (select journaldetail.mno from  journaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rspf.RecordCount > 0 Then
            rspf.MoveFirst()
            Do While rspf.EOF = False
                Y1 = Y1 + 1
                rspf.MoveNext()
            Loop
        End If
        If rspf.RecordCount > 0 Then
            rspf.MoveFirst()
        End If
        If rspft.State = 1 Then rspft.Close()
        rspft = Nothing
        rspft = New ADODB.Recordset
        ' Footer detail has no header table here. The inner query filters on pcode and mdate
        ' within footerdetail itself and then returns all lines sharing those mno values.
        rspft.Open("select footerdetail.* from  footerdetail where mno in (select footerdetail.mno from  footerdetail where pcode = " & LTrim(Str(PC)) & " and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rspft.RecordCount > 0 Then
            rspft.MoveFirst()
        End If
        If rspm.State = 1 Then rspm.Close()
        rspm = Nothing
        rspm = New ADODB.Recordset
        ' Mjournal detail is selected the same way as journal detail, using the mjournal header
        ' for the date range.
        rspm.Open("select mjournaldetail.* from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mno in (select mjournaldetail.mno from  mjournaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rspm.RecordCount > 0 Then
            rspm.MoveFirst()
        End If
        If rspl.State = 1 Then rspl.Close()
        rspl = Nothing
        rspl = New ADODB.Recordset
        ' If no party matches PC, pname1 is never assigned, and the caption shows an empty name.
        rspl.Open("select pname from party where pcode = " & LTrim(Str(Val(CStr(PC)))), _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Y6 = 0
        Y6 = rspl.RecordCount
        If Y6 > 0 Then
            pname1 = rspl.Fields("pname").Value
        End If
        myform.Text = "LEDGER"
        ' The caption shows the account name and both dates in the long date format.
        myform.Label3.Text = "LEDGER -  " & LTrim(RTrim(pname1)) & " From: " & Format(cdt1, "long date") & Space(5) & " To: " & Format(cdt2, "long date")

        ' HList is filled from index 1. The loop below reads HList(I + 1) for grid column I, so
        ' index 0 is never used.
        HList(1) = "Date"
        HList(2) = "Particulars"
        HList(3) = "No."
        HList(4) = "Debit Amt."
        HList(5) = "Credit Amt."
        HList(6) = "Balance"
        HList(7) = "Narration"

        Dim qty, freeqty, rate, disc, excamt, cstamt, orgrate As Double
        Dim taxper As String
        Dim op1, rup1 As Double
        For I = 0 To 6
            myform.MSHFlexGrid1.set_ColWidth(I, 1500)
            myform.MSHFlexGrid1.set_TextMatrix(0, I, HList(I + 1))
        Next I

        ' In MSHFlexGrid, alignment 1 is left-centre and 7 is right-centre. Date, Particulars, No.
        ' and Narration are left aligned; the two amount columns and Balance are right aligned.
        myform.MSHFlexGrid1.set_ColAlignment(0, 1)
        myform.MSHFlexGrid1.set_ColAlignment(1, 1)
        myform.MSHFlexGrid1.set_ColAlignment(2, 1)

        myform.MSHFlexGrid1.set_ColAlignment(3, 7)
        myform.MSHFlexGrid1.set_ColAlignment(4, 7)
        myform.MSHFlexGrid1.set_ColAlignment(5, 7)
        myform.MSHFlexGrid1.set_ColAlignment(6, 1)

        ' These widths replace the uniform 1500 set in the header loop, giving Particulars and
        ' Narration more room.
        myform.MSHFlexGrid1.set_ColWidth(0, 1500)
        myform.MSHFlexGrid1.set_ColWidth(1, 3500)
        myform.MSHFlexGrid1.set_ColWidth(2, 1500)
        myform.MSHFlexGrid1.set_ColWidth(3, 1500)
        myform.MSHFlexGrid1.set_ColWidth(4, 1500)
        myform.MSHFlexGrid1.set_ColWidth(5, 2000)
        myform.MSHFlexGrid1.set_ColWidth(6, 3000)

        pdate = cdt1
        Y5 = 0

        ' X always points at the next grid row to fill. Rows are added one step ahead of X, so one
        ' spare row always remains at the bottom.
        X = myform.MSHFlexGrid1.Rows

        myform.MSHFlexGrid1.Rows = (myform.MSHFlexGrid1.Rows + 1)
        myform.MSHFlexGrid1.set_TextMatrix(X, 1, "Op. Bal. :")

        ' The opening-cell colour is set only when X is above 5, meaning the grid already held
        ' rows before this call. The magnitude of the opening balance is compared with opcl2:
        ' green if they are equal, LightCoral if not. For example, opcl2 = 1200 and pbal1 = -1200
        ' gives 1200 = 1200, so the cell is green. Only the magnitude is compared.
        If pbal1 >= 0 Then
            If X > 5 Then
                If opcl2 <> pbal1 Then
                    myform.MSHFlexGrid1.row = X
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = System.Drawing.Color.LightCoral
                Else
                    myform.MSHFlexGrid1.row = X
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = System.Drawing.Color.Green
                End If
            End If
            ' Because the test is >= 0, a zero opening balance prints as "0.00 Dr.".
            myform.MSHFlexGrid1.set_TextMatrix(X, 5, Format(pbal1, "########0.00") & " Dr.")
        ElseIf pbal1 < 0 Then
            If X > 5 Then
                If opcl2 <> (pbal1 * (-1)) Then
                    myform.MSHFlexGrid1.row = X
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = System.Drawing.Color.LightCoral
                Else
                    myform.MSHFlexGrid1.row = X
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = System.Drawing.Color.Green
                End If
            End If
            myform.MSHFlexGrid1.set_TextMatrix(X, 5, Format(pbal1 * (-1), "########0.00") & " Cr.")
        End If
        ' This creates the first spare row. Every transaction below adds another row before
        ' writing at X, so the grid keeps one empty row past the last entry.
        X = myform.MSHFlexGrid1.Rows
        myform.MSHFlexGrid1.Rows = (myform.MSHFlexGrid1.Rows + 1)

        ' pdate advances one day per pass through cdt2 inclusive. On every pass each source
        ' recordset is scanned in full, so the work grows with the number of days times the number
        ' of records.
        While pdate <= cdt2
            If rspo.RecordCount > 0 Then rspo.MoveFirst()
            If rsp1.State = 1 Then rsp1.Close()
            rsp1 = Nothing
            rsp1 = New ADODB.Recordset
            mstr5 = " "
            mstr6 = " "
            ' Pass 1 covers purchases and pass 2 transfers in. Both put tax on the debit side and
            ' raise the balance.
            For r = 1 To 2
                If rsp1.State = 1 Then rsp1.Close()
                rsp1 = Nothing
                rsp1 = New ADODB.Recordset
                If r = 1 Then
                    ' Clone gives an independent cursor over the same rows. The source recordset
                    ' therefore stays usable for the next day's scan.
                    rsp1 = rsplb.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    mstr5 = "purchasedetail"
                    mstr6 = "PUR-"
                ElseIf r = 2 Then
                    rsp1 = rsop1.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    mstr5 = "transferindetail"
                    ' The transfer-in prefix is the parameter table's report word followed by a
                    ' hyphen.
                    mstr6 = rsop.Fields("tinreportword").Value + "-"
                End If
                ptr = 0
                If rsp1.State = 1 Then
                    If rsp1.RecordCount > 0 Then rsp1.MoveFirst()
                    Do While rsp1.EOF = False
                        csgstamt = 0
                        ' A document is handled only when its header sdate equals the current day.
                        ' csgstamt was reset just above so each document starts its tax total at
                        ' zero.
                        If CDate(rsp1.Fields("sdate").Value) = pdate Then
                            If rsp.State = 1 Then rsp.Close()
                            rsp = Nothing
                            rsp = New ADODB.Recordset
                            ' All detail lines for the document are loaded by sno from the table
                            ' named in mstr5. Replace doubles any apostrophe so it stays inside
                            ' the quoted literal.
                            rsp.Open("select " & mstr5 & ".* from  " & mstr5 & " where sno ='" & Replace(LTrim(rsp1.Fields("sno").Value), "'", "''") & "'", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If rsp.RecordCount > 0 Then
                                rsp.MoveFirst()
                                Do While rsp.EOF = False
                                    pms.Mytable70.Index = "taxplan1"
                                    pqty = rsp.Fields("total").Value
                                    pccode = rsp.Fields("discountamount").Value
                                    creditqty = 0
                                    rcrdo = 0
                                    pcode = pqty
                                    creditqty = pcode
                                    ptr = 0
                                    csgstval = 0
                                    cramt = 0
                                    taxrate = 0
                                    mrp = 0
                                    ' The original MRP is used when it is non-zero; otherwise the
                                    ' current mrp field is used instead.
                                    mrp = rsp.Fields("orgmrp").Value
                                    If mrp <> 0 Then
                                        orgmrp1 = mrp
                                    Else
                                        orgmrp1 = Val(rsp.Fields("mrp").Value)
                                    End If
                                    qty = 0
                                    freeqty = 0
                                    rate = 0
                                    disc = 0
                                    excamt = 0
                                    cstamt = 0
                                    taxper = ""
                                    qty = rsp.Fields("qtybilled").Value
                                    freeqty = rsp.Fields("qtyfree").Value
                                    rate = rsp.Fields("purchaserate").Value
                                    disc = rsp.Fields("discountper").Value
                                    excamt = rsp.Fields("excise").Value
                                    cstamt = rsp.Fields("cstsuffered").Value
                                    taxper = rsp.Fields("taxper").Value
                                    ' For purchases, MRV_TaxCal receives the purchase rate, MRP,
                                    ' billed and free quantities, discount percent, tax type and
                                    ' the excise plus CST amount in the eighth position. PC is
                                    ' passed as the account; the remaining arguments are zero.
                                    ptr = MRV_TaxCal(constring, rate, orgmrp1, qty, freeqty, disc, taxper, excamt + cstamt, PC, 0, 0, 0, 0, 0)
                                    ' Format turns the line tax into a two-decimal string, which
                                    ' is converted back when added. Each line is therefore rounded
                                    ' before summing: 3.456 becomes "3.46" and adds 3.46.
                                    csgstamt = csgstamt + Format(ptr, "#########0.00")
                                    rsp.MoveNext()
                                Loop
                            End If
                            ' A row is written only when the document's tax total is above zero.
                            ' Documents that produce zero or negative totals leave no line in the
                            ' ledger.
                            If csgstamt > 0 Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(X, 0, Format(pdate, "dd/MM/yyyy"))
                                ' The party name is looked up by the document's pcode for each
                                ' row. The document's invamt is shown in brackets beside it.
                                sqry = "select * from party where pcode=" & rsp1.Fields("pcode").Value
                                If rspo.State = 1 Then rspo.Close()
                                rspo = Nothing
                                rspo = New ADODB.Recordset
                                rspo.Open(sqry, _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                myform.MSHFlexGrid1.set_TextMatrix(X, 1, "By - " & LTrim(RTrim(rspo.Fields("pname").Value)) & " ( " & Format(rsp1.Fields("invamt").Value, "#########0.00") & " )")
                                myform.MSHFlexGrid1.set_TextMatrix(X, 2, mstr6 & LTrim(RTrim(rsp1.Fields("sno").Value)))
                                myform.MSHFlexGrid1.set_TextMatrix(X, 3, Format(csgstamt, "########0.00"))
                                drtot = drtot + Format(csgstamt, "########0.00")
                                ' Purchase tax goes into the Debit column and adds to both drtot
                                ' and the running balance. Both use the rounded value.
                                pbal1 = pbal1 + Format(csgstamt, "########0.00")

                                ' Running rows test strictly above zero, so a zero balance here
                                ' prints "0.00 Cr.", unlike the opening and closing rows.
                                If pbal1 > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(X, 5, Format(pbal1, "########0.00") & " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(X, 5, Format(pbal1 * (-1), "########0.00") & " Cr.")
                                End If
                                myform.MSHFlexGrid1.set_TextMatrix(X, 6, rsp1.Fields("remarks").Value)
                                X = X + 1
                            End If
                        End If
                        rsp1.MoveNext()
                    Loop
                End If
                If rsp1.State = 1 Then rsp1.Close()
                mstr5 = " "
                mstr6 = " "
            Next r
            If rsp1.State = 1 Then rsp1.Close()
            rsp1 = Nothing
            rsp1 = New ADODB.Recordset
            mstr5 = " "
            mstr6 = " "
            ' Pass 1 covers sales, pass 2 wholesale and pass 3 transfers out. All are matched on
            ' invdate and invno, and their tax reduces the balance.
            For r = 1 To 3
                If rsp1.State = 1 Then rsp1.Close()
                rsp1 = Nothing
                rsp1 = New ADODB.Recordset
                If r = 1 Then
                    rsp1 = rsrptail.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    mstr5 = "saledetail"
                    mstr6 = "SALE-"
                ElseIf r = 2 Then
                    rsp1 = adowholesale.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    mstr5 = "wholesaledetail"
                    mstr6 = "WHL-"
                ElseIf r = 3 Then
                    rsp1 = rsp5.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    mstr5 = "transferoutdetail"
                    mstr6 = rsop.Fields("toutreportword").Value + "-"
                End If
                If rsp1.State = 1 Then
                    If rsp1.RecordCount > 0 Then rsp1.MoveFirst()
                    Do While rsp1.EOF = False
                        csgstamt = 0
                        If CDate(rsp1.Fields("invdate").Value) = pdate Then
                            If rsp.State = 1 Then rsp.Close()
                            rsp = Nothing
                            rsp = New ADODB.Recordset
                            rsp.Open("select " & mstr5 & ".* from  " & mstr5 & " where invno ='" & Replace(LTrim(rsp1.Fields("invno").Value), "'", "''") & "'", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If rsp.RecordCount > 0 Then
                                rsp.MoveFirst()
                                Do While rsp.EOF = False
                                    mrp = 0
                                    mrp = rsp.Fields("orgmrp").Value
                                    If mrp <> 0 Then
                                        orgmrp1 = mrp
                                    Else
                                        orgmrp1 = rsp.Fields("mrp").Value
                                    End If
                                    qty = 0
                                    freeqty = 0
                                    rate = 0
                                    disc = 0
                                    excamt = 0
                                    cstamt = 0
                                    taxper = ""
                                    orgrate = 0
                                    qty = rsp.Fields("quantity").Value
                                    freeqty = rsp.Fields("freequantity").Value
                                    rate = rsp.Fields("rate").Value
                                    disc = rsp.Fields("discountper").Value
                                    excamt = rsp.Fields("disfornet").Value
                                    cstamt = rsp.Fields("discountrs").Value
                                    taxper = rsp.Fields("taxper").Value
                                    orgrate = rsp.Fields("orgrate").Value
                                    ' For outward documents, the eighth argument is zero. The
                                    ' disfornet plus discountrs amount goes in the eleventh
                                    ' position and orgrate in the twelfth.
                                    ptr = MRV_TaxCal(constring, rate, orgmrp1, qty, freeqty, disc, taxper, 0, PC, 0, excamt + cstamt, orgrate, 0, 0)
                                    csgstamt = csgstamt + Format(ptr, "##########0.00")
                                    rsp.MoveNext()
                                Loop
                            End If
                            If csgstamt > 0 Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(X, 0, Format(pdate, "dd/MM/yyyy"))
                                If rspo.State = 1 Then rspo.Close()
                                rspo = Nothing
                                rspo = New ADODB.Recordset
                                sqry = "select * from party where pcode=" & rsp1.Fields("pcode").Value
                                rspo.Open(sqry, _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                ' The party is prefixed "To -" and the document's gross value is
                                ' shown in brackets.
                                myform.MSHFlexGrid1.set_TextMatrix(X, 1, "To - " & LTrim(RTrim(rspo.Fields("pname").Value)) & " ( " & Format(rsp1.Fields("gross").Value, "#########0.00") & " )")
                                myform.MSHFlexGrid1.set_TextMatrix(X, 2, mstr6 & LTrim(RTrim(rsp1.Fields("invno").Value)))
                                myform.MSHFlexGrid1.set_TextMatrix(X, 4, Format(csgstamt, "########0.00"))
                                crtot = crtot + Format(csgstamt, "########0.00")
                                myform.MSHFlexGrid1.set_TextMatrix(X, 3, "")
                                ' Outward tax is entered as a credit. It raises crtot and lowers
                                ' the running balance, and the Debit cell is cleared.
                                pbal1 = pbal1 - Format(csgstamt, "########0.00")

                                If pbal1 > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(X, 5, Format(pbal1, "########0.00") & " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(X, 5, Format(pbal1 * (-1), "########0.00") & " Cr.")
                                End If
                                myform.MSHFlexGrid1.set_TextMatrix(X, 6, rsp1.Fields("remarks").Value)
                                X = X + 1
                            End If
                        End If
                        rsp1.MoveNext()
                    Loop
                End If
                If rsp1.State = 1 Then rsp1.Close()
                mstr5 = " "
                mstr6 = " "
            Next r

            ' Credit notes dated on the current day are processed here. Their tax is posted as a
            ' debit, in the same direction as purchases.
            If rsp6.State = 1 Then
                If rsp6.RecordCount > 0 Then rsp6.MoveFirst()
                Do While rsp6.EOF = False
                    If CDate(rsp6.Fields("creditdate").Value) = pdate Then
                        csgstamt = 0
                        gstamt = 0
                        If rsp.State = 1 Then rsp.Close()
                        rsp = Nothing
                        rsp = New ADODB.Recordset
                        ' Only detail lines whose taxtype appears as a taxname in a taxplan row
                        ' with account equal to PC are selected. Lines taxed to other accounts are
                        ' never read.
                        rsp.Open("select creditdetail.* from  creditdetail where creditno ='" & Replace(LTrim(rsp6.Fields("creditno").Value), "'", "''") & "' and taxtype in (select distinct taxplan.taxname from taxplan where account = " & LTrim(Str(PC)) & " )", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        If rsp.RecordCount > 0 Then
                            rsp.MoveFirst()
                            Do While rsp.EOF = False
                                ' Status F, B or E derives a net unit rate from the scheme field.
                                ' If the scheme is empty, the rate is simply rate1 times quantity
                                ' divided back by quantity, that is, rate1.
                                If rsp.Fields("status").Value = "F" Or rsp.Fields("status").Value = "B" Or rsp.Fields("status").Value = "E" Then
                                    IRN = rsp.Fields("scheme").Value
                                    If IRN = "" Then
                                        rcrdo = rsp.Fields("rate1").Value * rsp.Fields("quantity").Value
                                    Else
                                        ' The scheme is read as "a+b", with the text before and
                                        ' after the plus sign. For example, scheme "10+2", rate1
                                        ' 12 and quantity 10 give op1 10, rup1 2 and fsum 12. Then
                                        ' rcrdo = 10 × 12 / 12 × 10 = 100, and fnet = 100 / 10 =
                                        ' 10.
                                        mpos = InStr(IRN, "+")
                                        noofrec = Len(LTrim(RTrim(IRN)))
                                        op1 = Val(Mid(IRN, 1, mpos - 1))
                                        rup1 = Val(Mid(IRN, mpos + 1, noofrec))
                                        fsum = op1 + rup1
                                        ' A scheme whose two parts sum to zero gives a zero
                                        ' amount, which avoids dividing by fsum.
                                        If fsum <> 0 Then
                                            rcrdo = (op1 * rsp.Fields("rate1").Value) / fsum * rsp.Fields("quantity").Value
                                        Else
                                            rcrdo = 0
                                        End If
                                    End If
                                    fnet = rcrdo / rsp.Fields("quantity").Value
                                ElseIf rsp.Fields("status").Value = "P" Then
                                    fnet = (rsp.Fields("rate2").Value - rsp.Fields("rate1").Value)
                                End If
                                mrp = 0
                                mrp = rsp.Fields("orgmrp").Value
                                If mrp <> 0 Then
                                    orgmrp1 = mrp
                                Else
                                    orgmrp1 = rsp.Fields("mrp").Value
                                End If
                                qty = 0
                                freeqty = 0
                                rate = 0
                                disc = 0
                                excamt = 0
                                cstamt = 0
                                taxper = ""
                                orgrate = 0
                                qty = rsp.Fields("quantity").Value
                                freeqty = rsp.Fields("quantityfree").Value
                                disc = rsp.Fields("discountper").Value
                                taxper = rsp.Fields("taxtype").Value
                                ' The derived fnet is passed as the rate. Only the quantities,
                                ' discount percent, tax type and PC are filled; the rest are zero.
                                gstamt = MRV_TaxCal(constring, fnet, orgmrp1, qty, freeqty, disc, taxper, 0, PC, 0, 0, 0, 0, 0)
                                If gstamt <> 0 Then
                                    ' The counter records that at least one line produced non-zero
                                    ' tax. A row needs this counter to be above zero and a
                                    ' non-zero total.
                                    debitcolumnheaderstartcol = debitcolumnheaderstartcol + 1
                                    csgstamt = csgstamt + Format(gstamt, "#########0.00")
                                End If
                                rsp.MoveNext()
                            Loop
                        End If

                        ' Unlike the purchase and sale passes, a negative total is also written
                        ' here, as long as it is not zero.
                        If debitcolumnheaderstartcol > 0 And csgstamt <> 0 Then
                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.set_TextMatrix(X, 0, Format(pdate, "dd/MM/yyyy"))
                            If rspo.State = 1 Then rspo.Close()
                            rspo = Nothing
                            rspo = New ADODB.Recordset
                            sqry = "select * from party where pcode=" & rsp6.Fields("pcode").Value
                            rspo.Open(sqry, _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            myform.MSHFlexGrid1.set_TextMatrix(X, 1, "By - " & LTrim(RTrim(rspo.Fields("pname").Value)) & " ( " & Format(rsp6.Fields("gross").Value, "#########0.00") & " )")
                            myform.MSHFlexGrid1.set_TextMatrix(X, 2, "CDT - " & LTrim(RTrim(rsp6.Fields("creditno").Value)))
                            myform.MSHFlexGrid1.set_TextMatrix(X, 3, Format(csgstamt, "########0.00"))
                            drtot = drtot + Format(csgstamt, "########0.00")
                            myform.MSHFlexGrid1.set_TextMatrix(X, 4, "")
                            ' Credit note tax goes into the Debit column and raises both drtot and
                            ' the balance.
                            pbal1 = pbal1 + Format(csgstamt, "########0.00")
                            If pbal1 > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(X, 5, Format(pbal1, "########0.00") & " Dr.")
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(X, 5, Format(pbal1 * (-1), "########0.00") & " Cr.")
                            End If
                            myform.MSHFlexGrid1.set_TextMatrix(X, 6, rsp6.Fields("remarks").Value)
                            X = X + 1
                        End If
                    End If
                    rsp6.MoveNext()
                Loop
            End If

            ' Debit notes mirror the credit-note pass. The line counter is reset for each note,
            ' and the tax is entered on the credit side.
            If PDC.State = 1 Then
                If PDC.RecordCount > 0 Then PDC.MoveFirst()
                Do While PDC.EOF = False
                    If CDate(PDC.Fields("creditdate").Value) = pdate Then
                        csgstamt = 0
                        gstamt = 0
                        debitcolumnheaderstartcol = 0
                        If rsp.State = 1 Then rsp.Close()
                        rsp = Nothing
                        rsp = New ADODB.Recordset
                        ' The same taxplan filter limits debit-note lines to tax types posting to
                        ' account PC.
                        rsp.Open("select debitdetail.* from  debitdetail where creditno ='" & Replace(LTrim(PDC.Fields("creditno").Value), "'", "''") & "' and taxtype in (select distinct taxplan.taxname from taxplan where account = " & LTrim(Str(PC)) & " )", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        If rsp.RecordCount > 0 Then
                            rsp.MoveFirst()
                            Do While rsp.EOF = False
                                If rsp.Fields("status").Value = "F" Or rsp.Fields("status").Value = "B" Or rsp.Fields("status").Value = "E" Then
                                    IRN = rsp.Fields("scheme").Value
                                    If IRN = "" Then
                                        ' Here the numeric fields are read through Val before the
                                        ' scheme arithmetic. The split and the fsum guard
                                        ' otherwise work the same as for credit notes.
                                        rcrdo = Val(rsp.Fields("rate1").Value) * Val(rsp.Fields("quantity").Value)
                                    Else
                                        mpos = InStr(IRN, "+")
                                        noofrec = Len(LTrim(RTrim(IRN)))
                                        op1 = Val(Mid(IRN, 1, mpos - 1))
                                        rup1 = Val(Mid(IRN, mpos + 1, noofrec))
                                        fsum = op1 + rup1
                                        If fsum <> 0 Then
                                            rcrdo = ((op1 * Val(rsp.Fields("rate1").Value)) / fsum) * Val(rsp.Fields("quantity").Value)
                                        Else
                                            rcrdo = 0
                                        End If
                                    End If
                                    fnet = rcrdo / Val(rsp.Fields("quantity").Value)
                                ElseIf rsp.Fields("status").Value = "P" Then
                                    fnet = (Val(rsp.Fields("rate2").Value) - Val(rsp.Fields("rate1").Value))
                                End If
                                mrp = 0
                                mrp = Val(rsp.Fields("orgmrp").Value.ToString)
                                If mrp <> 0 Then
                                    orgmrp1 = mrp
                                Else
                                    orgmrp1 = rsp.Fields("mrp").Value
                                End If
                                qty = 0
                                freeqty = 0
                                rate = 0
                                disc = 0
                                excamt = 0
                                cstamt = 0
                                taxper = ""
                                orgrate = 0
                                qty = rsp.Fields("quantity").Value
                                freeqty = rsp.Fields("quantityfree").Value
                                disc = rsp.Fields("discountper").Value
                                taxper = rsp.Fields("taxtype").Value
                                gstamt = MRV_TaxCal(constring, fnet, orgmrp1, qty, freeqty, disc, taxper, 0, PC, 0, 0, 0, 0, 0)
                                If gstamt <> 0 Then
                                    debitcolumnheaderstartcol = debitcolumnheaderstartcol + 1
                                    csgstamt = csgstamt + Format(gstamt, "#########0.00")
                                End If
                                rsp.MoveNext()
                            Loop
                        End If
                        If debitcolumnheaderstartcol > 0 And csgstamt <> 0 Then
                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.set_TextMatrix(X, 0, Format(pdate, "dd/MM/yyyy"))
                            If rspo.State = 1 Then rspo.Close()
                            rspo = Nothing
                            rspo = New ADODB.Recordset
                            sqry = "select * from party where pcode=" & PDC.Fields("pcode").Value
                            rspo.Open(sqry, _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            myform.MSHFlexGrid1.set_TextMatrix(X, 1, "To - " & LTrim(RTrim(rspo.Fields("pname").Value)) & " ( " & Format(PDC.Fields("gross").Value, "#########0.00") & " )")
                            myform.MSHFlexGrid1.set_TextMatrix(X, 2, "DBT - " & LTrim(RTrim(PDC.Fields("creditno").Value)))
                            myform.MSHFlexGrid1.set_TextMatrix(X, 4, Format(csgstamt, "########0.00"))
                            crtot = crtot + Format(csgstamt, "########0.00")
                            myform.MSHFlexGrid1.set_TextMatrix(X, 3, "")
                            ' Debit note tax raises crtot and lowers the running balance, and the
                            ' Debit cell is cleared.
                            pbal1 = pbal1 - Format(csgstamt, "########0.00")
                            If pbal1 > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(X, 5, Format(pbal1, "########0.00") & " Dr.")
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(X, 5, Format(pbal1 * (-1), "########0.00") & " Cr.")
                            End If
                            myform.MSHFlexGrid1.set_TextMatrix(X, 6, PDC.Fields("remarks").Value)
                            X = X + 1
                        End If
                    End If
                    PDC.MoveNext()
                Loop
            End If

            If rsp1.State = 1 Then rsp1.Close()
            rsp1 = Nothing
            rsp1 = New ADODB.Recordset
            mstr5 = " "
            mstr6 = " "
            lsp0 = " "
            ' Passes 1 to 3 pair a detail clone with its header clone in rsp2: money, journal and
            ' voucher. Pass 4 (footer) and pass 5 (mjournal) close rsp2 and have no header
            ' pairing.
            For r = 1 To 5
                If rsp1.State = 1 Then rsp1.Close()
                rsp1 = Nothing
                rsp1 = New ADODB.Recordset
                If r = 1 Then
                    rsp1 = rspom.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    rsp2 = rsmoney.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    mstr5 = "moneydetail"
                    lsp0 = "[Money]"
                    mstr6 = "MRT-"
                ElseIf r = 2 Then
                    rsp1 = rspf.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    rsp2 = rsjournal.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    mstr5 = "journaldetail"
                    lsp0 = "Journal"
                    mstr6 = "JRL-"
                ElseIf r = 3 Then
                    rsp1 = rspv.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    rsp2 = rsvoucher.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    mstr5 = "voucherdetail"
                    lsp0 = "Voucher"
                    mstr6 = "VHR-"
                ElseIf r = 4 Then
                    rsp1 = rspft.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    If rsp2.State = 1 Then rsp2.Close()
                    mstr5 = "footerdetail"
                    lsp0 = ""
                    mstr6 = ""
                ElseIf r = 5 Then
                    rsp1 = rspm.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    If rsp2.State = 1 Then rsp2.Close()
                    mstr5 = "mjournaldetail"
                    lsp0 = "Mjournal"
                    mstr6 = ""
                End If
                If rsp1.State = 1 Then
                    If rsp1.RecordCount > 0 Then rsp1.MoveFirst()
                    Do While rsp1.EOF = False
                        ' A line must be dated on the current day and belong to PC. The other
                        ' lines fetched for the same mno are skipped here.
                        If CDate(rsp1.Fields("mdate").Value) = pdate Then
                            If rsp1.Fields("pcode").Value = PC Then
                                myform.MSHFlexGrid1.Rows = (myform.MSHFlexGrid1.Rows + 1)

                                myform.MSHFlexGrid1.set_TextMatrix(X, 0, Format(pdate, "dd/MM/yyyy"))
                                ' The No. column shows the pass prefix plus mno. Footer lines use
                                ' their own type field as the prefix instead.
                                If r <> 4 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(X, 2, mstr6 & LTrim(rsp1.Fields("mno").Value))
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(X, 2, rsp1.Fields("type").Value & "-" & LTrim(rsp1.Fields("mno").Value))
                                End If

                                ' msstk keeps the trimmed document number for the counter-party
                                ' queries below.
                                msstk = LTrim(rsp1.Fields("mno").Value)

                                ' For a DR line, the counter-party is the first CR line of the
                                ' same mno, ordered by autoinc, with its name joined from party.
                                ' Footer lines use partycode and match the same DR side.
                                If UCase(rsp1.Fields("acctype").Value) = "DR" Then
                                    If r <> 4 Then
                                        If rspname.State = 1 Then rspname.Close()
                                        rspname = Nothing
                                        rspname = New ADODB.Recordset
                                        rspname.Open("select " & mstr5 & ".pcode,party.pname as p2str from  " & mstr5 & " inner join party on " & mstr5 & ".pcode = party.pcode where mno ='" & Replace(LTrim(msstk), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                    Else
                                        If rspname.State = 1 Then rspname.Close()
                                        rspname = Nothing
                                        rspname = New ADODB.Recordset
                                        rspname.Open("select " & mstr5 & ".partycode,party.pname as p2str from  " & mstr5 & " inner join party on " & mstr5 & ".partycode = party.pcode where mno ='" & Replace(LTrim(msstk), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                    End If
                                    myform.MSHFlexGrid1.set_TextMatrix(X, 1, "To " & rspname.Fields("p2str").Value)
                                    myform.MSHFlexGrid1.set_TextMatrix(X, 4, "")
                                    ' The debit amount is rounded to two decimals through Format
                                    ' before being added to drtot and the balance.
                                    drtot = drtot + Format(rsp1.Fields("dramount").Value, "#########0.00")
                                    myform.MSHFlexGrid1.set_TextMatrix(X, 3, Format(rsp1.Fields("dramount").Value, "########0.00"))
                                    pbal1 = pbal1 + Format(rsp1.Fields("dramount").Value, "#########0.00")
                                Else
                                    ' For a CR line, the counter-party comes from the first DR
                                    ' line of the same mno, and the rounded credit amount reduces
                                    ' the balance. A line whose acctype is neither DR nor CR still
                                    ' gets a row, but its amounts are blank and the balance is
                                    ' unchanged.
                                    If UCase(rsp1.Fields("acctype").Value) = "CR" Then
                                        If r <> 4 Then
                                            If rspname.State = 1 Then rspname.Close()
                                            rspname = Nothing
                                            rspname = New ADODB.Recordset
                                            rspname.Open("select " & mstr5 & ".pcode,party.pname as p2str from  " & mstr5 & " inner join party on " & mstr5 & ".pcode = party.pcode where mno ='" & Replace(LTrim(msstk), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                        Else
                                            If rspname.State = 1 Then rspname.Close()
                                            rspname = Nothing
                                            rspname = New ADODB.Recordset
                                            rspname.Open("select " & mstr5 & ".partycode,party.pname as p2str from  " & mstr5 & " inner join party on " & mstr5 & ".partycode = party.pcode where mno ='" & Replace(LTrim(msstk), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                        End If
                                        myform.MSHFlexGrid1.set_TextMatrix(X, 1, "By " & rspname.Fields("p2str").Value)
                                        myform.MSHFlexGrid1.set_TextMatrix(X, 4, Format(rsp1.Fields("cramount").Value, "########0.00"))
                                        crtot = crtot + Format(rsp1.Fields("cramount").Value, "#########0.00")
                                        myform.MSHFlexGrid1.set_TextMatrix(X, 3, "")
                                        pbal1 = pbal1 - Format(rsp1.Fields("cramount").Value, "#########0.00")
                                    End If
                                End If
                                ' The running balance is printed after each entry, using the same
                                ' Dr and Cr rule as the document rows.
                                If pbal1 > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(X, 5, Format(pbal1, "########0.00") & " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(X, 5, Format(pbal1 * (-1), "########0.00") & " Cr.")
                                End If
                                ' For passes other than the footer, the narration comes from the
                                ' header table named in lsp0, matched by mno. When rsp2's mop is
                                ' not "C", cheque-style details are placed in column 8: number,
                                ' date, payee, bank and clearing date.
                                If r <> 4 Then
                                    If rsnar.State = 1 Then rsnar.Close()
                                    rsnar = Nothing
                                    rsnar = New ADODB.Recordset
                                    rsnar.Open("select " & lsp0 & ".* from  " & lsp0 & " where mno='" & Replace(LTrim(rsp1.Fields("mno").Value), "'", "''") & "'", _pmdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                    If rsnar.RecordCount > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(X, 6, rsnar.Fields("narration").Value)
                                        If rsp2.Fields("mop").Value <> "C" Then
                                            myform.MSHFlexGrid1.set_TextMatrix(X, 8, "No. " & LTrim(RTrim(rsnar.Fields("mopno").Value)) & " Dt." & Format(rsnar.Fields("mopdate").Value, "dd/MM/yy") & ", " & LTrim(RTrim(rsnar.Fields("moppay").Value)) & ", " & LTrim(RTrim(rsnar.Fields("mopbank").Value)) & " C. Dt." & Format(rsnar.Fields("cleardate").Value, "dd/MM/yy"))
                                        End If
                                    End If
                                Else
                                    ' Footer lines have no header table, so their own remarks
                                    ' field fills the Narration column.
                                    myform.MSHFlexGrid1.set_TextMatrix(X, 6, rsp1.Fields("remarks").Value)
                                End If
                                X = X + 1
                            End If
                        End If
                        rsp1.MoveNext()
                    Loop
                End If
            Next r
            ' Moving to the next day starts a fresh scan of every source for that date.
            pdate = pdate.AddDays(1)
        End While
        X = X + 2
        myform.MSHFlexGrid1.Rows = (myform.MSHFlexGrid1.Rows + 1)

        ' The total row is the last grid row. The spare row just above it has its first cell
        ' coloured blue as a separator.
        X = myform.MSHFlexGrid1.Rows - 1
        myform.MSHFlexGrid1.Row = X - 1
        myform.MSHFlexGrid1.Col = 0
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Blue
        myform.MSHFlexGrid1.Row = X
        myform.MSHFlexGrid1.Col = 1
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        ' The Credit and Debit totals are the sums of the rounded amounts added in each pass,
        ' shown on a yellow background.
        myform.MSHFlexGrid1.set_TextMatrix(X, 1, "Total : ")
        myform.MSHFlexGrid1.Row = X
        myform.MSHFlexGrid1.Col = 4
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(X, 4, Format(crtot, "########0.00"))
        myform.MSHFlexGrid1.Row = X
        myform.MSHFlexGrid1.Col = 3
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(X, 3, Format(drtot, "########0.00"))
        myform.MSHFlexGrid1.Row = X
        myform.MSHFlexGrid1.Col = 5
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow

        ' The closing balance uses >= 0, so zero prints as Dr. opcl2 receives the unsigned closing
        ' value, which a later call compares with its own opening balance.
        If pbal1 >= 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(X, 5, Format(pbal1, "########0.00") & " Dr.")
            opcl2 = pbal1
        Else
            myform.MSHFlexGrid1.set_TextMatrix(X, 5, Format(pbal1 * (-1), "########0.00") & " Cr.")
            opcl2 = pbal1 * (-1)
        End If

        ' The connection is closed only if it is still open.
        If _pmdb.State = 1 Then _pmdb.Close()

        ' The progress window is closed here whether or not it was shown earlier.
        Wait.Close()
        Exit Sub
errdisplay:
        ' The log entry records the form title and the first 200 characters of the caption along
        ' with the login operator. Memory is then collected.
        PmsUtl.WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), constring, pms.LoginOperator, "", "", "", "", Nothing, 1, 0)
        GC.Collect()
    End Sub

End Module
