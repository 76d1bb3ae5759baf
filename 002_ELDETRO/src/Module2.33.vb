' Computes an account's balance just before a given date. It starts from the stored opening
' balance, adds every debit-side total and subtracts every credit-side total drawn from the sale,
' purchase, transfer, note, money, voucher, journal and footer tables. MRV_ReturnBalance opens its
' own ADODB connection from the passed string and reads the party and company rows, or filters
' clones of recordsets the caller already holds. It then runs one aggregate query per ledger
' source over the span from the financial year start to the day before the cut-off. Some account
' codes also pull all-party totals. Money and voucher lines tied to adjustments of unposted
' transfers are excluded using lists built from the adjustvalue table.
Imports System.Security.Cryptography.X509Certificates
Imports System.Runtime.InteropServices
Imports PmsGstValidationDll
Imports System.Reflection
Imports Newtonsoft.Json
Imports System.Data.OleDb
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Management
Imports System.Security.Cryptography
Imports pmsCommon
Imports System.Data.SqlClient
Imports System.Runtime.Versioning
Imports System.Windows.Forms.DataVisualization.Charting
Imports pmsClosing
Imports System.Windows.Forms
Imports SPTabl
Imports System.Web.Mail
Imports PmsManagementReportNet4v3
Imports System.ServiceProcess
Imports Datenr
Imports System.Web
Imports System.Web.Script.Serialization
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports zxing.common.reedsolomon
Imports PmsGuidSourceNet4V2.GuidCreater

