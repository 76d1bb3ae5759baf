' Computes an account's balance as it stands at the start of a given date. It adds the opening
' balance to every posting dated from the financial year start up to the day before that date. One
' function reads the account's party row and the company row, taking them from recordsets the
' caller passes or else from the database. It then runs one aggregate query per posting source
' (sales, transfers, purchases, credit and debit notes, and money, voucher, journal, footer and
' mjournal details) and folds the sums into a single debit-minus-credit figure. A few fixed
' account codes switch in whole-ledger totals in place of per-party ones. All queries depend on
' the shared connection G_Con being set up beforehand, and the date literals depend on the date
' text putting a two-digit day, a two-digit month and a four-digit year at positions 1, 4 and 7.
Imports pmsCommonNet4v2.pmspublic
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports pmsCommonNet4v2.pmssetting
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Imports System.Management
Imports MANTRA.MFS100
Imports zxing
Imports PmsRmAppNet4V2
Imports System.Drawing.Printing
Imports pmsCommonNet4v2.textcolor
Imports System.Media

Partial Module Module2

    ''' <summary>
    ''' Returns the balance for party code acc at the opening of cdtt as debit-side totals minus
    ''' credit-side totals, so a positive result means debits exceed credits. showsale and showtout
    ''' switch the sale and transfer-out sums on or off. xMytablep333 and xMytablec11000, when
    ''' supplied, stand in for the party and company tables so repeated calls need not re-query
    ''' them. The result is boxed as Object.
    ''' </summary>
    Public Function ReturnBalance(ByRef acc As Integer, ByRef cdtt As Date, _
         Optional ByRef showsale As Object = 1, Optional ByRef showtout As Object = 1, _
         Optional ByVal xMytablep333 As Recordset = Nothing, Optional ByVal xMytablec11000 As Recordset = Nothing) As Object
        ' With On Error Resume Next a failing statement is skipped and the next one runs. An error
        ' anywhere below therefore never reaches the caller, and the calculation carries on with
        ' whatever the affected variables hold at that point.
        On Error Resume Next
        ' A private connection opened from G_Con's connection string carries most of the queries
        ' and is closed at the end. The two adjustvalue lookups further down go through G_Con
        ' itself.
        Dim mcon As New ADODB.Connection
        Dim constr As String = String.Empty
        constr = G_Con.ConnectionString
        mcon.Open(constr)
        Dim xacctype As Integer
        Dim cdtt2 As Date
        Dim xyearfrom As Date
        Dim query As String = String.Empty
        ' These hold the party-level trade sums: ss2 sales, ss1 transfer-outs, ss3 credit notes,
        ' as1 debit notes and ss4 transfer-ins. Each stays zero unless the account type branch
        ' below fills it.
        Dim as1 As Double, ss1 As Double, ss2 As Double, ss3 As Double, ss4 As Double
        Dim xopbal As Double
        Dim totsale As Double
        Dim tsaleretamt As Double
        Dim ttouttot As Double
        Dim tpurtot As Double
        Dim tptinaccytot As Double
        Dim ttffromot As Double
        Dim tvfromtot As Double
        Dim tpdrtot As Double
        Dim tmfromtot As Double
        Dim tmtotot As Double
        Dim tpurretot As Double
        Dim tsaleactot As Double
        Dim tdebitactot As Double
        Dim tcreditactot As Double
        Dim tftotot As Double
        Dim tmjfromtot As Double
        Dim tmjtotot As Double
        Dim trest As Double
        Dim prs As New Recordset
        Dim rssale As New Recordset
        Dim rstransferout As New Recordset
        Dim rspurchase As New Recordset
        Dim rstransferin As New Recordset
        Dim rscredit As New Recordset
        Dim rsdebit As New Recordset
        Dim rsdebitac As New Recordset
        Dim rsdebitac1 As New Recordset
        Dim rsdebitac2 As New Recordset
        Dim rscreditac As New Recordset
        Dim rscreditac1 As New Recordset
        Dim rscreditac2 As New Recordset
        Dim rsmoneydetail As New Recordset
        Dim rsmoneydetail1 As New Recordset
        Dim rsvoucherdetail As New Recordset
        Dim rsvoucherdetail1 As New Recordset
        Dim rsjournaldetail As New Recordset
        Dim rsjournaldetail1 As New Recordset
        Dim rsfooterdetail As New Recordset
        Dim rsfooterdetail1 As New Recordset
        Dim rsmjournaldetail As New Recordset
        Dim rsmjournaldetail1 As New Recordset
        Dim rscom As New Recordset
        Dim rsprodstockopening As New Recordset
        Dim tballtot1 As Double
        Dim tballtot2 As Double
        Dim tballtot3 As Double
        Dim tballtot4 As Double
        tballtot1 = 0
        tballtot2 = 0
        tballtot3 = 0
        tballtot4 = 0
        trest = 0
        ss2 = 0
        xopbal = 0

        ' When the caller supplies a party recordset, a clone of it is filtered to this code. The
        ' filter then applies only to the clone, and the caller's own recordset keeps its position
        ' and filter. Otherwise the party row is read with a query.
        If Not IsNothing(xMytablep333) Then
            rsprodstockopening = Nothing
            rsprodstockopening = New ADODB.Recordset
            rsprodstockopening = CType(xMytablep333, ADODB.Recordset).Clone(ADODB.LockTypeEnum.adLockUnspecified)
            ' The filter compares pcode numerically with acc, so a code with no party row leaves
            ' the clone empty and the RecordCount check below ends the call.
            rsprodstockopening.Filter = "pcode =" & acc
        Else
            query = "select * from party where pcode=" & acc & " order by pname"
            rsprodstockopening = Nothing
            rsprodstockopening = New ADODB.Recordset
            rsprodstockopening.Open(query, mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        End If

        ' The company recordset is cloned the same way when supplied. A new clone starts on the
        ' first record, and only that row's yearfrom is read, so the first company row decides the
        ' start of the posting window.
        If Not IsNothing(xMytablec11000) Then
            rscom = Nothing
            rscom = New ADODB.Recordset
            rscom = CType(xMytablec11000, ADODB.Recordset).Clone(ADODB.LockTypeEnum.adLockUnspecified)
        Else
            query = "select * from company"
            rscom = Nothing
            rscom = New ADODB.Recordset
            rscom.Open(query, mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        End If

        ' An unknown party code exits here before any return value is set, so the caller receives
        ' Nothing, not 0.
        If rsprodstockopening.RecordCount <= 0 Then
            Exit Function
        End If

        xacctype = rsprodstockopening.Fields("accounttype").Value
        ' Postings are summed only up to cdtt2, the day before cdtt. The result is therefore the
        ' balance brought forward into cdtt and excludes that day's own entries.
        cdtt2 = cdtt.AddDays(-1)

        ' yearfrom is the lower bound of every date range below, so postings before the financial
        ' year start are never counted; the stored opening balance covers them.
        xyearfrom = rscom.Fields("yearfrom").Value

        ' The opening balance is kept as separate debit and credit columns and reduced to one
        ' signed figure, e.g. dropening 1000 and cropening 200 give xopbal 800.
        xopbal = rsprodstockopening.Fields("dropening").Value - rsprodstockopening.Fields("cropening").Value
        ' Code 4 also carries the value of opening stock. Every prodstockopening row adds
        ' (quantity + quantityfree) × purchaserate, e.g. 10 bought plus 2 free at 5.00 adds 60.00.
        If acc = 4 Then
            prs = Nothing
            prs = New ADODB.Recordset
            ' This sum is taken over the whole prodstockopening table with no party or date
            ' filter, and a null result (an empty table) is skipped by the IsNumeric check.
            prs.Open("Select sum((quantity+quantityfree) *purchaserate) As ss2 from prodstockopening ", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If IsNumeric(prs.Fields("ss2").Value) Then
                xopbal = xopbal + Format(prs.Fields("ss2").Value, "#########0.00")
            End If
        End If
        ' If the year starts on or after cdtt there is no posting window, so only the opening
        ' balance (including stock for code 4) is returned.
        If xyearfrom >= cdtt Then trest = xopbal : Return trest

        ' Account types 1 and 2 get party-level trade totals. For every other type, the six sums
        ' ss1–ss4, as1 and tpurtot stay at zero.
        If (rsprodstockopening.Fields("accounttype").Value = 1 Or rsprodstockopening.Fields("accounttype").Value = 2) Then
            ' Sales and transfer-outs are included only when the flag equals exactly 1. Any other
            ' value swaps in a query that can only select a constant 0, which keeps that total out
            ' of the balance.
            If showsale = 1 Then
                rssale = Nothing
                rssale = New ADODB.Recordset
                ' Mid works on the date's text. Positions 4–5, 1–2 and 7–10 are rearranged into
                ' #month-day-year#, the order a #-delimited Access/Jet date literal is read in.
                ' This only holds while the date text is laid out day/month/year with two-digit
                ' day and month. BETWEEN includes both end dates.
                rssale.Open("Select sum(sale.gross) As billtot from sale where invdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# And #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# And pcode = " & LTrim(Str(acc)), mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            Else
                rssale = Nothing
                rssale = New ADODB.Recordset
                rssale.Open("Select 0 As billtot from sale where invno='0' and pcode = " & LTrim(Str(acc)), mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            End If
            If showtout = 1 Then
                rstransferout = Nothing
                rstransferout = New ADODB.Recordset
                ' Only transfers flagged postinginaccount count, here and in the transfer-in,
                ' credit-note and debit-note queries.
                rstransferout.Open("select sum(transferout.gross) as billtot from transferout where invdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(acc)), mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            Else
                rstransferout = Nothing
                rstransferout = New ADODB.Recordset
                rstransferout.Open("select 0 as billtot from transferout where invno='0'  and postinginaccount = true and pcode = " & LTrim(Str(acc)), mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            End If

            ' Each recordset is replaced by a fresh instance before it is opened, because Open
            ' fails on a recordset that is already open.
            rspurchase = Nothing
            rspurchase = New ADODB.Recordset
            rstransferin = Nothing
            rstransferin = New ADODB.Recordset
            rscredit = Nothing
            rscredit = New ADODB.Recordset
            ' rsdebit is not replaced by a new instance here, so it is closed first if open (state
            ' 1 is adStateOpen) before being opened again.
            If rsdebit.State = 1 Then rsdebit.Close()
            ' Party purchases (invamt) and transfer-ins feed the credit side of the final sum.
            ' Credit notes also go on the credit side, and debit notes go on the debit side.
            rspurchase.Open("select sum(purchase.invamt) as purtot from purchase where sdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and pcode = " & LTrim(Str(acc)), mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            rstransferin.Open("select sum(transferin.invamt) as purtot from transferin where sdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(acc)), mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            rscredit.Open("select sum(credit.gross) as purtot from credit where creditdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and pcode = " & LTrim(Str(acc)) & " and postinginaccount = true", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            rsdebit.Open("select sum(debit.gross) as purtot from debit where creditdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(acc)), mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            ' Format rounds each sum to two decimals as text, which converts back to Double on
            ' assignment. A null sum, which SUM gives when no rows match, becomes 0.
            If IsDBNull(rssale.Fields("billtot").Value) Then ss2 = 0 Else ss2 = Format(rssale.Fields("billtot").Value, "#########0.00")
            If IsDBNull(rscredit.Fields("purtot").Value) Then ss3 = 0 Else ss3 = Format(rscredit.Fields("purtot").Value, "#########0.00")
            If IsDBNull(rsdebit.Fields("purtot").Value) Then as1 = 0 Else as1 = Format(rsdebit.Fields("purtot").Value, "#########0.00")
            If IsDBNull(rstransferout.Fields("billtot").Value) Then ss1 = 0 Else ss1 = Format(rstransferout.Fields("billtot").Value, "#########0.00")
            If IsDBNull(rspurchase.Fields("purtot").Value) Then tpurtot = 0 Else tpurtot = Format(rspurchase.Fields("purtot").Value, "#########0.00")
            If IsDBNull(rstransferin.Fields("purtot").Value) Then ss4 = 0 Else ss4 = Format(rstransferin.Fields("purtot").Value, "#########0.00")
        End If
        ' The whole-ledger totals filled by the branches below stay zero unless acc is 2, 6, 7 or
        ' 3, and only one of those branches runs.
        totsale = 0
        tsaleretamt = 0
        ' Code 2 sums every purchase and every posted transfer-in across all parties, with no
        ' pcode filter, and both go on the debit side. Each row counts total + exciseamt + kotamt
        ' − proddis, e.g. 1000 + 50 + 20 − 30 = 1040.
        If acc = 2 Then
            'purchase account
            rsdebitac = Nothing
            rsdebitac = New ADODB.Recordset
            rsdebitac.Open("select sum(purchase.total+purchase.exciseamt+purchase.kotamt-purchase.proddis) as puractot from purchase where sdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If IsDBNull(rsdebitac.Fields("puractot").Value) = False Then totsale = Format(rsdebitac.Fields("puractot").Value, "#########0.00")

            rsdebitac1 = Nothing
            rsdebitac1 = New ADODB.Recordset
            rsdebitac1.Open("select sum(transferin.total+transferin.exciseamt+transferin.kotamt-transferin.proddis) as puractot from transferin where sdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount = true ", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If IsDBNull(rsdebitac1.Fields("puractot").Value) = False Then
                tptinaccytot = Format(rsdebitac1.Fields("puractot").Value, "#########0.00")
            End If
        Else
            ' Code 6 fills tpurretot, which goes on the credit side. It starts from the posted
            ' debit-note amount less lessdiscount, summed across all parties.
            If acc = 6 Then
                'other adjustment
                rsdebitac2 = Nothing
                rsdebitac2 = New ADODB.Recordset
                rsdebitac2.Open("select sum(debit.amount-debit.lessdiscount) as puractot from debit where creditdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount = true ", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If IsDBNull(rsdebitac2.Fields("puractot").Value) = False Then tpurretot = Format(rsdebitac2.Fields("puractot").Value, "#########0.00")

                rsdebitac2 = Nothing
                rsdebitac2 = New ADODB.Recordset
                ' Purchase otheradj is then summed across all purchases in the window. Whenever
                ' that sum is not null it replaces the debit-note figure.
                rsdebitac2.Open("select sum(purchase.otheradj) as puractot from purchase where sdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# ", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If IsDBNull(rsdebitac2.Fields("puractot").Value) = False Then
                    ' The sign is dropped, so the adjustment always counts as a credit, e.g. a sum
                    ' of −150 becomes 150.
                    If rsdebitac2.Fields("puractot").Value > 0 Then
                        tpurretot = Format(rsdebitac2.Fields("puractot").Value, "#########0.00")
                    Else
                        tpurretot = Format(rsdebitac2.Fields("puractot").Value * -1, "#########0.00")
                    End If
                End If
            Else
                ' Code 7 sums posted credit-note amount less lessdiscount across all parties into
                ' tsaleactot, which is added on the debit side.
                If acc = 7 Then
                    rscreditac = Nothing
                    rscreditac = New ADODB.Recordset
                    rscreditac.Open("select sum(credit.amount - credit.lessdiscount) as saleactot from credit where creditdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount = true", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    If IsDBNull(rscreditac.Fields("saleactot").Value) = False Then
                        tsaleactot = Format(rscreditac.Fields("saleactot").Value, "#########0.00")
                    End If
                Else
                    ' Code 3 totals sales and posted transfer-outs across all parties, net of
                    ' prodwisediscount, and both go on the credit side. Unlike the party branch
                    ' above, each is left out only when its flag is exactly 0; any other value
                    ' includes it.
                    If acc = 3 Then
                        'sale accounts
                        If showsale = 0 Then
                            rscreditac1 = Nothing
                            rscreditac1 = New ADODB.Recordset
                            ' The placeholder query keeps the same date range but selects a
                            ' constant 0, so tsaleretamt receives nothing to add.
                            rscreditac1.Open("select 0 as saleactot from sale where invdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        Else
                            rscreditac1 = Nothing
                            rscreditac1 = New ADODB.Recordset
                            rscreditac1.Open("select sum(sale.total-sale.prodwisediscount) as saleactot from sale where invdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        End If
                        If IsDBNull(rscreditac1.Fields("saleactot").Value) = False Then
                            tsaleretamt = Format(rscreditac1.Fields("saleactot").Value, "#########0.00")
                        End If

                        If showtout = 0 Then
                            rscreditac2 = Nothing
                            rscreditac2 = New ADODB.Recordset
                            rscreditac2.Open("select 0 as saleactot from transferout where invdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount = true ", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        Else
                            rscreditac2 = Nothing
                            rscreditac2 = New ADODB.Recordset
                            ' The transfer-out figure goes into ttouttot and is subtracted with
                            ' the other credit-side totals.
                            rscreditac2.Open("select sum(transferout.total-prodwisediscount) as saleactot from transferout where invdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount = true ", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        End If
                        If IsDBNull(rscreditac2.Fields("saleactot").Value) = False Then
                            ttouttot = Format(rscreditac2.Fields("saleactot").Value, "#########0.00")
                        End If
                    End If
                End If
            End If
        End If
        Dim rsadjustvalue As New Recordset
        ' Both exclusion lists start as '0', so the NOT IN clauses below always have at least one
        ' member. This keeps the SQL valid even when no adjustment rows match.
        Dim xfromno1 As Object = "'0'"
        Dim xfromno2 As Object = "'0'"

        'direct transferout acc
        rsadjustvalue = Nothing
        rsadjustvalue = New ADODB.Recordset
        ' Collects the fromno of each adjustvalue row whose tono names a transfer-out not posted
        ' in account. The first SELECT adds a 0 row whenever adjustvalue has any rows, and UNION
        ' drops duplicate values.
        query = "SELECT 0  AS FROMNO FROM ADJUSTVALUE UNION SELECT adjustvalue.fromno FROM adjustvalue LEFT JOIN transferout ON transferout.invno=adjustvalue.tono WHERE transferout.postinginaccount=false and UCASE(adjustvalue.totype)='TRANSFEROUT'"
        rsadjustvalue.Open(query, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' MoveFirst runs only when rows exist. On an empty result EOF is already true and the loop
        ' body never runs.
        If rsadjustvalue.RecordCount > 0 Then rsadjustvalue.MoveFirst()
        ' Each fromno is appended as a quoted item, e.g. rows 0 and 17 turn '0' into '0','0','17'.
        While (rsadjustvalue.EOF = False)
            If xfromno1 = "" Then
                xfromno1 = "'" & rsadjustvalue.Fields("FROMNO").Value & "'"
            Else
                xfromno1 = xfromno1 & ",'" & rsadjustvalue.Fields("FROMNO").Value & "'"
            End If
            rsadjustvalue.MoveNext()
        End While
        'direct transferin acc
        rsadjustvalue = Nothing
        rsadjustvalue = New ADODB.Recordset
        ' Does the same for transfer-ins that are not posted in account. This list goes into
        ' xfromno2 and filters voucher entries, not money entries.
        query = " SELECT 0  AS FROMNO FROM ADJUSTVALUE UNION SELECT adjustvalue.fromno FROM adjustvalue LEFT JOIN TRANSFERIN ON TRANSFERIN.invno=adjustvalue.tono WHERE TRANSFERIN.postinginaccount=false and UCASE(adjustvalue.totype)='TRANSFERIN'"
        rsadjustvalue.Open(query, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If rsadjustvalue.RecordCount > 0 Then rsadjustvalue.MoveFirst()
        While (rsadjustvalue.EOF = False)
            If xfromno2 = "" Then
                xfromno2 = "'" & rsadjustvalue.Fields("FROMNO").Value & "'"
            Else
                xfromno2 = xfromno2 & ",'" & rsadjustvalue.Fields("FROMNO").Value & "'"
            End If
            rsadjustvalue.MoveNext()
        End While

        ' The ten detail recordsets are recreated together, and all of them are opened below
        ' whatever the account type.
        rsmoneydetail = Nothing
        rsmoneydetail = New ADODB.Recordset
        rsmoneydetail1 = Nothing
        rsmoneydetail1 = New ADODB.Recordset
        rsvoucherdetail = Nothing
        rsvoucherdetail = New ADODB.Recordset
        rsvoucherdetail1 = Nothing
        rsvoucherdetail1 = New ADODB.Recordset
        rsjournaldetail = Nothing
        rsjournaldetail = New ADODB.Recordset
        rsjournaldetail1 = Nothing
        rsjournaldetail1 = New ADODB.Recordset
        rsfooterdetail = Nothing
        rsfooterdetail = New ADODB.Recordset
        rsfooterdetail1 = Nothing
        rsfooterdetail1 = New ADODB.Recordset
        rsmjournaldetail = Nothing
        rsmjournaldetail = New ADODB.Recordset
        rsmjournaldetail1 = Nothing
        rsmjournaldetail1 = New ADODB.Recordset
        ' Money detail credit and debit sums for this party. Any money entry whose mno appears in
        ' xfromno1, that is, one linked through adjustvalue to an unposted transfer-out, is
        ' skipped. The date test sits on the joined [money] header, so detail rows without a
        ' header are never counted.
        rsmoneydetail.Open("select sum(moneydetail.cramount) as mfromtot from moneydetail left join [money] on moneydetail.mno = [money].mno where ([money].mdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#) and moneydetail.mno not in(" & xfromno1 & ") and moneydetail.pcode = " & LTrim(Str(acc)), mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        rsmoneydetail1.Open("select sum(moneydetail.dramount) as mtotot from moneydetail left join [money] on moneydetail.mno = [money].mno  where ([money].mdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#)and moneydetail.mno not in(" & xfromno1 & ") and moneydetail.pcode = " & LTrim(Str(acc)), mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' Voucher detail sums are filtered the same way but against xfromno2, the entries linked
        ' to unposted transfer-ins.
        rsvoucherdetail.Open("select sum(voucherdetail.cramount) as vfromtot from voucherdetail left join voucher on voucherdetail.mno = voucher.mno where (voucher.mdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#)AND VOUCHERDETAIL.MNO NOT IN (" & xfromno2 & ") and voucherdetail.pcode = " & LTrim(Str(acc)), mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        rsvoucherdetail1.Open("select sum(voucherdetail.dramount) as vtotot from voucherdetail left join voucher on voucherdetail.mno = voucher.mno where (voucher.mdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#) AND VOUCHERDETAIL.MNO NOT IN (" & xfromno2 & ") and voucherdetail.pcode = " & LTrim(Str(acc)), mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        ' Journal, footer and mjournal details are summed with no exclusion list. footerdetail
        ' carries its own mdate, so it needs no header join.
        rsjournaldetail.Open("select sum(journaldetail.cramount) as vfromtot from journaldetail left join journal on journaldetail.mno = journal.mno where (journal.mdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#) and journaldetail.pcode = " & LTrim(Str(acc)), mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        rsjournaldetail1.Open("select sum(journaldetail.dramount) as vtotot from journaldetail left join journal on journaldetail.mno = journal.mno where (journal.mdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#) and journaldetail.pcode = " & LTrim(Str(acc)), mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        rsfooterdetail.Open("select sum(footerdetail.cramount) as vfromtot from footerdetail where (mdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#) and footerdetail.pcode = " & LTrim(Str(acc)), mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        rsfooterdetail1.Open("select sum(footerdetail.dramount) as vtotot from footerdetail where (mdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#) and footerdetail.pcode = " & LTrim(Str(acc)), mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        rsmjournaldetail.Open("select sum(mjournaldetail.cramount) as vfromtot from mjournaldetail left join mjournal on mjournaldetail.mno = mjournal.mno where (mjournal.mdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#) and mjournaldetail.pcode = " & LTrim(Str(acc)), mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        rsmjournaldetail1.Open("select sum(mjournaldetail.dramount) as vtotot from mjournaldetail left join mjournal on mjournaldetail.mno = mjournal.mno where (mjournal.mdate between #" & Mid(xyearfrom, 4, 2) & "-" & Mid(xyearfrom, 1, 2) & "-" & Mid(xyearfrom, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#) and mjournaldetail.pcode = " & LTrim(Str(acc)), mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        ' Credit amount sums (cramount) go on the credit side and debit amount sums (dramount) on
        ' the debit side. The variable names do not follow that split: tcreditactot holds the
        ' journal debit sum and tdebitactot holds the footer credit sum.
        If IsDBNull(rsmoneydetail.Fields("mfromtot").Value) Then tmfromtot = 0 Else tmfromtot = Format(rsmoneydetail.Fields("mfromtot").Value, "#########0.00")
        If IsDBNull(rsvoucherdetail.Fields("vfromtot").Value) Then tvfromtot = 0 Else tvfromtot = Format(rsvoucherdetail.Fields("vfromtot").Value, "#########0.00")
        If IsDBNull(rsmoneydetail1.Fields("mtotot").Value) Then tmtotot = 0 Else tmtotot = Format(rsmoneydetail1.Fields("mtotot").Value, "#########0.00")
        If IsDBNull(rsvoucherdetail1.Fields("vtotot").Value) Then tpdrtot = 0 Else tpdrtot = Format(rsvoucherdetail1.Fields("vtotot").Value, "#########0.00")
        If IsDBNull(rsjournaldetail.Fields("vfromtot").Value) Then ttffromot = 0 Else ttffromot = Format(rsjournaldetail.Fields("vfromtot").Value, "#########0.00")
        If IsDBNull(rsjournaldetail1.Fields("vtotot").Value) Then tcreditactot = 0 Else tcreditactot = Format(rsjournaldetail1.Fields("vtotot").Value, "#########0.00")
        If IsDBNull(rsfooterdetail.Fields("vfromtot").Value) Then tdebitactot = 0 Else tdebitactot = Format(rsfooterdetail.Fields("vfromtot").Value, "#########0.00")
        If IsDBNull(rsfooterdetail1.Fields("vtotot").Value) Then tftotot = 0 Else tftotot = Format(rsfooterdetail1.Fields("vtotot").Value, "##########0.00")
        If IsDBNull(rsmjournaldetail.Fields("vfromtot").Value) Then tmjfromtot = 0 Else tmjfromtot = Format(rsmjournaldetail.Fields("vfromtot").Value, "#########0.00")
        If IsDBNull(rsmjournaldetail1.Fields("vtotot").Value) Then tmjtotot = 0 Else tmjtotot = Format(rsmjournaldetail1.Fields("vtotot").Value, "##########0.00")
        ' The balance is the debit side minus the credit side. The debit side holds the dramount
        ' sums, party sales and transfer-outs, the opening balance, debit notes, and the code 2
        ' and 7 totals. The credit side holds the cramount sums, party purchases and transfer-ins,
        ' the code 3 transfer-out and sale totals, credit notes, and the code 6 total. E.g.
        ' opening 800, sales 500 and a receipt of 300 give 800 + 500 − 300 = 1000.
        trest = Val(CStr(tmtotot)) + Val(CStr(tpdrtot)) + Val(CStr(tcreditactot)) + Val(CStr(tftotot)) + Val(CStr(tmjtotot)) + Val(CStr(ss2)) + Val(CStr(ss1)) + Val(CStr(xopbal)) + Val(CStr(as1)) + Val(CStr(totsale)) + Val(CStr(tptinaccytot)) + Val(CStr(tsaleactot)) - (Val(CStr(tmfromtot)) + Val(CStr(tvfromtot)) + Val(CStr(ttffromot)) + Val(CStr(tdebitactot)) + Val(CStr(tmjfromtot)) + Val(CStr(tpurtot)) + Val(CStr(ss4)) + Val(CStr(ttouttot)) + Val(CStr(tsaleretamt)) + Val(CStr(ss3)) + Val(CStr(tpurretot)))
        ' Each recordset is closed and released only if it is open. One never opened because its
        ' branch was not taken is left as is.
        If IsNothing(rsmoneydetail) = False Then
            If rsmoneydetail.State = ADODB.ObjectStateEnum.adStateOpen Then rsmoneydetail.Close() : rsmoneydetail = Nothing
        End If
        If IsNothing(rsmoneydetail1) = False Then
            If rsmoneydetail1.State = ADODB.ObjectStateEnum.adStateOpen Then rsmoneydetail1.Close() : rsmoneydetail1 = Nothing
        End If
        If IsNothing(rsvoucherdetail) = False Then
            If rsvoucherdetail.State = ADODB.ObjectStateEnum.adStateOpen Then rsvoucherdetail.Close() : rsvoucherdetail = Nothing
        End If
        If IsNothing(rsvoucherdetail1) = False Then
            If rsvoucherdetail1.State = ADODB.ObjectStateEnum.adStateOpen Then rsvoucherdetail1.Close() : rsvoucherdetail1 = Nothing
        End If
        If IsNothing(rsjournaldetail) = False Then
            If rsjournaldetail.State = ADODB.ObjectStateEnum.adStateOpen Then rsjournaldetail.Close() : rsjournaldetail = Nothing
        End If
        If IsNothing(rsjournaldetail1) = False Then
            If rsjournaldetail1.State = ADODB.ObjectStateEnum.adStateOpen Then rsjournaldetail1.Close() : rsjournaldetail1 = Nothing
        End If
        If IsNothing(rsfooterdetail) = False Then
            If rsfooterdetail.State = ADODB.ObjectStateEnum.adStateOpen Then rsfooterdetail.Close() : rsfooterdetail = Nothing
        End If
        If IsNothing(rsfooterdetail1) = False Then
            If rsfooterdetail1.State = ADODB.ObjectStateEnum.adStateOpen Then rsfooterdetail1.Close() : rsfooterdetail1 = Nothing
        End If
        If IsNothing(rsmjournaldetail) = False Then
            If rsmjournaldetail.State = ADODB.ObjectStateEnum.adStateOpen Then rsmjournaldetail.Close() : rsmjournaldetail = Nothing
        End If
        If IsNothing(rsmjournaldetail1) = False Then
            If rsmjournaldetail1.State = ADODB.ObjectStateEnum.adStateOpen Then rsmjournaldetail1.Close() : rsmjournaldetail1 = Nothing
        End If
        ' These are the account-code recordsets, opened in at most one of the branches above, so
        ' most of these checks find them closed.
        If IsNothing(rscreditac2) = False Then
            If rscreditac2.State = ADODB.ObjectStateEnum.adStateOpen Then rscreditac2.Close() : rscreditac2 = Nothing
        End If
        If IsNothing(rscreditac1) = False Then
            If rscreditac1.State = ADODB.ObjectStateEnum.adStateOpen Then rscreditac1.Close() : rscreditac1 = Nothing
        End If
        If IsNothing(rscreditac) = False Then
            If rscreditac.State = ADODB.ObjectStateEnum.adStateOpen Then rscreditac.Close() : rscreditac = Nothing
        End If
        If IsNothing(rsdebitac2) = False Then
            If rsdebitac2.State = ADODB.ObjectStateEnum.adStateOpen Then rsdebitac2.Close() : rsdebitac2 = Nothing
        End If
        If IsNothing(rsdebitac1) = False Then
            If rsdebitac1.State = ADODB.ObjectStateEnum.adStateOpen Then rsdebitac1.Close() : rsdebitac1 = Nothing
        End If
        If IsNothing(rsdebitac) = False Then
            If rsdebitac.State = ADODB.ObjectStateEnum.adStateOpen Then rsdebitac.Close() : rsdebitac = Nothing
        End If
        If IsNothing(rspurchase) = False Then
            If rspurchase.State = ADODB.ObjectStateEnum.adStateOpen Then rspurchase.Close() : rspurchase = Nothing
        End If
        If IsNothing(rstransferin) = False Then
            If rstransferin.State = ADODB.ObjectStateEnum.adStateOpen Then rstransferin.Close() : rstransferin = Nothing
        End If
        If IsNothing(rscredit) = False Then
            If rscredit.State = ADODB.ObjectStateEnum.adStateOpen Then rscredit.Close() : rscredit = Nothing
        End If
        If IsNothing(rsdebit) = False Then
            If rsdebit.State = ADODB.ObjectStateEnum.adStateOpen Then rsdebit.Close() : rsdebit = Nothing
        End If
        If IsNothing(rstransferout) = False Then
            If rstransferout.State = ADODB.ObjectStateEnum.adStateOpen Then rstransferout.Close() : rstransferout = Nothing
        End If
        If IsNothing(rssale) = False Then
            If rssale.State = ADODB.ObjectStateEnum.adStateOpen Then rssale.Close() : rssale = Nothing
        End If
        If IsNothing(prs) = False Then
            If prs.State = ADODB.ObjectStateEnum.adStateOpen Then prs.Close() : prs = Nothing
        End If
        ' rscom and rsprodstockopening may be clones of the caller's recordsets. Closing a clone
        ' affects only the clone, not the recordset the caller passed in.
        If IsNothing(rscom) = False Then
            If rscom.State = ADODB.ObjectStateEnum.adStateOpen Then rscom.Close() : rscom = Nothing
        End If
        If IsNothing(rsprodstockopening) = False Then
            If rsprodstockopening.State = ADODB.ObjectStateEnum.adStateOpen Then rsprodstockopening.Close() : rsprodstockopening = Nothing
        End If
        ' The private connection is released whether or not it is still open, so it is never left
        ' open past the call.
        If IsNothing(mcon) = False Then
            If mcon.State = ADODB.ObjectStateEnum.adStateOpen Then mcon.Close() : mcon = Nothing Else mcon = Nothing
        End If
        ' trest is a Double returned through the Object result type, so callers comparing it with
        ' numbers rely on late-bound conversion.
        Return trest

    End Function
End Module
