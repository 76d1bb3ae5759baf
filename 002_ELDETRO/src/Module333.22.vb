Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop.Access
Partial Module Module333
    ''' <summary>
    ''' Saves the packing slip (sale challan) of Form333, the undoing of DistributionDelete_SP: the
    ''' header (pack, keyed by invno in Text5) from the fields DistributionEditRead_SP fills, one
    ''' packdetail row per grid line (the columns DistributionEditRead_SP reads back, product in 20),
    ''' and each line's quantity + free + replacement taken out of its batch's stock. On Modify the old
    ''' lines first put their stock back and are removed. A slip posts nothing to the party.
    ''' </summary>
    Public Sub DistributionAdd_SP(ByVal myform As Object, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        On Error Resume Next
        Dim inv As String = Trim(myform.Text5.Text)
        Dim rsHead As Dao.Recordset = PackQuery("PARAMETERS pInv Text(255); select pack.* from pack where invno=[pInv]", inv)
        Dim rsLine As Dao.Recordset = PackQuery("PARAMETERS pInv Text(255); select packdetail.* from packdetail where invno=[pInv]", inv)
        Do While Not rsLine.EOF
            Dim oldQty As Double = Val(rsLine.Fields("quantity").Value & "") + Val(rsLine.Fields("freequantity").Value & "") + Val(rsLine.Fields("repqty").Value & "")
            PackStock(rsLine.Fields("pno1").Value, rsLine.Fields("batchno").Value & "", oldQty)
            If Trim(rsLine.Fields("godownname").Value & "") <> "" Then PmsUtl.asUpdateGodownStockFromInvoice(Trim(rsLine.Fields("godownname").Value & ""), rsLine.Fields("pno1").Value, Trim(rsLine.Fields("batchno").Value & ""), oldQty, 1, Val(rsLine.Fields("mrp").Value & ""), "")
            rsLine.Delete()
            rsLine.MoveNext()
        Loop
        If rsHead.RecordCount > 0 Then
            rsHead.Edit()
        Else
            rsHead.AddNew()
            rsHead.Fields("invno").Value = inv
            rsHead.Fields("paid").Value = 0
            rsHead.Fields("convert").Value = False
            rsHead.Fields("convert_tout").Value = False
        End If
        rsHead.Fields("invdate").Value = CDate(myform.Text6.Text)
        rsHead.Fields("invtime").Value = Now
        rsHead.Fields("pcode").Value = Val(myform.Text99.Text)
        rsHead.Fields("invoicetype").Value = If(myform.Text36.Text = "Cash", 1, 2)
        rsHead.Fields("noitem").Value = Val(myform.Text20.Text)
        rsHead.Fields("total").Value = Val(myform.Text12.Text)
        rsHead.Fields("cashdiscountper").Value = Val(myform.Text11.Text)
        rsHead.Fields("cashdiscount").Value = Val(myform.Text10.Text)
        rsHead.Fields("cashdiscounton").Value = Val(myform.txtDiscountOn.Text)
        rsHead.Fields("frieght").Value = Val(myform.Text31.Text)
        rsHead.Fields("masterdis").Value = Val(myform.Text57.Text)
        rsHead.Fields("mastertax").Value = Val(myform.Text39.Text)
        rsHead.Fields("prodwisetax").Value = Val(myform.Text40.Text)
        rsHead.Fields("prodwisediscount").Value = Val(myform.Text4.Text)
        rsHead.Fields("roundedoff").Value = Val(myform.Text52.Text)
        rsHead.Fields("gross").Value = Val(myform.Text14.Text)
        rsHead.Fields("remarks").Value = myform.Text37.Text
        rsHead.Fields("address1").Value = myform.Text2.Text
        rsHead.Fields("address2").Value = myform.Text3.Text
        rsHead.Fields("quotinvno").Value = myform.TxtQuotNo.Text
        rsHead.Fields("phone1").Value = myform.txtMobileNo.Text
        rsHead.Fields("challantype").Value = Array.IndexOf(New String() {"DELIVERY CHALLAN", "CHALLAN FOR JOB WORK", "CHALLAN FOR SUPPLY FOR APPROVAL"}, myform.txtchallantype.Text) + 1
        If IsDate(myform.Text18.Text) Then rsHead.Fields("duedate").Value = CDate(myform.Text18.Text)
        rsHead.Update()
        userLogProduct = New List(Of PmsUtl.UserLogModel)
        With myform.ListGrid
            For r As Integer = 0 To .Rows - 1
                Dim pno1 As Integer = Val(.get_TextMatrix(r, 20))
                If pno1 = 0 Then Continue For
                Dim batch As String = Trim(.get_TextMatrix(r, 1))
                Dim qty As Double = Val(.get_TextMatrix(r, 4)) + Val(.get_TextMatrix(r, 5)) + Val(.get_TextMatrix(r, 6))
                userLogProduct.Add(New PmsUtl.UserLogModel(pno1, batch, Val(.get_TextMatrix(r, 3)), Val(.get_TextMatrix(r, 7)), "N", .get_TextMatrix(r, 14)))
                rsLine.AddNew()
                rsLine.Fields("invno").Value = inv
                rsLine.Fields("pno1").Value = pno1
                rsLine.Fields("batchno").Value = batch
                rsLine.Fields("mrp").Value = Val(.get_TextMatrix(r, 2))
                rsLine.Fields("rate").Value = Val(.get_TextMatrix(r, 3))
                rsLine.Fields("orgrate").Value = Val(.get_TextMatrix(r, 3))
                rsLine.Fields("quantity").Value = Val(.get_TextMatrix(r, 4))
                rsLine.Fields("freequantity").Value = Val(.get_TextMatrix(r, 5))
                rsLine.Fields("repqty").Value = Val(.get_TextMatrix(r, 6))
                rsLine.Fields("discountper").Value = Val(.get_TextMatrix(r, 7))
                rsLine.Fields("amount").Value = Val(.get_TextMatrix(r, 8))
                rsLine.Fields("discount").Value = Val(.get_TextMatrix(r, 9))
                rsLine.Fields("taxper").Value = .get_TextMatrix(r, 10)
                rsLine.Fields("tax").Value = Val(.get_TextMatrix(r, 11))
                rsLine.Fields("discountrs").Value = Val(.get_TextMatrix(r, 12))
                rsLine.Fields("entrytype").Value = (.get_TextMatrix(r, 24) <> "TOUT")
                rsLine.Fields("productpos").Value = Val(.get_TextMatrix(r, 14))
                rsLine.Fields("flatrate").Value = Val(.get_TextMatrix(r, 15))
                rsLine.Fields("netrate").Value = Val(.get_TextMatrix(r, 16))
                rsLine.Fields("netamount").Value = Val(.get_TextMatrix(r, 17))
                rsLine.Fields("godownname").Value = Trim(.get_TextMatrix(r, 18))
                rsLine.Fields("excise").Value = Val(.get_TextMatrix(r, 19))
                rsLine.Fields("ProdDetail").Value = .get_TextMatrix(r, 21)
                rsLine.Fields("batchtoprint").Value = .get_TextMatrix(r, 22)
                If IsDate("01/" & .get_TextMatrix(r, 23)) Then rsLine.Fields("ExpToPrint").Value = CDate("01/" & .get_TextMatrix(r, 23))
                rsLine.Fields("orderno").Value = .get_TextMatrix(r, 25)
                rsLine.Fields("batchtoprint2").Value = .get_TextMatrix(r, 26)
                rsLine.Fields("packingrate").Value = Val(.get_TextMatrix(r, 27))
                rsLine.Fields("poldari").Value = .get_TextMatrix(r, 28)
                rsLine.Fields("HSNCODE").Value = .get_TextMatrix(r, 29)
                rsLine.Fields("TYPEOFHSNCODE").Value = .get_TextMatrix(r, 30)
                rsLine.Fields("quotinvno").Value = myform.TxtQuotNo.Text
                rsLine.Fields("pno2").Value = PackStock(pno1, batch, -qty)
                rsLine.Update()
                If Trim(.get_TextMatrix(r, 18)) <> "" Then PmsUtl.asUpdateGodownStockFromInvoice(Trim(.get_TextMatrix(r, 18)), pno1, batch, qty, 2, Val(.get_TextMatrix(r, 2)), "")
            Next
        End With
    End Sub

    Private Function PackQuery(ByVal sql As String, ParamArray values() As Object) As Dao.Recordset
        Dim qd As Object = pms.Db.CreateQueryDef("", sql)
        For i As Integer = 0 To values.Length - 1
            qd.Parameters(i).Value = values(i)
        Next
        Return qd.OpenRecordset(Dao.RecordsetTypeEnum.dbOpenDynaset)
    End Function

    ''' <summary>
    ''' Adds qty (negative to take out) to the batch's stock and returns the batch's pno2.
    ''' </summary>
    Private Function PackStock(ByVal pno1 As Integer, ByVal batch As String, ByVal qty As Double) As Integer
        Dim rs As Dao.Recordset = PackQuery("PARAMETERS pPno Long, pBatch Text(255); select stock.* from stock where pno1=[pPno] and batchno=[pBatch]", pno1, Trim(batch))
        If rs.RecordCount = 0 Then Return 0
        rs.Edit()
        rs.Fields("quantity").Value = Val(rs.Fields("quantity").Value & "") + qty
        PackStock = Val(rs.Fields("pno2").Value & "")
        rs.Update()
    End Function
End Module