Partial Module Module2
    ''' <summary>
    ''' Returns the balance for party code acc as an Object holding a Double, with debit positive
    ''' and credit negative, counting transactions up to but not including cdtt. The showsale and
    ''' showtout values must equal 1 for sales and transfer-outs to count. The two optional
    ''' recordsets let a caller that loops over many parties reuse cached party and company tables
    ''' instead of querying them each time.
    ''' </summary>
    Public Function MRV_ReturnBalance(ByVal constring As String, ByRef acc As Integer, ByRef cdtt As Date, Optional ByRef showsale As Object = 1, Optional ByRef showtout As Object = 1, Optional xMytablep333 As ADODB.Recordset = Nothing, Optional xMytablec11000 As ADODB.Recordset = Nothing)

        ' Errors do not stop the function: a failing statement is skipped and the totals keep the
        ' 0 they were given below, so the caller still gets a number rather than an exception.
        On Error Resume Next
        Dim xcon As New ADODB.Connection
        xcon.Open(constring)
        Dim actype As Integer
        Dim x As String
        Dim xpurconcernp As Double, xpissueconcern As Double, xsalconcernp As Double, xprissueconcern As Double, xcramount As Double, xdramount As Double, xpurconcernt As Double, xcropening As Double
        xpurconcernp = 0
        xcramount = 0
        xdramount = 0
        xcropening = 0
        xpissueconcern = 0
        Dim ymrrs2 As New ADODB.Recordset, ymrrs3 As New ADODB.Recordset, ymrrse As New ADODB.Recordset, ymrrsf As New ADODB.Recordset, ymrrsg1 As New ADODB.Recordset, ymrrsg As New ADODB.Recordset, ymrrsi As New ADODB.Recordset, ymrrsj As New ADODB.Recordset, ymrrsj1 As New ADODB.Recordset, ymrrsk As New ADODB.Recordset, ymrrso As New ADODB.Recordset
        Dim ymrrso1 As New ADODB.Recordset
        Dim ymrrsp As New ADODB.Recordset
        Dim ymrrsx As New ADODB.Recordset, ymrrsz As New ADODB.Recordset, ymrrs111 As New ADODB.Recordset, ymrrs211 As New ADODB.Recordset, ymrrs311 As New ADODB.Recordset, ymrrse11 As New ADODB.Recordset, ymrrsf11 As New ADODB.Recordset
        Dim ymrrsv As New ADODB.Recordset, ymrrsw As New ADODB.Recordset, ymrrsx1 As New ADODB.Recordset, ymrrsy2 As New ADODB.Recordset, ymrrsz1 As New ADODB.Recordset

        Dim xpurcon As Double
        Dim xsalcon As Double
        Dim xprevamt As Double, xpissue As Double, Xsalconc As Double
        Dim xtransinamt As Double, xotheradj As Double, xsaleac As Double, xtoutac As Double

        xprevamt = 0
        xpurconcernt = 0
        xpissue = 0
        Xsalconc = 0

        xpurconcernp = 0
        xpissueconcern = 0
        xsalconcernp = 0
        xprissueconcern = 0
        xpurcon = 0
        xsalcon = 0
        ' The clone shares the cached party data, but it has its own filter and cursor, so
        ' narrowing it to this pcode leaves the caller's recordset position alone.
        If Not IsNothing(xMytablep333) Then
            ymrrsv = Nothing
            ymrrsv = New ADODB.Recordset
            ymrrsv = xMytablep333.Clone(ADODB.LockTypeEnum.adLockUnspecified)
            ymrrsv.Filter = "pcode =" & acc
        Else
            x = "select * from party where pcode=" & acc & " order by pname"
            ymrrsv = Nothing
            ymrrsv = New ADODB.Recordset
            ymrrsv.Open(x, xcon, 3)
        End If
        ' The company clone is not filtered, so yearfrom is read from whichever row is current,
        ' normally the first.
        If Not IsNothing(xMytablec11000) Then
            ymrrsw = Nothing
            ymrrsw = New ADODB.Recordset
            ymrrsw = xMytablec11000.Clone(ADODB.LockTypeEnum.adLockUnspecified)
        Else
            x = "select * from company"
            ymrrsw = Nothing
            ymrrsw = New ADODB.Recordset
            ymrrsw.Open(x, xcon, 3)
        End If
        ' An unknown party code exits before the function value is ever assigned, so the caller
        ' receives Nothing rather than 0.
        If ymrrsv.RecordCount <= 0 Then
            Exit Function
        End If
        actype = ymrrsv.Fields("accounttype").Value
        Dim bt As Date
        Dim dtx As Date
        ' bt is the first day summed (the financial year start) and dtx is the last, so cdtt
        ' itself is excluded and the result is the balance at the opening of that day.
        bt = ymrrsw.Fields("yearfrom").Value
        dtx = cdtt.AddDays(-1)
        xcropening = 0
        ' The opening balance is stored as two columns and combined as debit minus credit, e.g.
        ' dropening 500 and cropening 200 give 300, a debit opening.
        xcropening = ymrrsv.Fields("dropening").Value - ymrrsv.Fields("cropening").Value

        ' For account code 4 the value of opening stock is added, counting free units at the
        ' purchase rate: 10 bought plus 2 free at 5.00 adds 60.00.
        If acc = 4 Then

            ymrrs2 = Nothing
            ymrrs2 = New ADODB.Recordset
            ymrrs2.Open("Select sum((quantity+quantityfree) *purchaserate) As ss2 from prodstockopening ", xcon, 3)
            If IsNumeric(ymrrs2.Fields("ss2").Value) Then
                xcropening = xcropening + Format(ymrrs2.Fields("ss2").Value, "#########0.00")
            End If
        End If


        ' When the cut-off falls on or before the year start, the summing range would be empty, so
        ' only the opening balance is returned.
        If bt >= cdtt Then
            xcramount = xcropening
            MRV_ReturnBalance = xcramount
            Exit Function
        End If
        ' Party-level trading totals are gathered only for account types 1 and 2. Other parties
        ' rely on the ledger sums further down.
        If (ymrrsv.Fields("accounttype").Value = 1 Or ymrrsv.Fields("accounttype").Value = 2) Then
            If showsale = 1 Then
                ymrrs3 = Nothing
                ymrrs3 = New ADODB.Recordset
                ' Each date literal is built by slicing the date's string form. When it renders as
                ' dd/mm/yyyy, characters 4-5 give the month, 1-2 the day and 7-10 the year,
                ' producing mm-dd-yyyy inside # delimiters, which the Jet/Access SQL dialect reads
                ' month first. Every later query repeats this, so it depends on that short-date
                ' layout.
                ymrrs3.Open("Select sum(sale.gross) As billtot from sale where invdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# And #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "# And pcode = " & Trim(Str(acc)), xcon, 3)
            Else
                ymrrs3 = Nothing
                ymrrs3 = New ADODB.Recordset
                ' With sales switched off, this query yields no rows or a literal 0, so sales add
                ' nothing to the balance.
                ymrrs3.Open("Select 0 As billtot from sale where invno='0' and pcode = " & Trim(Str(acc)), xcon, 3)
            End If
            If showtout = 1 Then
                ymrrse = Nothing
                ymrrse = New ADODB.Recordset
                ' Only transfer-outs flagged postinginaccount = true count toward the party's
                ' balance.
                ymrrse.Open("select sum(transferout.gross) as billtot from transferout where invdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "# and postinginaccount = true and pcode = " & Trim(Str(acc)), xcon, 3)
            Else
                ymrrse = Nothing
                ymrrse = New ADODB.Recordset
                ymrrse.Open("select 0 as billtot from transferout where invno='0'  and postinginaccount = true and pcode = " & Trim(Str(acc)), xcon, 3)
            End If
            ymrrsf = Nothing
            ymrrsf = New ADODB.Recordset
            ymrrsg1 = Nothing
            ymrrsg1 = New ADODB.Recordset
            ymrrsg = Nothing
            ymrrsg = New ADODB.Recordset
            If ymrrsi.State = 1 Then ymrrsi.Close()
            ' These four queries total the party's purchases, posted transfers-in, posted credit
            ' notes and posted debit notes. Debit notes are added in the final sum and the other
            ' three are subtracted.
            ymrrsf.Open("select sum(purchase.invamt) as purtot from purchase where sdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "# and pcode = " & Trim(Str(acc)), xcon, 3)
            ymrrsg1.Open("select sum(transferin.invamt) as purtot from transferin where sdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "# and postinginaccount = true and pcode = " & Trim(Str(acc)), xcon, 3)
            ymrrsg.Open("select sum(credit.gross) as purtot from credit where creditdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "# and pcode = " & Trim(Str(acc)) & " and postinginaccount = true", xcon, 3)
            ymrrsi.Open("select sum(debit.gross) as purtot from debit where creditdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "# and postinginaccount = true and pcode = " & Trim(Str(acc)), xcon, 3)
            ' SUM over no matching rows returns Null, which maps to 0. Otherwise Format rounds to
            ' two decimals and the string converts back to Double, e.g. 1234.567 becomes 1234.57.
            If IsDBNull(ymrrs3.Fields("billtot").Value) Then xpurconcernt = 0 Else xpurconcernt = Format(ymrrs3.Fields("billtot").Value, "#########0.00")
            If IsDBNull(ymrrsg.Fields("purtot").Value) Then Xsalconc = 0 Else Xsalconc = Format(ymrrsg.Fields("purtot").Value, "#########0.00")
            If IsDBNull(ymrrsi.Fields("purtot").Value) Then xpissueconcern = 0 Else xpissueconcern = Format(ymrrsi.Fields("purtot").Value, "#########0.00")

            If IsDBNull(ymrrse.Fields("billtot").Value) Then xpurconcernp = 0 Else xpurconcernp = Format(ymrrse.Fields("billtot").Value, "#########0.00")
            If IsDBNull(ymrrsf.Fields("purtot").Value) Then xprevamt = 0 Else xprevamt = Format(ymrrsf.Fields("purtot").Value, "#########0.00")
            If IsDBNull(ymrrsg1.Fields("purtot").Value) Then xpissue = 0 Else xpissue = Format(ymrrsg1.Fields("purtot").Value, "#########0.00")


        End If
        ' Reset so the account-code branches below start from zero even though xpurcon was already
        ' cleared above.
        xpurcon = 0
        xsaleac = 0
        ' Account code 2 adds the all-party purchase value, counted as total plus excise and kot
        ' amounts less product discount, plus the same value for posted transfers-in. The purchase
        ' query has no posting flag, while the transfer-in query does.
        If acc = 2 Then
            ymrrsj = Nothing
            ymrrsj = New ADODB.Recordset
            ymrrsj.Open("select sum(purchase.total+purchase.exciseamt+purchase.kotamt-purchase.proddis) as puractot from purchase where sdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "#", xcon, 3)
            If Not IsDBNull(ymrrsj.Fields("puractot").Value) Then xpurcon = Format(ymrrsj.Fields("puractot").Value, "#########0.00")
            ymrrsj1 = Nothing
            ymrrsj1 = New ADODB.Recordset
            ymrrsj1.Open("select sum(transferin.total+transferin.exciseamt+transferin.kotamt-transferin.proddis) as puractot from transferin where sdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "# and postinginaccount = true ", xcon, 3)
            If Not IsDBNull(ymrrsj1.Fields("puractot").Value) Then xtransinamt = Format(ymrrsj1.Fields("puractot").Value, "#########0.00")
        End If
        ' Account code 6 first takes the posted debit-note amount net of discount. The all-party
        ' purchase otheradj sum then replaces it whenever that sum is not Null, and the result is
        ' subtracted in the final sum.
        If acc = 6 Then
            ymrrsk = Nothing
            ymrrsk = New ADODB.Recordset
            ymrrsk.Open("select sum(debit.amount-debit.lessdiscount) as puractot from debit where creditdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "# and postinginaccount = true ", xcon, 3)
            If Not IsDBNull(ymrrsk.Fields("puractot").Value) Then xotheradj = Format(ymrrsk.Fields("puractot").Value, "#########0.00")

            ymrrsk = Nothing
            ymrrsk = New ADODB.Recordset
            ymrrsk.Open("select sum(purchase.otheradj) as puractot from purchase where sdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "# ", xcon, 3)
            If Not IsDBNull(ymrrsk.Fields("puractot").Value) Then
                ' Only the magnitude is kept, so a sum of -150.5 becomes 150.50 and 0 passes
                ' through the Else branch as 0.
                If ymrrsk.Fields("puractot").Value > 0 Then
                    xotheradj = Format(ymrrsk.Fields("puractot").Value, "#########0.00")
                Else
                    xotheradj = Format(ymrrsk.Fields("puractot").Value * (-1), "#########0.00")
                End If
            End If


        End If

        ' Account code 7 adds the posted credit-note amount net of discount across all parties.
        If acc = 7 Then
            ymrrsy2 = Nothing
            ymrrsy2 = New ADODB.Recordset
            ymrrsy2.Open("select sum(credit.amount - credit.lessdiscount) as saleactot from credit where creditdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "# and postinginaccount = true", xcon, 3)
            If Not IsDBNull(ymrrsy2.Fields("saleactot").Value) Then
                xsalcon = Format(ymrrsy2.Fields("saleactot").Value, "#########0.00")
            End If

        End If

        ' Account code 3 subtracts all-party sales and posted transfer-outs, each as total less
        ' product-wise discount. A show flag of 0 swaps in a query whose only values are 0.
        If acc = 3 Then

            If showsale = 0 Then
                ymrrsz1 = Nothing
                ymrrsz1 = New ADODB.Recordset
                ymrrsz1.Open("select 0 as saleactot from sale where invdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "#", xcon, 3)
            Else
                ymrrsz1 = Nothing
                ymrrsz1 = New ADODB.Recordset
                ymrrsz1.Open("select sum(sale.total-sale.prodwisediscount) as saleactot from sale where invdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "#", xcon, 3)
            End If
            If Not IsDBNull(ymrrsz1.Fields("saleactot").Value) Then xsaleac = Format(ymrrsz1.Fields("saleactot").Value, "#########0.00")

            If showtout = 0 Then
                ymrrsx1 = Nothing
                ymrrsx1 = New ADODB.Recordset
                ymrrsx1.Open("select 0 as saleactot from transferout where invdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "# and postinginaccount = true ", xcon, 3)
            Else
                ymrrsx1 = Nothing
                ymrrsx1 = New ADODB.Recordset
                ymrrsx1.Open("select sum(transferout.total-prodwisediscount) as saleactot from transferout where invdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "# and postinginaccount = true ", xcon, 3)
            End If
            If Not IsDBNull(ymrrsx1.Fields("saleactot").Value) Then xtoutac = Format(ymrrsx1.Fields("saleactot").Value, "#########0.00")
        End If

        Dim xMytable2 As New ADODB.Recordset
        ' Both lists are seeded with '0' so the NOT IN clauses below always have at least one
        ' item, even when the adjustment queries return nothing.
        Dim ustr As String = "'0'"
        Dim xstr As String = "'0'"

        xMytable2 = Nothing
        xMytable2 = New ADODB.Recordset
        ' Collects the source numbers of adjustments whose target is a transfer-out not posted to
        ' accounts. The WHERE on transferout.postinginaccount keeps only rows with a matching
        ' unposted transfer-out, and the UNION adds one 0 row when adjustvalue has any rows.
        x = "SELECT 0  AS FROMNO FROM ADJUSTVALUE UNION SELECT adjustvalue.fromno FROM adjustvalue LEFT JOIN transferout ON transferout.invno=adjustvalue.tono WHERE transferout.postinginaccount=false and UCASE(adjustvalue.totype)='TRANSFEROUT'"
        ' This query runs on the shared pms.G_Con connection rather than xcon, so that connection
        ' must already be open when this function is called.
        xMytable2.Open(x, pms.G_Con, 3)
        If xMytable2.RecordCount > 0 Then xMytable2.MoveFirst()
        Do While xMytable2.EOF = False
            If ustr = "" Then
                ustr = "'" & Replace(xMytable2.Fields("FROMNO").Value & "", "'", "''") & "'"
            Else
                ' Quotes inside a number are doubled for the SQL literal, so a source number B'2
                ' is appended as 'B''2', giving a list such as '0','0','A1','B''2'.
                ustr = ustr & ",'" & Replace(xMytable2.Fields("FROMNO").Value & "", "'", "''") & "'"
            End If
            xMytable2.MoveNext()
        Loop

        xMytable2 = Nothing
        xMytable2 = New ADODB.Recordset
        ' Same collection for adjustments whose target is an unposted transfer-in. This list
        ' filters vouchers, while ustr filters money entries.
        x = " SELECT 0  AS FROMNO FROM ADJUSTVALUE UNION SELECT adjustvalue.fromno FROM adjustvalue LEFT JOIN TRANSFERIN ON TRANSFERIN.invno=adjustvalue.tono WHERE TRANSFERIN.postinginaccount=false and UCASE(adjustvalue.totype)='TRANSFERIN'"
        xMytable2.Open(x, pms.G_Con, 3)
        If xMytable2.RecordCount > 0 Then xMytable2.MoveFirst()
        Do While xMytable2.EOF = False
            If xstr = "" Then
                xstr = "'" & Replace(xMytable2.Fields("FROMNO").Value & "", "'", "''") & "'"
            Else
                xstr = xstr & ",'" & Replace(xMytable2.Fields("FROMNO").Value & "", "'", "''") & "'"
            End If
            xMytable2.MoveNext()
        Loop


        ymrrso = Nothing
        ymrrso = New ADODB.Recordset
        ymrrso1 = Nothing
        ymrrso1 = New ADODB.Recordset
        ymrrsp = Nothing
        ymrrsp = New ADODB.Recordset

        ymrrsx = Nothing
        ymrrsx = New ADODB.Recordset
        ymrrsz = Nothing
        ymrrsz = New ADODB.Recordset

        ymrrs111 = Nothing
        ymrrs111 = New ADODB.Recordset
        ymrrs211 = Nothing
        ymrrs211 = New ADODB.Recordset
        ymrrs311 = Nothing
        ymrrs311 = New ADODB.Recordset
        ymrrse11 = Nothing
        ymrrse11 = New ADODB.Recordset

        ymrrsf11 = Nothing
        ymrrsf11 = New ADODB.Recordset


        ' Money detail lines whose mno is an adjustment source for an unposted transfer-out are
        ' left out of both the credit and debit totals.
        ymrrso.Open("select sum(moneydetail.cramount) as mfromtot from moneydetail left join [money] on moneydetail.mno = [money].mno where ([money].mdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "#) and moneydetail.mno not in(" & ustr & ") and moneydetail.pcode = " & LTrim(Str(acc)), xcon, 3)
        ymrrso1.Open("select sum(moneydetail.dramount) as mtotot from moneydetail left join [money] on moneydetail.mno = [money].mno  where ([money].mdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "#)and moneydetail.mno not in(" & ustr & ") and moneydetail.pcode = " & LTrim(Str(acc)), xcon, 3)
        ' Voucher detail totals exclude the transfer-in adjustment sources collected in xstr.
        ymrrsp.Open("select sum(voucherdetail.cramount) as vfromtot from voucherdetail left join voucher on voucherdetail.mno = voucher.mno where (voucher.mdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "#)AND VOUCHERDETAIL.MNO NOT IN (" & xstr & ") and voucherdetail.pcode = " & LTrim(Str(acc)), xcon, 3)


        ymrrsx.Open("select sum(voucherdetail.dramount) as vtotot from voucherdetail left join voucher on voucherdetail.mno = voucher.mno where (voucher.mdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "#) AND VOUCHERDETAIL.MNO NOT IN (" & xstr & ") and voucherdetail.pcode = " & LTrim(Str(acc)), xcon, 3)

        ' Journal, footer and mjournal totals apply no adjustment exclusion and no posting flag,
        ' only the date range and pcode.
        ymrrs111.Open("select sum(journaldetail.cramount) as vfromtot from journaldetail left join journal on journaldetail.mno = journal.mno where (journal.mdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "#) and journaldetail.pcode = " & LTrim(Str(acc)), xcon, 3)
        ymrrsz.Open("select sum(journaldetail.dramount) as vtotot from journaldetail left join journal on journaldetail.mno = journal.mno where (journal.mdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "#) and journaldetail.pcode = " & LTrim(Str(acc)), xcon, 3)

        ' footerdetail carries its own mdate, so no header table is joined here, unlike the other
        ' detail tables.
        ymrrs211.Open("select sum(footerdetail.cramount) as vfromtot from footerdetail where (mdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "#) and footerdetail.pcode = " & LTrim(Str(acc)), xcon, 3)
        ymrrsf11.Open("select sum(footerdetail.dramount) as vtotot from footerdetail where (mdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "#) and footerdetail.pcode = " & LTrim(Str(acc)), xcon, 3)

        ymrrs311.Open("select sum(mjournaldetail.cramount) as vfromtot from mjournaldetail left join mjournal on mjournaldetail.mno = mjournal.mno where (mjournal.mdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "#) and mjournaldetail.pcode = " & LTrim(Str(acc)), xcon, 3)
        ymrrse11.Open("select sum(mjournaldetail.dramount) as vtotot from mjournaldetail left join mjournal on mjournaldetail.mno = mjournal.mno where (mjournal.mdate between #" & Mid(bt, 4, 2) & "-" & Mid(bt, 1, 2) & "-" & Mid(bt, 7, 4) & "# and #" & Mid(dtx, 4, 2) & "-" & Mid(dtx, 1, 2) & "-" & Mid(dtx, 7, 4) & "#) and mjournaldetail.pcode = " & LTrim(Str(acc)), xcon, 3)

        Dim mfromtot As Double, mtotot As Double, vfromtot14 As Double, vtotot14 As Double, mfromtot11 As Double, mtotot11 As Double, mfromtot111 As Double, mtotot111 As Double, mfromtot112 As Double, mtotot112 As Double

        ' The variable names do not follow the columns. Credit totals land in vfromtot14,
        ' vtotot14, mtotot11, mtotot111 and mtotot112, and debit totals in mfromtot, mtotot,
        ' mfromtot11, mfromtot111 and mfromtot112. The signs in the final sum depend on this
        ' pairing.
        If IsDBNull(ymrrso.Fields("mfromtot").Value) Then
            vfromtot14 = 0
        Else
            vfromtot14 = Format(ymrrso.Fields("mfromtot").Value, "#########0.00")
        End If

        If IsDBNull(ymrrsp.Fields("vfromtot").Value) Then
            vtotot14 = 0
        Else
            vtotot14 = Format(ymrrsp.Fields("vfromtot").Value, "#########0.00")
        End If

        If IsDBNull(ymrrso1.Fields("mtotot").Value) Then
            mfromtot = 0
        Else
            mfromtot = Format(ymrrso1.Fields("mtotot").Value, "#########0.00")
        End If

        If IsDBNull(ymrrsx.Fields("vtotot").Value) Then
            mtotot = 0
        Else
            mtotot = Format(ymrrsx.Fields("vtotot").Value, "#########0.00")
        End If

        If IsDBNull(ymrrs111.Fields("vfromtot").Value) Then
            mtotot11 = 0
        Else
            mtotot11 = Format(ymrrs111.Fields("vfromtot").Value, "#########0.00")
        End If

        If IsDBNull(ymrrsz.Fields("vtotot").Value) Then
            mfromtot11 = 0
        Else
            mfromtot11 = Format(ymrrsz.Fields("vtotot").Value, "#########0.00")
        End If

        If IsDBNull(ymrrs211.Fields("vfromtot").Value) Then
            mtotot111 = 0
        Else
            mtotot111 = Format(ymrrs211.Fields("vfromtot").Value, "#########0.00")
        End If

        If IsDBNull(ymrrsf11.Fields("vtotot").Value) Then
            mfromtot111 = 0
        Else
            mfromtot111 = Format(ymrrsf11.Fields("vtotot").Value, "##########0.00")
        End If

        If IsDBNull(ymrrs311.Fields("vfromtot").Value) Then
            mtotot112 = 0
        Else
            mtotot112 = Format(ymrrs311.Fields("vfromtot").Value, "#########0.00")
        End If

        If IsDBNull(ymrrse11.Fields("vtotot").Value) Then
            mfromtot112 = 0
        Else
            mfromtot112 = Format(ymrrse11.Fields("vtotot").Value, "##########0.00")
        End If
        ' Debit-side items are added and credit-side items subtracted. For example, an opening of
        ' 300 with money debits 1000, money credits 400 and, for a type 1 party, sale gross 200
        ' gives 300 + 1000 + 200 - 400 = 1100, a debit balance.
        xcramount = Val(mfromtot) + Val(mtotot) + Val(mfromtot11) + Val(mfromtot111) + Val(mfromtot112) + Val(xpurconcernt) + Val(xpurconcernp) + Val(xcropening) + Val(xpissueconcern) + Val(xpurcon) + Val(xtransinamt) + Val(xsalcon) - (Val(vfromtot14) + Val(vtotot14) + Val(mtotot11) + Val(mtotot111) + Val(mtotot112) + Val(xprevamt) + Val(xpissue) + Val(xtoutac) + Val(xsaleac) + Val(Xsalconc) + Val(xotheradj))

        ' Each recordset is closed only if it was actually opened; ones created but skipped by a
        ' branch are left as they are.
        If IsNothing(ymrrso) = False Then
            If ymrrso.State = 1 Then
                ymrrso.Close()
                ymrrso = Nothing
            End If
        End If
        If IsNothing(ymrrso1) = False Then
            If ymrrso1.State = 1 Then
                ymrrso1.Close()
                ymrrso1 = Nothing
            End If
        End If
        If IsNothing(ymrrsp) = False Then
            If ymrrsp.State = 1 Then
                ymrrsp.Close()
                ymrrsp = Nothing
            End If
        End If
        If IsNothing(ymrrsx) = False Then
            If ymrrsx.State = 1 Then
                ymrrsx.Close()
                ymrrsx = Nothing
            End If
        End If

        If IsNothing(ymrrs111) = False Then
            If ymrrs111.State = 1 Then
                ymrrs111.Close()
                ymrrs111 = Nothing
            End If
        End If
        If IsNothing(ymrrsz) = False Then
            If ymrrsz.State = 1 Then
                ymrrsz.Close()
                ymrrsz = Nothing
            End If
        End If
        If IsNothing(ymrrs211) = False Then
            If ymrrs211.State = 1 Then
                ymrrs211.Close()
                ymrrs211 = Nothing
            End If
        End If

        If IsNothing(ymrrsf11) = False Then
            If ymrrsf11.State = 1 Then
                ymrrsf11.Close()
                ymrrsf11 = Nothing
            End If
        End If
        If IsNothing(ymrrs311) = False Then
            If ymrrs311.State = 1 Then
                ymrrs311.Close()
                ymrrs311 = Nothing
            End If
        End If
        If IsNothing(ymrrse11) = False Then
            If ymrrse11.State = 1 Then
                ymrrse11.Close()
                ymrrse11 = Nothing
            End If
        End If
        If IsNothing(ymrrsx1) = False Then
            If ymrrsx1.State = 1 Then
                ymrrsx1.Close()
                ymrrsx1 = Nothing
            End If
        End If
        If IsNothing(ymrrsz1) = False Then
            If ymrrsz1.State = 1 Then
                ymrrsz1.Close()
                ymrrsz1 = Nothing
            End If
        End If
        If IsNothing(ymrrsy2) = False Then
            If ymrrsy2.State = 1 Then
                ymrrsy2.Close()
                ymrrsy2 = Nothing
            End If
        End If
        If IsNothing(ymrrsk) = False Then
            If ymrrsk.State = 1 Then
                ymrrsk.Close()
                ymrrsk = Nothing
            End If
        End If
        If IsNothing(ymrrsj1) = False Then
            If ymrrsj1.State = 1 Then
                ymrrsj1.Close()
                ymrrsj1 = Nothing
            End If
        End If
        If IsNothing(ymrrsj) = False Then
            If ymrrsj.State = 1 Then
                ymrrsj.Close()
                ymrrsj = Nothing
            End If
        End If

        If IsNothing(ymrrsf) = False Then
            If ymrrsf.State = 1 Then
                ymrrsf.Close()
                ymrrsf = Nothing
            End If
        End If

        If IsNothing(ymrrsg1) = False Then
            If ymrrsg1.State = 1 Then
                ymrrsg1.Close()
                ymrrsg1 = Nothing
            End If
        End If

        If IsNothing(ymrrsg) = False Then
            If ymrrsg.State = 1 Then
                ymrrsg.Close()
                ymrrsg = Nothing
            End If
        End If

        If IsNothing(ymrrsi) = False Then
            If ymrrsi.State = 1 Then
                ymrrsi.Close()
                ymrrsi = Nothing
            End If
        End If

        If IsNothing(ymrrse) = False Then
            If ymrrse.State = 1 Then
                ymrrse.Close()
                ymrrse = Nothing
            End If
        End If
        If IsNothing(ymrrs3) = False Then
            If ymrrs3.State = 1 Then
                ymrrs3.Close()
                ymrrs3 = Nothing
            End If
        End If
        If IsNothing(ymrrs2) = False Then
            If ymrrs2.State = 1 Then
                ymrrs2.Close()
                ymrrs2 = Nothing
            End If
        End If

        ' The party and company recordsets may be clones of the caller's cached tables. Closing a
        ' clone does not close the recordset it came from.
        If IsNothing(ymrrsw) = False Then
            If ymrrsw.State = 1 Then
                ymrrsw.Close()
                ymrrsw = Nothing
            End If
        End If
        If IsNothing(ymrrsv) = False Then
            If ymrrsv.State = 1 Then
                ymrrsv.Close()
                ymrrsv = Nothing
            End If
        End If

        ' The private connection opened from constring is closed whether or not the queries
        ' succeeded.
        If IsNothing(xcon) = False Then
            If xcon.State = 1 Then
                xcon.Close()
                xcon = Nothing
            Else
                xcon = Nothing
            End If
        End If

        ' The result is the raw sum of the rounded parts, with no further rounding applied.
        MRV_ReturnBalance = xcramount
    End Function

End Module
