' Computes a stock valuation total from an Access-style database over ADO by summing quantity
' times rate across many stock document tables between two dates. Inflow documents are added into
' one running total and outflow documents are subtracted into another, with each SQL SUM rounded
' to two decimals before it is added. The Opy argument decides what comes back: inflows only,
' outflows only, or the opening stock value plus the net movement. Every query reuses one
' connection and one recordset variable, which is closed and recreated before each query.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Vbe.Interop
Imports Microsoft.Win32
Imports ns = Newtonsoft.Json
Imports pms.DATA.VOUCHERDAL
Imports pms.DATA.VOUCHERDOC
Imports pms.Reports.PMS_BLL.pmsCrReports_BLL
Imports PMSWNET.BDLLayer
Imports PMSWNET.Common_Lib
Imports sdt = System.Data
Imports shio = System.IO
Imports sxl = System.Xml.Linq
Imports sxo = System.Xml.Serialization

Partial Module Module2

    ''' <summary>
    ''' cdtt1 is the start and cdtt2 the end of the date range. Opy picks the result: 1 adds the
    ''' prodstockopening value to the net movement, 2 returns the inflow total, 3 returns the
    ''' outflow total, and any other value returns the net movement alone. The result is returned as
    ''' an Object holding a number.
    ''' </summary>
    Public Function MRV_ReturnOpeningStockValueTotal(ByVal constring As String, ByVal cdtt1 As DateTime, ByVal cdtt2 As DateTime, ByVal Opy As Object) As Object
        ' Run-time errors do not stop the function, so a query that fails to open does not raise
        ' an error to the caller.
        On Error Resume Next
        Dim XXF, OPs, CLs, SSQL
        Dim AccountingYear, group_code As Integer
        Dim Cn As New ADODB.Connection
        ' The connection stays open for all the queries below and is closed only in the return
        ' branches.
        Cn.Open(constring)
        Dim Pr_Rs As New ADODB.Recordset
        Dim DBValuation As Double
        Dim DTP1 As DateTime
        Dim DTP As DateTime
        DTP = cdtt2
        DTP1 = cdtt1
        ' DBValuation holds the opening stock value, OPs the inflow total and CLs the outflow
        ' total. All three start at zero.
        DBValuation = 0

        OPs = 0
        CLs = 0
        ' The opening stock table is read only when Opy is 1. For every other Opy, DBValuation
        ' stays zero.
        If Opy = 1 Then
            ' The coa_code filter on the product subquery is added only when AccountingYear is
            ' above 15. The same IIf appears in every query below.
            SSQL = "select sum(quantity*purchaserate) as temp from  prodstockopening where pno1 in (select product.pno1 from  product " & IIf(AccountingYear > 15, "where coa_code=" & group_code & " ", "") & ")"

            ' State 1 means the recordset is open. It is closed and replaced so each query starts
            ' on a fresh object.
            If Pr_Rs.State = 1 Then Pr_Rs.Close()
            Pr_Rs = Nothing
            Pr_Rs = New ADODB.Recordset
            ' Cursor type 3 is a static cursor. Lock type -1 leaves the lock type unspecified.
            Pr_Rs.Open(SSQL, Cn, 3, -1)
            ' SUM over no matching rows returns Null. In that case nothing is added and the total
            ' keeps its value.
            If IsDBNull(Pr_Rs.Fields("Temp").Value) = True Then

            Else
                ' Format rounds the sum to two decimals as text, and the addition converts it back
                ' to a number. For example, a sum of 1234.567 adds 1234.57.
                DBValuation = DBValuation + Format(Pr_Rs.Fields("Temp").Value, "#########0.00")
            End If
        End If

        '1 purchase
        If DTP < DTP1 Then
            If Cn.State = 1 Then
                Cn.Close()
                Cn = Nothing
            End If
            MRV_ReturnOpeningStockValueTotal = DBValuation
            Exit Function
        End If

        ' The date literals depend on each DateTime converting to text as dd/MM/yyyy. Mid then
        ' takes characters 4-5 as the month, 1-2 as the day and 7-10 as the year, building
        ' #MM-dd-yyyy# for the SQL between test.
        SSQL = "select sum(qtybilled*purchaserate) as temp from  purchasedetail where sno in (select purchase.sno from  purchase where sdate between #" & Mid(DTP1, 4, 2) & "-" & Mid(DTP1, 1, 2) & "-" & Mid(DTP1, 7, 4) & "# and #" & Mid(DTP, 4, 2) & "-" & Mid(DTP, 1, 2) & "-" & Mid(DTP, 7, 4) & "#) and pno1 in (select product.pno1 from  product " & IIf(AccountingYear > 15, "where coa_code=" & group_code & " ", "") & ")"


        ' The close, recreate, open and Null-check pattern repeats for every query. Each block
        ' adds to OPs or subtracts into CLs.
        If Pr_Rs.State = 1 Then Pr_Rs.Close()
        Pr_Rs = Nothing
        Pr_Rs = New ADODB.Recordset
        Pr_Rs.Open(SSQL, Cn, 3, -1)
        If IsDBNull(Pr_Rs.Fields("Temp").Value) = True Then

        Else
            ' Purchase lines are the first inflow. Inflow sums are added to OPs.
            OPs = OPs + Format(Pr_Rs.Fields("Temp").Value, "#########0.00")
        End If

        '2 credit 
        SSQL = "select sum(quantity*rate1) as temp from  creditdetail where (creditno in (select credit.creditno from  credit where creditdate between #" & Mid(DTP1, 4, 2) & "-" & Mid(DTP1, 1, 2) & "-" & Mid(DTP1, 7, 4) & "# and #" & Mid(DTP, 4, 2) & "-" & Mid(DTP, 1, 2) & "-" & Mid(DTP, 7, 4) & "# and postinginaccount = true) " & "and (status='F' and pno1 in (select product.pno1 from  product " & IIf(AccountingYear > 15, "where coa_code=" & group_code & " ", "") & ")))"
        ' The credit query above counts a line only when its header is dated in range with
        ' postinginaccount true, and the line itself has status 'F'.
        If Pr_Rs.State = 1 Then Pr_Rs.Close()
        Pr_Rs = Nothing
        Pr_Rs = New ADODB.Recordset
        Pr_Rs.Open(SSQL, Cn, 3, -1)
        If IsDBNull(Pr_Rs.Fields("Temp").Value) = True Then

        Else
            OPs = OPs + Format(Pr_Rs.Fields("Temp").Value, "#########0.00")
        End If

        '4 transferin
        SSQL = "select sum(qtybilled*purchaserate) as temp from  transferindetail where sno in (select transferin.sno from  transferin where ((sdate between #" & Mid(DTP1, 4, 2) & "-" & Mid(DTP1, 1, 2) & "-" & Mid(DTP1, 7, 4) & "# and #" & Mid(DTP, 4, 2) & "-" & Mid(DTP, 1, 2) & "-" & Mid(DTP, 7, 4) & "#) and postinginreport=true) and pno1 in (select product.pno1 from  product " & IIf(AccountingYear > 15, "where coa_code=" & group_code & " ", "") & "))"


        ' Transfer-in lines count only when their header is in range and has postinginreport set
        ' to true.
        If Pr_Rs.State = 1 Then Pr_Rs.Close()
        Pr_Rs = Nothing
        Pr_Rs = New ADODB.Recordset
        Pr_Rs.Open(SSQL, Cn, 3, -1)
        If IsDBNull(Pr_Rs.Fields("Temp").Value) = True Then

        Else
            OPs = OPs + Format(Pr_Rs.Fields("Temp").Value, "#########0.00")
        End If

        '5 stockjournalsurplus
        SSQL = "select sum(quantity*rate) as temp from  surplusdetail where invno in (select surplus.invno from  surplus where invdate between #" & Mid(DTP1, 4, 2) & "-" & Mid(DTP1, 1, 2) & "-" & Mid(DTP1, 7, 4) & "# and #" & Mid(DTP, 4, 2) & "-" & Mid(DTP, 1, 2) & "-" & Mid(DTP, 7, 4) & "#) and pno1 in (select product.pno1 from  product " & IIf(AccountingYear > 15, "where coa_code=" & group_code & " ", "") & ")"
        ' Surplus lines are valued at quantity times rate and are matched to their headers through
        ' invno.
        If Pr_Rs.State = 1 Then Pr_Rs.Close()
        Pr_Rs = Nothing
        Pr_Rs = New ADODB.Recordset
        Pr_Rs.Open(SSQL, Cn, 3, -1)
        If IsDBNull(Pr_Rs.Fields("Temp").Value) = True Then

        Else
            OPs = OPs + Format(Pr_Rs.Fields("Temp").Value, "##########0.00")
        End If
        '6 replacein
        SSQL = "select sum(quantity*rate1) as temp from  replaceindetail where (creditno in (select replacein.creditno from  replacein where creditdate between #" & Mid(DTP1, 4, 2) & "-" & Mid(DTP1, 1, 2) & "-" & Mid(DTP1, 7, 4) & "# and #" & Mid(DTP, 4, 2) & "-" & Mid(DTP, 1, 2) & "-" & Mid(DTP, 7, 4) & "#) and (status='F' and pno1 in (select product.pno1 from  product))" & IIf(AccountingYear > 15, " and coa_code=" & group_code & "", "") & ")"
        ' Replace-in lines need status 'F' and a header dated in range. In this query, the
        ' coa_code condition is appended after the product subquery rather than inside it.
        If Pr_Rs.State = 1 Then Pr_Rs.Close()
        Pr_Rs = Nothing
        Pr_Rs = New ADODB.Recordset
        Pr_Rs.Open(SSQL, Cn, 3, -1)
        If IsDBNull(Pr_Rs.Fields("Temp").Value) = True Then

        Else
            OPs = OPs + Format(Pr_Rs.Fields("Temp").Value, "#########0.00")
        End If
        '7 stockjournalrelease
        SSQL = "select sum(quantity*rate) as temp from  releasedetail where invno in (select release.invno from  release where invdate between #" & Mid(DTP1, 4, 2) & "-" & Mid(DTP1, 1, 2) & "-" & Mid(DTP1, 7, 4) & "# and #" & Mid(DTP, 4, 2) & "-" & Mid(DTP, 1, 2) & "-" & Mid(DTP, 7, 4) & "#) and pno1 in (select product.pno1 from  product " & IIf(AccountingYear > 15, "where coa_code=" & group_code & " ", "") & ")"
        ' Release lines are inflows, valued like surplus lines at quantity times rate.
        If Pr_Rs.State = 1 Then Pr_Rs.Close()
        Pr_Rs = Nothing
        Pr_Rs = New ADODB.Recordset
        Pr_Rs.Open(SSQL, Cn, 3, -1)
        If IsDBNull(Pr_Rs.Fields("Temp").Value) = True Then

        Else
            OPs = OPs + Format(Pr_Rs.Fields("Temp").Value, "##########0.00")
        End If

        '8 challan
        SSQL = "select sum((qtybilled-convqty)*purchaserate) as temp from  challandetail where sno in (select challan.sno from  challan where sdate between #" & Mid(DTP1, 4, 2) & "-" & Mid(DTP1, 1, 2) & "-" & Mid(DTP1, 7, 4) & "# and #" & Mid(DTP, 4, 2) & "-" & Mid(DTP, 1, 2) & "-" & Mid(DTP, 7, 4) & "#) and pno1 in (select product.pno1 from  product " & IIf(AccountingYear > 15, "where coa_code=" & group_code & " ", "") & ")"

        ' Only the unconverted part of each challan line is valued. For example, qtybilled 10,
        ' convqty 4 and purchaserate 5 give (10 - 4) × 5 = 30.
        If Pr_Rs.State = 1 Then Pr_Rs.Close()
        Pr_Rs = Nothing
        Pr_Rs = New ADODB.Recordset
        Pr_Rs.Open(SSQL, Cn, 3, -1)
        If IsDBNull(Pr_Rs.Fields("Temp").Value) = True Then

        Else
            OPs = OPs + Format(Pr_Rs.Fields("Temp").Value, "##########0.00")
        End If
        '9 salesreturn
        SSQL = "select sum(quantity*rate1) as temp from  salesreturndetail where (creditno in (select sale.invno from  sale where invdate between #" & Mid(DTP1, 4, 2) & "-" & Mid(DTP1, 1, 2) & "-" & Mid(DTP1, 7, 4) & "# and #" & Mid(DTP, 4, 2) & "-" & Mid(DTP, 1, 2) & "-" & Mid(DTP, 7, 4) & "#) and (status='F' and pno1 in (select product.pno1 from  product " & IIf(AccountingYear > 15, "where coa_code=" & group_code & " ", "") & ")))"

        ' Sales return lines are matched by creditno against sale invoice numbers dated in range,
        ' and need status 'F'.
        If Pr_Rs.State = 1 Then Pr_Rs.Close()
        Pr_Rs = Nothing
        Pr_Rs = New ADODB.Recordset
        Pr_Rs.Open(SSQL, Cn, 3, -1)
        If IsDBNull(Pr_Rs.Fields("Temp").Value) = True Then

        Else
            OPs = OPs + Format(Pr_Rs.Fields("Temp").Value, "#########0.00")
        End If

        '10 toutreturn
        SSQL = "select sum(quantity*rate1) as temp from  toutreturndetail where (creditno in (select transferout.invno from  transferout where invdate between #" & Mid(DTP1, 4, 2) & "-" & Mid(DTP1, 1, 2) & "-" & Mid(DTP1, 7, 4) & "# and #" & Mid(DTP, 4, 2) & "-" & Mid(DTP, 1, 2) & "-" & Mid(DTP, 7, 4) & "#) and (status='F' and pno1 in (select product.pno1 from  product " & IIf(AccountingYear > 15, "where coa_code=" & group_code & " ", "") & ")))"
        ' Transfer-out return lines are matched by creditno against transferout invoice numbers,
        ' and need status 'F'.
        If Pr_Rs.State = 1 Then Pr_Rs.Close()
        Pr_Rs = Nothing
        Pr_Rs = New ADODB.Recordset
        Pr_Rs.Open(SSQL, Cn, 3, -1)
        If IsDBNull(Pr_Rs.Fields("Temp").Value) = True Then

        Else
            OPs = OPs + Format(Pr_Rs.Fields("Temp").Value, "#########0.00")
        End If
        '11 stockjournalhold
        SSQL = "select sum(quantity*rate) as temp from  holddetail where invno in (select hold.invno from  hold where invdate between #" & Mid(DTP1, 4, 2) & "-" & Mid(DTP1, 1, 2) & "-" & Mid(DTP1, 7, 4) & "# and #" & Mid(DTP, 4, 2) & "-" & Mid(DTP, 1, 2) & "-" & Mid(DTP, 7, 4) & "#) and pno1 in (select product.pno1 from  product " & IIf(AccountingYear > 15, "where coa_code=" & group_code & " ", "") & ")"
        ' Hold is the first outflow. From here on, sums are subtracted from CLs, so CLs stays zero
        ' or negative when the sums are positive.
        If Pr_Rs.State = 1 Then Pr_Rs.Close()
        Pr_Rs = Nothing
        Pr_Rs = New ADODB.Recordset
        Pr_Rs.Open(SSQL, Cn, 3, -1)
        If IsDBNull(Pr_Rs.Fields("Temp").Value) = True Then

        Else
            CLs = CLs - Format(Pr_Rs.Fields("Temp").Value, "#########0.00")
        End If

        '12 sale
        SSQL = "select sum(quantity*rate) as temp from  saledetail where invno in (select sale.invno from  sale where invdate between #" & Mid(DTP1, 4, 2) & "-" & Mid(DTP1, 1, 2) & "-" & Mid(DTP1, 7, 4) & "# and #" & Mid(DTP, 4, 2) & "-" & Mid(DTP, 1, 2) & "-" & Mid(DTP, 7, 4) & "#) and pno1 in (select product.pno1 from  product " & IIf(AccountingYear > 15, "where coa_code=" & group_code & " ", "") & ")"

        ' Sale lines are outflows, valued at quantity times rate and limited to sales dated in
        ' range.
        If Pr_Rs.State = 1 Then Pr_Rs.Close()
        Pr_Rs = Nothing
        Pr_Rs = New ADODB.Recordset
        Pr_Rs.Open(SSQL, Cn, 3, -1)
        If IsDBNull(Pr_Rs.Fields("Temp").Value) = True Then

        Else
            CLs = CLs - Format(Pr_Rs.Fields("Temp").Value, "#########0.00")
        End If
        '13 sample
        SSQL = "select sum(quantity*rate) as temp from  sampledetail where invno in (select sample.invno from  sample where ((invdate between #" & Mid(DTP1, 4, 2) & "-" & Mid(DTP1, 1, 2) & "-" & Mid(DTP1, 7, 4) & "# and #" & Mid(DTP, 4, 2) & "-" & Mid(DTP, 1, 2) & "-" & Mid(DTP, 7, 4) & "#) and postinginreport=true) and pno1 in (select product.pno1 from  product " & IIf(AccountingYear > 15, "where coa_code=" & group_code & " ", "") & "))"

        ' Sample lines count only when the sample header is in range and has postinginreport set
        ' to true.
        If Pr_Rs.State = 1 Then Pr_Rs.Close()
        Pr_Rs = Nothing
        Pr_Rs = New ADODB.Recordset
        Pr_Rs.Open(SSQL, Cn, 3, -1)
        If IsDBNull(Pr_Rs.Fields("Temp").Value) = True Then

        Else
            CLs = CLs - Format(Pr_Rs.Fields("Temp").Value, "##########0.00")
        End If

        '14 tout
        SSQL = "select sum(quantity*rate) as temp from  transferoutdetail where invno in (select transferout.invno from  transferout where ((invdate between #" & Mid(DTP1, 4, 2) & "-" & Mid(DTP1, 1, 2) & "-" & Mid(DTP1, 7, 4) & "# and #" & Mid(DTP, 4, 2) & "-" & Mid(DTP, 1, 2) & "-" & Mid(DTP, 7, 4) & "#) and postinginreport=true) and pno1 in (select product.pno1 from  product " & IIf(AccountingYear > 15, "where coa_code=" & group_code & " ", "") & "))"
        ' Transfer-out lines also require postinginreport true on their header. Their returns were
        ' counted above as inflows.
        If Pr_Rs.State = 1 Then Pr_Rs.Close()
        Pr_Rs = Nothing
        Pr_Rs = New ADODB.Recordset
        Pr_Rs.Open(SSQL, Cn, 3, -1)
        If IsDBNull(Pr_Rs.Fields("Temp").Value) = True Then

        Else
            CLs = CLs - Format(Pr_Rs.Fields("Temp").Value, "##########0.00")
        End If

        '15 debit
        SSQL = "select sum(quantity*rate1) as temp from  debitdetail where (creditno in (select debit.creditno from  debit where creditdate between #" & Mid(DTP1, 4, 2) & "-" & Mid(DTP1, 1, 2) & "-" & Mid(DTP1, 7, 4) & "# and #" & Mid(DTP, 4, 2) & "-" & Mid(DTP, 1, 2) & "-" & Mid(DTP, 7, 4) & "#) and (status='F' and pno1 in (select product.pno1 from  product " & IIf(AccountingYear > 15, "where coa_code=" & group_code & " ", "") & ")))"
        ' Debit lines need status 'F' and a debit header dated in range.
        If Pr_Rs.State = 1 Then Pr_Rs.Close()
        Pr_Rs = Nothing
        Pr_Rs = New ADODB.Recordset
        Pr_Rs.Open(SSQL, Cn, 3, -1)
        If IsDBNull(Pr_Rs.Fields("Temp").Value) = True Then

        Else
            CLs = CLs - Format(Pr_Rs.Fields("Temp").Value, "#########0.00")
        End If
        
        '16 breakage
        SSQL = "select sum(quantity*rate) as temp from  breakagedetail where invno in (select breakage.invno from  breakage where ((invdate between #" & Mid(DTP1, 4, 2) & "-" & Mid(DTP1, 1, 2) & "-" & Mid(DTP1, 7, 4) & "# and #" & Mid(DTP, 4, 2) & "-" & Mid(DTP, 1, 2) & "-" & Mid(DTP, 7, 4) & "#)) and pno1 in (select product.pno1 from  product " & IIf(AccountingYear > 15, "where coa_code=" & group_code & " ", "") & "))"
        ' Breakage lines are outflows and have no posting flag condition.
        If Pr_Rs.State = 1 Then Pr_Rs.Close()
        Pr_Rs = Nothing
        Pr_Rs = New ADODB.Recordset
        Pr_Rs.Open(SSQL, Cn, 3, -1)
        If IsDBNull(Pr_Rs.Fields("Temp").Value) = True Then

        Else
            CLs = CLs - Format(Pr_Rs.Fields("Temp").Value, "##########0.00")
        End If

        '17 shortage
        SSQL = "select sum(quantity*rate) as temp from  shortagedetail where invno in (select shortage.invno from  shortage where ((invdate between #" & Mid(DTP1, 4, 2) & "-" & Mid(DTP1, 1, 2) & "-" & Mid(DTP1, 7, 4) & "# and #" & Mid(DTP, 4, 2) & "-" & Mid(DTP, 1, 2) & "-" & Mid(DTP, 7, 4) & "#)) and pno1 in (select product.pno1 from  product " & IIf(AccountingYear > 15, "where coa_code=" & group_code & " ", "") & "))"
        ' Shortage lines are handled the same way as breakage lines, with only the date and
        ' product conditions.
        If Pr_Rs.State = 1 Then Pr_Rs.Close()
        Pr_Rs = Nothing
        Pr_Rs = New ADODB.Recordset
        Pr_Rs.Open(SSQL, Cn, 3, -1)
        If IsDBNull(Pr_Rs.Fields("Temp").Value) = True Then

        Else
            CLs = CLs - Format(Pr_Rs.Fields("Temp").Value, "#########0.00")
        End If
        
        '18 replaceout
        SSQL = "select sum(quantity*rate) as temp from  replaceoutdetail where invno in (select replaceout.invno from  replaceout where invdate between #" & Mid(DTP1, 4, 2) & "-" & Mid(DTP1, 1, 2) & "-" & Mid(DTP1, 7, 4) & "# and #" & Mid(DTP, 4, 2) & "-" & Mid(DTP, 1, 2) & "-" & Mid(DTP, 7, 4) & "#) and pno1 in (select product.pno1 from  product " & IIf(AccountingYear > 15, "where coa_code=" & group_code & " ", "") & ")"
        ' Replace-out lines are outflows, while the matching replace-in lines were counted as
        ' inflows.
        If Pr_Rs.State = 1 Then Pr_Rs.Close()
        Pr_Rs = Nothing
        Pr_Rs = New ADODB.Recordset
        Pr_Rs.Open(SSQL, Cn, 3, -1)
        If IsDBNull(Pr_Rs.Fields("Temp").Value) = True Then

        Else
            CLs = CLs - Format(Pr_Rs.Fields("Temp").Value, "#########0.00")
        End If
        ' Pack lines subtract convqty like challan lines, so only the unconverted quantity reduces
        ' stock. For example, quantity 8, convqty 3 and rate 2 give 10 subtracted.
        SSQL = "select sum((quantity-convqty)*rate) as temp from  packdetail where invno in (select pack.invno from  pack where invdate between #" & Mid(DTP1, 4, 2) & "-" & Mid(DTP1, 1, 2) & "-" & Mid(DTP1, 7, 4) & "# and #" & Mid(DTP, 4, 2) & "-" & Mid(DTP, 1, 2) & "-" & Mid(DTP, 7, 4) & "#) and pno1 in (select product.pno1 from  product " & IIf(AccountingYear > 15, "where coa_code=" & group_code & " ", "") & ")"
        If Pr_Rs.State = 1 Then Pr_Rs.Close()
        Pr_Rs = Nothing
        Pr_Rs = New ADODB.Recordset
        Pr_Rs.Open(SSQL, Cn, 3, -1)
        If IsDBNull(Pr_Rs.Fields("Temp").Value) = True Then

        Else
            CLs = CLs - Format(Pr_Rs.Fields("Temp").Value, "#########0.00")
        End If
        ' With Opy 2 the result is the inflow total alone, and the opening value is not included.
        If Opy = 2 Then
            If Cn.State = 1 Then
                Cn.Close()
            End If
            MRV_ReturnOpeningStockValueTotal = OPs
        ElseIf Opy = 3 Then
            ' With Opy 3 the result is CLs, which is the outflow total as a negative number.
            If Cn.State = 1 Then
                Cn.Close()
            End If
            MRV_ReturnOpeningStockValueTotal = CLs
        Else
            ' CLs is negative, so multiplying it by -1 and subtracting adds it back as a negative.
            ' For example, 1000 opening, 500 inflows and CLs of -300 give 1000 + 500 - 300 = 1200.
            DBValuation = DBValuation + OPs - (CLs * (-1))
            If Cn.State = 1 Then
                Cn.Close()
                Cn = Nothing
            End If
            MRV_ReturnOpeningStockValueTotal = DBValuation
        End If

    End Function

End Module
