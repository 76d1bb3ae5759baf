' Builds a sales register for a date range in the flex grid of the form passed in. Each sale
' invoice gets one row with its party name and city, a sale total per sale account, a tax amount
' per tax account, freight, rounding, gross and three GST split columns, and a yellow totals row
' follows the last invoice. Sales, detail lines and tax plans are read through DAO queries on db,
' while party names come from indexed Seek calls. The column layout comes first from two
' pcode-ordered party lists, and every later write finds its column by the same order, so the
' header pass and the row pass must walk those lists the same way. Each detail line's tax is
' recomputed from its tax plan components, and per-invoice and running sums are kept in parallel
' arrays and scalars that the totals row reads at the end.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic
Imports System
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports Microsoft.VisualBasic.FileIO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Partial Module Module2
    ''' <summary>
    ''' myform is late bound (Object with Option Strict Off). It must expose MSHFlexGrid1, Label3,
    ''' Text and Show, all of which are reached through the With block below.
    ''' </summary>
    Public Sub SalesRegisterAccount(ByVal myform As Object)

        ' With On Error Resume Next, a failing statement is skipped and the next one runs. A field
        ' read that fails, such as a Null assigned to a Double, leaves the target holding its
        ' previous value instead of stopping the report.
        On Error Resume Next
        Dim gridpos, remark As Object
        Dim cr1, cr2 As Double
        Dim c2 As String = String.Empty
        Dim q1 As String = String.Empty
        Dim c9 As String = String.Empty
        Dim reccr1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim c8, d0 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim sqlcr1 As String = String.Empty
        Dim c11 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim c16 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim c18 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim c19 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim qd As Microsoft.Office.Interop.Access.Dao.QueryDef
        Dim taxaccountheader(), newtotalamount() As String
        Dim newtotalexemptamount(), newtaxamount1(), taxaccountheader1() As Double
        Dim ColumnNo As Integer
        Dim primaryset As Boolean
        Dim gridcol, i As Integer
        Dim creditaccount As Long
        Dim taxcount, exemptcount As Double
        Dim c15, basetax, totsp, taxableamt, lesstax, lesstaxtotal As Double
        Dim ds, dt, dr, dr1, do1, do11 As Double

        ' Index selects which index a later Seek uses. Mytable3 must be on party1 before the Seek
        ' on the invoice's pcode inside the invoice loop.
        Mytable5.Index = "sale1"
        Mytable3.Index = "party1"
        Mytable70.Index = "taxplan1"
        ' The financial-year bounds are widened by one day on each side, yearfrom minus 1 and
        ' yearto plus 1, and then used in an inclusive BETWEEN below.
        cdt1 = CDate(Mytable1000.Fields.Item("yearfrom").Value).AddDays(-1)
        cdt2 = CDate(Mytable1000.Fields.Item("yearto").Value).AddDays(1)
        Dim cfrom As String = String.Empty
        Dim cto As String = String.Empty
        ' When the shared report-date setting is off, the range dialog is always shown and a
        ' return of 5 abandons the report. When it is on, the dialog appears only if either date
        ' is not a date or equals "12:00:00 AM", and its return value is ignored.
        If Not UseReportDateUniv Then
            If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub

        Else

            If Not IsDate(cdt1) Or cdt1 = "12:00:00 AM" Or Not IsDate(cdt2) Or cdt2 = "12:00:00 AM" Then
                Get_Dialog(0, 0, 0, 0, "report.date-range", "")
            End If
        End If

        cfrom = Format(cdt1, "MM/dd/yyyy")
        cto = Format(cdt2, "MM/dd/yyyy")

        ' d0 holds a single row whose mr count serves only as a flag: the GST split sums are
        ' filled only when taxplanstructure has at least one row.
        sqlcr1 = "select count(structurename) as mr from taxplanstructure"
        d0 = db.OpenRecordset(sqlcr1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        ' Account type 20 parties are the tax accounts, each shown as one column; type 13 parties
        ' are the sale accounts. Their counts size the header label array.
        c11 = db.OpenRecordset("select count(*) as qq from  party where accounttype=" & 20, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        ' The Access date literal is rebuilt from the text of cdt1 and cdt2. Characters 4-5, 1-2
        ' and 7-10 are joined as month-day-year inside # delimiters, which gives the intended date
        ' only when the text is in dd/MM/yyyy form.
        c8 = db.OpenRecordset("select count(*) as tt from  sale where (invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#)", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        c16 = db.OpenRecordset("select count(*) as ss from  party where accounttype=" & 13, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        taxcount = c11.Fields.Item("qq").Value
        exemptcount = c16.Fields.Item("ss").Value
        ' Labels use indices from 1: four fixed ones, one per sale account, Disc, one per tax
        ' account and six trailing ones, so an upper bound of count plus 11 fits exactly. With 2
        ' sale and 3 tax accounts, the labels fill 1..16 and the bound is 16.
        ReDim newtotalamount(taxcount + exemptcount + 8 + 3)
        ' Both party lists are reopened in pcode order. That order decides which grid column each
        ' account owns, and every later walk of c11 and c16 relies on it.
        c11 = db.OpenRecordset("select party.* from  party where accounttype=" & 20 & " order by pcode", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)


        c16 = db.OpenRecordset("select party.* from  party where accounttype=" & 13 & " order by pcode", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' Invoices are sorted by date and then by autoinc, so grid rows follow entry order within
        ' a day.
        c8 = db.OpenRecordset("select sale.* from  sale where (invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by invdate,autoinc", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If c8.RecordCount > 0 Then
            c8.MoveFirst()
        End If
        With myform
            gridpos = 1
            newtotalamount(gridpos) = "Inv No"
            gridpos += 1
            newtotalamount(gridpos) = "Inv Date"
            gridpos += 1
            newtotalamount(gridpos) = "Party Name"
            gridpos += 1
            newtotalamount(gridpos) = "City"

            Dim counterpurchase As Integer = 0

            ' Sale account names become the columns from 4 onward. counterpurchase counts them and
            ' sizes newtotalexemptamount, whose running totals are indexed from 0 in the same
            ' order.
            If c16.RecordCount > 0 Then
                c16.MoveFirst()
                Do While Not c16.EOF
                    gridpos += 1
                    newtotalamount(gridpos) = c16.Fields!pname.Value
                    c16.MoveNext()
                    counterpurchase += 1
                Loop

            End If
            ReDim newtotalexemptamount(counterpurchase)
            gridpos += 1
            ' Disc takes the column right after the sale accounts. No per-invoice write targets
            ' it, because tax columns are addressed as recordcount2 plus an offset that starts at
            ' 1.
            newtotalamount(gridpos) = "Disc"


            If c11.RecordCount > 0 Then
                c11.MoveFirst()
                Do While Not c11.EOF
                    gridpos += 1
                    newtotalamount(gridpos) = c11.Fields!pname.Value
                    c11.MoveNext()

                Loop

            End If
            gridpos += 1
            newtotalamount(gridpos) = "Freight/Other Adj"
            gridpos += 1
            newtotalamount(gridpos) = "Rounded Off"
            gridpos += 1
            newtotalamount(gridpos) = "Gross"
            gridpos += 1
            newtotalamount(gridpos) = "CGST"
            gridpos += 1
            newtotalamount(gridpos) = "SGST"
            gridpos += 1
            newtotalamount(gridpos) = "IGST"
            ' These three arrays are indexed 1..taxcount by position in the pcode-ordered tax
            ' account list. They hold account names, per-invoice tax sums and running tax totals.
            ReDim taxaccountheader(taxcount)
            ReDim newtaxamount1(taxcount)
            ReDim taxaccountheader1(taxcount)
            .MSHFlexGrid1.set_RowHeight(0, 600)
            .MSHFlexGrid1.WordWrap = True
            ' Rows starts at 4 and grows by one per invoice, so there are always spare rows beyond
            ' the one being written, including room for the totals row.
            .MSHFlexGrid1.Rows = 4
            ' At this point gridpos equals the number of header labels, so the grid gets one
            ' column per label. With 2 sale and 3 tax accounts that is 16 columns, numbered 0..15.
            .MSHFlexGrid1.set_Cols(gridpos)
            ' The invoice number and date columns stay in place when the grid scrolls sideways.
            .MSHFlexGrid1.FixedCols = 2
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.set_ColWidth(0, 1200)
            .MSHFlexGrid1.set_ColWidth(1, 1500)
            .MSHFlexGrid1.set_ColWidth(2, 3000)
            .MSHFlexGrid1.set_ColWidth(3, 2000)
            .MSHFlexGrid1.set_ColWidth(4, 1500)
            .MSHFlexGrid1.set_ColWidth(5, 1500)
            ' Alignment 1 is left-centre for the text columns and 7 is right-centre for amounts.
            ' The loop below sets width 1500 and right alignment on every column from 4 on,
            ' replacing the settings made here for 4 and 5.
            .MSHFlexGrid1.set_ColAlignment(0, 1)
            .MSHFlexGrid1.set_ColAlignment(1, 1)
            .MSHFlexGrid1.set_ColAlignment(2, 1)
            .MSHFlexGrid1.set_ColAlignment(3, 1)
            .MSHFlexGrid1.set_ColAlignment(4, 7)
            .MSHFlexGrid1.set_ColAlignment(5, 7)
            .MSHFlexGrid1.set_ColAlignmentfixed(0, 1)
            .MSHFlexGrid1.set_ColAlignmentfixed(1, 1)
            .MSHFlexGrid1.set_ColAlignmentfixed(2, 1)
            .MSHFlexGrid1.set_ColAlignmentfixed(3, 1)
            .MSHFlexGrid1.set_ColAlignmentfixed(4, 7)
            .MSHFlexGrid1.set_ColAlignmentfixed(5, 7)


            For gridcol = 4 To gridpos - 1
                .MSHFlexGrid1.set_ColWidth(gridcol, 1500)
                .MSHFlexGrid1.set_ColAlignment(gridcol, 7)
                .MSHFlexGrid1.set_ColAlignmentfixed(gridcol, 7)
            Next gridcol
            For i = 0 To gridpos - 1
                ' Column i shows label i+1 because the labels were stored from index 1.
                .MSHFlexGrid1.set_TextMatrix(0, i, newtotalamount(i + 1))
            Next i


            ' gridpos is reused as the current data row, starting at 1 just below the fixed header
            ' row.
            gridpos = 1
            i = 0

            .Text = "Sales Register Account"
            .Label3.Font = New Font(.Label3.Font.name.ToString, .Label3.Font.size, FontStyle.Bold)
            .Label3.Text = "Sales Register Account From : " & Format(cdt1, "dd/MM/yy") & " To : " & Format(cdt2, "dd/MM/yy") & " As On : " & Format(Today, "dd/MM/yy")


            ' The form is shown before the invoice loop, so rows appear while they are being
            ' filled.
            .Show()

            Dim cr4, cr3, newtaxamount, newrateamount, s2, c20 As Double
            cr4 = 0 : cr3 = 0 : newtaxamount = 0 : newrateamount = 0 : s2 = 0
            Dim discountamt As Double
            c20 = 0
            discountamt = 0
            Dim taxstructure1 As Double
            Dim counteramount As Integer = 0
            Dim checkcount As Integer = 0
            If c8.RecordCount > 0 Then c8.MoveFirst()
            ' One grid row per invoice. The per-invoice GST sums dr, ds and dt are cleared at the
            ' end of each pass, while cr1, cr2, do1, cr4, s2 and the total arrays carry over all
            ' invoices.
            Do While Not c8.EOF
                Dim ll As Integer = 1
                If c11.RecordCount > 0 Then
                    c11.MoveFirst()
                    ' The per-invoice tax sums for positions 1..taxcount are cleared here, in the
                    ' same pcode order the tax columns use.
                    Do While Not c11.EOF
                        taxaccountheader(ll) = c11.Fields!pname.Value
                        newtaxamount1(ll) = 0
                        ll += 1
                        c11.MoveNext()
                    Loop
                End If
                .MSHFlexGrid1.set_TextMatrix(gridpos, 0, LTrim(RTrim(c8.Fields!invno.Value)))
                c2 = c8.Fields!invno.Value
                .MSHFlexGrid1.set_TextMatrix(gridpos, 1, Format(c8.Fields!invdate.Value, "dd/MM/yy"))
                gridcol = c8.Fields!pcode.Value
                ' A Seek on the party1 index finds the invoice's party by pcode. When there is no
                ' match, two spaces are written for the name and the city.
                Mytable3.Seek("=", gridcol)
                If Mytable3.NoMatch = False Then
                    .MSHFlexGrid1.set_TextMatrix(gridpos, 2, Mytable3.Fields!pname.Value)

                    .MSHFlexGrid1.set_TextMatrix(gridpos, 3, Mytable3.Fields!city.Value)
                Else
                    .MSHFlexGrid1.set_TextMatrix(gridpos, 2, "  ")
                    .MSHFlexGrid1.set_TextMatrix(gridpos, 3, "  ")

                End If

                Dim recordcount2 As Integer
                Dim cr9, cr8, cr7, cr6, cr5, lessper As Double
                Dim MRPs, ratea As Double
                Dim c21 As Double
                recordcount2 = 4
                ' recordcount2 is the grid column for each sale account, starting at 4 to match
                ' the header order.
                If c16.RecordCount > 0 Then
                    c16.MoveFirst()
                    counteramount = 0
                    Do While Not c16.EOF
                        creditaccount = c16.Fields!pcode.Value
                        If Not IsNothing(reccr1) Then
                            reccr1.Close()
                            reccr1 = Nothing
                        End If
                        ' Sums amount minus discount over this invoice's detail lines whose taxper
                        ' names a tax plan posted to this sale account. When no line matches, SUM
                        ' gives Null, so the cell stays blank and the running total is unchanged.
                        qd = db.CreateQueryDef("", "PARAMETERS pinvno Text ( 255 ); select sum(saledetail.amount - saledetail.discount) as TSale from  saledetail  where invno = [pinvno] and taxper in (select taxplan.taxname from  taxplan where taxplanaccount = " & LTrim(Str(creditaccount)) & ") ")
                        qd.Parameters("pinvno").Value = LTrim(c2)
                        reccr1 = qd.OpenRecordset(Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If Not (IsDBNull(reccr1.Fields!tsale.Value)) Then
                            .MSHFlexGrid1.set_TextMatrix(gridpos, recordcount2, Format(reccr1.Fields!tsale.Value, "########0.00"))
                            ' Format returns text, which is converted back to a number in the
                            ' addition because Option Strict is Off. The running total therefore
                            ' adds amounts already rounded to 2 decimals.
                            newtotalexemptamount(counteramount) = newtotalexemptamount(counteramount) + Format(reccr1.Fields!tsale.Value, "########0.00")
                        End If
                        ' counteramount advances even when nothing matched, which keeps the array
                        ' index aligned with the column.
                        counteramount += 1
                        recordcount2 += 1
                        c16.MoveNext()
                    Loop

                End If

                If Not IsNothing(c18) Then
                    c18.Close()
                    c18 = Nothing
                End If
                ' Loads every detail line of the invoice, with orgamt computed as orgrate times
                ' quantity.
                qd = db.CreateQueryDef("", "PARAMETERS pinvno Text ( 255 ); select saledetail.*,(saledetail.orgrate*saledetail.quantity) as orgamt from  saledetail where invno = [pinvno]")
                qd.Parameters("pinvno").Value = LTrim(RTrim(c2))
                c18 = qd.OpenRecordset(Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If c18.RecordCount > 0 Then
                    c18.MoveFirst()
                End If
                Do While Not c18.EOF

                    Dim amt, noofbatches, noofbatches1, freeqty, rate, ratedis, discountamount, quantityc, totalsalequantity As Double
                    Dim freq As Double
                    amt = c18.Fields!amount.Value
                    discountamt = c18.Fields!discount.Value
                    c15 = 0
                    q1 = c18.Fields!taxper.Value
                    ' Reads the component rows of the tax plan named by the line's taxper, in
                    ' orderby order. Each row is joined to its tax account party and, through a
                    ' left join, to taxplanstructure for GSTTYPE, which is Null when the account
                    ' has no structure row.
                    sqlcr1 = "PARAMETERS ptaxname Text ( 255 ); select distinct taxplan.*,party.pname as tx, taxplanstructure.GSTTYPE from (taxplan inner join party on taxplan.account=party.pcode) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo where taxname = [ptaxname] order by orderby"
                    If Not IsNothing(c19) Then
                        c19.Close()
                        c19 = Nothing
                    End If
                    qd = db.CreateQueryDef("", sqlcr1)
                    qd.Parameters("ptaxname").Value = LTrim(RTrim(q1))
                    c19 = qd.OpenRecordset(Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    ' Only lines with an original rate scan the components. A component whose
                    ' schemewisetaxplan is above 0 makes amt take orgamt. The scan can leave c19
                    ' partway through the list.
                    If c18.Fields!orgrate.Value > 0 Then
                        primaryset = False
                        Do While Not c19.EOF
                            If c19.Fields!schemewisetaxplan.Value > 0 Then
                                primaryset = True
                                Exit Do
                            End If
                            c19.MoveNext()
                        Loop
                        If primaryset Then
                            amt = c18.Fields!orgamt.Value
                        End If
                    End If
                    noofbatches = c18.Fields!quantity.Value
                    freeqty = c18.Fields!freequantity.Value
                    rate = c18.Fields!rate.Value
                    ratedis = c18.Fields!discountper.Value
                    ' discountamount combines the line's disfornet and discountrs. It is added on
                    ' top of the percentage discount for rate-based components.
                    discountamount = c18.Fields!disfornet.Value + c18.Fields!discountrs.Value
                    MRPs = 0
                    MRPs = c18.Fields!orgmrp.Value
                    ' The MRP used for MRP-based tax is orgmrp when it is nonzero, otherwise mrp.
                    If MRPs <> 0 Then
                        ratea = MRPs
                    Else
                        ratea = c18.Fields!mrp.Value
                    End If
                    ' Uses the line's own rate, read just before rate is replaced on the next
                    ' line.
                    newrateamount = newrateamount + rate * freeqty
                    ' The rate used for tax comes from MR_GetSaleRate2, given the original rate,
                    ' the line rate and the tax plan rows.
                    rate = MR_GetSaleRate2(c18.Fields!orgrate.Value, c18.Fields!rate.Value, c19)
                    ' Rewinds c19 after the scan above, so the component loop starts at the first
                    ' component.
                    If c19.RecordCount > 0 Then c19.MoveFirst()
                    ' Per-line accumulators: c15 sums the line's tax, basetax keeps the first
                    ' component's tax, cr3 holds the latest component's tax and c21 the running
                    ' amount.
                    taxableamt = 0
                    cr5 = 0
                    totsp = 0
                    newtaxamount = 0
                    cr3 = 0
                    basetax = 0
                    c15 = 0
                    quantityc = 0
                    c20 = 0
                    ' Components can build on each other. On entry, and at the base step, cr3
                    ' still holds the previous component's tax, and c15 and basetax carry the
                    ' earlier totals.
                    Do While Not c19.EOF
                        c20 = c20 + cr3
                        cr9 = c19.Fields!taxsur.Value
                        taxstructure1 = c19.Fields!afterbefore.Value
                        cr8 = c19.Fields!taxonrate.Value
                        cr7 = c19.Fields!taxonfree.Value
                        cr6 = c19.Fields!calculateon.Value
                        lessper = c19.Fields!lessperonamt.Value

                        ' taxonrate picks the base: 1 uses the sale rate, 2 the MRP, and 3 the MRP
                        ' with this component's percent backed out. A nonzero taxonfree adds the
                        ' free quantity. For 1, rate 50, quantity 10, free 2 and taxonfree 1 give
                        ' a base of 600. The discount uses paid quantity only: 500 at 4% is 20.00,
                        ' plus disfornet and discountrs. Any other taxonrate keeps the previous
                        ' base and discount.
                        If cr8 = 1 Then
                            If cr7 = 0 Then
                                quantityc = rate * noofbatches
                                totalsalequantity = rate * noofbatches
                            Else
                                quantityc = rate * (noofbatches + freeqty)
                                totalsalequantity = rate * noofbatches
                            End If
                            discountamt = Format(((totalsalequantity) * ratedis) / 100, "##########0.00")

                            If discountamount > 0 Then
                                discountamt = discountamt + discountamount
                            End If

                        ElseIf cr8 = 2 Then
                            If cr7 = 0 Then
                                quantityc = ratea * noofbatches
                            Else
                                quantityc = ratea * (noofbatches + freeqty)
                            End If
                            discountamt = 0
                        ElseIf cr8 = 3 Then
                            ' For 3, an MRP of 112 with percent 12 and quantity 1 gives 100/112 ×
                            ' 112 = 100 as the base.
                            If cr7 = 0 Then
                                quantityc = (100 / (100 + Val(c19.Fields!percent.Value))) * ratea * noofbatches
                            Else
                                quantityc = (100 / (100 + Val(c19.Fields!percent.Value))) * ratea * (noofbatches + freeqty)
                            End If
                            discountamt = 0
                        End If

                        ' Unless calculateon is 2, the previous component's tax is added to the
                        ' base, so a later component taxes an amount that already includes earlier
                        ' tax.
                        If cr6 = 2 Then
                            quantityc = quantityc
                        Else
                            quantityc = quantityc + cr3
                        End If
                        ' lessperonamt lowers the base by that percentage, so a base of 1000 with
                        ' 10 becomes 900.
                        If Not lessper = 0 Then
                            quantityc = quantityc - ((quantityc * lessper) / 100)
                        End If
                        If Not noofbatches1 = 0 Then
                            quantityc = quantityc + noofbatches1 * noofbatches
                        End If
                        If freq > 0 Then
                            discountamt = discountamt - (discountamt * freq) / 100
                        End If

                        ' cr3 is cleared only after the base has used the previous component's
                        ' value. From here it holds this component's tax.
                        cr3 = 0

                        c21 = quantityc
                        newtaxamount = c21
                        ' A component with a negative percent adds no tax and is not posted to any
                        ' column.
                        If Val(c19.Fields!percent.Value) >= 0 Then
                            ' taxsur 2 is a surcharge, taxed on earlier tax rather than on the
                            ' goods. It uses basetax when calculateon is 2 and c15, all the tax so
                            ' far on the line, otherwise.
                            If c19.Fields!taxsur.Value = 2 Then
                                If cr6 = 2 Then
                                    newtaxamount = basetax
                                Else
                                    newtaxamount = c15
                                End If
                            End If
                            ' afterbefore 1 applies the percent after discount, to newtaxamount
                            ' minus discountamt: a base of 1000, discount 25 and 9% give cr3 =
                            ' 87.75. taxsur 3 is a deduction that goes to lesstax and lesstaxtotal
                            ' and lowers c21. It leaves cr3 at zero, so nothing is posted.
                            If c19.Fields!afterbefore.Value = 1 Then
                                If c19.Fields!taxsur.Value = 3 Then
                                    lesstax = c15 - lesstax + (((newtaxamount - discountamt) * c19.Fields!percent.Value) / 100)
                                    lesstaxtotal = lesstaxtotal + (newtaxamount - discountamt) * c19.Fields!percent.Value / 100
                                    c21 = c21 - (newtaxamount - discountamt) * c19.Fields!percent.Value / 100
                                Else
                                    c15 = c15 - lesstax + (((newtaxamount - discountamt) * c19.Fields!percent.Value) / 100)
                                    cr3 = cr3 + (newtaxamount - discountamt) * c19.Fields!percent.Value / 100
                                    c21 = c21 + (newtaxamount - discountamt) * c19.Fields!percent.Value / 100
                                    taxableamt = newtaxamount - discountamt
                                End If
                            ElseIf c19.Fields!taxsur.Value = 3 Then
                                lesstax = c15 - lesstax + (((newtaxamount - discountamt) * c19.Fields!percent.Value) / 100)
                                lesstaxtotal = lesstaxtotal + (newtaxamount - discountamt) * c19.Fields!percent.Value / 100
                                c21 = c21 - (newtaxamount - discountamt) * c19.Fields!percent.Value / 100
                            Else

                                c15 = c15 - lesstax + (((newtaxamount) * c19.Fields!percent.Value) / 100)
                                cr3 = cr3 + (newtaxamount) * c19.Fields!percent.Value / 100
                                c21 = c21 + (newtaxamount) * c19.Fields!percent.Value / 100
                                taxableamt = newtaxamount
                            End If
                            ' basetax keeps the line's first nonzero component tax, which later
                            ' surcharges with calculateon 2 read.
                            If basetax = 0 Then basetax = cr3
                            If c19.Fields!taxsur.Value = 1 Then
                                newtaxamount = c21
                            ElseIf c19.Fields!taxsur.Value = 3 Then
                                newtaxamount = c21
                            End If
                            ' The component's account is looked up in pms.Mytable3 so its name can
                            ' be compared with the tax account list. Matching is by name, so every
                            ' tax account with that name receives the amount.
                            pms.Mytable3.Seek("=", c19.Fields!account.Value)
                            Dim k As Integer
                            k = 0
                            ' ll walks positions 1..taxcount in pcode order, the same positions
                            ' the tax columns use.
                            ll = 1
                            If c11.RecordCount > 0 Then
                                c11.MoveFirst()
                                Do While Not c11.EOF
                                    If pms.Mytable3.Fields!pname.Value = c11.Fields!pname.Value Then
                                        ' The GST split is filled only when taxplanstructure has
                                        ' rows and GSTTYPE is not Null. Type 0 goes to ds and cr1
                                        ' (SGST column), 1 to dt and cr2 (IGST), 2 to dr and do1
                                        ' (CGST), and 4 to dr1 and do11. Each amount is rounded to
                                        ' 2 decimals before it is added.
                                        If d0.Fields!mr.Value > 0 Then
                                            If Not IsDBNull(c19.Fields!GSTTYPE.Value) Then
                                                If (Val(c19.Fields!GSTTYPE.Value) = 0) And (Str(c19.Fields!GSTTYPE.Value) <> "") Then
                                                    ds = Val(ds) + Val(Format(Val(cr3), "########0.00"))
                                                    cr1 = Val(cr1) + Val(Format(Val(cr3), "########0.00"))
                                                ElseIf Val(c19.Fields!GSTTYPE.Value) = 1 Then
                                                    dt = Val(dt) + Val(Format(Val(cr3), "########0.00"))
                                                    cr2 = Val(cr2) + Val(Format(Val(cr3), "########0.00"))
                                                ElseIf Val(c19.Fields!GSTTYPE.Value) = 2 Then
                                                    dr = Val(dr) + Val(Format(Val(cr3), "########0.00"))
                                                    do1 = Val(do1) + Val(Format(Val(cr3), "########0.00"))
                                                ElseIf Val(c19.Fields!GSTTYPE.Value) = 4 Then
                                                    dr1 = Val(dr1) + Val(Format(Val(cr3), "########0.00"))
                                                    do11 = Val(do11) + Val(Format(Val(cr3), "########0.00"))
                                                End If
                                            End If
                                        End If
                                        ' Adds this component's tax, unrounded, to both the
                                        ' per-invoice sum and the running total for that tax
                                        ' column.
                                        newtaxamount1(ll) = newtaxamount1(ll) + cr3
                                        taxaccountheader1(ll) = taxaccountheader1(ll) + cr3
                                    End If
                                    ll += 1
                                    c11.MoveNext()
                                Loop
                            End If

                        End If
                        c19.MoveNext()
                    Loop


                    c18.MoveNext()
                Loop
                ' Tax sums are written at gridcol plus ColumnNo, where gridcol is 4 plus the sale
                ' account count and ColumnNo starts at 1. Sums that are zero or negative show
                ' 0.00. Each pass of the outer walk rewrites the same cells, and afterwards
                ' ColumnNo is taxcount+1, the Freight offset.
                If c11.RecordCount > 0 Then c11.MoveFirst()
                gridcol = recordcount2
                Do While Not c11.EOF
                    ColumnNo = 1
                    Do While ColumnNo <= taxcount

                        If newtaxamount1(ColumnNo) > 0 Then
                            .MSHFlexGrid1.set_TextMatrix(gridpos, gridcol + ColumnNo, Format(newtaxamount1(ColumnNo), "########0.00"))
                        Else
                            .MSHFlexGrid1.set_TextMatrix(gridpos, gridcol + ColumnNo, "0.00")
                        End If
                        ColumnNo += 1
                    Loop
                    c11.MoveNext()
                Loop


                ' Freight, rounded off and gross follow the tax columns. Freight and gross also
                ' build the s2 and cr4 totals.
                .MSHFlexGrid1.set_TextMatrix(gridpos, gridcol + ColumnNo, Format(c8.Fields!frieght.Value, "########0.00"))
                ColumnNo += 1
                s2 = s2 + c8.Fields!frieght.Value
                .MSHFlexGrid1.set_TextMatrix(gridpos, gridcol + ColumnNo, Format(c8.Fields!roundedoff.Value, "########0.00"))
                ColumnNo += 1
                .MSHFlexGrid1.set_TextMatrix(gridpos, gridcol + ColumnNo, Format(c8.Fields!gross.Value, "########0.00"))
                ColumnNo += 1

                cr4 = cr4 + c8.Fields!gross.Value
                ' The per-invoice GST sums go under CGST, SGST and IGST in the order dr, ds, dt,
                ' and are then cleared for the next invoice.
                .MSHFlexGrid1.set_TextMatrix(gridpos, gridcol + ColumnNo, Format(Val(dr), "########0.00"))
                ColumnNo += 1
                .MSHFlexGrid1.set_TextMatrix(gridpos, gridcol + ColumnNo, Format(Val(ds), "########0.00"))
                ColumnNo += 1
                .MSHFlexGrid1.set_TextMatrix(gridpos, gridcol + ColumnNo, Format(Val(dt), "########0.00"))

                dr = 0
                ds = 0
                dt = 0

                c8.MoveNext()

                ' One row is added per invoice so the next write has a row to land in.
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1
                gridpos += 1
            Loop
            ' After n invoices the last data row is n, so adding two puts the totals row at n+3.
            ' Column 2 shows gridpos-3, which is n: with 10 invoices, row 13 shows 10.
            .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1
            gridpos += 2
            .MSHFlexGrid1.Row = gridpos
            .MSHFlexGrid1.Col = 1
            ' Each totals cell is made current through Row and Col before CellBackColor is set,
            ' because that property acts on the current cell.
            .MSHFlexGrid1.CellBackColor = Color.Yellow
            .MSHFlexGrid1.set_TextMatrix(gridpos, 1, "TOTAL")
            .MSHFlexGrid1.Row = gridpos
            .MSHFlexGrid1.Col = 2
            .MSHFlexGrid1.CellBackColor = Color.Yellow
            .MSHFlexGrid1.set_TextMatrix(gridpos, 2, gridpos - 3)
            Dim recordarraycolumn As Integer
            recordarraycolumn = 4

            ' Sale account totals go to the columns from 4 upward in the same pcode order, read by
            ' position from newtotalexemptamount.
            If (c16.RecordCount > 0) Then
                c16.MoveFirst()

                Dim counter As Integer = 0
                Do While Not c16.EOF
                    .MSHFlexGrid1.Row = gridpos
                    .MSHFlexGrid1.Col = recordarraycolumn
                    .MSHFlexGrid1.CellBackColor = Color.Yellow
                    creditaccount = c16.Fields!pcode.Value
                    .MSHFlexGrid1.set_TextMatrix(gridpos, recordarraycolumn, Format(newtotalexemptamount(counter), "########0.00"))
                    recordarraycolumn += 1
                    counter += 1
                    c16.MoveNext()
                Loop
            End If

            ' Tax totals use the gridcol kept from the last invoice row, so they land under the
            ' same columns as the per-invoice tax amounts.
            If c11.RecordCount > 0 Then c11.MoveFirst()
            ColumnNo = 1
            Do While Not c11.EOF
                .MSHFlexGrid1.Row = gridpos
                .MSHFlexGrid1.Col = gridcol + ColumnNo
                .MSHFlexGrid1.CellBackColor = Color.Yellow
                .MSHFlexGrid1.set_TextMatrix(gridpos, gridcol + ColumnNo, Format(taxaccountheader1(ColumnNo), "########0.00"))
                c11.MoveNext()
                ColumnNo += 1
            Loop
            .MSHFlexGrid1.Row = gridpos
            .MSHFlexGrid1.Col = gridcol + ColumnNo
            .MSHFlexGrid1.CellBackColor = Color.Yellow
            .MSHFlexGrid1.set_TextMatrix(gridpos, ColumnNo + gridcol, Format(s2, "########0.00"))
            ' Two increments step past the Rounded Off column, which gets no total, to Gross.
            ColumnNo += 1
            ColumnNo += 1
            .MSHFlexGrid1.Row = gridpos
            .MSHFlexGrid1.Col = gridcol + ColumnNo
            .MSHFlexGrid1.CellBackColor = Color.Yellow
            .MSHFlexGrid1.set_TextMatrix(gridpos, ColumnNo + gridcol, Format(cr4, "########0.00"))
            ColumnNo += 1

            .MSHFlexGrid1.Row = gridpos
            .MSHFlexGrid1.Col = gridcol + ColumnNo
            .MSHFlexGrid1.CellBackColor = Color.Yellow
            ' Grand GST totals follow the header order: do1 (type 2) under CGST, cr1 (type 0)
            ' under SGST and cr2 (type 1) under IGST.
            .MSHFlexGrid1.set_TextMatrix(gridpos, ColumnNo + gridcol, Format(Val(do1), "########0.00"))
            ColumnNo += 1

            .MSHFlexGrid1.Row = gridpos
            .MSHFlexGrid1.Col = gridcol + ColumnNo
            .MSHFlexGrid1.CellBackColor = Color.Yellow
            .MSHFlexGrid1.set_TextMatrix(gridpos, ColumnNo + gridcol, Format(Val(cr1), "########0.00"))
            ColumnNo += 1
            .MSHFlexGrid1.Row = gridpos
            .MSHFlexGrid1.Col = gridcol + ColumnNo
            .MSHFlexGrid1.CellBackColor = Color.Yellow
            .MSHFlexGrid1.set_TextMatrix(gridpos, ColumnNo + gridcol, Format(Val(cr2), "########0.00"))
            ' Logs the run under the form title, with the heading label cut to its first 200
            ' characters.
            PmsUtl.WriteUserlog(.Text, Mid(.Label3.Text, 1, 200), remark, LoginOperator, "", "", "", "", Nothing, 1, 0)

        End With
    End Sub
End Module
