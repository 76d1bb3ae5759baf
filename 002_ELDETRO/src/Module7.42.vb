' Sale-side checks and write helpers run against the Access database through DAO (pms.Db) and, in
' places, ADODB (pms.G_Con). The validation functions return codes or flags, and the sale screen
' decides whether to block or warn. They cover a sale dated before its purchase, an expired food
' licence, stock held by other parties' sale orders, and spaces in an invoice number. The other
' routines write data: a party's product rate, a one-line sale order built from the open sale
' form, and the CUSTINFO parameter row. SQL is built by concatenation, with quotes doubled only in
' string values, so numeric arguments must really be numeric.
Option Explicit On
Imports Microsoft.Office.Interop
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility.VB6

Imports System.Data.SqlClient

Partial Module Module7
    ''' <summary>
    ''' Returns 1 when the sale date invDate falls before the purchase of this product and batch,
    ''' otherwise 0. The dmStopSaleBeforePur setting picks the column: 1 compares purchase sdate, 2
    ''' compares purchase InvDate, and any other value turns the check off. For example, in mode 1
    ''' with sdate 10-Mar and invDate 05-Mar, the result is 1. If the query fails, cnt stays 0 under
    ''' Resume Next and the result is 0.
    ''' </summary>
    Public Function dmStopSaleBeforePurchase(ByRef Pno1, ByRef batch, ByRef invDate)
        On Error Resume Next
        Dim s As String
        Dim rsfrm As Microsoft.Office.Interop.Access.Dao.Recordset

        ' Pno1 is placed unquoted and must be numeric, while the batch has its single quotes
        ' doubled for the string literal.
        s = "select PD.pno1,P.sdate,P.InvDate from purchase as P left join Purchasedetail as PD on P.sno=PD.sno  where  PD.pno1=" & Pno1 & " and batchno='" & Replace(batch, "'", "''") & "'"
        rsfrm = pms.Db.OpenRecordset(s, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        Dim cnt As Integer = rsfrm.RecordCount
        If cnt > 0 Then
            If dmStopSaleBeforePur = 1 Then
                ' Only the record the dynaset is first positioned on is compared, so with several
                ' purchases of one batch, any later rows are ignored.
                If rsfrm.Fields("sdate").Value > CDate(invDate) Then
                    dmStopSaleBeforePurchase = 1
                Else
                    dmStopSaleBeforePurchase = 0
                End If
            ElseIf dmStopSaleBeforePur = 2 Then
                If rsfrm.Fields("invdate").Value > CDate(invDate) Then
                    dmStopSaleBeforePurchase = 1
                Else
                    dmStopSaleBeforePurchase = 0
                End If
            Else
                dmStopSaleBeforePurchase = 0
            End If
        Else
            dmStopSaleBeforePurchase = 0
        End If

    End Function

    ''' <summary>
    ''' Stores a party-specific sale rate for one product in two steps: first it makes sure the
    ''' party has a partydetail row, then it inserts or updates the matching partydetailrate row.
    ''' Any failure shows the exception text in place of the success message.
    ''' </summary>
    Public Sub dmSaveSaleRateForParty_ProductWise(ByRef pcode, ByRef Pno1, ByRef rt)
        Dim s As String
        Dim rsfrm, up As Microsoft.Office.Interop.Access.Dao.Recordset
        Try
            s = "select pcode from partydetail where pcode=" & pcode
            rsfrm = pms.Db.OpenRecordset(s, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            Dim cnt As Integer = rsfrm.RecordCount
            ' Adds a bare partydetail row holding only pcode when the party has none, so the rate
            ' rows below have a parent entry.
            If Not cnt > 0 Then
                rsfrm.AddNew()
                rsfrm.Fields("pcode").Value = pcode
                rsfrm.Update(, False)
            End If
            rsfrm.Close()

            s = "select pcode,product,rate from partydetailrate where pcode=" & pcode & " and  product =" & Pno1 & ""
            rsfrm = pms.Db.OpenRecordset(s, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            cnt = rsfrm.RecordCount
            ' Upsert on pcode plus product: a new row when none matches, otherwise only the rate
            ' of the existing row changes.
            If Not cnt > 0 Then
                rsfrm.AddNew()
                rsfrm.Fields("pcode").Value = pcode
                rsfrm.Fields("product").Value = Pno1
                rsfrm.Fields("rate").Value = rt
                rsfrm.Update(, False)
            Else
                rsfrm.Edit()
                rsfrm.Fields("rate").Value = rt
                rsfrm.Update(, False)
            End If
            rsfrm.Close()

            MsgBox("Rate Set Successfully For Selected Party.")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the unit rate for a product batch and chooses which stock column to read by the
    ''' quantity band in ProductBillingOn. Bands include both ends, and the first matching row in
    ''' recordset order wins. For example, with bands 1–10 → X and 11–50 → Y, a Qty of 12 reads
    ''' stock column Y. With no band the column is salerate, with no stock row the rate is 0, and on
    ''' error it shows a message and returns 0.
    ''' </summary>
    Public Function dmGetBillingOnRateProductWise(ByVal pno1 As Long, ByVal p_BatchNo As String, ByVal Qty As Double) As Double
        Dim saleration As Double = 0
        Try
            Dim sqlstring As String = ""
            Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
            Dim recadd As Long
            Dim rate As String = ""

            sqlstring = "select * from ProductBillingOn where pno1=" & pno1
            rs = pms.Db.OpenRecordset(sqlstring, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            recadd = rs.RecordCount
            If recadd > 0 Then
                rs.MoveFirst()
                Do While rs.EOF = False
                    If Qty >= rs.Fields("FromQty").Value And Qty <= rs.Fields("ToQty").Value Then
                        rate = rs.Fields("billingon").Value.ToString
                        Exit Do
                    End If
                    rs.MoveNext()
                Loop
            End If

            rs.Close()
            recadd = 0
            If rate.Trim = "" Then rate = "salerate"

            If rate.Trim <> "" Then
                ' The billingon text goes straight into the select list, so it must name a stock
                ' column. An unknown name raises an error that lands in the Catch.
                rs = pms.Db.OpenRecordset("select " & rate & " from stock where pno1 =" & pno1 & " and batchno='" & Replace(p_BatchNo, "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                recadd = rs.RecordCount
                ' Val turns empty or non-numeric field text into 0.
                If recadd > 0 Then saleration = Val(rs.Fields(0).Value.ToString)
                rs.Close()
            End If
            dmGetBillingOnRateProductWise = saleration

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Checks whether the party's food licence has expired by the invoice date. The dlnochecking
    ''' parameter sets the mode: 0 or missing skips the check and returns 0. An expiry strictly
    ''' before invDate makes the result equal the mode (1 or 2), and otherwise the result is 0.
    ''' Example: expiry 31-Mar, invoice 01-Apr, mode 2 gives 2, while an expiry on the invoice day
    ''' itself passes. Any runtime error jumps to L0 and returns 0.
    ''' </summary>
    Public Function dmValidateFoodLicNo(ByRef PartyCode As Long, ByRef invDate As String) As Short
        On Error GoTo L0
        Dim s As String
        Dim dr() As DataRow
        Dim Rs As New ADODB.Recordset
        dr = GetParameter2DataTable("fieldname1='dlnochecking'", False, 0, False)

        Dim chkop As Short = 0
        If dr.Length > 0 Then
            If Not IsDBNull(dr(0).Item("fieldvalue1")) Then
                chkop = dr(0).Item("fieldvalue1")
            Else
                chkop = 0
            End If
        End If
        If chkop = 0 Then
            dmValidateFoodLicNo = 0
            Exit Function
        End If

        Dim blChk As Boolean = False
        Rs = New ADODB.Recordset

        s = ""
        s = "select foodLicenseExpDate from party where pcode=" & PartyCode
        Dim dt1 As New Date
        dt1 = Nothing
        Dim fl As Boolean = False
        ' The cached PartyTableAll is used when it holds rows, and the database is read only when
        ' that cache is empty.
        If PartyTableAll.Rows.Count = 0 Then
            Rs.Open(s, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If Rs.RecordCount > 0 Then
                If Not IsDBNull(Rs.Fields("foodLicenseExpDate").Value) Then
                    dt1 = Rs.Fields("foodLicenseExpDate").Value
                    fl = True
                End If
            End If
            Rs.Close()
        Else
            Dim dt As New DataTable
            dt = pmsReturnDataFromDatatable(PartyTableAll, "pcode=" & PartyCode.ToString, "")
            If dt.Rows.Count > 0 Then
                If Not IsDBNull(dt.Rows(0).Item("foodLicenseExpDate")) Then
                    dt1 = dt.Rows(0).Item("foodLicenseExpDate")
                    fl = True
                End If
            End If
            dt.Dispose()
        End If

        ' A party with no stored expiry date is never flagged.
        If fl = True Then
            If dt1 < CDate(invDate) Then blChk = True
        End If

        ' A mode other than 0, 1 or 2 assigns nothing here, so the Short result stays 0.
        If (chkop = 0) Then
            dmValidateFoodLicNo = 0
        ElseIf (chkop = 1) Then
            If blChk = False Then
                dmValidateFoodLicNo = 0
            Else
                dmValidateFoodLicNo = 1
            End If
        ElseIf (chkop = 2) Then
            If blChk = False Then
                dmValidateFoodLicNo = 0
            Else
                dmValidateFoodLicNo = 2
            End If
        End If
        Exit Function
L0:
        dmValidateFoodLicNo = 0
    End Function

    ''' <summary>
    ''' Creates a one-line sale order for the party and product on the late-bound sale form asFrm,
    ''' which must expose Text8, Combo25, TextPrd, txtPcode and TextParty. The rate starts from
    ''' Text8 and is replaced by the highest salerate among the product's stock batches when any
    ''' exist. The header and detail rows share the sno from SK_NewMultiIntSNoDAO, and gross equals
    ''' net, which is rate times quantity. For example, 5 at 12.5 gives 62.5.
    ''' </summary>
    Public Function dmGenerateNewSaleOrderFromSale(ByVal asFrm As Object, ByVal defQty As Double)
        On Error Resume Next
        Dim s As String = ""
        Dim rsrt As New ADODB.Recordset
        Dim rate As Double = Val(asFrm.Text8.Text)
        Dim qty As String
        Dim grs, net As Double
        Dim sno As Long

        Dim PartyType As String
        PartyType = CStr(asFrm.Combo25.Text)

        Dim PrdId As Long : PrdId = Val(asFrm.TextPrd.AccessibleDescription)
        Dim PtyId As Long : PtyId = Val(asFrm.txtPcode.Text)
        If PtyId = 0 Then
            MessageBox.Show("Please select valid party.")
            asFrm.TextParty.Focus() : Exit Function
        End If
        If PrdId = 0 Then
            MessageBox.Show("Please select valid product.")
            asFrm.TextPrd.Focus()
            Exit Function
        End If

GetQty:
        ' Cancel or empty input returns "" and leaves without creating an order, while non-numeric
        ' input loops back to ask again.
        qty = InputBox("Please enter order Qty. " & vbNewLine & vbNewLine & "Please enter number only. ", "Sale Order", defQty)
        If qty = "" Then Exit Function
        If IsNumeric(qty) = False Then MessageBox.Show("Invalid Qty.") : GoTo GetQty

        s = "select top 1 salerate from stock where pno1=" & PrdId & " order by salerate desc"
        rsrt.Open(s, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If rsrt.RecordCount > 0 Then rate = Val(rsrt.Fields("salerate").Value.ToString)
        rsrt.Close()

        grs = rate * Val(qty)
        net = grs
        sno = SK_NewMultiIntSNoDAO("sno", "orderin", pms.Db, Nothing, "")
        ' The order is dated today as an Access #MM/dd/yyyy# literal, with the party type text as
        ' calculationon and noofitem fixed at 1.
        s = "insert into orderin (sno,[date],pcode,calculationon,noofitem,total,gross,narration) values (" & sno & ",#" & Format(Now.Date, "MM/dd/yyyy") & "#," & PtyId & ",'" & Replace(PartyType, "'", "''") & "',1," & grs & "," & net & ",'Auto generated order from sale.')"
        pms.Db.Execute(s)

        ' NetRate and NetAmount repeat rate and amount because no discount is applied.
        s = "insert into orderindetail (sno,pno1,quantity,rate,amount,NetRate,NetAmount) values (" & sno & "," & PrdId & "," & Val(qty) & "," & rate & "," & grs & "," & rate & "," & grs & ")"
        pms.Db.Execute(s)
        MessageBox.Show("Sale order generated successfully, your order No. is " & sno.ToString)
    End Function
    ''' <summary>
    ''' Returns True when billing should be blocked because the remaining stock is reserved by other
    ''' parties' sale orders. LockStockForPrevOrder 0 disables the check. In mode 1 the user is
    ''' asked, and answering No blocks. In mode 2 it always blocks on conflict. When there is no
    ''' conflict, the Boolean result keeps its default False.
    ''' </summary>
    Public Function dmHoldStockForParty_SaleOrder(ByVal asFrm) As Boolean
        On Error Resume Next
        If LockStockForPrevOrder = 0 Then dmHoldStockForParty_SaleOrder = False : Exit Function

        Dim billQty, stockqty, ordqty As Double
        Dim rsstk, rsord As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim res1 As DialogResult = Nothing
        Dim pnoPrm As New System.Collections.Generic.Dictionary(Of String, Object)
        ' The billed quantity is the sum of three quantity fields on the form.
        billQty = Val(asFrm.Text23.Text) + Val(asFrm.Text19.Text) + Val(asFrm.Text45.Text)

        Dim pno1 As Long = Val(asFrm.TextPrd.AccessibleDescription)
        Dim pcode As Long = Val(asFrm.txtPcode.Text)

        ' Sums the stock quantity over the product's batches with an expiry date after today.
        rsstk = pms.Db.OpenRecordset("select sum(quantity) as qty from stock where pno1=" & pno1 & " and (expdate > #" & Format(Now, "MM/dd/yyyy") & "# or expdate=null)", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Dim ocnt As Integer = rsstk.RecordCount
        If ocnt = 0 Then
            'this product stock was zero, so it is not available for sale
            Exit Function
        End If
        stockqty = CDbl(rsstk.Fields("qty").Value)
        ' Outstanding order quantity is ordered plus free minus released, and it counts only
        ' orders of other parties, so the current party's own orders never block it.
        rsord = pms.Db.OpenRecordset("select sum((orderindetail.quantity+orderindetail.free)-orderindetail.ReleaseQty)  as qty from orderindetail inner join orderin on orderindetail.sno = orderin.sno " & _
                                " where orderindetail.pno1=" & pno1 & "  and  orderin.pcode <>" & pcode & "", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Dim cnt As Integer = rsstk.RecordCount
        If cnt <> 0 Then
            ordqty = CDbl(rsord.Fields("qty").Value)
        End If
        ' Uses >= so that a bill using up exactly the unreserved stock also counts as a conflict.
        ' For example, with stock 100, others' orders 70 and billing 30, 100 >= 100 and the stock
        ' is treated as reserved.
        If (ordqty + billQty) >= stockqty Then
            If LockStockForPrevOrder = 1 Then
                res1 = MessageBox.Show("This product stock reserved for other parties in sale order." & vbCrLf & _
                                       "Please check sale order " & vbCrLf & vbCrLf & "Are you sure to continue with selected party?", "Sale", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If res1 = System.Windows.Forms.DialogResult.No Then
                    dmHoldStockForParty_SaleOrder = True
                Else
                    dmHoldStockForParty_SaleOrder = False
                End If
            ElseIf LockStockForPrevOrder = 2 Then
                MessageBox.Show("This product stock reserved for other parties in sale order." & vbCrLf & "Please check sale order.", "Sale")
                dmHoldStockForParty_SaleOrder = True
            Else
                dmHoldStockForParty_SaleOrder = False
            End If
        Else
            'available stock is greater than billing qty, so proceed
        End If

    End Function

    ''' <summary>
    ''' Returns True when the invoice number contains at least one space character. Blank or
    ''' whitespace-only input returns False, as does a number without spaces. For example, "INV 12"
    ''' gives True and "INV12" gives False.
    ''' </summary>
    Public Function dmValidateSpaceBetweenInvoiceNo(invNo As String) As Boolean
        On Error Resume Next
        If invNo.Trim = "" Then dmValidateSpaceBetweenInvoiceNo = False : Exit Function
        Dim retval As Boolean

        For Each c As Char In invNo
            Dim b As String : b = c
            If b = " " Then
                retval = True
                Exit For
            End If
        Next

        dmValidateSpaceBetweenInvoiceNo = retval
    End Function

    ''' <summary>
    ''' Keeps the customer-info settings in the parameter2 row CUSTINFO, with FieldValue1 as the
    ''' enable flag and FiledValue2 holding three comma-separated values for A, B and C. Only the
    ''' first key present in paraVaue, checked in the order A, B, C, replaces its position, and the
    ''' other positions keep their stored values. For example, stored "1,0,1" with {"B":1} becomes
    ''' "1,1,1". The function returns the enable argument.
    ''' </summary>
    Public Function dmEnableDisableCustInfo(ByVal paraVaue As System.Collections.Generic.Dictionary(Of String, Integer), ByVal enable As Boolean, ByVal opt As String) As Boolean
        On Error Resume Next

        Dim s As String
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        s = ("select FiledValue2,fieldname1,FieldValue1,FiledValue2 as tot from parameter2 where ucase(fieldname1)='CUSTINFO'")
        rs = pms.Db.OpenRecordset(s, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Dim ocnt As Integer = rs.RecordCount
        Dim result As System.Windows.Forms.DialogResult = Nothing
        Dim res As String
        If rs.RecordCount > 0 Then
            ' Empty stored text resets all three values to "0,0,0" without using the passed
            ' values.
            If rs.Fields("FiledValue2").Value.ToString <> "" Then
                Dim vl1 As String() = Split(rs.Fields("FiledValue2").Value.ToString, ",")
                If paraVaue.ContainsKey("A") Then
                    If vl1.Length > 0 Then res = paraVaue("A") & "," & vl1(1) & "," & vl1(2)
                ElseIf paraVaue.ContainsKey("B") Then
                    If vl1.Length > 0 Then res = vl1(0) & "," & paraVaue("B") & "," & vl1(2)
                ElseIf paraVaue.ContainsKey("C") Then
                    If vl1.Length > 0 Then res = vl1(0) & "," & vl1(1) & "," & paraVaue("C")
                Else
                    res = "0,0,0"
                End If
            Else
                res = "0,0,0"
            End If
            rs.Edit()
            rs.Fields("FiledValue2").Value = CStr(res)
            If enable = False Then rs.Fields("FieldValue1").Value = CInt(0) Else rs.Fields("FieldValue1").Value = CInt(1)
            rs.Update(, False)

        Else
            ' When no CUSTINFO row exists, one is created only when enabling, with the positions
            ' not supplied set to 0.
            If enable = True Then
                If paraVaue.ContainsKey("A") Then
                    res = paraVaue("A") & ",0,0"
                ElseIf paraVaue.ContainsKey("B") Then
                    res = "0," & paraVaue("B") & ",0"
                ElseIf paraVaue.ContainsKey("C") Then
                    res = "0,0," & paraVaue("C")
                Else
                    res = "0,0,0"
                End If
                rs.AddNew()
                rs.Fields("FieldValue1").Value = CInt(1)
                rs.Fields("fieldname1").Value = "CUSTINFO"
                rs.Fields("FiledValue2").Value = CStr(res)
                rs.Update(, False)
            End If
        End If
        rs.Close()

        dmEnableDisableCustInfo = enable

    End Function
End Module
