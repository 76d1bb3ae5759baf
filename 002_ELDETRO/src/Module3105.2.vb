Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module Module3105
    ''' <summary>
    ''' Shortage routines of Form3105, following the surplus routines of Module3103 on the
    ''' shortage/shortagedetail tables. A shortage took stock out, so deleting one puts it back.
    ''' </summary>
    Public Sub ShortageCalTotal(ByVal Form3105 As Form3105)
        On Error GoTo L0
        Form3105.Text9.Text = Format(Val(Form3105.Text23.Text) * Val(Form3105.Text8.Text), "########0.00")
        Form3105.Text14.Text = Format(Val(Form3105.Text12.Text), "########0.00")
        Exit Sub
L0:
        Resume Next
    End Sub

    Public Sub ShortageEditRead(ByRef invno As Object, ByRef pmsFrmOInfoShortage As Object, ByVal Form3105 As Form3105)
        On Error GoTo L0
        Dim str As String = String.Empty
        If invno = "" Then Exit Sub
        str = Val(invno).ToString
        Mytable3105.Index = "sale1"
        Mytable3105.Seek("=", str)
        If Not Mytable3105.NoMatch Then
            ' Menu3105 is 202 for an existing voucher and 201 for a new number, as Menu3103 is.
            Menu3105 = 202
            Form3105.Text = "Shortage Edit"
            Form3105.Command2.Text = "&Modify"
            Form3105.Command4.Text = "Modify &Print"
            If IsDBNull(Mytable3105.Fields.Item("invdate").Value) Then
                Form3105.Text6.Text = ""
            Else
                Form3105.Text6.Text = Format(CDate(Mytable3105.Fields.Item("invdate").Value), "dd/MM/yyyy")
            End If
            Form3105.Text20.Text = Mytable3105.Fields.Item("noitem").Value
            Form3105.Text12.Text = Format(Val(Mytable3105.Fields.Item("total").Value.ToString), "########0.00")
            If RkCheckRemarksMultiline() = 1 Then
                Form3105.Text37.Text = Mytable3105.Fields.Item("remarks2").Value
            Else
                Form3105.Text37.Text = Mytable3105.Fields.Item("remarks").Value
            End If
            If IsDBNull(Mytable3105.Fields.Item("calculationon").Value) Then
                Form3105.Combo3.Text = " "
            Else
                Form3105.Combo3.Text = Mytable3105.Fields.Item("calculationon").Value
            End If
            Form3105.Text14.Text = Format(Val(Mytable3105.Fields.Item("gross").Value.ToString), "########0.00")
            Form3105.Check1.Checked = (Mytable3105.Fields.Item("postinginaccount").Value = True)
            Form3105.Check2.Checked = (Mytable3105.Fields.Item("postinginreport").Value = True)
            Mytable3106.Index = "saledetail1"
            Mytable3106.Seek("=", str)
            If Not Mytable3106.NoMatch Then
                Do While Mytable3106.EOF = False
                    If Mytable3106.Fields.Item("invno").Value.ToString <> str Then Exit Do
                    Mytable8.Index = "product1"
                    Mytable8.Seek("=", Mytable3106.Fields.Item("pno1").Value)
                    If Mytable8.NoMatch = False Then
                        Form3105.List1.Items.Add(Mytable8.Fields.Item("pname").Value)
                        VB6.SetItemData(Form3105.List1, Form3105.List1.Items.Count - 1, Mytable8.Fields.Item("pno1").Value)
                    End If
                    ' One entry per line in every list (empty for a null) keeps the lists aligned.
                    Form3105.List3.Items.Add(ShortageField("batchno"))
                    If IsDBNull(Mytable3106.Fields.Item("expdate").Value) = False Then
                        Form3105.List7.Items.Add(Format(CType(Mytable3106.Fields.Item("expdate").Value, Date), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
                    Else
                        Form3105.List7.Items.Add("")
                    End If
                    Form3105.List4.Items.Add(ShortageField("quantity"))
                    Form3105.List8.Items.Add(ShortageField("godownname"))
                    Form3105.List6.Items.Add(If(IsDBNull(Mytable3106.Fields.Item("amount").Value), "", Format(Val(Mytable3106.Fields.Item("amount").Value), "########0.00")))
                    Form3105.List2.Items.Add(ShortageField("freequantity"))
                    Form3105.List5.Items.Add(If(IsDBNull(Mytable3106.Fields.Item("rate").Value), "", DecimalUpto24Num(Val(Mytable3106.Fields.Item("rate").Value.ToString))))
                    Form3105.List12.Items.Add(ShortageField("batchtoprint"))
                    Form3105.List17.Items.Add(If(IsDBNull(Mytable3106.Fields.Item("mrp").Value), "", Format(Val(Mytable3106.Fields.Item("mrp").Value), "########0.00")))
                    Form3105.lstproductPos.Items.Add(If(IsDBNull(Mytable3106.Fields.Item("productPos").Value), "", Val(Mytable3106.Fields.Item("productPos").Value)))
                    Form3105.List21.Items.Add(ShortageField("packing"))
                    Mytable3106.MoveNext()
                Loop
            End If
            If Form3105.cmdAddlInfo.Visible = True Then asReadOtherInfoForm(pmsFrmOInfoShortage, Form3105.Text5.Text, "SHORTAGE", 1)
            ' Multi-unit quantities are shown as the number followed by the strip/box breakdown.
            If sectorId = 5 Or Form3105.useMultiUnit = 1 Then
                Dim mltUnit As New pmsClsMultiUnit_UC
                mltUnit.dmReadMultiUnit(Form3105.dtMUnitShortage, Form3105.Text5.Text, 3601, 2, False)
                For cnt As Integer = 0 To Form3105.List1.Items.Count - 1
                    Dim productId As Integer = VB6.GetItemData(Form3105.List1, cnt)
                    Dim batch As String = Form3105.List3.Items(cnt).ToString
                    Dim particularsNo As Integer = Val(Form3105.lstproductPos.Items(cnt).ToString)
                    Dim qty As Double = Val(Form3105.List4.Items(cnt).ToString)
                    Dim freeQty As Double = Val(Form3105.List2.Items(cnt).ToString)
                    Form3105.List4.Items(cnt) = qty & mltUnit.getTabStripQtyInfo(Form3105.dtMUnitShortage, productId, batch, particularsNo, "Q")
                    Form3105.List2.Items(cnt) = freeQty & mltUnit.getTabStripQtyInfo(Form3105.dtMUnitShortage, productId, batch, particularsNo, "F")
                Next cnt
            End If
        Else
            Menu3105 = 201
            Form3105.Text = "Shortage Entry"
            Form3105.Command2.Text = "&Accept"
            Form3105.Command4.Text = "Accept &Print"
            If Form3105.cmdAddlInfo.Visible = True Then asReadOtherInfoForm(pmsFrmOInfoShortage, Form3105.Text5.Text, "SHORTAGE", 1)
        End If
        Exit Sub
L0:
        Resume Next
    End Sub

    Private Function ShortageField(ByVal name As String) As Object
        If IsDBNull(Mytable3106.Fields.Item(name).Value) Then Return ""
        Return Mytable3106.Fields.Item(name).Value
    End Function

    Public Sub ShortageClear(ByVal Form3105 As Form3105)
        On Error GoTo L0
        Form3105.Text6.Text = Format(Today(), "dd/MM/yyyy")
        For Each t As System.Windows.Forms.Control In New System.Windows.Forms.Control() {Form3105.Text13, Form3105.Combo2, Form3105.Text8, Form3105.Text9, Form3105.Text51, Form3105.Text14, Form3105.Text12, Form3105.Text37, Form3105.Text20, Form3105.Text21, Form3105.Text43, Form3105.Text23, Form3105.Text19, Form3105.txtproductpos}
            t.Text = ""
        Next
        For Each l As System.Windows.Forms.ListBox In New System.Windows.Forms.ListBox() {Form3105.List1, Form3105.List2, Form3105.List3, Form3105.List4, Form3105.List5, Form3105.List6, Form3105.List7, Form3105.List8, Form3105.List12, Form3105.List17, Form3105.List21, Form3105.lstproductPos}
            l.Items.Clear()
        Next
        Form3105.dtMUnitShortage.Rows.Clear()
        Exit Sub
L0:
        Resume Next
    End Sub

    Public Sub ShortageDelete(ByVal Form3105 As Form3105, Optional ByRef userLogProduct As List(Of UserLogModel) = Nothing)
        On Error GoTo L0
        Dim CHK As String = Val(Form3105.Text5.Text).ToString
        Dim QTY As Double
        Dim K, K2 As String
        Mytable3105.Index = "sale1"
        Mytable3105.Seek("=", CHK)
        If Mytable3105.NoMatch Then
            MsgBox("Entry Not Found")
            Exit Sub
        End If
        SK_SendToRecycle(CHK, "invno", 1, "shortage", "SHORTAGE", "shortagedetail", "invno", "Pno1", "batchno", "quantity,freequantity", "0,1", "", "", "", "", "", "", "DEL")
        Mytable3105.Delete()
        userLogProduct = New List(Of UserLogModel)
        For N As Integer = 1 To Val(Form3105.Text20.Text)
            ' Each pass finds the first remaining line of the voucher; it is deleted at the end.
            Mytable3106.Index = "saledetail1"
            Mytable3106.Seek("=", CHK)
            If Mytable3106.NoMatch Then Exit For
            userLogProduct.Add(New UserLogModel(Mytable3106.Fields("pno1").Value, Mytable3106.Fields("batchno").Value, Mytable3106.Fields("rate").Value, 0, "D", Mytable3106.Fields("ProductPos").Value))
            QTY = Val(ShortageField("quantity").ToString) + Val(ShortageField("freequantity").ToString)
            K = ShortageField("batchno").ToString
            K2 = ShortageField("godownname").ToString
            ' The shortage took the stock out; deleting it puts quantity plus free back.
            Call asUpdateGodownStockFromInvoice(K2, Mytable3106.Fields.Item("pno1").Value, K, QTY, 1, 0, "")
            Dim qd As Object = db.CreateQueryDef("", "PARAMETERS pQty Double, pPno Long, pBatch Text(255); update stock set quantity=quantity+[pQty] where pno1=[pPno] and batchno=[pBatch]")
            qd.Parameters("pQty").Value = QTY
            qd.Parameters("pPno").Value = Mytable3106.Fields.Item("pno1").Value
            qd.Parameters("pBatch").Value = Trim(K)
            qd.Execute()
            qd.Close()
            Mytable3106.Delete()
        Next N
        Exit Sub
L0:
        Resume Next
    End Sub

    Public Sub ShortageListProdAddUp(ByVal Form3105 As Form3105)
        On Error GoTo L0
        Dim LISTA As Integer = Form3105.List1.SelectedIndex
        If Len(Trim(Form3105.List1.Text)) = 0 Then Exit Sub
        Dim lists As System.Windows.Forms.ListBox() = {Form3105.List1, Form3105.List2, Form3105.List3, Form3105.List4, Form3105.List5, Form3105.List6, Form3105.List7, Form3105.List8, Form3105.List12, Form3105.List17, Form3105.List21, Form3105.lstproductPos}
        For Each l As System.Windows.Forms.ListBox In lists
            l.SelectedIndex = LISTA
        Next
        ' Taking a line back for editing removes its count and amount from the totals.
        Form3105.Text20.Text = Val(Form3105.Text20.Text) - 1
        Form3105.Text12.Text = Val(Form3105.Text12.Text) - Val(Form3105.List6.Text)
        Form3105.TextPrd.AccessibleDescription = VB6.GetItemData(Form3105.List1, LISTA)
        Form3105.TextPrd.Text = Form3105.List1.Text
        Form3105.Text19.Text = Val(Form3105.List2.Text)
        Form3105.Text13.Text = Form3105.List3.Text
        Form3105.Text23.Text = Val(Form3105.List4.Text)
        Form3105.Combo2.Text = Form3105.List8.Text
        Form3105.Text8.Text = Form3105.List5.Text
        Form3105.Text9.Text = Form3105.List6.Text
        Form3105.Text21.Text = Format(CType(Form3105.List7.Text, Date), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
        Form3105.Text1.Text = Form3105.List12.Text
        Form3105.Text43.Text = Form3105.List17.Text
        Form3105.Text51.Text = Form3105.List21.Text
        Form3105.txtproductpos.Text = Val(Form3105.lstproductPos.Text)
        If sectorId = 5 Or Form3105.useMultiUnit = 1 Then
            Dim mlt As New pmsClsMultiUnit_UC
            mlt.dmAddUpMultiUnitList(Form3105.PmsUCMultiUnit1, Form3105.Text23, Form3105.dtMUnitShortage, Form3105.TextPrd.AccessibleDescription, LISTA + 1, Form3105.Text13.Text, Form3105.lblUnitNo.Text, Form3105.txtStripBoxLocation, False, Form3105.lblPack.Text, False, Form3105.Text19.Name, Form3105.Text43.Name, Form3105.Text23.Name, Form3105.Text78)
        End If
        For Each l As System.Windows.Forms.ListBox In lists
            l.Items.RemoveAt(LISTA)
        Next
        Form3105.Text43.Focus()
        Exit Sub
L0:
        Resume Next
    End Sub
End Module
