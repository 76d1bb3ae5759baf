' Converts an unconverted purchase challan into a numbered transfer-in invoice. Its lines are
' copied into Mytable1202 and a header is written to Mytable1201, and the source challan rows are
' marked as converted. The invoice number comes from the pmsEssGbNetAll series generator through a
' hidden TextBox and is checked against Mytable1201 before anything is written. Per-line tax goes
' through TaxCal_NET and pmsSetTaxDetails onto a tax-detail form, which is saved and replaced
' after each challan. For invoice type 1, VoucherTransferInFormAdd posts a Dr/Cr voucher for the
' invoice amount and links it to the invoice, using the shared module recordsets and Db.
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.Office.Interop
Imports PmsEssGbNet
Imports PmsEssReportNet4v2
Partial Module Module1500
    ''' <summary>
    ''' Takes a challan number in inv and an optional tax-detail form that receives the per-line tax
    ''' rows; the form is closed and recreated after each challan row processed.
    ''' </summary>
    Public Function ConvChallanPurchaseInvTin(ByRef inv As Object, Optional ByVal pmsFrmTaxDetail_CHAL As pmsFrmTaxDetails = Nothing)
        ' Any failing statement is skipped and execution continues with the next one, so a failed
        ' copy or update does not stop the conversion and reports nothing.
        On Error Resume Next
        Dim DtChallanPur As Recordset
        Dim DtChallanPurDetail As Recordset
        Dim Strsql As String
        Dim Tobediscussed As String
        Dim CashDiscount As Double
        Dim frateinbill As Double
        Dim SNO As String
        Dim ttotal, ttax, tdis As Double
        Dim VoucherNumber As String
        Dim concInv As String
        Dim ItemCount As Integer = 0 : Dim cInvCount As Integer
        ' The duplicate check below Seeks on this index, so it must be set before the Seek.
        Mytable1201.Index = "purchase1"
        Dim pmsEssGb As New pmsEssGbNetAll
        ' Initialises the helper with the connection strings and login context that its numbering
        ' calls use.
        pmsEssGb.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
        Dim Tb As New System.Windows.Forms.TextBox
        ' Writes the next free sno of the transferin series for today's date into the throwaway
        ' TextBox, which is how the number is handed back here.
        pmsEssGb.JK_NewMultiSeriesNo_All(Tb, "", Format(Now, "dd/MM/yyyy"), 0, "[transferin]", "sno", "sdate", False, 0, "111111", 1)

        VoucherNumber = Tb.Text
        ' Confirms the generated number in the series, so the next call to the generator moves
        ' past it.
        pmsEssGb.JK_AcceptAll(Tb.Text, "[transferin]", "111111")

        ' If the new number already exists as an invoice, the function stops before writing any
        ' detail or marking any challan.
        Mytable1201.Seek("=", VoucherNumber)
        If (Mytable1201.NoMatch = False) Then
            MsgBox("Duplicate Invoice Can Not Be Created !!!")
            Exit Function
        End If

        ' Selects only challan rows not yet converted to TIN, so running this again on the same
        ' challan finds nothing to do.
        Strsql = "Select challan.* from challan where sno='" & Replace(CStr(inv), "'", "''") & "' and convert_Tin =false "


        DtChallanPur = Db.OpenRecordset(Strsql)

        ' MoveFirst is only called when rows exist; on an empty result EOF is already true and the
        ' loop is skipped.
        If (DtChallanPur.RecordCount > 0) Then
            DtChallanPur.MoveFirst()
        End If

        While (DtChallanPur.EOF = False)
            concInv = DtChallanPur.Fields("sno").value

            ' Picks lines of this challan that are not yet converted (convqty 0) and have
            ' entrytype false, in product position order, so the invoice lines keep the challan's
            ' order.
            DtChallanPurDetail = Db.OpenRecordset("select challandetail.* from challandetail where sno ='" & Replace(concInv.Trim, "'", "''") & "' and convqty =0 and entrytype = false order by productpos")

            ' Counters are reset per challan, so each header totals only its own lines.
            cInvCount = 0
            ttotal = 0
            ttax = 0
            tdis = 0
            If (DtChallanPurDetail.RecordCount > 0) Then
                DtChallanPurDetail.MoveFirst()

                While (DtChallanPurDetail.EOF = False)
                    SNO = DtChallanPurDetail.Fields("sno").value
                    ' Each challan line becomes one invoice line under the new voucher number, and
                    ' its field values are copied across one by one.
                    Mytable1202.AddNew()
                    Mytable1202.Fields("sno").value = VoucherNumber
                    Mytable1202.Fields("pno1").value = DtChallanPurDetail.Fields("pno1").value
                    Mytable1202.Fields("pno2").value = DtChallanPurDetail.Fields("pno2").value
                    Mytable1202.Fields("qtybilled").value = DtChallanPurDetail.Fields("qtybilled").value
                    Mytable1202.Fields("total").value = DtChallanPurDetail.Fields("total").value
                    ' The running sums of total, tax and discount feed the header fields and the
                    ' invoice amount after the loop.
                    ttotal = ttotal + DtChallanPurDetail.Fields("total").value
                    Mytable1202.Fields("qtyfree").value = DtChallanPurDetail.Fields("qtyfree").value
                    Mytable1202.Fields("tax").value = DtChallanPurDetail.Fields("tax").value
                    ttax = ttax + DtChallanPurDetail.Fields("tax").value
                    Mytable1202.Fields("discountamount").value = DtChallanPurDetail.Fields("discountamount").value
                    tdis = tdis + DtChallanPurDetail.Fields("discountamount").value
                    Mytable1202.Fields("discountper").value = DtChallanPurDetail.Fields("discountper").value
                    Mytable1202.Fields("SchDis").value = DtChallanPurDetail.Fields("SchDis").value
                    Mytable1202.Fields("purchaserate").value = DtChallanPurDetail.Fields("purchaserate").value
                    Mytable1202.Fields("salerate").value = DtChallanPurDetail.Fields("salerate").value
                    Mytable1202.Fields("traderate").value = DtChallanPurDetail.Fields("traderate").value
                    Mytable1202.Fields("instrate").value = DtChallanPurDetail.Fields("instrate").value
                    Mytable1202.Fields("scheme").value = DtChallanPurDetail.Fields("scheme").value
                    Mytable1202.Fields("actualrate").value = DtChallanPurDetail.Fields("actualrate").value
                    Mytable1202.Fields("batchno").value = DtChallanPurDetail.Fields("batchno").value
                    Mytable1202.Fields("expdate").value = DtChallanPurDetail.Fields("expdate").value
                    Mytable1202.Fields("mrp").value = DtChallanPurDetail.Fields("mrp").value
                    Mytable1202.Fields("qtyrepl").value = DtChallanPurDetail.Fields("qtyrepl").value
                    Mytable1202.Fields("taxper").value = DtChallanPurDetail.Fields("taxper").value
                    Mytable1202.Fields("packing").value = DtChallanPurDetail.Fields("packing").value
                    Mytable1202.Fields("quantityactual").value = DtChallanPurDetail.Fields("quantityactual").value
                    Mytable1202.Fields("leakage").value = DtChallanPurDetail.Fields("leakage").value
                    Mytable1202.Fields("short").value = DtChallanPurDetail.Fields("short").value
                    Mytable1202.Fields("netrate").value = DtChallanPurDetail.Fields("netrate").value
                    Mytable1202.Fields("PRateWExcise").value = DtChallanPurDetail.Fields("PRateWExcise").value
                    Mytable1202.Fields("Excise").value = DtChallanPurDetail.Fields("Excise").value
                    Mytable1202.Fields("CstSuffered").value = DtChallanPurDetail.Fields("CstSuffered").value
                    Mytable1202.Fields("ExciseCstAmt").value = DtChallanPurDetail.Fields("ExciseCstAmt").value
                    Mytable1202.Fields("FalseScheme").value = DtChallanPurDetail.Fields("FalseScheme").value
                    Mytable1202.Fields("ProductPos").value = DtChallanPurDetail.Fields("ProductPos").value

                    ' Recomputes the line's tax from its rates, quantities and percentages;
                    ' Tobediscussed is then passed to pmsSetTaxDetails, which records the line's
                    ' tax under the TIN voucher.
                    Call TaxCal_NET(DtChallanPurDetail.Fields("purchaserate").value, DtChallanPurDetail.Fields("mrp").value, DtChallanPurDetail.Fields("qtybilled").value, DtChallanPurDetail.Fields("qtyfree").value, DtChallanPurDetail.Fields("discountper").value, DtChallanPurDetail.Fields("taxper").value, 0, 0, 0, 0, DtChallanPurDetail.Fields("actualrate").value, 0, 0, Tobediscussed, True)

                    'Challan tax details
                    Call pmsSetTaxDetails(pmsFrmTaxDetail_CHAL, "TIN", VoucherNumber, "", "", CInt(DtChallanPurDetail.Fields("pno1").value), DtChallanPurDetail.Fields("batchno").value, DtChallanPurDetail.Fields("ProductPos").value, Tobediscussed)

                    'Cumulative Challan Purchase .
                    DtChallanPurDetail.Edit()
                    ' convqty becomes billed + free + replacement quantity, for example 10 + 2 + 0
                    ' = 12, so the line no longer matches the convqty = 0 filter and cannot be
                    ' converted twice.
                    DtChallanPurDetail.Fields("convqty").value = DtChallanPurDetail.Fields("qtybilled").value + DtChallanPurDetail.Fields("qtyfree").value + DtChallanPurDetail.Fields("qtyrepl").value
                    DtChallanPurDetail.Fields("Conv_inv").value = VoucherNumber
                    DtChallanPurDetail.Fields("Conv_InvType").value = "TIN"
                    DtChallanPurDetail.Update()

                    cInvCount = cInvCount + 1
                    ' The invoice line is saved only after the source line is marked, and both
                    ' updates run inside the same loop pass.
                    Mytable1202.Update()
                    DtChallanPurDetail.MoveNext()
                End While
            End If

            ' A header is written only when at least one line was converted, so a challan with no
            ' open lines produces no invoice.
            If cInvCount > 0 Then
                Mytable1201.AddNew()
                Mytable1201.Fields("sno").value = VoucherNumber
                Mytable1201.Fields("sdate").value = DtChallanPur.Fields("sdate").value
                Mytable1201.Fields("challanno").value = DtChallanPur.Fields("sno").value
                Mytable1201.Fields("challandate").value = DtChallanPur.Fields("sdate").value
                Mytable1201.Fields("invno").value = DtChallanPur.Fields("invno").value
                Mytable1201.Fields("invdate").value = DtChallanPur.Fields("invdate").value
                Mytable1201.Fields("transport").value = DtChallanPur.Fields("transport").value
                Mytable1201.Fields("rdpermitno").value = DtChallanPur.Fields("rdpermitno").value
                Mytable1201.Fields("noofcases").value = DtChallanPur.Fields("noofcases").value
                Mytable1201.Fields("orderno").value = DtChallanPur.Fields("orderno").value
                ' The date fields are stored as dd/MM/yyyy text produced by Format rather than as
                ' raw date values.
                Mytable1201.Fields("orderdate").value = Format(DtChallanPur.Fields("orderdate").value, "dd/MM/yyyy")

                Mytable1201.Fields("lrno").value = DtChallanPur.Fields("lrno").value
                Mytable1201.Fields("lrdate").value = Format(DtChallanPur.Fields("lrdate").value, "dd/MM/yyyy")
                Mytable1201.Fields("duedate").value = Format(DtChallanPur.Fields("duedate").value, "dd/MM/yyyy")
                Mytable1201.Fields("remarks").value = DtChallanPur.Fields("remarks").value
                Mytable1201.Fields("pcode").value = DtChallanPur.Fields("pcode").value
                Mytable1201.Fields("total").value = ttotal
                CashDiscount = 0
                ' The cash discount is carried over only when the challan has a positive
                ' percentage. cashdiscounton is total + tax − discount, for example 1000 + 50 − 20
                ' = 1030.
                If (DtChallanPur.Fields("cashdiscountper").value > 0) Then
                    Mytable1201.Fields("cashdiscounton").value = ttotal + ttax - tdis
                    CashDiscount = DtChallanPur.Fields("cashdiscount").value
                    Mytable1201.Fields("cashdiscount").value = DtChallanPur.Fields("cashdiscount").value
                    Mytable1201.Fields("cashdiscountper").value = DtChallanPur.Fields("cashdiscountper").value
                End If
                ''Posting in Account
                If (GetParameterDataTable("TinPostinginAccount", False, 0) = True) Then
                    ' Both posting flags are set from the same TinPostinginAccount parameter, so
                    ' they are always either both set or both left alone.
                    Mytable1201.Fields("postinginaccount").value = True
                End If

                If (GetParameterDataTable("TinPostinginAccount", False, 0) = True) Then
                    Mytable1201.Fields("postinginreport").value = True
                End If
                Mytable1201.Fields("noitem").value = cInvCount
                Mytable1201.Fields("total").value = ttotal
                Mytable1201.Fields("prodtax").value = ttax
                Mytable1201.Fields("proddis").value = tdis
                Mytable1201.Fields("frieght").value = DtChallanPur.Fields("frieght").value
                ' Gross and invoice amount are the same rounded figure. For example, 1000 + 50 −
                ' 20 − 10 = 1020. Math.Round rounds a midpoint to the even value, so 1020.5 gives
                ' 1020.
                Mytable1201.Fields("gross").value = Math.Round(ttotal + ttax - tdis + frateinbill - CashDiscount)
                Mytable1201.Fields("invamt").value = Math.Round(ttotal + ttax - tdis + frateinbill - CashDiscount)
                Mytable1201.Fields("invoicetype").value = DtChallanPur.Fields("invoicetype").value
                Mytable1201.Update()

                'Add In Mytable321
                If DtChallanPur.Fields("invoicetype").value = 1 Then
                    ' Only invoice type 1 gets an account voucher posted; other types get the
                    ' invoice records alone.
                    Call VoucherTransferInFormAdd(VoucherNumber, DtChallanPur.Fields("sdate").value, DtChallanPur.Fields("pcode").value, Math.Round(ttotal + ttax - tdis + frateinbill - CashDiscount))
                End If
                ' SNO holds the sno of the last detail line read, and that sno equals the challan
                ' being processed because of the detail query filter.
                Strsql = "update challan set convert_tin=true where sno='" & Replace(SNO.Trim, "'", "''") & "'"
                Db.Execute(Strsql)
                ' The voucher number is written unquoted into the SQL, so it is treated as a
                ' numeric literal.
                Strsql = "update challan set con_invtin=" & VoucherNumber.Trim & ", Con_InvType='TIN' where sno='" & Replace(SNO.Trim, "'", "''") & "'"
                Db.Execute(Strsql)
                cInvCount = 0
                ttotal = 0
                ttax = 0
                tdis = 0
                ItemCount = 1
            End If
            DtChallanPur.MoveNext()
            ' Saves the tax rows gathered for this challan under the voucher number. The form is
            ' then disposed and replaced, so the next challan starts with an empty form.
            pmsSaveModifyTaxDetails(pmsFrmTaxDetail_CHAL, "ACCEPT", "TIN", VoucherNumber, cInvCount)
            pmsFrmTaxDetail_CHAL.Close()
            pmsFrmTaxDetail_CHAL = Nothing
            pmsFrmTaxDetail_CHAL = New pmsFrmTaxDetails()
        End While

    End Function
    ''' <summary>
    ''' Posts a transfer-in invoice to the accounts. It debits the party, credits account code 1 for
    ''' CrAmount, and records how the new voucher adjusts the invoice.
    ''' </summary>
    Public Sub VoucherTransferInFormAdd(ByRef invno As Object, ByRef invDate As Object, ByRef pcode As Object, ByRef CrAmount As Object)
        On Error Resume Next
        Dim Strsql As String
        Dim MNO As String
        ' The Seeks below depend on these indexes: party by pcode, and voucher by its key.
        Mytable3.Index = "party1" : Mytable1201.Index = "purchase1" : mytable11.Index = "voucher1"

        ' The new voucher number is the largest numeric mno plus one, for example 57 gives 58. On
        ' an empty voucher table MAX returns Null, and numbering starts at 1.
        Dim DtMmax As Recordset = Db.OpenRecordset("select max(val(voucher.mno)) as aa1 from voucher")
        If IsDBNull(DtMmax.Fields("aa1").value) = False Then
            MNO = DtMmax.Fields("aa1").value + 1
        Else
            MNO = "1"
        End If
        Dim numD As Integer = 0
        ' The voucher header is filled in first but saved only after both of its lines have been
        ' written.
        mytable11.AddNew()
        mytable11.Fields("mno").value = MNO
        mytable11.Fields("numberd").value = numD
        mytable11.Fields("mdate").value = invDate
        mytable11.Fields("noofitem").value = 2
        ' The narration is read from the current record of Mytable327, so that recordset must
        ' already be positioned.
        mytable11.Fields("narration").value = Mytable327.Fields("voucherremarks").value
        mytable11.Fields("fromwhere").value = 1
        mytable11.Fields("mop").value = "C"

        'Account Code Should Be Party Code ' No Manual Voucher in Expense Against TransferIn .
        Dim aCode As Integer = pcode
        ' The Dr line and the party's debit balance are written only when the party code is found,
        ' while the Cr line below is always written.
        Mytable3.Seek("=", aCode)
        If (Mytable3.NoMatch = False) Then
            '=========================DR =============================
            Mytable13.AddNew()
            Mytable13.Fields("mno").value = MNO
            Mytable13.Fields("acctype").value = "Dr"
            Mytable13.Fields("pcode").value = Val(Mytable3.Fields("pcode").value)
            Mytable13.Fields("dramount").value = CrAmount
            Mytable13.Fields("mdate").value = invDate
            Mytable13.Update()
            Mytable3.Edit()
            ' The party's running debit balance grows by the same amount as the Dr line, which
            ' keeps the balance in step with the voucher lines.
            Mytable3.Fields("debit").value = Mytable3.Fields("debit").value + (CrAmount)
            Mytable3.Update()
        End If
        '==========================CR ================================
        Mytable13.AddNew()
        Mytable13.Fields("mno").value = MNO
        Mytable13.Fields("acctype").value = "Cr"
        Mytable13.Fields("pcode").value = 1
        Mytable13.Fields("cramount").value = CrAmount
        Mytable13.Fields("mdate").value = invDate
        Mytable13.Update()
        pms.Mytable3.Seek("=", 1)
        If pms.Mytable3.NoMatch = False Then
            Mytable3.Edit()
            pms.Mytable3.Fields("credit").value = pms.Mytable3.Fields("credit").value + ((CrAmount))
            Mytable3.Update()
        End If
        mytable11.Update()
        Dim ord As Integer = 1
        ' Links the voucher (fromno) to the invoice (tono) for the full amount as a type 4
        ' "TransferIn" adjustment.
        Mytable321.AddNew()
        Mytable321.Fields("orderby").value = ord
        Mytable321.Fields("type").value = 4
        Mytable321.Fields("fromno").value = MNO
        Mytable321.Fields("tono").value = invno
        Mytable321.Fields("amount").value = CrAmount
        Mytable321.Fields("totype").value = "TransferIn"
        Dim InvoiceAmount As Double = CrAmount
        ' Marks the invoice as paid by the voucher amount, adding it to any existing paid value.
        Strsql = "update transferin set paid=paid+" & InvoiceAmount & " where sno='" & Replace(invno.ToString().Trim(), "'", "''") & "'"
        pms.Db.Execute(Strsql)
        ' Only voucher lines whose party has accounttype 2 get the amount added to paid.
        Strsql = "update voucherdetail set paid=paid + " & InvoiceAmount & " where mno='" & Replace(MNO.Trim(), "'", "''") & "' and pcode in (select party.pcode from party where accounttype=2)"
        pms.Db.Execute(Strsql)

        Mytable321.Update()
        Dim CashDisc As Double = CrAmount
        ' The same amount is also added to padjustment on those accounttype 2 lines of this
        ' voucher.
        Strsql = "update voucherdetail set padjustment=padjustment+" & CashDisc & " where mno='" & Replace(MNO.Trim(), "'", "''") & "' and pcode in (select party.pcode from party where accounttype=2)"
        pms.Db.Execute(Strsql)
    End Sub
End Module
