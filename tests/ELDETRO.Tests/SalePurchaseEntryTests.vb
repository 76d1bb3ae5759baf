Imports System.Windows.Forms
Imports ELDETRO

' Sale and purchase documents (issue 10): each screen opened the way its menu handler opens it (the …Load
' routine), a party and two items entered, its own Accept pressed, and the rows read back from the company file;
' the saved number entered in a freshly opened screen reads the document back for edit.
'  Sale > Sale Order (N.6:190 → Form6001, OrderINLoad; Accept → OrderINAdd)
'  Sale > Quotation (N.7:329 → Form33, DistributionLoadQ; Accept → DistributionAddQ)
'  Sale > Lorry Entry (N.12:73 → SK_frmSInvLrNo; Accept → Sk_AcceptSinvLrSno)
'  Purchase > Purchase Order, when the order-batch setting picks Form1001 (N.5:522 → CompanyOrderLoad; Accept → CompanyOrderAdd)
'  Purchase > Purchase Challan (N.5:421 → Form21, PurchaseChaLoad; Accept → PurchaseChaAdd)
'  Settlement > Debit Note / Return To Supplier (N.15:162 → Form1300, DebitLoad; Accept → DebitAdd)
Public Class SalePurchaseEntryTests
    ' A fresh company with a party (pcode 5) and two products (pno1 1 and 2), each with one batch in stock.
    Private Shared Sub OpenCompanyWithPartyAndProducts()
        Dim file = CompanyFile.Create()
        CompanyFile.Open(file)
        pms.fileName = file.Substring(0, file.Length - ".accdb".Length)
        ' The OleDb connection the program opens with the company (its OleDb stand-in is compiled into the program).
        pms.G_OleCon = Activator.CreateInstance(GetType(pms).GetField("G_OleCon").FieldType, pms.ADOStrcnn)
        pms.G_OleCon.Open()
        pms.G_Con.Execute("Insert Into company (name, yearfrom, yearto) Values ('Main Branch', #" & Format(Today.AddYears(-1), "MM/dd/yyyy") & "#, #" & Format(Today.AddYears(1), "MM/dd/yyyy") & "#)")
        ' The table recordsets the program opens with the company (pms.Dbopen: Mytable1000 = company, …).
        pms.Dbopen()
        pms.G_Con.Execute("Delete From party Where pcode = 5")   ' the template's default account gives way
        pms.G_Con.Execute("Insert Into party (pcode, pname, accounttype, debit, credit) Values (5, 'ALPHA TRADERS', 1, 0, 0)")
        pms.G_Con.Execute("Insert Into product (pno1, pname, pno, pack1, pack2, company, saletax, Purchasetax) Values (1, 'PARACETAMOL', '1', 1, 10, 5, '', '')")
        pms.G_Con.Execute("Insert Into product (pno1, pname, pno, pack1, pack2, company, saletax, Purchasetax) Values (2, 'CETIRIZINE', '2', 1, 10, 5, '', '')")
        pms.G_Con.Execute("Insert Into stock (pno1, pno2, batchno, quantity, mrp, salerate, purchaserate) Values (1, 1, 'B1', 100, 20, 15, 10)")
        pms.G_Con.Execute("Insert Into stock (pno1, pno2, batchno, quantity, mrp, salerate, purchaserate) Values (2, 1, 'B2', 50, 40, 30, 20)")
    End Sub

    Private Shared Function Rows(sql As String) As List(Of String)
        Dim found As New List(Of String)
        Dim rs As New ADODB.Recordset
        rs.Open(sql, pms.G_Con)
        Do Until rs.EOF
            Dim cells As New List(Of String)
            For i = 0 To rs.Fields.Count - 1
                cells.Add(CStr(If(IsDBNull(rs.Fields(i).Value), "", rs.Fields(i).Value)))
            Next
            found.Add(String.Join("|", cells))
            rs.MoveNext()
        Loop
        rs.Close()
        Return found
    End Function

    <Fact>
    Public Sub SaleOrderIsSavedWithItsTwoItemsAndReadBackForEdit()
        OpenCompanyWithPartyAndProducts()
        Menu6001 = 1001
        Dim frm As New Form6001
        OrderINLoad(frm)
        Dim orderNo = frm.Text1.Text
        frm.txtParty.Text = "ALPHA TRADERS"
        frm.txtPartyNo.Text = "5"
        frm.Combo3.Text = "Sale Rate"
        For Each item In {({"PARACETAMOL", "1", "B1", "10", "15", "150"}), ({"CETIRIZINE", "2", "B2", "4", "30", "120"})}
            frm.txtPrdName.Text = item(0) : frm.txtpno.Text = item(1) : frm.txtBatch.Text = item(2)
            frm.Text4.Text = item(3) : frm.Text6.Text = item(4) : frm.Text7.Text = item(5)
            dm_addOrderToGrid(frm)
        Next
        dm_OrderIncountItem(frm)
        orderInCalcTotal(frm)
        Using answers As New ModalAnswers(DialogResult.Yes)
            frm.Command2.PerformClick()
            Application.DoEvents()
        End Using

        Assert.Equal({orderNo & "|5|2|270"}, Rows("Select sno, pcode, noofitem, total From orderin").ToArray())
        Assert.Equal({"1|B1|10|150", "2|B2|4|120"}, Rows("Select pno1, batchno, quantity, amount From orderindetail Order By pno1").ToArray())
        ' Sale > Sale Order again, the order number + Enter reads it back (Text1_KeyDown → OrderINRead).
        Dim edit As New Form6001
        OrderINLoad(edit)
        edit.Text1.Text = orderNo
        Press(edit.Text1, Keys.Return)
        Assert.Equal("&Modify|5", edit.Command2.Text & "|" & edit.txtPartyNo.Text)
        Assert.Equal(3, edit.MSHFlexList.Rows)
        frm.Close() : edit.Close()
    End Sub
    <Fact>
    Public Sub QuotationIsSavedWithItsTwoItems()
        OpenCompanyWithPartyAndProducts()
        Dim frm As New Form33
        DistributionLoadQ(frm)
        frm.Text5.Text = "Q1"
        frm.Text28.Text = "5"
        frm.Text38.Text = "Credit"
        frm.Text20.Text = "2" : frm.Text12.Text = "270" : frm.Text14.Text = "270"
        ' The item grid as DistributionAddQ reads it (0 name, 1 batch, 2 mrp, 3 rate, 4 qty, 8 amount, 14 pno1, 40 position);
        ' the screen's own item entry and grid layout are not in the tree.
        frm.ListGrid3.Cols = 41
        frm.ListGrid3.Rows = 3
        For Each item In {({"1", "PARACETAMOL", "B1", "20", "15", "10", "150", "1"}), ({"2", "CETIRIZINE", "B2", "40", "30", "4", "120", "2"})}
            Dim r = CInt(item(0))
            frm.ListGrid3.set_TextMatrix(r, 0, item(1)) : frm.ListGrid3.set_TextMatrix(r, 1, item(2))
            frm.ListGrid3.set_TextMatrix(r, 2, item(3)) : frm.ListGrid3.set_TextMatrix(r, 3, item(4))
            frm.ListGrid3.set_TextMatrix(r, 4, item(5)) : frm.ListGrid3.set_TextMatrix(r, 8, item(6))
            frm.ListGrid3.set_TextMatrix(r, 14, item(7)) : frm.ListGrid3.set_TextMatrix(r, 40, item(0))
        Next
        Using answers As New ModalAnswers(DialogResult.Yes)
            frm.Command2.PerformClick()
            Application.DoEvents()
        End Using

        Assert.Equal({"Q1|5|2|270"}, Rows("Select invno, pcode, noitem, gross From quotation").ToArray())
        Assert.Equal({"1|B1|10|150", "2|B2|4|120"}, Rows("Select pno1, batchno, quantity, amount From quotationdetail Where invno = 'Q1' Order By pno1").ToArray())
        ' Opened again, the quotation number + Enter brings it back for edit (Text5_KeyDown → DistributionEditReadQ).
        Dim edit As New Form33
        DistributionLoadQ(edit)
        edit.Text5.Text = "Q1"
        Press(edit.Text5, Keys.Return)
        Assert.Equal("&Modify|5|B1|B2", edit.Command2.Text & "|" & edit.Text28.Text & "|" & edit.ListGrid3.get_TextMatrix(1, 1) & "|" & edit.ListGrid3.get_TextMatrix(2, 1))
        frm.Close() : edit.Close()
    End Sub

    <Fact>
    Public Sub DebitNoteReturnsTwoItemsToTheSupplierAndTakesThemOutOfStock()
        OpenCompanyWithPartyAndProducts()
        Dim frm As New Form1300
        DebitLoad(frm, "")
        frm.Text6.Text = "D1"
        frm.Text40.Text = "5"
        frm.Text7.Text = "2" : frm.Text5.Text = "190" : frm.Text16.Text = "190"
        ' The item grid: 0 type, 1 name, 2 batch, 4 mrp, 5 qty, 6 free, 8 rate, 10 amount, 18 pno1.
        For Each item In {({"PARACETAMOL", "B1", "20", "5", "10", "50", "1"}), ({"CETIRIZINE", "B2", "40", "7", "20", "140", "2"})}
            Dim r = frm.ListGrid3.Rows.Add()
            For c = 0 To frm.ListGrid3.ColumnCount - 1
                frm.ListGrid3(c, r).Value = ""
            Next
            frm.ListGrid3(0, r).Value = "Purchase Return"
            frm.ListGrid3(1, r).Value = item(0) : frm.ListGrid3(2, r).Value = item(1) : frm.ListGrid3(4, r).Value = item(2)
            frm.ListGrid3(5, r).Value = item(3) : frm.ListGrid3(6, r).Value = "0" : frm.ListGrid3(8, r).Value = item(4)
            frm.ListGrid3(10, r).Value = item(5) : frm.ListGrid3(18, r).Value = item(6) : frm.ListGrid3(35, r).Value = CStr(r + 1)
        Next
        Using answers As New ModalAnswers(DialogResult.Yes)
            frm.Command2.PerformClick()
            Application.DoEvents()
        End Using

        Assert.Equal({"D1|5|2|190"}, Rows("Select creditno, pcode, noofitem, gross From debit").ToArray())
        Assert.Equal({"1|B1|5|F", "2|B2|7|F"}, Rows("Select pno1, batchno, quantity, status From debitdetail Order By pno1").ToArray())
        Assert.Equal({"1|95", "2|43"}, Rows("Select pno1, quantity From stock Order By pno1").ToArray())
        ' Opened again, the note number + Enter brings back its party and lines (Text6_KeyDown → DebitEditRead).
        Dim edit As New Form1300
        DebitLoad(edit, "")
        edit.Text6.Text = "D1"
        Press(edit.Text6, Keys.Return)
        Assert.Equal("&Modify|5|ALPHA TRADERS|2", edit.Command2.Text & "|" & edit.Text40.Text & "|" & edit.Text33.Text & "|" & edit.ListGrid3.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Val(r.Cells(18).Value & "") > 0))
        frm.Close() : edit.Close()
    End Sub
    <Fact>
    Public Sub PurchaseOrderIsSavedWithItsTwoItems()
        OpenCompanyWithPartyAndProducts()
        Menu1001 = 1001
        Dim frm As New Form1001
        ' Opening the screen shows the product selection window (Form1001_Load); it is closed as a user would.
        Using answers As New ModalAnswers(DialogResult.Cancel)
            CompanyOrderLoad(1, frm)
            Application.DoEvents()
        End Using
        frm.Text1.Text = "1"
        frm.txtParty.Text = "ALPHA TRADERS"
        frm.txtPartyNo.Text = "5"
        frm.Combo3.Text = "Purchase Rate"
        For Each item In {({"PARACETAMOL", "1", "B1", "10", "10", "100"}), ({"CETIRIZINE", "2", "B2", "4", "20", "80"})}
            frm.txtPrdName.Text = item(0) : frm.txtpno.Text = item(1) : frm.txtBatchno.Text = item(2)
            frm.Text4.Text = item(3) : frm.Text6.Text = item(4) : frm.Text7.Text = item(5)
            dm_CompanyaddOrderToGrid(frm)
        Next
        rKCompanyOrdercountItem(frm)
        rKCompanyorderCalcTotal(frm)
        Using answers As New ModalAnswers(DialogResult.Yes)
            frm.Command2.PerformClick()
            Application.DoEvents()
        End Using

        Assert.Equal({"1|5|2|180"}, Rows("Select sno, pcode, noofitem, total From companyorder").ToArray())
        Assert.Equal({"1|B1|10|100", "2|B2|4|80"}, Rows("Select pno1, batchno, quantity, amount From companyorderdetail Order By pno1").ToArray())
        ' Opened again, the order number typed in reads it back (Text1_TextChanged → CompanyOrderRead).
        Dim edit As New Form1001
        Using answers As New ModalAnswers(DialogResult.Cancel)
            CompanyOrderLoad(1, edit)
            Application.DoEvents()
            edit.Text1.Text = "1"
            Assert.Equal("&Modify|5|B1|B2", edit.Command2.Text & "|" & edit.txtPartyNo.Text & "|" & edit.MSHFlexList.get_TextMatrix(1, 1) & "|" & edit.MSHFlexList.get_TextMatrix(2, 1))
            frm.Close() : edit.Close()
        End Using
    End Sub
    <Fact>
    Public Sub PurchaseChallanIsSavedWithItsTwoItemsAndAddsThemToStock()
        OpenCompanyWithPartyAndProducts()
        Dim frm As New Form21
        PurchaseChaLoad(frm, "", False)
        frm.Text26.Text = "C1"
        frm.Text5.Text = "INV-77"
        frm.txtPname.Text = "ALPHA TRADERS"
        frm.txtPcode.Text = "5"
        frm.Combo9.Text = "Credit"
        frm.Text20.Text = "2" : frm.Text14.Text = "180" : frm.Text39.Text = "180"
        ' The item grid as PurchaseChaListAddup fills it (1 batch, 2 mrp, 3 rate, 4 billed, 5 free, 9 total, 10 expiry,
        ' 38 product): one more of a batch in stock and a new batch.
        frm.ListGrid.Cols = 55
        frm.ListGrid.Rows = 2
        For Each item In {({"0", "PARACETAMOL   1", "B1", "20", "10", "10", "2", "100", "1"}), ({"1", "CETIRIZINE   2", "N9", "40", "20", "4", "0", "80", "2"})}
            Dim r = CInt(item(0))
            frm.ListGrid.set_TextMatrix(r, 0, item(1)) : frm.ListGrid.set_TextMatrix(r, 1, item(2))
            frm.ListGrid.set_TextMatrix(r, 2, item(3)) : frm.ListGrid.set_TextMatrix(r, 3, item(4))
            frm.ListGrid.set_TextMatrix(r, 4, item(5)) : frm.ListGrid.set_TextMatrix(r, 5, item(6))
            frm.ListGrid.set_TextMatrix(r, 9, item(7)) : frm.ListGrid.set_TextMatrix(r, 10, "06/2028")
            frm.ListGrid.set_TextMatrix(r, 38, item(8)) : frm.ListGrid.set_TextMatrix(r, 28, item(0))
        Next
        Using answers As New ModalAnswers(DialogResult.Yes)
            frm.Command2.PerformClick()
            Application.DoEvents()
        End Using

        Assert.Equal({"C1|INV-77|5"}, Rows("Select sno, invno, pcode From challan").ToArray())
        Assert.Equal({"1|B1|10|2|100", "2|N9|4|0|80"}, Rows("Select pno1, batchno, qtybilled, qtyfree, total From challandetail Where sno = 'C1' Order By pno1").ToArray())
        Assert.Equal({"1|B1|112", "2|B2|50", "2|N9|4"}, Rows("Select pno1, batchno, quantity From stock Order By pno1, batchno").ToArray())
        ' Purchase > Purchase Challan again, the challan number + Enter reads it back (Text26_KeyDown → PurEditReadCha).
        Dim edit As New Form21
        PurchaseChaLoad(edit, "", False)
        edit.Text26.Text = "C1"
        Press(edit.Text26, Keys.Return)
        Assert.Equal("&Modify|5|ALPHA TRADERS|B1|N9", edit.Command2.Text & "|" & edit.txtPcode.Text & "|" & edit.txtPname.Text & "|" & edit.ListGrid.get_TextMatrix(0, 1) & "|" & edit.ListGrid.get_TextMatrix(1, 1))
        frm.Close() : edit.Close()
    End Sub
    <Fact>
    Public Sub LorryEntryPutsTheLorryReceiptOnTwoSaleInvoices()
        OpenCompanyWithPartyAndProducts()
        pms.G_Con.Execute("Insert Into sale (invno, invdate, pcode, gross, roundedoff, frieght) Values ('S1', #" & Format(Today, "MM/dd/yyyy") & "#, 5, 500, 0, 0)")
        pms.G_Con.Execute("Insert Into sale (invno, invdate, pcode, gross, roundedoff, frieght) Values ('S2', #" & Format(Today, "MM/dd/yyyy") & "#, 5, 300, 0, 0)")
        ' Sale > Lorry Entry shows the default instance (MDIFormNew.pmslrentry_Click); its Load prepares a new serial.
        Dim frm = ELDETRO.My.MyProject.Forms.SK_frmSInvLrNo
        Using answers As New ModalAnswers(DialogResult.Yes)
            frm.Show()
            Application.DoEvents()
            Dim serial = frm.Text1.Text
            For Each inv In {({"S1", "LR-1", "20", "3"}), ({"S2", "LR-2", "10", "1"})}
                frm.txtinvtype.Text = "SALE" : frm.txtinvno.Text = inv(0)
                frm.MaskEdBox2.Text = Format(Today, "dd/MM/yyyy")
                frm.txtTransport.Text = "ROADWAYS" : frm.Text2.Text = inv(1) : frm.txtprmitno.Text = "P" & inv(0)
                frm.MaskEdBox3.Text = Format(Today, "dd/MM/yyyy") : frm.MaskEdBox4.Text = Format(Today.AddDays(7), "dd/MM/yyyy")
                frm.Text4.Text = inv(2) : frm.txtNoofcases.Text = inv(3)
                Sk_FillInvLrNoGrid()
            Next
            frm.Command2.PerformClick()
            Application.DoEvents()

            Assert.Equal({serial & "|S1|LR-1|20|SALE", serial & "|S2|LR-2|10|SALE"}, Rows("Select Sno, Invno, LRno, Frieght, Type From lrdetail Order By Invno").ToArray())
            Assert.Equal({"S1|LR-1|ROADWAYS|20|520", "S2|LR-2|ROADWAYS|10|310"}, Rows("Select invno, lrno, transport, frieght, gross From sale Order By invno").ToArray())
            ' The serial + Enter reads the entry back for edit (Text1_KeyDown → Sk_GetSInvLrsno).
            frm.Text1.Text = serial
            Press(frm.Text1, Keys.Return)
            Assert.Equal("&Modify|S1|LR-1|S2|LR-2", frm.Command2.Text & "|" & frm.MSHFlexGrid1.get_TextMatrix(1, 1) & "|" & frm.MSHFlexGrid1.get_TextMatrix(1, 5) & "|" & frm.MSHFlexGrid1.get_TextMatrix(2, 1) & "|" & frm.MSHFlexGrid1.get_TextMatrix(2, 5))
            frm.Close()
        End Using
    End Sub
End Class
