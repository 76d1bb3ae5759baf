' Fills two panels on a purchase form: a per-tax summary grid and a pending packing slip/challan
' count. dmShowVATDetail walks every tax name listed in Combo10 and totals the matching
' MSHFlexItemList rows into MSHFlexGrid4, then shows FrameTaxDesc. P_GetCompanyPackDetailCount
' reads flags from the Parameter table, then counts open challan lines for a party only when
' ConvertGrid has no rows. Both routines use On Error Resume Next, so a failing statement is
' skipped and the next one runs.
Imports ADODB
Partial Module Module15000
    Public Sub dmShowVATDetail(ByVal frmpur)
        On Error Resume Next
        Dim i, J, f As Integer
        Dim TaxName As String = String.Empty
        Dim TotTaxOnAmt As Double
        Dim TotVatAmt As Double
        Dim TotSurAmt As Double
        Dim TotAddsurAmt As Double
        Dim NewTax As Boolean
        ''''''''''''''''''' VAT Detail ''''''''''''''''''
        frmpur.MSHFlexGrid4.Clear()
        frmpur.MSHFlexGrid4.ClearStructure()
        ' Two rows give the header plus one blank row to fill. J is always Rows - 1, and Rows
        ' grows after each write, so the grid always ends with one empty trailing row.
        frmpur.MSHFlexGrid4.Rows = 2
        frmpur.MSHFlexGrid4.Cols = 3
        frmpur.MSHFlexGrid4.ColWidth(0) = 1600
        frmpur.MSHFlexGrid4.ColWidth(1) = 1500
        frmpur.MSHFlexGrid4.ColWidth(2) = 1400
        frmpur.MSHFlexGrid4.TextMatrix(0, 0) = "Tax Name"
        frmpur.MSHFlexGrid4.TextMatrix(0, 1) = "Tax On Amt."
        frmpur.MSHFlexGrid4.TextMatrix(0, 2) = "Tax Amt."
        ' Totals are reset for each tax name, so each name gets its own sums.
        For f = 0 To frmpur.Combo10.Items.Count - 1
            TaxName = ""
            TotTaxOnAmt = 0
            TotVatAmt = 0
            TotSurAmt = 0
            TotAddsurAmt = 0
            NewTax = False
            TaxName = frmpur.Combo10.Items(f).ToString
            For i = 1 To frmpur.MSHFlexItemList.Rows - 1
                ' Column 12 of the item list holds the row's tax name. Columns 34, 9, 28 and 32
                ' are summed only for rows whose name matches exactly.
                If TaxName = frmpur.MSHFlexItemList.TextMatrix(i, 12) Then
                    TotTaxOnAmt = TotTaxOnAmt + Val(frmpur.MSHFlexItemList.TextMatrix(i, 34))
                    TotVatAmt = TotVatAmt + Val(frmpur.MSHFlexItemList.TextMatrix(i, 9))
                    TotSurAmt = TotSurAmt + Val(frmpur.MSHFlexItemList.TextMatrix(i, 28)) 'Suryacharge
                    TotAddsurAmt = TotAddsurAmt + Val(frmpur.MSHFlexItemList.TextMatrix(i, 32)) 'additional suryacharge
                    NewTax = True
                End If
            Next
            ' A tax name with no matching item rows adds no grid row.
            If NewTax = True Then
                J = frmpur.MSHFlexGrid4.Rows - 1
                frmpur.MSHFlexGrid4.TextMatrix(J, 0) = TaxName
                ' When the showkot parameter is 2, surcharge is added. For example, VAT 10,
                ' surcharge 2 and additional surcharge 1 give 11.00; any other setting gives 9.00.
                If GetParameterDataTable("showkot", False, 0) = 2 Then
                    frmpur.MSHFlexGrid4.TextMatrix(J, 1) = Format(TotVatAmt + TotSurAmt - TotAddsurAmt, "0.00########")
                Else
                    frmpur.MSHFlexGrid4.TextMatrix(J, 1) = Format(TotVatAmt - TotAddsurAmt, "0.00########")
                End If

                ' Column 2 receives the column-34 total. The format keeps two decimals and allows
                ' up to ten.
                frmpur.MSHFlexGrid4.TextMatrix(J, 2) = Format(TotTaxOnAmt, "0.00########")
                frmpur.MSHFlexGrid4.Rows = frmpur.MSHFlexGrid4.Rows + 1
            End If
        Next
        frmpur.FrameTaxDesc.Visible = True
    End Sub
    Function P_GetCompanyPackDetailCount(ByVal frmpur, ByVal P_PCODE, ByVal P_Date, ByVal P_InvoiceType, _
  ByVal P_TxtNitem, ByVal P_TxtAmt, ByVal P_TxtTax, ByVal P_TxtDis, ByVal P_TxtRnd, ByVal P_TxtGross, _
  Optional ByVal ConvertGrid = Nothing, Optional ByVal P_Invno = Nothing, Optional ByVal P_Invtype = Nothing)
        On Error Resume Next
        Dim SqlCmd As String = String.Empty
        Dim cnt As Integer
        Dim RsPending As ADODB.Recordset
        RsPending = New ADODB.Recordset
        Dim RsParameterSch As ADODB.Recordset
        RsParameterSch = New ADODB.Recordset
        ' Boolean parameter flags are turned into 1/0 below. The recordset is closed and then
        ' reused for the challan query.
        RsParameterSch.Open("Select AutoSchemeSaleFrom,nearexpirydays,multidiscount,negativebilling From Parameter", pms.G_Con, CursorTypeEnum.adOpenDynamic)
        Dim ValidityCalculateFrom, NearExpiryDays As Object
        Dim MultiDisc, NegativeBilling As Integer
        ValidityCalculateFrom = RsParameterSch!AutoSchemeSaleFrom
        NearExpiryDays = RsParameterSch!nearexpirydays

        If RsParameterSch!negativebilling = True Then
            NegativeBilling = 1
        Else
            NegativeBilling = 0
        End If

        If RsParameterSch!multidiscount = True Then
            MultiDisc = 1
        Else
            MultiDisc = 0
        End If
        RsParameterSch.Close()

        Dim cntRows As Integer
        cntRows = ConvertGrid.rows
        ' When the conversion grid already has rows, the pending panel is hidden and no query
        ' runs.
        If cntRows > 0 Then
            frmpur.FLX1(1).Visible = False
        Else
            ' Selects challan lines for party P_PCODE dated on or before P_Date whose billed plus
            ' free plus replacement quantity exceeds ConvQty, meaning lines not yet fully
            ' converted. The date is written as MM/dd/yyyy inside # delimiters.
            SqlCmd = "SELECT product.pname, (challandetail.Qtybilled) As Qty, challandetail.Qtyfree as Free, challan.Sno, format(challan.Sdate,'dd/MM/yy'),Product.Pno1 As Pno1,FORMAT(challandetail.NetAmount,'########0.00') as NetAmount " & _
            ",challandetail.batchno,format(challandetail.mrp,'#####0.00') as Mrp,challandetail.expdate,format(challandetail.Purchaserate,'########0.00####') as Rate,format(challandetail.actualrate,'#########0.00####') as OrgRate,challandetail.scheme,challandetail.discountper,challandetail.discountamount,challandetail.tax,challandetail.total," & _
            "challandetail.batchtoprint,challandetail.godownname,challandetail.salerate,challandetail.traderate,challandetail.instrate,challandetail.netrate,challandetail.TaxPer,challandetail.fexcise,challandetail.excise,challandetail.cstsuffered,challandetail.excisecstamt,challandetail.Pratewexcise,challandetail.falsescheme,challandetail.schdis,challandetail.packing,challandetail.Qtyrepl" & _
            " FROM (challan INNER JOIN challandetail ON challan.Sno = challandetail.Sno) INNER JOIN product ON challandetail.pno1 = product.pno1" & _
            " Where challan.Pcode = (" & Val(P_PCODE) & ") And Challan.[sdate] <= #" & Format(CDate(P_Date), "MM/dd/yyyy") & "# And (challandetail.Qtybilled+challandetail.QtyFree+challandetail.QtyRepl) > challandetail.ConvQty " & _
             " Order By Product.Pname,challan.sdate,val(challan.sno)"
            cnt = 0
            ' A static cursor is used so RecordCount returns the actual row count.
            RsParameterSch.Open(SqlCmd, pms.G_Con, CursorTypeEnum.adOpenStatic)
            cnt = RsParameterSch.RecordCount
            ' A single 8000-wide cell holds only the label text.
            frmpur.FLX1(1).Rows = 1
            frmpur.FLX1(1).Cols = 1
            frmpur.FLX1(1).ColWidth(0) = 8000
            frmpur.FLX1(1).MergeCells = MSHierarchicalFlexGridLib.MergeCellsSettings.flexMergeRestrictRows
            ' With 3 pending lines, the label reads "Pending Packing Slip/Challan:3 ". With none,
            ' the cell is blanked and hidden.
            If cnt > 0 Then
                frmpur.FLX1(1).Visible = True
                frmpur.FLX1(1).TextMatrix(0, 0) = "Pending Packing Slip/Challan:" & cnt & " "
            Else
                frmpur.FLX1(1).TextMatrix(0, 0) = ""
                frmpur.FLX1(1).Visible = False
            End If
        End If
    End Function
End Module
