Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module Module3105
    ''' <summary>
    ''' Saves the shortage voucher of Form3105 as SurplusAdd saves a surplus: the header (shortage),
    ''' one shortagedetail row per line of the parallel lists, and each line's quantity plus free
    ''' quantity taken out of its stock batch (and godown). On Modify the old lines first put their
    ''' stock back and are removed, as ShortageDelete does.
    ''' </summary>
    Public Sub ShortageAdd(ByRef pmsFrmOInfoShortage As Object, ByVal Form3105 As Form3105, Optional ByRef userLogProduct As List(Of UserLogModel) = Nothing)
        On Error GoTo L0
        Dim invno As String = Val(Form3105.Text5.Text).ToString
        Dim QTY As Double
        Mytable3105.Index = "sale1"
        If Form3105.Command2.Text = "&Modify" Then
            Mytable3105.Seek("=", invno)
            If Mytable3105.NoMatch Then
                MsgBox("No. Not Found")
                Exit Sub
            End If
            Mytable3105.Edit()
            Do
                Mytable3106.Index = "saledetail1"
                Mytable3106.Seek("=", invno)
                If Mytable3106.NoMatch Then Exit Do
                QTY = Val(ShortageField("quantity").ToString) + Val(ShortageField("freequantity").ToString)
                Call asUpdateGodownStockFromInvoice(ShortageField("godownname").ToString, Mytable3106.Fields.Item("pno1").Value, ShortageField("batchno").ToString, QTY, 1, 0, "")
                ShortageStock(QTY, Mytable3106.Fields.Item("pno1").Value, ShortageField("batchno").ToString)
                Mytable3106.Delete()
            Loop
        Else
            Mytable3105.AddNew()
            Mytable3105.Fields.Item("invno").Value = invno
        End If
        Mytable3105.Fields.Item("invdate").Value = If(IsMaskDateBlank(Form3105.Text6), DBNull.Value, CObj(CDate(Form3105.Text6.Text)))
        Mytable3105.Fields.Item("noitem").Value = Val(Form3105.Text20.Text)
        Mytable3105.Fields.Item("total").Value = Format(Val(Form3105.Text12.Text), "########0.00")
        Mytable3105.Fields.Item("remarks").Value = Left(Replace(Form3105.Text37.Text, vbCrLf, ""), 80)
        Mytable3105.Fields.Item("remarks2").Value = Form3105.Text37.Text
        Mytable3105.Fields.Item("INVMODE").Value = If(Form3105.Command2.Text = "&Accept", "A", "M")
        Mytable3105.Fields.Item("postinginaccount").Value = If(Form3105.Check1.Checked, 1, 0)
        Mytable3105.Fields.Item("postinginreport").Value = If(Form3105.Check2.Checked, 1, 0)
        Mytable3105.Fields.Item("calculationon").Value = Form3105.Combo3.Text
        Mytable3105.Fields.Item("gross").Value = Val(Form3105.Text14.Text)
        userLogProduct = New List(Of UserLogModel)
        For I As Integer = 0 To Form3105.List1.Items.Count - 1
            Dim proId As Integer = VB6.GetItemData(Form3105.List1, I)
            Dim batch As String = Trim(Form3105.List3.Items(I).ToString)
            Dim gdn As String = Trim(Form3105.List8.Items(I).ToString)
            QTY = Val(Form3105.List4.Items(I).ToString) + Val(Form3105.List2.Items(I).ToString)
            userLogProduct.Add(New UserLogModel(proId, batch, Val(Form3105.List5.Items(I).ToString), 0, "N", Val(Form3105.lstproductPos.Items(I).ToString)))
            Mytable3106.AddNew()
            Mytable3106.Fields.Item("invno").Value = invno
            Mytable3106.Fields.Item("pno1").Value = proId
            Mytable3106.Fields.Item("batchno").Value = batch
            Mytable3106.Fields.Item("quantity").Value = Val(Form3105.List4.Items(I).ToString)
            Mytable3106.Fields.Item("freequantity").Value = Val(Form3105.List2.Items(I).ToString)
            Mytable3106.Fields.Item("godownname").Value = gdn
            Mytable3106.Fields.Item("rate").Value = Val(Form3105.List5.Items(I).ToString)
            Mytable3106.Fields.Item("amount").Value = Val(Form3105.List6.Items(I).ToString)
            If IsDate(Form3105.List7.Items(I).ToString) Then Mytable3106.Fields.Item("expdate").Value = CDate(Form3105.List7.Items(I).ToString)
            Mytable3106.Fields.Item("batchtoprint").Value = Form3105.List12.Items(I).ToString
            Mytable3106.Fields.Item("mrp").Value = Val(Form3105.List17.Items(I).ToString)
            Mytable3106.Fields.Item("packing").Value = Form3105.List21.Items(I).ToString
            Mytable3106.Fields.Item("productPos").Value = Val(Form3105.lstproductPos.Items(I).ToString)
            Dim qBatch As Object = db.CreateQueryDef("", "PARAMETERS pPno Long, pBatch Text(255); select pno2 from stock where pno1=[pPno] and batchno=[pBatch]")
            qBatch.Parameters("pPno").Value = proId
            qBatch.Parameters("pBatch").Value = batch
            Dim rsBatch As Object = qBatch.OpenRecordset()
            If rsBatch.RecordCount > 0 Then Mytable3106.Fields.Item("pno2").Value = rsBatch.Fields("pno2").Value
            Mytable3106.Update(1)
            ' A shortage takes quantity plus free out of the batch (ShortageDelete puts it back).
            Call asUpdateGodownStockFromInvoice(gdn, proId, batch, QTY, 2, 0, "")
            ShortageStock(-QTY, proId, batch)
        Next I
        Mytable3105.Update(1)
        If Form3105.cmdAddlInfo.Visible = True Then asSaveOtherInfoForm(pmsFrmOInfoShortage, Form3105.Text5.Text, "SHORTAGE", 1)
        Dim mltUnit As New pmsClsMultiUnit_UC
        mltUnit.dmAcceptMultiUnit(Form3105.dtMUnitShortage, Form3105.Text5.Text, If(Form3105.Command2.Text = "&Accept", 0, 1), 3601, 2, False)
        Exit Sub
L0:
        Resume Next
    End Sub

    Private Sub ShortageStock(ByVal qty As Double, ByVal pno1 As Object, ByVal batch As String)
        Dim qd As Object = db.CreateQueryDef("", "PARAMETERS pQty Double, pPno Long, pBatch Text(255); update stock set quantity=quantity+[pQty] where pno1=[pPno] and batchno=[pBatch]")
        qd.Parameters("pQty").Value = qty
        qd.Parameters("pPno").Value = pno1
        qd.Parameters("pBatch").Value = Trim(batch)
        qd.Execute()
        qd.Close()
    End Sub
End Module
