' Builds GST e-invoice IRN request objects from sale data and serializes each one to JSON with
' Newtonsoft.Json. The single function clears the shared gsthsn dataset, loads the company row and
' optional question answers, and warns about tax plans stored as 'Before Discount'. It then calls
' MRV_EINVOICING_MAIN and MRV_EINVOICINGITEMS_MAIN and reads the header and item tables that the
' two calls leave in gsthsn. Each header row becomes one ReqPlGenIRN, and the item rows are
' matched to it by document number. Any runtime error goes to a single handler that logs it, shows
' it and resumes at the next statement.
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing

Imports System.String


Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class clsPmsToTallyExport

    ''' <summary>
    ''' Returns 0 on some early exits and otherwise ends without an explicit value. inv is passed on
    ''' as the current voucher record, and an empty inv stops the run with a message. FromDate and
    ''' ToDate only bound the tax-plan warning query. When defval is 2, a fixed set of answers is
    ''' built and a fresh grid replaces dg before the two MAIN calls.
    ''' </summary>
    Function MRV_FormBEInvoiceSystem_20042021(ByVal inv As String, ByVal pmsCon As OleDbConnection, _
                                   ByRef frm1 As Object, ByVal dg As DataGridView, ByVal lbl As Windows.Forms.Label, _
                                   ByVal FromDate As Date, ByVal ToDate As Date, Optional ByVal defval As Integer = 1, _
                                   Optional ByVal prjname As String = "PMS", Optional ByVal InvType As String = "Sale")


        ' Because of Resume Next in the handler, a failing statement is logged and skipped, and
        ' execution carries on. For example, an empty company table makes every Rows(0) access
        ' fail one by one rather than stopping the function.
        On Error GoTo err_Renamed

        Dim ifp, i, j
        Dim datestring, datestring1

        Dim ans As DialogResult
        ans = Nothing
        ' Clears the shared gsthsn dataset so that the "eInvoice Detail" and "eInvoiceItems
        ' Detail" tables read later come only from this run's MAIN calls.
        gsthsn.Tables.Clear()
        ' Creates the OPERATION\GSTUPDATE folder under the application startup path when it is
        ' absent.
        If Not System.IO.Directory.Exists(Application.StartupPath & "\OPERATION\GSTUPDATE") Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\OPERATION\GSTUPDATE")
        End If
        datestring = Format(FromDate, "yyyy/MM/dd")
        datestring1 = Format(ToDate, "yyyy/MM/dd")

        Dim temp As Object
        Dim dtLedger, dtLedger1 As New DataTable
        Dim dsTemp As New DataSet
        Dim TinvoiceNo As String = ""
        Dim Qlist, Qnote, Qwidth, Qdefault, sqlstr As String
        Dim gstflg As Boolean = False
        Dim notaxflg As Boolean = False
        Dim wstflg As Boolean = False
        Dim Nhead As Boolean = False
        Dim Nhead1 As Boolean = False
        Dim Nhead2 As Boolean = False
        Dim Nhead3 As Boolean = False
        Dim Nhead4 As Boolean = False
        Dim Nhead5 As Boolean = False
        Dim Nhead6 As Boolean = False
        Dim Nhead7 As Boolean = False
        Dim Nhead8 As Boolean = False
        Dim ledgerprintrow As DataRow
        Dim dtFieldMap As New DataTable
        Dim itemcount As Integer = 0
        Dim vouchcount As Integer = 0
        Dim vouchercurresntrecord As String = ""
        Dim tcsdrcr As Boolean = False
        Dim Checkedleg As Boolean = False
        Dim transpodettrue As Boolean = False
        Dim stransfer As Boolean = False
        Dim ContainsNullnLedger As Boolean = False
        Dim billnotcont As Boolean = False
        Dim vaval As Boolean
        Dim docompany As Boolean = False
        Dim setoff As Boolean = False
        Dim batchpres As Boolean = False
        Dim expiredvoutypenamegenrated As Boolean = False
        Dim InvoiceBillGeneratedAlreadyFLG As Boolean = False
        Dim QtyinDSN As Boolean = False
        vaval = False
        fnLoadUnitDictionary()

        Dim dttopbox As New DataTable
        Dim dtbototbox As New DataTable
        Dim dtbillto As New DataTable
        Dim dtcompanyadd As New DataTable
        ' Only the first row of this company query is used, and it supplies every seller field for
        ' every invoice. The state name comes through the left join on statecode.
        dtcompanyadd = pmsFillTable("Select Company.name,Company.address1,Company.address2,Company.city,Company.pincode,Company.statecode As STCODE,statemaster.statename,Company.Phone1,Company.Email,Company.bstno from Company left join statemaster On company.statecode=statemaster.statecode", pmsCon)

        ' This builds the answer table only when defval is 2 and the project is PMS. In every
        ' other case dtFieldMap stays an empty table with no columns when it is passed to both
        ' MAIN calls.
        If defval = 2 Then
            If prjname = "PMS" Then
                dtFieldMap.Columns.Add(New DataColumn("SLNO", GetType(Object)))
                dtFieldMap.Columns.Add(New DataColumn("VALUE", GetType(Object)))
                Qlist = "1. Do you have Reverse Charges? [Check For 'Yes' Else 'No'],2. Do you have e-commerce GSTIN ? [Check For 'Yes' Else 'No'],3. Do you have Bill from and Dispatch from transaction details ? [Check For 'Yes' Else 'No'],4. Do you have Bill to and Ship to transaction details ? [Check For 'Yes' Else 'No'],5. do you have Supply of Service ? [Check For 'Yes' Else 'No'],6. Do you have Bar code details in Items ? [Check For 'Yes' Else 'No'],|SL|7. Do you have free quantity in Items ? [Check For 'Yes' Else 'No'],|SL|8. Do you wish to enter Batch details of Items ? [Check For 'Yes' Else 'No'],9. Do you have Exports Details? [Check For 'Yes' Else 'No'],10. Do you have Eway-bill Details? [Check For 'Yes' Else 'No']"
                Qnote = "Check For 'Yes' Else 'No'"
                Qwidth = "5000"
                Qdefault = "1"
                ' Produces ten rows with SLNO 1 to 10. VALUE is "Yes" for rows 7 and 8, which in
                ' the question list are free quantity and batch details, and "No" for all the
                ' others.
                For i = 1 To 10
                    ledgerprintrow = dtFieldMap.NewRow
                    dtFieldMap.Rows.Add(ledgerprintrow)
                    ledgerprintrow(0) = i
                    If i = 7 Or i = 8 Then
                        ledgerprintrow(1) = "Yes"
                    Else
                        ledgerprintrow(1) = "No"
                    End If
                Next
            End If
        End If

        vouchercurresntrecord = inv
        If vouchercurresntrecord = "" Then
            MsgBox("No Transaction Found, For Current Date Period. Exiting!!")
            Exit Function
        End If

        Dim dtTaxRate As New DataTable
        Dim taxidx As Integer = 0
        Dim msgans As Integer = 0
        Dim taxnames As String = ""
        Dim taxmsg As String = ""
        ' Finds the distinct tax plans used by sale lines in the date range whose afterbefore flag
        ' is 2. Access date literals need the MM/dd/yyyy form between # signs.
        sqlstr = "SElect distinct taxplan.taxname from (sale left join saledetail on sale.invno=saledetail.invno) left join taxplan on saledetail.taxper=taxplan.taxname where taxplan.afterbefore=2 and sale.invdate between #" & Format(FromDate, "MM/dd/yyyy") & "# and #" & Format(ToDate, "MM/dd/yyyy") & "#"
        dtTaxRate = pmsFillTable(sqlstr, pmsCon)

        Dim dtstatemaster, dtInvHeader, dtInvItems As DataTable
        Dim jsonstr As String
        Dim irnreq As ReqPlGenIRN

        If dtTaxRate.Rows.Count > 0 Then
            ' Builds a quoted, comma-separated list for the warning text. For example, plans GST5
            ' and GST12 give 'GST5','GST12'.
            For taxidx = 0 To dtTaxRate.Rows.Count - 1
                If taxnames = "" Then
                    taxnames = "'" & dtTaxRate.Rows(taxidx)("taxname").ToString & "'"
                Else
                    taxnames = taxnames & ",'" & dtTaxRate.Rows(taxidx)("taxname").ToString & "'"
                End If
            Next
            taxmsg = Space(3) & "Plz Verify These below Taxes:" & vbCrLf & Space(3) & taxnames & vbCrLf & Space(3) & "'Before Discount' is used in all These Taxplans." & vbCrLf & Space(3) & "Which Is Not Valid In E-Invoicing System."
            msgans = JK_ModCustomeMsgBox.ShowCustomeMsgBoxJK(taxmsg, "&Got! It Continue,&Exit", "Warning!", " ", "1", JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgWarning, 0, Nothing, Nothing, "", False, 3)
            msgans = 1
            If msgans = 1 Then
            Else
                System.Runtime.InteropServices.Marshal.ReleaseComObject(j)
                Exit Function
            End If
        End If

        If prjname = "PMS" Then
            temp = Nothing
            If temp = "EXITPMS" Then
                Return 0
            End If
            ' A row count above 1 is treated as exceptions shown in the grid. The right panel is
            ' hidden, the left panel fills the form, and answering No ends the function with 0.
            If dg.RowCount > 1 Then
                frm1.SplitContainer1.Panel2.Visible = False
                frm1.SplitContainer1.Panel1.Dock = DockStyle.Fill
                ans = MessageBox.Show("Exception Found In Data!!" & vbCrLf & "Do You Want To Generate FORM B Report Anyway?", "E-INVOICING SYSTEM", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If ans = DialogResult.No Then
                    Return 0
                End If
            Else
                If ifp = False And dg.RowCount <= 0 Then
                End If
            End If
        End If

        Dim dgtemp As DataGridView
        ' With defval 2, dg is replaced by a new, empty grid, so the caller's grid is not the one
        ' handed to the two MAIN calls.
        If defval = 2 Then
            dgtemp = New DataGridView
            dg = Nothing
            dgtemp = New DataGridView
            dg = New DataGridView
            dg = dgtemp
        End If

        ' The header call runs first and the item call second. Both receive the same flags and
        ' answer table, and the code after them reads its two tables from gsthsn.
        MRV_EINVOICING_MAIN(dg, prjname, vouchercurresntrecord, dtFieldMap, 1, Nhead, Nhead1, Nhead2, Nhead3, Nhead4, Nhead5, Nhead6, Nhead7, wstflg, False, "PMS", InvType)
        MRV_EINVOICINGITEMS_MAIN(dg, prjname, vouchercurresntrecord, dtFieldMap, 1, Nhead, Nhead1, Nhead2, Nhead3, Nhead4, Nhead5, Nhead6, Nhead7, wstflg, False, "PMS", InvType)

        dtstatemaster = New DataTable
        dtstatemaster = KbModCommonForAll.pmsFillDataTable("Select statecode,stateName from statemaster", pmsCon.ConnectionString)
        dtInvHeader = New DataTable
        dtInvItems = New DataTable
        jsonstr = String.Empty
        dtInvHeader = gsthsn.Tables("eInvoice Detail")
        dtInvItems = gsthsn.Tables("eInvoiceItems Detail")
        ' Renames the item table's document number column to a name without spaces or an asterisk
        ' so it can be used in the Select filter further down. The rename stays on the table in
        ' gsthsn.
        dtInvItems.Columns("Document Number *").ColumnName = "DocumentNumber"
        irnreq = New ReqPlGenIRN

        Dim slno As Integer
        Dim itemrows() As DataRow
        Dim item As ReqPlGenIRN.ItmList
        ' Each header row produces a fresh request with version 1.1 and the GST tax scheme.
        ' Reverse charge and IGST-on-intra are copied only when they are not DBNull.
        For Each row As DataRow In dtInvHeader.Rows
            irnreq = New ReqPlGenIRN
            irnreq.Version = "1.1"
            irnreq.TranDtls = New ReqPlGenIRN.TranDetails
            irnreq.TranDtls.TaxSch = "GST"
            irnreq.TranDtls.SupTyp = CStr(row("Supply Type code *"))
            If Not IsDBNull(row("Reverse Charge")) Then
                irnreq.TranDtls.RegRev = CStr(row("Reverse Charge"))
            End If
            If Not IsDBNull(row("Igst On Intra")) Then
                irnreq.TranDtls.IgstOnIntra = CStr(row("Igst On Intra"))
            End If

            irnreq.DocDtls = New ReqPlGenIRN.DocSetails
            irnreq.DocDtls.Typ = CStr(row("Document Type *"))
            irnreq.DocDtls.No = CStr(row("Document Number *"))
            irnreq.DocDtls.Dt = CStr(row("Document Date (DD/MM/YYYY) *"))

            irnreq.SellerDtls = New ReqPlGenIRN.SellerDetails
            irnreq.SellerDtls.Gstin = CStr(dtcompanyadd.Rows(0)("bstNo"))
            irnreq.SellerDtls.LglNm = CStr(dtcompanyadd.Rows(0)("name"))
            irnreq.SellerDtls.Addr1 = CStr(dtcompanyadd.Rows(0)("address1"))
            ' An empty second address line is sent as Nothing instead of an empty string, and the
            ' same rule applies to the buyer's second address below.
            irnreq.SellerDtls.Addr2 = CStr(If(dtcompanyadd.Rows(0)("address2").ToString = "", Nothing, dtcompanyadd.Rows(0)("address2")))
            irnreq.SellerDtls.Loc = CStr(dtcompanyadd.Rows(0)("statename"))
            irnreq.SellerDtls.Pin = CInt(dtcompanyadd.Rows(0)("pincode"))
            ' State code, phone and email are set only when their text is non-empty, so blank
            ' values stay unset on the seller object.
            If dtcompanyadd.Rows(0)("STCODE").ToString <> "" Then
                irnreq.SellerDtls.Stcd = CStr(dtcompanyadd.Rows(0)("STCODE"))
            End If
            If dtcompanyadd.Rows(0)("Phone1").ToString <> "" Then
                irnreq.SellerDtls.Ph = CStr(dtcompanyadd.Rows(0)("Phone1"))
            End If
            If dtcompanyadd.Rows(0)("Email").ToString <> "" Then
                irnreq.SellerDtls.Em = CStr(dtcompanyadd.Rows(0)("Email"))
            End If

            irnreq.BuyerDtls = New ReqPlGenIRN.BuyerDetails
            irnreq.BuyerDtls.Gstin = CStr(row("Buyer GSTIN *"))
            irnreq.BuyerDtls.LglNm = CStr(row("Buyer Legal Name *"))
            If Not row("Buyer Trade Name ") = "" Then
                irnreq.BuyerDtls.TrdNm = CStr(row("Buyer Trade Name "))
            End If
            ' The place of supply is stored as a state name in the header row and is turned into a
            ' code by looking it up in the state master. The statecode of the first matching row
            ' is used, and the buyer state below is converted the same way.
            irnreq.BuyerDtls.Pos = CStr(dtstatemaster.Select("stateName='" & row("Buyer POS *") & "'")(0)("statecode"))
            irnreq.BuyerDtls.Addr1 = CStr(row("Buyer Addr1 *"))
            irnreq.BuyerDtls.Addr2 = CStr(If(row("Buyer Addr2").ToString = "", Nothing, row("Buyer Addr2")))
            irnreq.BuyerDtls.Loc = CStr(row("Buyer Location *"))
            ' An empty buyer pin code ends the whole function with 0, so no later invoice in the
            ' loop is processed either.
            If row("Buyer Pin Code") = "" Then
                MsgBox("Buyer Pin Code is Missing. ")
                Return 0
            End If
            irnreq.BuyerDtls.Pin = CInt(row("Buyer Pin Code"))
            irnreq.BuyerDtls.Stcd = CStr(dtstatemaster.Select("stateName='" & row("Buyer State *") & "'")(0)("statecode"))
            If row("Buyer Phone Number").ToString <> "" Then
                irnreq.BuyerDtls.Ph = CStr(row("Buyer Phone Number"))
            End If
            If row("Buyer Email Id").ToString <> "" Then
                irnreq.BuyerDtls.Em = CStr(row("Buyer Email Id"))
            End If

            irnreq.ItemList = New List(Of ReqPlGenIRN.ItmList)
            slno = 1
            ' Picks this invoice's item rows by document number through the renamed column. SlNo
            ' restarts at 1 for each invoice, so three items are numbered "1", "2" and "3".
            itemrows = dtInvItems.Select("DocumentNumber='" & row("Document Number *") & "'")
            For Each itemrow As DataRow In itemrows
                item = New ReqPlGenIRN.ItmList
                item.SlNo = CStr(slno)
                slno = slno + 1
                item.IsServc = CStr(itemrow("Is_Service *"))
                item.PrdDesc = CStr(itemrow("Product Description"))
                item.HsnCd = CStr(itemrow("HSN code *"))
                item.BchDtls = New BatchDetails
                item.BchDtls.Nm = CStr(itemrow("Batch Name"))
                ' Batch expiry and warranty dates are set only when non-empty, while the batch
                ' name is always copied.
                If Not itemrow("Batch Expiry Dt") = "" Then
                    item.BchDtls.ExpDt = CStr(itemrow("Batch Expiry Dt"))
                End If
                If Not itemrow("Warranty Dt") = "" Then
                    item.BchDtls.WrDt = CStr(itemrow("Warranty Dt"))
                End If
                item.Qty = CDbl(itemrow("Quantity *"))
                ' The unit text from the item row is passed through dis before it is stored.
                item.Unit = dis(CStr(itemrow("Unit *")))
                ' Each amount is formatted to two decimal places and parsed back to Double. For
                ' example, 1234.5678 becomes "1234.57" and then 1234.57.
                item.UnitPrice = CDbl(Format(itemrow("Unit Price *"), "########0.00"))
                item.TotAmt = CDbl(Format(itemrow("Gross Amount *"), "########0.00"))
                item.Discount = CDbl(Format(itemrow("Discount"), "########0.00"))
                item.AssAmt = CDbl(Format(itemrow("Taxable value *"), "########0.00"))
                item.GstRt = CDbl(Format(itemrow("Rate"), "########0.00"))
                item.SgstAmt = CDbl(Format(itemrow("Sgst Amt(Rs)"), "########0.00"))
                item.IgstAmt = CDbl(Format(itemrow("Igst Amt (Rs)"), "########0.00"))
                item.CgstAmt = CDbl(Format(itemrow("Cgst Amt (Rs)"), "########0.00"))
                item.CesRt = CDbl(Format(itemrow("Cess Rate (%)"), "########0.00"))
                item.CesAmt = CDbl(Format(itemrow("Cess Amt Adval (Rs)"), "########0.00"))
                item.CesNonAdvlAmt = CDbl(Format(itemrow("Cess Non Adval Amt (Rs)"), "########0.00"))
                item.StateCesRt = CDbl(Format(itemrow("State Cess Rate (%)"), "########0.00"))
                item.StateCesAmt = CDbl(Format(itemrow("State Cess Adval Amt (Rs)"), "########0.00"))
                item.StateCesNonAdvlAmt = CDbl(Format(itemrow("State Cess Non-Adval Amt (Rs)"), "########0.00"))
                item.OthChrg = CDbl(Format(itemrow("Other charges"), "########0.00"))
                item.TotItemVal = CDbl(Format(itemrow("Item Total *"), "########0.00"))
                ' Attribute details are explicitly left as Nothing for every item.
                item.AttribDtls = Nothing
                irnreq.ItemList.Add(item)
            Next

            ' Invoice-level totals come from the header row, not from summing the items. They are
            ' rounded to two decimals in the same way as the item amounts.
            irnreq.ValDtls = New ReqPlGenIRN.ValDetails
            irnreq.ValDtls.AssVal = CDbl(Format(row("Total Taxable value *"), "########0.00"))
            irnreq.ValDtls.CgstVal = CDbl(Format(row("Cgst Amt"), "########0.00"))
            irnreq.ValDtls.SgstVal = CDbl(Format(row("Sgst Amt"), "########0.00"))
            irnreq.ValDtls.IgstVal = CDbl(Format(row("Igst Amt"), "########0.00"))
            irnreq.ValDtls.CesVal = CDbl(Format(row("Cess Amt"), "########0.00"))
            irnreq.ValDtls.StCesVal = CDbl(Format(row("State Cess Amt"), "########0.00"))
            irnreq.ValDtls.Discount = CDbl(Format(row("discount"), "########0.00"))
            irnreq.ValDtls.OthChrg = CDbl(Format(row("Other charges"), "########0.00"))
            irnreq.ValDtls.RndOffAmt = CDbl(Format(row("Round off"), "########0.00"))
            irnreq.ValDtls.TotInvVal = CDbl(Format(row("Total Invoice value *"), "########0.00"))

            ' json is assigned on each pass of the loop with the serialized request for the
            ' current header row.
            json = JsonConvert.SerializeObject(irnreq)
        Next

        Exit Function

' Logs the error through objErrt under the "Json_createion" label and shows its description.
' Resume Next then continues with the statement after the one that failed.
err_Renamed:
        objErrt.pmsRuntimeExceptionTracker(Err, "Json_createion", True)
        MsgBox("Json createion  Error: " & Err.Description)
        Resume Next
    End Function
End Class
