' Records a payment against a purchase invoice as a new two-line voucher, then marks the invoice
' and the voucher lines as paid. It takes the next voucher number, writes a voucher header, and
' adds a debit line for the supplier and a credit line for account 1. It also updates both
' parties' running totals. A link row ties the voucher to the invoice, and direct SQL updates then
' raise the paid and adjustment amounts.
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Office.Interop
Imports System.Drawing.Imaging
Imports Microsoft.Office.Interop.Access
Imports System.Management
Imports Microsoft.Office.Interop.Access.Dao
Imports Newtonsoft.Json
Imports System.Net.Http
Partial Module Module1500
    Sub VoucherPurchaseFormAdd(ByRef invno, ByRef invDate, ByRef pcode, ByRef CrAmount)
        ' Any failing step is skipped and the rest still run, so partial writes can remain.
        On Error Resume Next
        Dim CRPcode As Integer, AutoCounter As Object
        Dim DrAmount As Double
        ' Seek needs the index set first; Mytable3 is looked up by party code through "party1".
        Mytable3.Index = "party1"
        Mytable1201.Index = "purchase1"
        mytable11.Index = "voucher1"
        Dim nCmRs As Access.Dao.Recordset, CMaxBillNo As String, AutoCounterd As Integer
        ' The voucher number is the largest numeric mno plus one; a maximum of 41 gives "42", and
        ' an empty table returns null, giving "1".
        nCmRs = Db.OpenRecordset("select max(val(voucher.mno)) as aa1 from voucher", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Not IsDBNull(nCmRs.Fields("aa1").Value) Then
            CMaxBillNo = nCmRs.Fields("aa1").Value + 1
        Else
            CMaxBillNo = "1"
        End If
        AutoCounterd = 0
        ' The header stays in add mode until its Update after both ledger lines are written.
        mytable11.AddNew()
        mytable11.Fields("mno").Value = CMaxBillNo
        mytable11.Fields("numberd").Value = AutoCounterd
        mytable11.Fields("mdate").Value = invDate
        mytable11.Fields("noofitem").Value = 2
        mytable11.Fields("narration").Value = Mytable327.Fields("voucherremarks").Value
        mytable11.Fields("fromwhere").Value = 1
        mytable11.Fields("mop").Value = "C"
        CRPcode = pcode
        Mytable3.Seek("=", CRPcode)
        ' The debit line and the party's debit total are written only when the party code is
        ' found; the credit line is always written.
        If Mytable3.NoMatch = False Then
            Mytable13.AddNew()
            Mytable13.Fields("mno").Value = CMaxBillNo
            Mytable13.Fields("acctype").Value = "Dr"
            Mytable13.Fields("pcode").Value = Val(Mytable3.Fields("pcode").Value)
            Mytable13.Fields("dramount").Value = CrAmount
            Mytable13.Fields("mdate").Value = invDate
            Mytable13.Update()
            Mytable3.Edit()
            Mytable3.Fields("debit").Value = Mytable3.Fields("debit").Value + CrAmount
            Mytable3.Update()
        End If
        Mytable13.AddNew()
        Mytable13.Fields("mno").Value = CMaxBillNo
        Mytable13.Fields("acctype").Value = "Cr"
        ' The credit side always goes to party code 1, whose credit total rises by the same
        ' amount.
        Mytable13.Fields("pcode").Value = 1
        Mytable13.Fields("cramount").Value = CrAmount
        Mytable13.Fields("mdate").Value = invDate
        Mytable13.Update()
        Mytable3.Seek("=", 1)
        If Mytable3.NoMatch = False Then
            Mytable3.Edit()
            Mytable3.Fields("credit").Value = Mytable3.Fields("credit").Value + CrAmount
            Mytable3.Update()
        End If
        mytable11.Update()
        AutoCounter = 1
        ' The type 4 link row ties the new voucher number (fromno) to the invoice (tono).
        Mytable321.AddNew()
        Mytable321.Fields("orderby").Value = AutoCounter
        Mytable321.Fields("type").Value = 4
        Mytable321.Fields("fromno").Value = CMaxBillNo
        Mytable321.Fields("tono").Value = invno
        Mytable321.Fields("amount").Value = CrAmount
        Mytable321.Fields("totype").Value = "Purchase"
        Dim ajhash As String
        DrAmount = CrAmount
        ' Apostrophes in the invoice number are doubled so the SQL string literal stays intact.
        ajhash = "update purchase set paid=paid+" & DrAmount & " where sno='" & invno.ToString.Trim.Replace("'", "''") & "'"
        Db.Execute(ajhash)
        ' Only this voucher's lines whose party has accounttype 2 get paid, and later padjustment,
        ' raised by the full amount.
        ajhash = "update voucherdetail set paid=paid + " & DrAmount & " where mno='" & CMaxBillNo.Trim & "' and pcode in (select party.pcode from party where accounttype=2)"
        Db.Execute(ajhash)
        Mytable321.Update()
        Dim crba As Double
        crba = CrAmount
        ajhash = "update voucherdetail set padjustment=padjustment + " & crba & " where mno='" & CMaxBillNo.Trim & "' and pcode in (select party.pcode from party where accounttype=2)"
        Db.Execute(ajhash)

    End Sub
End Module
