Imports System.Windows.Forms
Imports ELDETRO

' Purchase documents (issue 10), each screen opened the way its menu handler opens it, a supplier (party code 21)
' and two items entered, its own Accept pressed, and the rows read back from the company file:
'  Purchase > Purchase Invoice > New / Edit (MDIForm1.mnupurent_Click → Form2, PurchaseLoad; Enter in the supplier
'    box → its list, in the product box → asBrowsProduct, Enter through the line boxes, on the amount →
'    dm_AddProductItemInGrid; Enter on a line of the item grid → dm_UPGridItem takes it back for change; Accept =
'    Command2 → PurchaseAdd; edit: Text26 + Enter → PurEditRead)
'  Purchase > Purchase Order (mnupurorderform_Click → SK_FrmOrder, OrderLoad; Accept = Command2 →
'    Sk_AcceptOrderSNoMultiSpl, one order per supplier; edit: the number typed in → Sk_GetOrderSNo)
'  Settlement > Replacement In (N.7:414 → Form4101, ReplaceInLoad; F11 / Ctrl+D in the batch box → ReplaceInGridAdd;
'    Add = Command1 puts the line into dg; Accept = Command2 → ReplaceInAdd)
'  Settlement > Godown Stock Transfer (N.7:244 → strans, StockTraLoad; Enter on the quantity → GridAdd;
'    Accept = Command2 → AddRec)
Public Class PurchaseEntryTests
    ' A company in its financial year with a supplier (21), two products and one batch of the first in stock.
    Private Shared Sub OpenCompanyWithSupplierAndProducts()
        Dim file = CompanyFile.Create()
        CompanyFile.Open(file)
        pms.fileName = file.Substring(0, file.Length - ".accdb".Length)
        pms.ADOStrcnn3 = pms.JK_BuildAccdbConnectionString(CompanyFile.Create("st_pmswt"), "", "")
        ' The OleDb connection the program opens with the company (its OleDb stand-in is compiled into the program).
        pms.G_OleCon = Activator.CreateInstance(GetType(pms).GetField("G_OleCon").FieldType, pms.ADOStrcnn)
        pms.G_OleCon.Open()
        pms.Db.Execute("Insert Into company (name, yearfrom, yearto, statecode) Values ('Main Branch', #04/01/" & (Today.Year - 1) & "#, #03/31/" & (Today.Year + 1) & "#, '09')")
        pms.Db.Execute("Insert Into parameter (godown, useexpdate, negativebilling) Values (0, 0, 0)")
        pms.Db.Execute("Insert Into party (pcode, pname, accounttype, city, statecode, debit, credit) Values (21, 'Shyam Pharma', 2, 'Agra', '09', 0, 0)")
        pms.Db.Execute("Insert Into product (pno1, pname, pno, pack1, pack2, company) Values (1, 'Alpha Tab', '1', 10, 1, 5)")
        pms.Db.Execute("Insert Into product (pno1, pname, pno, pack1, pack2, company) Values (2, 'Beta Syrup', '2', 1, 1, 5)")
        pms.Db.Execute("Insert Into stock (pno1, pno2, batchno, quantity, mrp, salerate, purchaserate) Values (1, 1, 'A1', 10, 12, 10, 8)")
        pms.Dbopen()
    End Sub

    Private Shared Function Rows(sql As String) As List(Of String)
        Dim found As New List(Of String)
        Dim rs = pms.Db.OpenRecordset(sql)
        Do Until rs.EOF
            Dim cells As New List(Of String)
            For i = 0 To rs.Fields.Count - 1
                cells.Add(Convert.ToString(rs.Fields(i).Value))
            Next
            found.Add(String.Join("|", cells))
            rs.MoveNext()
        Loop
        Return found
    End Function

    ' The next number is proposed by a worker thread (pmsEssGbNetAll) that writes it into the screen's number box.
    Private Shared Function ProposedNumber(box As TextBox) As String
        Dim waited = Stopwatch.StartNew()
        Do While box.Text = "" AndAlso waited.ElapsedMilliseconds < 20000
            Application.DoEvents()
        Loop
        Return box.Text
    End Function

    <Fact>
    Public Sub PurchaseInvoiceIsSavedWithTwoItemsAddsStockCreditsTheSupplierAndReadsBackForEdit()
        OpenCompanyWithSupplierAndProducts()
        pms.Menu2 = 105
        Dim frm As New Form2
        PurchaseLoad(frm, Nothing, "", Nothing)
        frm.Text26.Text = "P1"
        frm.Text5.Text = "INV-9"
        frm.Text51.Text = "21" : frm.Text52.Text = "Shyam Pharma"
        frm.Combo9.Text = "Credit"
        ' By keyboard: the supplier typed and picked from its list (Enter), then each item: the product typed and
        ' picked (Enter), batch, expiry, MRP, rate, quantity and free, each with Enter; Enter on the amount adds the
        ' line (more of batch A1 and a new batch B7).
        Using New WhenShown(Function(f) TypeOf f Is SK_FrmMulticolSelection, Sub(list) Press(list, Keys.Return))
            frm.Text52.Text = "Shyam"
            Press(frm.Text52, Keys.Return)
            For Each item In {({"Alpha", "A1", "06/2028", "12", "8", "10", "2"}), ({"Beta", "B7", "06/2028", "60", "40", "4", "0"})}
                frm.TextPrd.Text = item(0)
                Press(frm.TextPrd, Keys.Return)
                Dim boxes = {frm.Text13, frm.Text3, frm.Text23, frm.Text8, frm.Text22, frm.Text21}
                For k = 0 To boxes.Length - 1
                    boxes(k).Text = item(k + 1)
                    Enter(boxes(k))
                Next
                Enter(frm.Text9)
            Next
        End Using
        Dim lines As New List(Of String)
        For r = 1 To frm.MSHFlexItemList.Rows - 1
            If frm.MSHFlexItemList.get_TextMatrix(r, 0) <> "" Then lines.Add(frm.MSHFlexItemList.get_TextMatrix(r, 0) & "/" & frm.MSHFlexItemList.get_TextMatrix(r, 9))
        Next
        Assert.Equal("21|Shyam Pharma|Alpha Tab/80.00|Beta Syrup/160.00|240.00", frm.Text51.Text & "|" & frm.Text52.Text & "|" & String.Join("|", lines) & "|" & frm.Text12.Text)
        Using answers As New ModalAnswers(DialogResult.Yes)
            frm.Command2.PerformClick()
            Application.DoEvents()
            Assert.Contains(answers.Seen, Function(seen) seen.Contains("Accept !!!"))
        End Using

        Assert.Equal({"P1|INV-9|21|2|240|2"}, Rows("Select sno, invno, pcode, noitem, gross, invoicetype From purchase").ToArray())
        Assert.Equal({"1|A1|10|2|80", "2|B7|4|0|160"}, Rows("Select pno1, batchno, qtybilled, qtyfree, total From purchasedetail Where sno = 'P1' Order By pno1").ToArray())
        Assert.Equal({"1|A1|22", "2|B7|4"}, Rows("Select pno1, batchno, quantity From stock Order By pno1, batchno").ToArray())
        Assert.Equal({"240"}, Rows("Select credit From party Where pcode = 21").ToArray())
        Assert.Equal("", frm.Text26.Text)   ' ready for the next purchase

        ' Purchase > Purchase Invoice, edit: the number and Enter read it back (PurEditRead).
        pms.Menu2 = 102
        Dim edit As New Form2
        PurchaseLoad(edit, Nothing, "", Nothing)
        edit.Text26.Text = "P1"
        edit.Text26_KeyUp(edit.Text26, New KeyEventArgs(Keys.Return))
        Assert.Equal("&Modify|21|Shyam Pharma|A1|B7", edit.Command2.Text & "|" & edit.Text51.Text & "|" & edit.Text52.Text & "|" & edit.MSHFlexItemList.get_TextMatrix(1, 1) & "|" & edit.MSHFlexItemList.get_TextMatrix(2, 1))
        frm.Close() : edit.Close()
    End Sub

    ' Enter on an entered line of the item grid takes it back into the line boxes (dm_UPGridItem); the quantity changed
    ' and Enter on the amount put it back into its row, which Accept saves.
    <Fact>
    Public Sub PurchaseInvoiceLineTakenBackFromTheGridIsSavedWithItsNewQuantity()
        OpenCompanyWithSupplierAndProducts()
        pms.Menu2 = 105
        Dim frm As New Form2
        PurchaseLoad(frm, Nothing, "", Nothing)
        frm.Text26.Text = "P1" : frm.Text5.Text = "INV-9" : frm.Text51.Text = "21" : frm.Text52.Text = "Shyam Pharma" : frm.Combo9.Text = "Credit"
        Using New WhenShown(Function(f) TypeOf f Is SK_FrmMulticolSelection, Sub(list) Press(list, Keys.Return))
            frm.TextPrd.Text = "Alpha"
            Press(frm.TextPrd, Keys.Return)
        End Using
        Dim boxes = {frm.Text13, frm.Text3, frm.Text23, frm.Text8, frm.Text22, frm.Text21}, values = {"A1", "06/2028", "12", "8", "10", "0"}
        For k = 0 To boxes.Length - 1
            boxes(k).Text = values(k)
            Enter(boxes(k))
        Next
        Enter(frm.Text9)
        Dim line = frm.MSHFlexItemList.Rows - 1   ' the grid's last row
        frm.MSHFlexItemList.Row = line
        Enter(frm.MSHFlexItemList)
        Assert.Equal("Alpha Tab|10|", frm.TextPrd.Text & "|" & frm.Text22.Text & "|" & frm.MSHFlexItemList.get_TextMatrix(line, 0))
        frm.Text22.Text = "6"
        Enter(frm.Text22) : Enter(frm.Text21) : Enter(frm.Text9)
        Using answers As New ModalAnswers(DialogResult.Yes)
            frm.Command2.PerformClick()
            Application.DoEvents()
        End Using

        Assert.Equal({"P1|1|48"}, Rows("Select sno, noitem, gross From purchase").ToArray())
        Assert.Equal({"1|A1|6|48"}, Rows("Select pno1, batchno, qtybilled, total From purchasedetail").ToArray())
        frm.Close()
    End Sub

    <Fact>
    Public Sub PurchaseOrderScreenOpensAndSavesTheSuppliersOrder()
        OpenCompanyWithSupplierAndProducts()
        pms.Db.Execute("Insert Into prodstockopening (pno1, batchno, quantity, quantityfree) Values (1, 'A0', 15, 0)")
        Dim mainWindow = pms.MDIForm1
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        pms.MDIForm1.Show()
        Using answers As New ModalAnswers(DialogResult.Yes)
            ' Opening it ran into a stack overflow: the grid's LeaveCell handler moves the current cell.
            Dim screen As New SK_FrmOrder
            screen.MdiParent = pms.MDIForm1
            OrderLoad(screen)
            Dim number = ProposedNumber(screen.Text1)
            screen.Text2.Text = "Shyam Pharma" : screen.Text6.Text = "21"
            ' The order grid as the criteria Ok fills it: 0 name, 4 order qty, 16 rate, 18 amount; product in RowData.
            screen.MSHFlexGrid1.Rows = 3
            For Each item In {({"1", "Alpha Tab", "1", "20", "8", "160"}), ({"2", "Beta Syrup", "2", "5", "40", "200"})}
                Dim r = CInt(item(0))
                screen.MSHFlexGrid1.set_RowData(r, CInt(item(2)))
                screen.MSHFlexGrid1.set_TextMatrix(r, 0, item(1)) : screen.MSHFlexGrid1.set_TextMatrix(r, 4, item(3))
                screen.MSHFlexGrid1.set_TextMatrix(r, 16, item(4)) : screen.MSHFlexGrid1.set_TextMatrix(r, 18, item(5))
            Next
            ' Moving onto a line flashes the product's figures; its opening stock reads every stock table at once.
            screen.txtTmp.Text = "1"
            Assert.Equal("15", screen.Label29.Text)
            screen.Command2.PerformClick()
            Application.DoEvents()

            Assert.Equal("1", number)
            Assert.Equal({"1|21|2|360"}, Rows("Select sno, pcode, noofitem, total From companyorder").ToArray())
            Assert.Equal({"1|20|8|160", "2|5|40|200"}, Rows("Select pno1, quantity, rate, amount From companyorderdetail Order By pno1").ToArray())
            Assert.Contains(answers.Seen, Function(seen) seen.Contains("Accept !!!"))
            ' Opened again, the order number typed over the proposed one reads it back (Text1_TextChanged →
            ' Sk_GetOrderSNo).
            Dim edit As New SK_FrmOrder With {.MdiParent = pms.MDIForm1}
            OrderLoad(edit)
            ProposedNumber(edit.Text1)
            edit.Text1.Text = number
            Assert.Equal("&Modify|21|Shyam Pharma|Alpha Tab|Beta Syrup", edit.Command2.Text & "|" & edit.Text6.Text & "|" & edit.Text2.Text & "|" & edit.MSHFlexGrid1.get_TextMatrix(1, 0) & "|" & edit.MSHFlexGrid1.get_TextMatrix(2, 0))
            screen.Close() : edit.Close()
        End Using
        pms.MDIForm1.Close()
        pms.MDIForm1 = mainWindow  ' a shown window is gone once closed; later screens must not take it as parent
    End Sub
    <Fact>
    Public Sub GodownTransferAddsTwoLinesFromTheQuantityBoxAndSavesThem()
        OpenCompanyWithSupplierAndProducts()
        pms.Db.Execute("Insert Into stock (pno1, pno2, batchno, quantity, mrp, salerate, purchaserate) Values (2, 1, 'B1', 5, 60, 50, 40)")
        pms.Db.Execute("Insert Into stockgodown (pno1, batchno, quantity, godownname) Values (1, 'A1', 10, 'MAIN')")
        pms.Db.Execute("Insert Into stockgodown (pno1, batchno, quantity, godownname) Values (2, 'B1', 5, 'MAIN')")
        Dim frm As New strans
        Using answers As New ModalAnswers(DialogResult.Yes)
            StockTraLoad(frm, 0)
            frm.txttno.Text = "1"
            ' The line's boxes as the product and batch pickers leave them, then Enter on the quantity.
            For Each item In {({"Alpha Tab", "1", "A1", "4"}), ({"Beta Syrup", "2", "B1", "2"})}
                frm.Text10.Text = item(0) : frm.Text11.Text = item(1) : frm.Text1.Text = item(2)
                frm.Text6.Text = "MAIN" : frm.Text8.Text = "SHOP"
                frm.txtqtyG.Text = item(3)
                GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.txtqtyG, {New KeyEventArgs(Keys.Return)})
            Next
            Assert.Equal("", frm.txtqtyG.Text)   ' the line went into the grid and the box is free for the next
            frm.Command2.PerformClick()
            Application.DoEvents()
            Assert.Contains(answers.Seen, Function(seen) seen.Contains("Accept !!!"))
        End Using

        Assert.Equal({"1|1|A1|MAIN|SHOP|4", "1|2|B1|MAIN|SHOP|2"}, Rows("Select transferno, pno1, batchno, FromGno, ToGno, quantity From stocktransfer Order By pno1").ToArray())
        frm.Close()
    End Sub
    <Fact>
    Public Sub ReplacementInBatchBoxListsTheProductsBatchesAndTakesTheChosenOne()
        OpenCompanyWithSupplierAndProducts()
        Dim frm As New Form4101
        ReplaceInLoad(frm)
        frm.TextParty.Text = "Shyam Pharma" : frm.TextParty.Tag = "21"
        frm.textprd.Text = "Alpha Tab" : frm.textprd.Tag = "1"
        ' F11 in the batch box; the batch list (the party bought none of it, so the stock) is closed on its first row.
        Using answers As New ModalAnswers(DialogResult.OK)
            GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.Text13, {New KeyEventArgs(Keys.F11)})
            Application.DoEvents()
        End Using
        Assert.Equal("A1|12.00", frm.Text13.Text & "|" & frm.text21.Text)
        frm.Close()
    End Sub
    <Fact>
    Public Sub ReplacementInTwoLinesAddedAndAcceptedAreSavedWithTheirStock()
        OpenCompanyWithSupplierAndProducts()
        ' ReplaceInAdd writes through G_con1, which the program opens beside G_Con when a company is opened.
        Dim field = GetType(KbModCommonForAll).GetField("G_con1")
        field.SetValue(Nothing, Activator.CreateInstance(field.FieldType, pms.ADOStrcnn))
        pms.Menu4101 = 8401
        Dim frm As New Form4101
        ReplaceInLoad(frm)
        frm.Text6.Text = "1"
        frm.TextParty.Text = "Shyam Pharma" : frm.TextParty.Tag = "21"
        ' Each line's boxes as the product and batch pickers leave them, its quantity, then Add (Command1).
        For Each item In {({"Alpha Tab", "1", "A1", "12", "10", "4"}), ({"Beta Syrup", "2", "B1", "50", "40", "2"})}
            frm.Combo5.Text = "Sale Return"
            frm.textprd.Text = item(0) : frm.textprd.Tag = item(1) : frm.Text13.Text = item(2)
            frm.text21.Text = item(3) : frm.Text10.Text = item(4) : frm.Text23.Text = item(5)
            frm.Command1.PerformClick()
        Next
        Assert.Equal("2|120.00|", frm.Text7.Text & "|" & frm.Text16.Text & "|" & frm.Text23.Text)
        Using answers As New ModalAnswers(DialogResult.Yes)
            frm.Command2.PerformClick()
            Application.DoEvents()
            Assert.Contains(answers.Seen, Function(seen) seen.Contains("Accept !!!"))
        End Using

        Assert.Equal({"21|2|120"}, Rows("Select pcode, noofitem, gross From replacein").ToArray())
        Assert.Equal({"1|A1|4|40|F|1", "2|B1|2|80|F|2"}, Rows("Select pno1, batchno, quantity, amount, status, ProductPos From replaceindetail Order By pno1").ToArray())
        Assert.Equal({"1|A1|14", "2|B1|2"}, Rows("Select pno1, batchno, quantity From stock Order By pno1").ToArray())
        frm.Close()
    End Sub
End Class
