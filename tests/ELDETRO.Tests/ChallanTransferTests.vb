Imports System.Windows.Forms
Imports ELDETRO

' Documents whose save was missing (issue 10), each screen opened the way its menu handler opens it, a party
' (code above 10) and two items entered, its own Accept pressed, and the header, detail, stock and party rows
' read back from the company file; a saved document opened again for edit shows its lines.
'  Sale > Sale Challan (mnusalepacking_Click → Form333, DistributionLoad_SP; Enter in the party box → its list, in the
'   product box → asBrowsProduct + DistributionGridAdd_SP (batch list Grid1, Enter takes a batch), Enter on the
'   quantity → DistributionCalTotal_SP, on the amount → the line into ListGrid; Accept = Command2 → DistributionAdd_SP;
'   edit: the number typed in → Text5_TextChanged → DistributionEditRead_SP)
'  Sale > Invoice, F5 return window (Form3 → PmsCallReturnF5 → PmsfrmSaleReturn; the invoice's Accept →
'   DistributionAdd → RK_ReturnF5_Add "SALE"; F5 on the saved invoice reads its returns back, Rk_ReturnRead)
'  Settlement > Transfer Out, reopening a saved transfer for edit (mnusetttraoutent_Click → Form1101, TransferOutLoad;
'   its number typed in → Text5_TextChanged → TransferOutEditRead)
'  Settlement > Stock Shortage (mnusetsht_Click → Form3105, ShortageLoad proposes the number; Accept = Command2 →
'   ShortageAdd; Accept & Print = Command4 → the same, then the print dialog)
'  Settlement > Transfer In (mnusetstockinent_Click → Form1201, TransferInLoad proposes the number; product box Down
'   → its list; Enter on the amount → Add = Command1 → dm_TINAddProductItemInGrid; Accept = Command2 → TransferInAdd;
'   edit: the number + Enter → TransferInEditRead)
'  Settlement > Replacement In / Godown Stock Transfer: the proposed number (ReplaceInLoad, StockTraLoad), the screen
'   emptied after Accept, reopening by the number (Text6 → ReplaceInEditRead, txttno → Sk_GetStockProductItem)
Public Class ChallanTransferTests
    ' A company in its financial year with a party (pcode 11) and two products, each with one batch in stock.
    Private Shared Sub OpenCompany()
        Dim file = CompanyFile.Create()
        CompanyFile.Open(file)
        pms.fileName = file.Substring(0, file.Length - ".accdb".Length)
        pms.ADOStrcnn3 = pms.JK_BuildAccdbConnectionString(CompanyFile.Create("st_pmswt"), "", "")
        ' The OleDb connections the program opens with the company: the company file and the number pools.
        pms.G_OleCon = Activator.CreateInstance(GetType(pms).GetField("G_OleCon").FieldType, pms.ADOStrcnn)
        pms.G_OleCon.Open()
        pms.G_OleCon2 = Activator.CreateInstance(GetType(pms).GetField("G_OleCon2").FieldType, pms.ADOStrcnn3)
        pms.G_OleCon2.Open()
        pms.Db.Execute("Insert Into company (name, yearfrom, yearto, statecode) Values ('Main Branch', #" & Format(Today.AddYears(-1), "MM/dd/yyyy") & "#, #" & Format(Today.AddYears(1), "MM/dd/yyyy") & "#, '09')")
        pms.Db.Execute("Insert Into parameter (godown, useexpdate, negativebilling, showcurrencybox) Values (0, 0, 0, 0)")
        pms.Db.Execute("Insert Into party (pcode, pname, city, statecode, accounttype, debit, credit) Values (11, 'Ram Medicals', 'Agra', '09', 1, 0, 0)")
        pms.Db.Execute("Insert Into product (pno1, pname, pack1, pack2, unit) Values (1, 'Alpha Tab', 10, 1, 1)")
        pms.Db.Execute("Insert Into product (pno1, pname, pack1, pack2, unit) Values (2, 'Beta Syrup', 1, 1, 1)")
        pms.Db.Execute("Insert Into stock (pno1, pno2, batchno, quantity, mrp, salerate, purchaserate) Values (1, 1, 'A1', 10, 12, 10, 8)")
        pms.Db.Execute("Insert Into stock (pno1, pno2, batchno, quantity, mrp, salerate, purchaserate) Values (2, 1, 'B1', 5, 60, 50, 40)")
        pms.Dbopen()
        KbModCommonForAll.GetParameterDataTable("", True)  ' the parameter row is read once and kept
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

    ' A new document's number is proposed by a worker thread (pmsEssGbNetAll) that writes it into the screen's number
    ' box through the window; the window has to be pumped until it arrives (and before it closes).
    Private Shared Function ProposedNumber(box As Control, Optional before As String = "") As String
        Dim waited = Stopwatch.StartNew()
        Do While (box.Text = "" OrElse box.Text = before) AndAlso waited.ElapsedMilliseconds < 20000
            Application.DoEvents()
        Loop
        Return box.Text
    End Function

    ' The screens size themselves to the main window and become its children.
    Private Shared Function MainWindow() As Form
        Dim main As New Form With {.IsMdiContainer = True}
        main.Show()
        pms.MDIForm1 = main
        Return main
    End Function

    <Fact>
    Public Sub ShortageSavesHeaderDetailsAndTakesTheQuantityOutOfStock()
        OpenCompany()
        Dim main = MainWindow()
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim frm As New Form3105
            frm.MdiParent = main
            frm.Text6.Text = Format(Now, "dd/MM/yyyy")
            pms.Menu3105 = 201
            ShortageLoad(frm)
            Assert.Equal("1", ProposedNumber(frm.Text5))
            For Each item In {({"Alpha Tab", "1", "A1", "3", "8"}), ({"Beta Syrup", "2", "B1", "2", "40"})}
                frm.TextPrd.Text = item(0) : frm.TextPrd.AccessibleDescription = item(1) : frm.Text13.Text = item(2)
                frm.Text23.Text = item(3) : frm.Text8.Text = item(4)
                frm.Command1.PerformClick()
            Next
            frm.Text14.Text = frm.Text12.Text
            frm.Command2.PerformClick()
            Assert.Contains(answers.Seen, Function(s) s.EndsWith("Accept !!! " & vbCr & "Are You Sure ?"))

            Assert.Equal({"1|2|104|104"}, Rows("Select invno, noitem, total, gross From shortage"))
            Assert.Equal({"1|1|A1|3|8|24|1", "1|2|B1|2|40|80|1"}, Rows("Select invno, pno1, batchno, quantity, rate, amount, pno2 From shortagedetail Order By pno1"))
            Assert.Equal({"1|A1|7", "2|B1|3"}, Rows("Select pno1, batchno, quantity From stock Order By pno1"))
            ' The screen is ready for the next voucher, numbered after the saved one; typing the number again brings the
            ' voucher back for edit.
            Assert.Equal("2", ProposedNumber(frm.Text5, "1"))
            frm.Text5.Text = ""
            frm.Text5.Text = "1"
            Assert.Equal("&Modify|2", frm.Command2.Text & "|" & frm.List1.Items.Count)
            frm.Close()
        End Using
        main.Close()
    End Sub

    ' Accept & Print (Command4) saves the shortage as Accept does, then opens the print dialog.
    <Fact>
    Public Sub ShortageAcceptAndPrintSavesAndOpensThePrintDialog()
        OpenCompany()
        Dim main = MainWindow()
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim frm As New Form3105
            frm.MdiParent = main
            frm.Text6.Text = Format(Now, "dd/MM/yyyy")
            pms.Menu3105 = 201
            ShortageLoad(frm)
            Assert.Equal("1", ProposedNumber(frm.Text5))
            frm.TextPrd.Text = "Alpha Tab" : frm.TextPrd.AccessibleDescription = "1" : frm.Text13.Text = "A1"
            frm.Text23.Text = "3" : frm.Text8.Text = "8"
            frm.Command1.PerformClick()
            frm.Text14.Text = frm.Text12.Text
            frm.Command4.PerformClick()
            Assert.Contains(answers.Seen, Function(s) s.EndsWith("Accept !!! " & vbCr & "Are You Sure ?"))
            Assert.Contains("Print: PrintDialog", answers.Seen)
            Assert.Equal({"1|1|24"}, Rows("Select invno, noitem, total From shortage"))
            frm.Close()
        End Using
        main.Close()
    End Sub

    <Fact>
    Public Sub TransferInSavesHeaderDetailsAddsStockCreditsThePartyAndOpensForEdit()
        OpenCompany()
        Dim main = MainWindow()
        Dim frm As New Form1201
        frm.MdiParent = main
        TransferInLoad(frm, "")
        ' Down in the product box opens the product list; Enter there keeps its first row.
        Using pick As New Timer With {.Interval = 50}
            AddHandler pick.Tick, Sub()
                                      For Each shown In Application.OpenForms.OfType(Of SK_FrmMulticolSelection)().Where(Function(f) f.Modal).ToList()
                                          shown.GetType().GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(shown, {New KeyEventArgs(Keys.Return)})
                                      Next
                                  End Sub
            pick.Start()
            GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.TextPrd, {New KeyEventArgs(Keys.Down)})
        End Using
        Assert.Equal("Alpha Tab|1", frm.TextPrd.Text & "|" & frm.TextPrd.AccessibleDescription)
        Assert.Equal("1", ProposedNumber(frm.Text26))
        Using answers As New ModalAnswers(DialogResult.Yes)
            frm.Text5.Text = "BR-77"
            frm.Text47.Text = "11" : frm.Text45.Text = "Ram Medicals" : frm.Text48.Text = "Credit"
            ' The line's boxes typed, Enter on the amount (left empty: quantity times rate) adds the line (Add); the items
            ' and the gross are counted.
            For Each item In {({"Alpha Tab", "1", "A1", "12", "8", "5"}), ({"Beta Syrup", "2", "N9", "60", "40", "2"})}
                frm.TextPrd.Text = item(0) : frm.TextPrd.AccessibleDescription = item(1) : frm.Text13.Text = item(2)
                frm.Text23.Text = item(3) : frm.Text8.Text = item(4) : frm.Text22.Text = item(5)
                GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.Text9, {New KeyEventArgs(Keys.Return)})
            Next
            Assert.Equal("2|120.00", frm.Text20.Text & "|" & frm.Text14.Text)
            frm.Command2.PerformClick()
            Assert.Contains(answers.Seen, Function(s) s.EndsWith("Accept !!! " & vbCr & "Are You Sure ?"))

            Assert.Equal({"1|BR-77|11|2|120"}, Rows("Select sno, invno, pcode, noitem, gross From transferin"))
            Assert.Equal({"1|1|A1|5|8|40|1", "1|2|N9|2|40|80|2"}, Rows("Select sno, pno1, batchno, qtybilled, purchaserate, total, pno2 From transferindetail Order By pno1"))
            Assert.Equal({"1|A1|15", "2|B1|5", "2|N9|2"}, Rows("Select pno1, batchno, quantity From stock Order By pno1, batchno"))
            Assert.Equal({"120"}, Rows("Select credit From party Where pcode = 11"))

            ' The screen is ready for the next entry, numbered after the saved one, with no totals; Settlement > Transfer In, edit: the
            ' entry number typed in and Enter read it back (party and grid).
            Assert.Equal("2", ProposedNumber(frm.Text26, "1"))
            Assert.Equal("||", frm.Text20.Text & "|" & frm.Text12.Text & "|" & frm.Text14.Text)
            Dim edit As New Form1201
            edit.MdiParent = main
            TransferInLoad(edit, "Modify")
            edit.Text26.Text = "1"
            GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(edit.Text26, {New KeyEventArgs(Keys.Return)})
            Assert.Equal("&Modify|11|Ram Medicals|A1|N9", edit.Command2.Text & "|" & edit.Text47.Text & "|" & edit.Text45.Text & "|" & edit.MSHFlexItemList.get_TextMatrix(1, 1) & "|" & edit.MSHFlexItemList.get_TextMatrix(2, 1))
            frm.Close() : edit.Close()
        End Using
        main.Close()
    End Sub
    ' Settlement > Replacement In and Settlement > Godown Stock Transfer: each opens on the next number (ReplaceInLoad /
    ' StockTraLoad through their modules' numbering objects and number pools), a line entered and accepted leaves the
    ' screen empty on the number after it, and the saved number typed in + Enter reads it back for edit
    ' (Text6 → ReplaceInEditRead, txttno → Sk_GetStockProductItem).
    <Fact>
    Public Sub ReplacementInAndGodownTransferAreNumberedClearedAfterAcceptAndReopenByNumber()
        OpenCompany()
        Dim field = GetType(KbModCommonForAll).GetField("G_con1")   ' ReplaceInAdd writes through it
        field.SetValue(Nothing, Activator.CreateInstance(field.FieldType, pms.ADOStrcnn))
        Dim main = MainWindow()
        Dim enter = Sub(box As Control) GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {New KeyEventArgs(Keys.Return)})
        pms.Menu4101 = 8401
        Dim replaceIn As New Form4101 With {.MdiParent = main}
        ReplaceInLoad(replaceIn)
        Dim transfer As New strans With {.MdiParent = main}
        StockTraLoad(transfer, 0)
        Assert.Equal("1|1", ProposedNumber(replaceIn.Text6) & "|" & ProposedNumber(transfer.txttno))
        Using answers As New ModalAnswers(DialogResult.Yes)
            replaceIn.TextParty.Text = "Ram Medicals" : replaceIn.TextParty.Tag = "11" : replaceIn.Combo5.Text = "Sale Return"
            replaceIn.textprd.Text = "Alpha Tab" : replaceIn.textprd.Tag = "1" : replaceIn.Text13.Text = "A1"
            replaceIn.Text10.Text = "10" : replaceIn.Text23.Text = "3"
            enter(replaceIn.Text24)
            replaceIn.Command2.PerformClick()
            transfer.Text10.Text = "Alpha Tab" : transfer.Text11.Text = "1" : transfer.Text1.Text = "A1"
            transfer.Text6.Text = "MAIN" : transfer.Text8.Text = "SHOP" : transfer.txtqtyG.Text = "4"
            enter(transfer.txtqtyG)
            transfer.Command2.PerformClick()
            Assert.Equal("2|0|2|", ProposedNumber(replaceIn.Text6, "1") & "|" & replaceIn.dg.RowCount & "|" & ProposedNumber(transfer.txttno, "1") & "|" & transfer.MSHFlexGrid1.get_TextMatrix(1, 0))
            Assert.Equal({"1|11|1"}, Rows("Select creditno, pcode, noofitem From replacein"))
            Assert.Equal({"1|1|A1|4"}, Rows("Select transferno, pno1, batchno, quantity From stocktransfer"))

            replaceIn.Text6.Text = "1" : enter(replaceIn.Text6)
            transfer.txttno.Text = "1" : enter(transfer.txttno)
            Assert.Equal("&Modify|Ram Medicals|1|&Modify|Alpha Tab|4", replaceIn.Command2.Text & "|" & replaceIn.TextParty.Text & "|" & replaceIn.dg.RowCount & "|" &
                         transfer.Command2.Text & "|" & transfer.MSHFlexGrid1.get_TextMatrix(1, 0) & "|" & transfer.MSHFlexGrid1.get_TextMatrix(1, 4))
        End Using
        replaceIn.Close() : transfer.Close()
        main.Close()
    End Sub

    <Fact>
    Public Sub SaleChallanSavesHeaderDetailsTakesStockAndOpensForEdit()
        OpenCompany()
        pms.Menu301 = 201
        Dim frm As New Form333
        frm.Top = 0 : frm.Left = 0
        DistributionLoad_SP(frm)
        frm.Text5.Text = "P1"
        frm.Text36.Text = "Credit"
        ' By keyboard: the party typed and picked from its list (Enter), then each item: the product typed and
        ' picked (Enter), its batch taken from the batch list Grid1 (Enter: batch, MRP and billing rate), the
        ' quantity with Enter, and Enter on the amount adds the line.
        Using New WhenShown(Function(f) TypeOf f Is SK_FrmMulticolSelection, Sub(list) Press(list, Keys.Return))
            frm.TextParty.Text = "Ram"
            Press(frm.TextParty, Keys.Return)
            For Each item In {({"Alpha", "3"}), ({"Beta", "2"})}
                frm.TextPrd.Text = item(0)
                Press(frm.TextPrd, Keys.Return)
                Enter(frm.Grid1)
                frm.Text23.Text = item(1)
                Enter(frm.Text23)
                Enter(frm.Text9)
            Next
        End Using
        Assert.Equal("11|Ram Medicals   Agra   11|2|130.00|130.00", frm.Text99.Text & "|" & frm.TextParty.Text & "|" & frm.Text20.Text & "|" & frm.Text12.Text & "|" & frm.Text14.Text)
        Using answers As New ModalAnswers(DialogResult.Yes)
            frm.Command2.PerformClick()
            Assert.Contains(answers.Seen, Function(s) s.EndsWith("Accept !!! " & vbCr & "Are You Sure ?"))
            Assert.Equal("|0", frm.Text5.Text & "|" & frm.ListGrid.Rows)   ' ready for the next slip

            Assert.Equal({"P1|11|2|2|130"}, Rows("Select invno, pcode, invoicetype, noitem, gross From pack"))
            Assert.Equal({"P1|1|A1|3|10|30|1|1", "P1|2|B1|2|50|100|1|2"}, Rows("Select invno, pno1, batchno, quantity, rate, amount, pno2, productpos From packdetail Order By pno1"))
            Assert.Equal({"1|A1|7", "2|B1|3"}, Rows("Select pno1, batchno, quantity From stock Order By pno1"))
            Assert.Equal({"0"}, Rows("Select credit From party Where pcode = 11"))

            ' Sale > Sale Challan, edit: the slip number typed in (Text5_TextChanged → DistributionEditRead_SP) fills
            ' the party and the grid.
            Dim edit As New Form333
            DistributionLoad_SP(edit)
            edit.Text5.Text = "P1"
            Assert.Equal("&Modify|11|A1|B1", edit.Command2.Text & "|" & edit.Text99.Text & "|" & edit.ListGrid.get_TextMatrix(0, 1) & "|" & edit.ListGrid.get_TextMatrix(1, 1))
            frm.Close() : edit.Close()
        End Using
    End Sub
    <Fact>
    Public Sub SaleReturnLinesOfTheF5WindowAreSavedWithTheInvoiceAndReadBack()
        OpenCompany()
        Dim sale As New Form3
        sale.Text5.Text = "S1" : sale.Text6.Text = Format(Today, "dd/MM/yyyy")
        sale.txtPcode.Text = "11" : sale.TextParty.Text = "Ram Medicals" : sale.Combo9.Text = "Credit"
        sale.Text14.Text = "8" : sale.Command2.Text = "&Accept"
        ' One sold line in the sale grid as the sale screen lays it out (0 name, 1 batch, 2 mrp, 3 rate, 4 qty, 8 amount, 23 product, 24 position).
        DistributionGridResize(sale)
        sale.ListGrid.Rows = 2   ' the line and the blank row the screen keeps under it
        For Each cell In {({0, "Alpha Tab"}), ({1, "A1"}), ({2, "12"}), ({3, "8"}), ({4, "1"}), ({8, "8"}), ({23, "1"}), ({24, "1"})}
            sale.ListGrid.set_TextMatrix(0, CInt(cell(0)), CStr(cell(1)))
        Next
        Dim returns As New PmsfrmSaleReturn
        Using answers As New ModalAnswers(DialogResult.Cancel)
            ' F5: the window opens for the invoice (nothing returned yet); two lines are taken as its line
            ' entry leaves them (0 kind, 1 product, 3 batch, 4 mrp, 5 qty, 8 rate, 10 amount, 16 net amount).
            Assert.Equal(0, PmsCallReturnF5(sale, returns, "S1", 11, "SALE", "Credit", "Ram Medicals", "&Accept", sale.Text6.Text, "", "09"))
            For Each line In {({"Sale Return", "1", "A1", "12", "2", "8", "16"}), ({"Breakage", "2", "B1", "60", "1", "40", "40"})}
                Dim r = returns.Grid2.Rows.Add()
                For c = 0 To returns.Grid2.ColumnCount - 1
                    returns.Grid2(c, r).Value = ""
                Next
                returns.Grid2(0, r).Value = line(0) : returns.Grid2(1, r).Value = line(1) : returns.Grid2(3, r).Value = line(2)
                returns.Grid2(4, r).Value = line(3) : returns.Grid2(5, r).Value = line(4) : returns.Grid2(8, r).Value = line(5)
                returns.Grid2(10, r).Value = line(6) : returns.Grid2(16, r).Value = line(6) : returns.Grid2(22, r).Value = CStr(r + 1)
            Next
            ' F5 again keeps the lines and gives the invoice their net amount.
            Assert.Equal(56, PmsCallReturnF5(sale, returns, "S1", 11, "SALE", "Credit", "Ram Medicals", "&Accept", sale.Text6.Text, "", "09"))

            Module7.DistributionAdd(sale, Nothing, New pmsFrmDistributionObj, New JK_FrmSaleOtherInfo, 0, True, Nothing, Nothing, 0, "", returns)

            Assert.Equal({"S1|11"}, Rows("Select invno, pcode From sale"))
            Assert.Equal({"S1|1|A1|1"}, Rows("Select invno, pno1, batchno, quantity From saledetail"))
            Assert.Equal({"S1|1|A1|2|8|F", "S1|2|B1|1|40|B"}, Rows("Select creditno, pno1, batchno, quantity, rate1, status From salesreturndetail Order By pno1"))
            ' One sold, two returned to the batch; the breakage does not go back into stock.
            Assert.Equal({"1|A1|11", "2|B1|5"}, Rows("Select pno1, batchno, quantity From stock Order By pno1"))

            ' F5 on the saved invoice (edit) reads its return lines back.
            Dim again As New PmsfrmSaleReturn
            Assert.Equal(56, PmsCallReturnF5(sale, again, "S1", 11, "SALE", "Credit", "Ram Medicals", "&Modify", sale.Text6.Text, "", "09"))
            Assert.Equal("Sale Return|A1|Breakage|B1", again.Grid2(0, 0).Value & "|" & again.Grid2(3, 0).Value & "|" & again.Grid2(0, 1).Value & "|" & again.Grid2(3, 1).Value)
            again.Dispose()
        End Using
        returns.Dispose() : sale.Dispose()
    End Sub
    <Fact>
    Public Sub SavedTransferOutOpensForEditWithItsPartyAndLines()
        OpenCompany()
        ' A transfer out as its Accept leaves it (header, two lines).
        pms.Db.Execute("Insert Into transferout (invno, invdate, pcode, invoicetype, noitem, total, gross) Values ('7', #" & Format(Today, "MM/dd/yyyy") & "#, 11, 2, 2, 104, 104)")
        pms.Db.Execute("Insert Into transferoutdetail (invno, pno1, pno2, batchno, quantity, freequantity, repqty, rate, amount, mrp, productpos) Values ('7', 1, 1, 'A1', 3, 0, 0, 8, 24, 12, 1)")
        pms.Db.Execute("Insert Into transferoutdetail (invno, pno1, pno2, batchno, quantity, freequantity, repqty, rate, amount, mrp, productpos) Values ('7', 2, 1, 'B1', 2, 0, 0, 40, 80, 60, 2)")
        pms.Dbopen()
        pmsLockTOUTEntry_Reg = 0   ' a fresh company is inside its demo period: transfer out is not locked
        pms.Menu1101 = 201
        pms.MDIForm1 = New MDIFormNew   ' the screen makes itself a child of the main window
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim frm As New Form1101
            TransferOutLoad(frm, 0)
            frm.Text5.Text = "7"
            Application.DoEvents()

            Assert.Equal("&Modify", frm.Command2.Text)
            Assert.StartsWith("Ram Medicals", frm.TextParty.Text)
            Dim lines As New List(Of String)
            For r = 0 To frm.ListGrid.Rows - 1
                If frm.ListGrid.get_TextMatrix(r, 1) <> "" Then lines.Add(frm.ListGrid.get_TextMatrix(r, 1) & "|" & Val(frm.ListGrid.get_TextMatrix(r, 4)))
            Next
            Assert.Equal({"A1|3", "B1|2"}, lines)
            frm.Close()
        End Using
    End Sub
End Class
