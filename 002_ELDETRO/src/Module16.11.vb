Option Strict Off
Option Explicit On
Imports System.Data.OleDb

Partial Module Module16

    ''' <summary>
    ''' Saves the credit note on frmCrd (Accept or Modify), the counterpart of DebitAdd: the
    ''' header (credit) and its lines (creditdetail) as CreditEditRead reads them back. Sale-return
    ''' lines put their quantity (with free) back into stock (and the godown), a modify first
    ''' takes the old lines out again; the party is credited with the change of the gross; then
    ''' the bill adjustment (LabelAdj), the multi-unit detail and the other information are saved.
    ''' userLogProduct gets one entry per line.
    ''' </summary>
    Public Sub CreditAdd(ByVal frmCrd As Form12, ByVal pmsFrmOInfoCdt As Object, ByVal pmsFrmCdtForm As Object, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        On Error Resume Next
        Dim cno As String = frmCrd.Text6.Text.Trim
        Dim pcode As Integer = Val(frmCrd.Text42.Text)
        Dim oldGross As Double = 0, oldPcode As Integer = 0

        ' Lines saved before are taken back out of stock.
        Dim cmd As New OleDbCommand("select pno1, batchno, quantity, quantityfree, godownname, status from creditdetail where creditno = ?", G_OleCon)
        cmd.Parameters.AddWithValue("creditno", cno)
        Dim oldLines As New DataTable
        oldLines.Load(cmd.ExecuteReader())
        For Each r As DataRow In oldLines.Rows
            If Convert.ToString(r("status")) = "F" Then CreditStockChange(Val(r("pno1") & ""), Convert.ToString(r("batchno")), -(Val(r("quantity") & "") + Val(r("quantityfree") & "")), Convert.ToString(r("godownname")))
        Next
        cmd = New OleDbCommand("delete from creditdetail where creditno = ?", G_OleCon)
        cmd.Parameters.AddWithValue("creditno", cno)
        cmd.ExecuteNonQuery()

        ' Header.
        Dim da As New OleDbDataAdapter(New OleDbCommand("select * from credit where creditno = ?", G_OleCon))
        da.SelectCommand.Parameters.AddWithValue("creditno", cno)
        Dim cb As New OleDbCommandBuilder(da)
        Dim dt As New DataTable
        da.Fill(dt)
        If dt.Rows.Count = 0 Then
            dt.Rows.Add()
        Else
            oldGross = Val(dt.Rows(0)("gross") & "")
            oldPcode = Val(dt.Rows(0)("pcode") & "")
        End If
        Dim h As DataRow = dt.Rows(0)
        Dim di As Object = pmsFrmCdtForm
        SetCreditField(h, "creditno", cno)
        SetCreditField(h, "creditdate", CreditDateOrNull(frmCrd.Text1.Text))
        SetCreditField(h, "pcode", pcode)
        SetCreditField(h, "seriesname", frmCrd.Text55.Text.Trim)
        SetCreditField(h, "reasonofreturn", frmCrd.txtreasonofreturn.Text)
        SetCreditField(h, "pregst", If(frmCrd.Check2.Checked, 1, 0))
        SetCreditField(h, "address1", frmCrd.txtAddress1.Text)
        SetCreditField(h, "address2", frmCrd.txtAddress2.Text)
        SetCreditField(h, "amount", Val(frmCrd.Text5.Text))
        SetCreditField(h, "noofitem", Val(frmCrd.Text7.Text))
        SetCreditField(h, "lessdiscount", Val(frmCrd.Text17.Text))
        SetCreditField(h, "freight", Val(frmCrd.Text38.Text))
        SetCreditField(h, "cashdiscounton", Val(frmCrd.Text37.Text))
        SetCreditField(h, "cashdiscountper", Val(frmCrd.Text36.Text))
        SetCreditField(h, "cashdiscountamt", Val(frmCrd.Text35.Text))
        SetCreditField(h, "prodtax", Val(frmCrd.Text18.Text))
        SetCreditField(h, "gross", Val(frmCrd.Text16.Text))
        SetCreditField(h, "roundedoff", Val(frmCrd.Text25.Text))
        SetCreditField(h, "numberd", Val(frmCrd.Text33.Text))
        SetCreditField(h, "adjustment", frmCrd.Text48.Text)
        SetCreditField(h, "bstno", frmCrd.Label65.Text)
        SetCreditField(h, "gstintype", Val(frmCrd.Label65.Tag & ""))
        SetCreditField(h, "invtype", If(frmCrd.Label32.Text = "Inter-State Supply", 2, 1))
        If RkCheckRemarksMultiline() = 1 Then SetCreditField(h, "remarks2", frmCrd.Text19.Rtf) Else SetCreditField(h, "remarks", frmCrd.Text19.Text)
        SetCreditField(h, "salespersonno", Val(frmCrd.Text58.Text))
        SetCreditField(h, "rmdate", CreditDateOrNull(di.txtRMDate.Text))
        SetCreditField(h, "rmtime", If(IsDate(di.txtRMTime.Text), CDate(di.txtRMTime.Text), DBNull.Value))
        SetCreditField(h, "lrno", di.Text26.Text)
        SetCreditField(h, "transport", di.Text29.Text)
        SetCreditField(h, "nofcases", Val(di.Text25.Text))
        SetCreditField(h, "lrdate", CreditDateOrNull(di.Text30.Text))
        SetCreditField(h, "challanno", di.txtChallanNo.Text)
        SetCreditField(h, "challandate", CreditDateOrNull(di.txtChallanDate.Text))
        SetCreditField(h, "bank", di.txtBank.Text)
        SetCreditField(h, "orderno", di.txtOrderNo.Text)
        SetCreditField(h, "orderdate", CreditDateOrNull(di.txtOrderDate.Text))
        SetCreditField(h, "sorderby", di.txtOrderBy.Text)
        SetCreditField(h, "intactcase", Val(di.txtCaseIntact.Text))
        SetCreditField(h, "nonintactcase", Val(di.txtLoose.Text))
        SetCreditField(h, "rdpermit", di.txtRDPermit.Text)
        SetCreditField(h, "privatemark", di.txtPrivateMark.Text)
        If pmsGSTActive Then
            SetCreditField(h, "placeofsupply", di.txtPlaceOfSupply.Text)
            SetCreditField(h, "addressofsupply", di.txtAddressOfSupply.Text)
            SetCreditField(h, "statecodesupply", di.txtSupplyStateCode.Text)
        End If
        SetCreditField(h, "hname", frmCrd.PmsUCPatientDetail1.txtHospitalName.Text)
        SetCreditField(h, "ward", frmCrd.PmsUCPatientDetail1.txtWard.Text)
        SetCreditField(h, "refbyname", frmCrd.PmsUCPatientDetail1.txtRefBy.Text)
        SetCreditField(h, "doctorno", Val(frmCrd.PmsUCPatientDetail1.txtRefBy.AccessibleDescription))
        da.Update(dt)

        ' Lines: every row with a product that is not marked deleted ("D" in column 30).
        Dim dda As New OleDbDataAdapter(New OleDbCommand("select * from creditdetail where creditno = ?", G_OleCon))
        dda.SelectCommand.Parameters.AddWithValue("creditno", cno)
        Dim dcb As New OleDbCommandBuilder(dda)
        Dim ddt As New DataTable
        dda.Fill(ddt)
        userLogProduct = New List(Of PmsUtl.UserLogModel)
        Dim g As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = frmCrd.ListGrid3
        For i As Integer = 1 To g.Rows - 1
            If Trim(g.get_TextMatrix(i, 1)) = "" Or Val(g.get_TextMatrix(i, 19)) = 0 Or Trim(g.get_TextMatrix(i, 30)) = "D" Then Continue For
            Dim kind As String = Trim(g.get_TextMatrix(i, 0))
            Dim st As String = If(kind = "Breakage", "B", If(kind = "Expired", "E", If(kind = "Price Diff.", "P", "F")))
            Dim d As DataRow = ddt.NewRow()
            SetCreditField(d, "creditno", cno)
            SetCreditField(d, "pno1", Val(g.get_TextMatrix(i, 19)))
            SetCreditField(d, "status", st)
            SetCreditField(d, "batchno", g.get_TextMatrix(i, 2))
            SetCreditField(d, "expdate", If(IsDate(g.get_TextMatrix(i, 3)), CDate(g.get_TextMatrix(i, 3)), If(IsDate("01/" & g.get_TextMatrix(i, 3)), CDate("01/" & g.get_TextMatrix(i, 3)), DBNull.Value)))
            SetCreditField(d, "mrp", Val(g.get_TextMatrix(i, 4)))
            SetCreditField(d, "quantity", Val(g.get_TextMatrix(i, 5)))
            SetCreditField(d, "quantityfree", Val(g.get_TextMatrix(i, 6)))
            SetCreditField(d, "scheme", g.get_TextMatrix(i, 7))
            SetCreditField(d, "rate1", Val(g.get_TextMatrix(i, 8)))
            SetCreditField(d, "discountper", Val(g.get_TextMatrix(i, 9)))
            SetCreditField(d, "qtyrepl", Val(g.get_TextMatrix(i, 10)))
            SetCreditField(d, "amount", Val(g.get_TextMatrix(i, 11)))
            SetCreditField(d, "rate2", Val(g.get_TextMatrix(i, 12)))
            SetCreditField(d, "packing", g.get_TextMatrix(i, 13))
            SetCreditField(d, "discount", Val(g.get_TextMatrix(i, 14)))
            SetCreditField(d, "taxtype", g.get_TextMatrix(i, 15))
            SetCreditField(d, "taxamount", Val(g.get_TextMatrix(i, 16)))
            SetCreditField(d, "batchtoprint", g.get_TextMatrix(i, 17))
            SetCreditField(d, "godownname", g.get_TextMatrix(i, 18))
            SetCreditField(d, "orgmrp", Val(g.get_TextMatrix(i, 20)))
            SetCreditField(d, "retinvno", g.get_TextMatrix(i, 21))
            SetCreditField(d, "retinvdate", CreditDateOrNull(g.get_TextMatrix(i, 22)))
            SetCreditField(d, "salespersonno", Val(g.get_TextMatrix(i, 24)))
            SetCreditField(d, "batchtoprint2", g.get_TextMatrix(i, 26))
            SetCreditField(d, "hsncode", g.get_TextMatrix(i, 27))
            SetCreditField(d, "typeofhsncode", g.get_TextMatrix(i, 28))
            SetCreditField(d, "productpos", Val(g.get_TextMatrix(i, 29)))
            SetCreditField(d, "orgrate", Val(g.get_TextMatrix(i, 31)))
            ddt.Rows.Add(d)
            If st = "F" Then CreditStockChange(Val(g.get_TextMatrix(i, 19)), g.get_TextMatrix(i, 2), Val(g.get_TextMatrix(i, 5)) + Val(g.get_TextMatrix(i, 6)), g.get_TextMatrix(i, 18))
            userLogProduct.Add(New PmsUtl.UserLogModel(g.get_TextMatrix(i, 19), g.get_TextMatrix(i, 2), g.get_TextMatrix(i, 8), g.get_TextMatrix(i, 14), If(Trim(g.get_TextMatrix(i, 30)) = "", "N", Trim(g.get_TextMatrix(i, 30))), g.get_TextMatrix(i, 29)))
        Next
        dda.Update(ddt)

        ' The party is credited with the new gross (a modify takes the old gross off first).
        If oldPcode <> 0 Then CreditPartyChange(oldPcode, -oldGross)
        CreditPartyChange(pcode, Val(frmCrd.Text16.Text))

        Sk_SaveBillAdjDetailDAO(cno, frmCrd.LabelAdj, ADJ_TYPE.ADJ_CDT, pms.Db, frmCrd.Command2.Text)
        Dim objMultiUnit As New pmsClsMultiUnit_UC
        objMultiUnit.dmAcceptMultiUnit(frmCrd.dtMUnitcdt, cno, If(frmCrd.Command2.Text = "&Accept", 0, 1), 3101, 2, False)
        If frmCrd.cmdAddlInfo.Visible = True Then Sk_Mod_Req_Globalfunction.asSaveOtherInfoForm(pmsFrmOInfoCdt, cno, "CDT", 1)
    End Sub

    Private Sub SetCreditField(ByVal r As DataRow, ByVal name As String, ByVal value As Object)
        If r.Table.Columns.Contains(name) Then r(name) = value
    End Sub

    Private Function CreditDateOrNull(ByVal text As String) As Object
        If IsDate(text) Then Return CDate(text)
        Return DBNull.Value
    End Function

    ''' <summary>
    ''' Adds qty to the stock of the product and batch (and to its godown when one is named).
    ''' </summary>
    Private Sub CreditStockChange(ByVal pno1 As Integer, ByVal batch As String, ByVal qty As Double, ByVal godown As String)
        On Error Resume Next
        Dim cmd As New OleDbCommand("update stock set quantity = quantity + ? where pno1 = ? and trim(batchno) = ?", G_OleCon)
        cmd.Parameters.AddWithValue("qty", qty)
        cmd.Parameters.AddWithValue("pno1", pno1)
        cmd.Parameters.AddWithValue("batchno", Trim(batch))
        cmd.ExecuteNonQuery()
        If Trim(godown) <> "" Then PmsUtl.asUpdateGodownStockFromInvoice(Trim(godown), pno1, Trim(batch), Math.Abs(qty), If(qty > 0, 1, 2), 0)
    End Sub

    Private Sub CreditPartyChange(ByVal pcode As Integer, ByVal amount As Double)
        On Error Resume Next
        Dim cmd As New OleDbCommand("update party set credit = credit + ? where pcode = ?", G_OleCon)
        cmd.Parameters.AddWithValue("amount", amount)
        cmd.Parameters.AddWithValue("pcode", pcode)
        cmd.ExecuteNonQuery()
    End Sub
End Module
