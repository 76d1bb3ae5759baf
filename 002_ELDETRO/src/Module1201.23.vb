Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop.Access
Partial Module Module1201
    ''' <summary>
    ''' Saves the transfer in of Form1201, the undoing of TransferInDelete: the header (transferin,
    ''' keyed by sno in Text26) from the fields TransferInEditRead fills, one transferindetail row
    ''' per item-grid row (the columns TransferInEditRead reads back), billed + free + replacement
    ''' quantity added to the batch's stock and godown (a batch not yet in stock gets its row), and the gross
    ''' credited to the party. On Modify the old entry's stock, lines and credit are taken back first.
    ''' </summary>
    Public Sub TransferInAdd(ByRef frmTIN As Object, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        On Error Resume Next
        Dim tc As String = frmTIN.Text26.Text.ToString.Trim
        Dim rsHead As Dao.Recordset = TinQuery("PARAMETERS pSno Text(255); select transferin.* from transferin where sno=[pSno]", tc)
        Dim rsLine As Dao.Recordset = TinQuery("PARAMETERS pSno Text(255); select transferindetail.* from transferindetail where sno=[pSno]", tc)
        pms.Mytable3.Index = "party1"
        If rsHead.RecordCount > 0 Then
            pms.Mytable3.Seek("=", rsHead.Fields("pcode").Value)
            If pms.Mytable3.NoMatch = False Then
                pms.Mytable3.Edit()
                pms.Mytable3.Fields("credit").Value = Val(pms.Mytable3.Fields("credit").Value & "") - Val(rsHead.Fields("gross").Value & "")
                pms.Mytable3.Update()
            End If
            Do While Not rsLine.EOF
                Dim oldQty As Double = Val(rsLine.Fields("qtybilled").Value & "") + Val(rsLine.Fields("qtyfree").Value & "") + Val(rsLine.Fields("qtyrepl").Value & "")
                TinStock(rsLine.Fields("pno1").Value, rsLine.Fields("batchno").Value & "", -oldQty, Nothing)
                If Trim(rsLine.Fields("godownname").Value & "") <> "" Then PmsUtl.asUpdateGodownStockFromInvoice(Trim(rsLine.Fields("godownname").Value & ""), rsLine.Fields("pno1").Value, Trim(rsLine.Fields("batchno").Value & ""), oldQty, 2)
                rsLine.Delete()
                rsLine.MoveNext()
            Loop
            rsHead.Edit()
        Else
            rsHead.AddNew()
            rsHead.Fields("sno").Value = tc
            rsHead.Fields("paid").Value = 0
            rsHead.Fields("adjustment").Value = 0
            rsHead.Fields("padjustment").Value = 0
        End If
        rsHead.Fields("invno").Value = frmTIN.Text5.Text.Trim
        rsHead.Fields("invdate").Value = CDate(frmTIN.Text6.Text)
        If IsDate(frmTIN.Text29.Text) Then rsHead.Fields("sdate").Value = CDate(frmTIN.Text29.Text)
        If IsDate(frmTIN.Text11.Text) Then rsHead.Fields("duedate").Value = CDate(frmTIN.Text11.Text)
        rsHead.Fields("pcode").Value = Val(frmTIN.Text47.Text)
        rsHead.Fields("noitem").Value = Val(frmTIN.Text20.Text)
        rsHead.Fields("total").Value = Val(frmTIN.Text12.Text)
        rsHead.Fields("cashdiscountper").Value = Val(frmTIN.Text15.Text)
        rsHead.Fields("cashdiscountamount").Value = Val(frmTIN.Text10.Text)
        rsHead.Fields("prodtax").Value = Val(frmTIN.Text42.Text)
        rsHead.Fields("proddis").Value = Val(frmTIN.Text43.Text)
        rsHead.Fields("invamt").Value = Val(frmTIN.Text39.Text)
        rsHead.Fields("frieght").Value = Val(frmTIN.Text25.Text)
        rsHead.Fields("otheradj").Value = Val(frmTIN.Text44.Text)
        rsHead.Fields("roundedoff").Value = Val(frmTIN.Text46.Text)
        rsHead.Fields("gross").Value = Val(frmTIN.Text14.Text)
        rsHead.Fields("remarks").Value = frmTIN.Text28.Text
        rsHead.Fields("orderno").Value = frmTIN.TextOrd.Text
        rsHead.Fields("PurType").Value = frmTIN.txtTinCode.Text
        rsHead.Fields("PPlan").Value = frmTIN.TextPPlan.Text
        rsHead.Fields("invoicetype").Value = If(frmTIN.Text48.Text = "Cash", 1, 2)
        rsHead.Fields("postinginaccount").Value = frmTIN.Check1.Checked
        rsHead.Fields("postinginreport").Value = frmTIN.Check2.Checked
        rsHead.Update()
        userLogProduct = New List(Of PmsUtl.UserLogModel)
        With frmTIN.MSHFlexItemList
            For r As Integer = 1 To .Rows - 1
                Dim pno1 As Integer = Val(.get_TextMatrix(r, 38))
                If pno1 = 0 Then Continue For
                Dim batch As String = Trim(.get_TextMatrix(r, 1))
                userLogProduct.Add(New PmsUtl.UserLogModel(pno1, batch, Val(.get_TextMatrix(r, 3)), Val(.get_TextMatrix(r, 7)), "N", Val(.get_TextMatrix(r, 56))))
                rsLine.AddNew()
                rsLine.Fields("sno").Value = tc
                rsLine.Fields("pno1").Value = pno1
                rsLine.Fields("batchno").Value = batch
                rsLine.Fields("mrp").Value = Val(.get_TextMatrix(r, 2))
                rsLine.Fields("purchaserate").Value = Val(.get_TextMatrix(r, 3))
                rsLine.Fields("qtybilled").Value = Val(.get_TextMatrix(r, 4))
                rsLine.Fields("qtyfree").Value = Val(.get_TextMatrix(r, 5))
                rsLine.Fields("schdis").Value = .get_TextMatrix(r, 6)
                rsLine.Fields("discountper").Value = Val(.get_TextMatrix(r, 7))
                rsLine.Fields("qtyrepl").Value = Val(.get_TextMatrix(r, 8))
                rsLine.Fields("total").Value = Val(.get_TextMatrix(r, 9))
                If IsDate("01/" & .get_TextMatrix(r, 10)) Then rsLine.Fields("mfgdate").Value = CDate("01/" & .get_TextMatrix(r, 10))
                If IsDate(.get_TextMatrix(r, 11)) And Len(.get_TextMatrix(r, 11)) > 7 Then
                    rsLine.Fields("expdate").Value = CDate(.get_TextMatrix(r, 11))
                ElseIf IsDate("01/" & .get_TextMatrix(r, 11)) Then
                    rsLine.Fields("expdate").Value = CDate("01/" & .get_TextMatrix(r, 11))
                End If
                rsLine.Fields("taxper").Value = .get_TextMatrix(r, 12)
                rsLine.Fields("traderate").Value = Val(.get_TextMatrix(r, 13))
                rsLine.Fields("salerate").Value = Val(.get_TextMatrix(r, 14))
                rsLine.Fields("instrate").Value = Val(.get_TextMatrix(r, 15))
                rsLine.Fields("netrate").Value = Val(.get_TextMatrix(r, 16))
                rsLine.Fields("netamount").Value = Val(.get_TextMatrix(r, 17))
                rsLine.Fields("godownname").Value = Trim(.get_TextMatrix(r, 18))
                rsLine.Fields("discountamount").Value = Val(.get_TextMatrix(r, 32))
                rsLine.Fields("batchtoprint").Value = .get_TextMatrix(r, 33)
                rsLine.Fields("tax").Value = Val(.get_TextMatrix(r, 34))
                rsLine.Fields("scheme").Value = .get_TextMatrix(r, 35)
                rsLine.Fields("packing").Value = .get_TextMatrix(r, 36)
                rsLine.Fields("actualrate").Value = Val(.get_TextMatrix(r, 39))
                rsLine.Fields("HSNCODE").Value = .get_TextMatrix(r, 42)
                rsLine.Fields("productpos").Value = Val(.get_TextMatrix(r, 56))
                rsLine.Fields("pno2").Value = TinStock(pno1, batch, Val(.get_TextMatrix(r, 4)) + Val(.get_TextMatrix(r, 5)) + Val(.get_TextMatrix(r, 8)), rsLine)
                rsLine.Update()
                If Trim(.get_TextMatrix(r, 18)) <> "" Then PmsUtl.asUpdateGodownStockFromInvoice(Trim(.get_TextMatrix(r, 18)), pno1, batch, Val(.get_TextMatrix(r, 4)) + Val(.get_TextMatrix(r, 5)) + Val(.get_TextMatrix(r, 8)), 1, Val(.get_TextMatrix(r, 2)), "")
            Next
        End With
        pms.Mytable3.Seek("=", Val(frmTIN.Text47.Text))
        If pms.Mytable3.NoMatch = False Then
            pms.Mytable3.Edit()
            pms.Mytable3.Fields("credit").Value = Val(pms.Mytable3.Fields("credit").Value & "") + Val(frmTIN.Text14.Text)
            pms.Mytable3.Update()
        End If
    End Sub

    Private Function TinQuery(ByVal sql As String, ParamArray values() As Object) As Dao.Recordset
        Dim qd As Object = pms.Db.CreateQueryDef("", sql)
        For i As Integer = 0 To values.Length - 1
            qd.Parameters(i).Value = values(i)
        Next
        Return qd.OpenRecordset(Dao.RecordsetTypeEnum.dbOpenDynaset)
    End Function

    ''' <summary>
    ''' Adds qty to the batch's stock and returns its pno2; a batch not in stock yet gets a new row
    ''' (next pno2) with the line's rates and expiry.
    ''' </summary>
    Private Function TinStock(ByVal pno1 As Integer, ByVal batch As String, ByVal qty As Double, ByVal line As Dao.Recordset) As Integer
        Dim rs As Dao.Recordset = TinQuery("PARAMETERS pPno Long, pBatch Text(255); select stock.* from stock where pno1=[pPno] and batchno=[pBatch]", pno1, Trim(batch))
        If rs.RecordCount > 0 Then
            rs.Edit()
            rs.Fields("quantity").Value = Val(rs.Fields("quantity").Value & "") + qty
        ElseIf line IsNot Nothing Then
            Dim top As Dao.Recordset = TinQuery("PARAMETERS pPno Long; select max(pno2) as m1 from stock where pno1=[pPno]", pno1)
            rs.AddNew()
            rs.Fields("pno1").Value = pno1
            rs.Fields("pno2").Value = Val(top.Fields("m1").Value & "") + 1
            rs.Fields("batchno").Value = Trim(batch)
            rs.Fields("quantity").Value = qty
            For Each f As String In {"mrp", "purchaserate", "salerate", "traderate", "instrate", "netrate", "expdate"}
                rs.Fields(f).Value = line.Fields(f).Value
            Next
        Else
            Return 0
        End If
        TinStock = rs.Fields("pno2").Value
        rs.Update()
    End Function
End Module
