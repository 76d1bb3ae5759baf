Imports System.Windows.Forms
Imports ELDETRO

' The side panels and dialogs of the entry screens (issue 9), opened through the screens that use them:
' - Settlement > Transfer Out > New (mnusetttraoutent_Click → Form1101, TransferOutLoad) for a retail (sector 5)
'   company: the patient panel pmsUCPatientDetail shows at Load; Enter walks its boxes and hides it after the
'   last; Accept (Command2 → TransferOutAdd, late bound) saves the hospital, ward, detail and doctor with the
'   transfer.
' - Sale > Invoice (Form3) with "auto show quantity F2" on (parameter saleautoshowqtyf2): choosing a product for a
'   party (TextPrd_TextChanged → dmScheduleAutomaticQtyF2, then the timer tmfQtyF2) fills the history panel
'   pmsSaleQuantityF2F3Detail with that party's last sale of the product, read from the company's archive copy.
' - Purchase > Purchase Order (mnupurorderform_Click → SK_FrmOrder, OrderLoad): Insert in the order grid
'   (Sk_AddOtherProductToOrderGrid → Sk_MultiColMultiSelectionWindowPurOrder) offers the products in the tick list
'   SK_FrmMulticolMultiSelection; a quantity typed in its QTY column ticks the row, Enter hands the ticked
'   products and their quantities back to the order screen's boxes Text9 / txtQty.
' - Reports (Form11New) > Grid > Editable (Toolbar_Click → Sk_ShowGridEditWnd): the in-cell editor Sk_FrmEditGrid
'   starts with the current cell's text; Enter stores the text typed in the cell and moves on (Sk_MoveToGridEditWnd).
' - Utility > Godown Stock Verification (MDIFormNew.mnuStockGodownVerification_Click → PmsUtl.asVerifyStockGodown):
'   the progress window Wait shows in the main window while stockgodown is rebuilt, and is closed before the
'   completion message.
Public Class EntryDialogTests
    <Fact>
    Public Sub PatientDetailsTypedInTheTransferOutPanelAreSavedWithTheTransfer()
        Dim file = CompanyFile.Create()
        CompanyFile.Open(file)
        pms.fileName = file.Substring(0, file.Length - ".accdb".Length)
        pms.Db.Execute("Insert Into company (name, yearfrom, yearto, statecode) Values ('Main Branch', #04/01/" & (Today.Year - 1) & "#, #03/31/" & (Today.Year + 1) & "#, '09')")
        pms.Db.Execute("Insert Into parameter (godown, useexpdate, negativebilling) Values (0, 0, 0)")
        pms.Db.Execute("Delete From party Where pcode = 5")
        pms.Db.Execute("Insert Into party (pcode, pname, city, statecode, debit, credit) Values (5, 'Ram Medicals', 'Agra', '09', 0, 0)")
        pms.Db.Execute("Insert Into taxplan (taxname, percent, orderby, applicablefor) Values ('GST 12', 12, 1, 1)")
        pms.Db.Execute("Insert Into product (pno1, pname, pack1, pack2, unit) Values (1, 'Alpha Tab', 10, 1, 1)")
        pms.Db.Execute("Insert Into stock (pno1, pno2, batchno, quantity, mrp, salerate, purchaserate) Values (1, 1, 'A1', 10, 12, 10, 8)")
        pms.Dbopen()
        pmsLockTOUTEntry_Reg = 0
        pms.Menu1101 = 201
        pms.sectorId = 5
        pms.MDIForm1 = New MDIFormNew
        Dim panelShown As Boolean, panelAfter As Boolean
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim frm As New Form1101
            TransferOutLoad(frm, 0)
            Dim panel = frm.PmsUCPatient1
            panelShown = panel.Visible
            frm.Text5.Text = "1"
            frm.TextParty.Text = "Ram Medicals 5"
            frm.txtCommon(5).Text = "09"
            frm.Combo9.Text = "Credit"
            ' Each box typed and left with Enter; Enter on the last (ward) hides the panel.
            For Each box In {panel.txtPatientName, panel.txtPatientDetail, panel.txtRefBy, panel.txtHospitalName, panel.txtWard}
                box.Text = box.Name.Substring(3)
                Dim key As New KeyEventArgs(Keys.Return)
                box.GetType().GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {key})
            Next
            panelAfter = panel.Visible
            frm.TextPrd.Text = "Alpha Tab" : frm.TextPrd.AccessibleDescription = "1" : frm.Text13.Text = "A1"
            frm.Text23.Text = "3" : frm.Text8.Text = "8"
            frm.Combo10.Focus() : Application.DoEvents() : frm.Combo10.Text = "GST 12"
            frm.Command1.PerformClick()
            frm.Command2.PerformClick()
            frm.Dispose()
        End Using
        pms.sectorId = 0

        Assert.True(panelShown)
        Assert.False(panelAfter)
        Dim rs = pms.Db.OpenRecordset("Select invno, HName, Ward, Pdetail, refbyname From transferout")
        Assert.False(rs.EOF)
        Assert.Equal("1|HospitalName|Ward|PatientDetail|RefBy", rs.Fields("invno").Value & "|" & rs.Fields("HName").Value & "|" & rs.Fields("Ward").Value & "|" & rs.Fields("Pdetail").Value & "|" & rs.Fields("refbyname").Value)
        rs.Close()
    End Sub

    <Fact>
    Public Sub LastSaleOfTheProductToThePartyShowsInTheSaleScreensHistoryPanel()
        ' The company file pms7 and its archive copy PmsArAi7 (where the history is read) in one data folder.
        Dim area = IO.Path.Combine(IO.Path.GetTempPath(), "eldetro-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(area)
        IO.File.Move(CompanyFile.Create("st_pmsw", "pms"), IO.Path.Combine(area, "pms7.accdb"))
        IO.File.Move(CompanyFile.Create(), IO.Path.Combine(area, "PmsArAi7.accdb"))
        CompanyFile.Open(IO.Path.Combine(area, "pms7.accdb"))
        pms.Db.Execute("Insert Into parameter (saleautoshowqtyf2, multidiscount, nonpharma) Values (True, False, 0)")
        pms.Db.Execute("Insert Into party (pcode, pname, city, accounttype, status) Values (11, 'Ram Medicals', 'Agra', 1, 'Continue')")
        pms.Db.Execute("Insert Into product (pno1, pname, pno, pack1, pack2, company, groupname, status) Values (101, 'Paracetamol 500', 'P1', 10, 10, 11, 'GENERAL', 'Continue')")
        Dim archive As New ADODB.Connection
        archive.Open(pms.JK_BuildAccdbConnectionString(IO.Path.Combine(area, "PmsArAi7.accdb"), "", ""))
        archive.Execute("Insert Into sale (invno, invdate, invtime, pcode) Values ('42', #05/02/2026#, #10:00:00#, 11)")
        archive.Execute("Insert Into saledetail (invno, pno1, quantity, freequantity, rate, orgrate, mrp, taxper, scheme, recpos, discountper, discount1, discount2, discount3, discount4, disqty, discountrs, disfornet, netrate, batchtoprint) " &
                        "Values ('42', 101, 10, 2, 18, 18, 20, '12', '', 1, 0, 0, 0, 0, 0, 0, 0, 0, 18, 'B1')")
        archive.Close()
        Dim keepArea = Module1.WArea, keepName = pms.fileName
        Module1.WArea = area
        pms.fileName = IO.Path.Combine(area, "pms7")
        pms.Dbopen()
        Dim sale As New Form3
        Dim shown As String = "", loaded As Boolean
        Using New ModalAnswers(DialogResult.Yes)
            sale.Show()
            Application.DoEvents()
            ' The party and the product as their lists leave them; the product's name starts the history look-up.
            sale.TextParty.AccessibleDescription = "11"
            sale.TextPrd.AccessibleDescription = "101"
            sale.TextPrd.Text = "Paracetamol 500"
            Dim panel = sale.PmsSaleQuantityF2F3
            Dim waited = Stopwatch.StartNew()
            Do Until panel.AccessibleDescription = "1" OrElse waited.ElapsedMilliseconds > 10000
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
            loaded = panel.AccessibleDescription = "1"
            shown = panel.lblQty.Text & "|" & panel.lblInv.Text & "|" & panel.lblScheme.Text & "|" & panel.Visible
        End Using
        sale.Dispose()
        Module1.WArea = keepArea
        pms.fileName = keepName

        Assert.True(loaded)
        Assert.Equal("10+2|(S) 42 02/05/26|5+1|True", shown)
    End Sub

    <Fact>
    Public Sub OtherProductsTickedInTheMultiPickListJoinThePurchaseOrderWithTheirQuantities()
        Dim file = CompanyFile.Create()
        CompanyFile.Open(file)
        pms.fileName = file.Substring(0, file.Length - ".accdb".Length)
        pms.ADOStrcnn3 = pms.JK_BuildAccdbConnectionString(CompanyFile.Create("st_pmswt"), "", "")
        pms.G_OleCon = Activator.CreateInstance(GetType(pms).GetField("G_OleCon").FieldType, pms.ADOStrcnn)
        pms.G_OleCon.Open()
        pms.Db.Execute("Insert Into company (name, yearfrom, yearto, statecode) Values ('Main Branch', #04/01/" & (Today.Year - 1) & "#, #03/31/" & (Today.Year + 1) & "#, '09')")
        pms.Db.Execute("Insert Into parameter (godown, useexpdate, negativebilling) Values (0, 0, 0)")
        pms.Db.Execute("Insert Into party (pcode, pname, accounttype, city, statecode, debit, credit) Values (21, 'Shyam Pharma', 2, 'Agra', '09', 0, 0)")
        pms.Db.Execute("Insert Into product (pno1, pname, pno, pack1, pack2, company) Values (1, 'Alpha Tab', '1', 10, 1, 5)")
        pms.Db.Execute("Insert Into product (pno1, pname, pno, pack1, pack2, company) Values (2, 'Beta Syrup', '2', 1, 1, 5)")
        pms.Db.Execute("Insert Into product (pno1, pname, pno, pack1, pack2, company) Values (3, 'Cough Drops', '3', 1, 1, 5)")
        pms.Db.Execute("Insert Into stock (pno1, pno2, batchno, quantity, mrp, salerate, purchaserate) Values (1, 1, 'A1', 10, 12, 10, 8)")
        pms.Dbopen()
        Dim mainWindow = pms.MDIForm1
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        pms.MDIForm1.Show()
        Dim offered As New List(Of String)
        Dim screen As New SK_FrmOrder
        screen.MdiParent = pms.MDIForm1
        Using New ModalAnswers(DialogResult.Yes)
            OrderLoad(screen)
        End Using
        screen.Text2.Text = "Shyam Pharma" : screen.Text6.Text = "21"
        screen.MSHFlexGrid1.Rows = 1
        ' The list: 7 typed in the QTY column of Cough Drops ticks it; Enter hands the ticked rows back.
        Dim pick As Action(Of Form) = Sub(shown)
                                          Dim grid = CType(shown, SK_FrmMulticolMultiSelection).MSHFlexGrid1
                                          For r = 1 To grid.Rows - 1
                                              offered.Add(grid.get_TextMatrix(r, 3))
                                          Next
                                          grid.Row = offered.IndexOf("Cough Drops") + 1
                                          grid.Col = 4
                                          TypeKey(grid, "7"c)
                                          shown.GetType().GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(shown, {New KeyEventArgs(Keys.Return)})
                                      End Sub
        Using New WhenShown(Function(f) TypeOf f Is SK_FrmMulticolMultiSelection, pick)
            screen.MSHFlexGrid1.GetType().GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(screen.MSHFlexGrid1, {New KeyEventArgs(Keys.Insert)})
        End Using
        ' What the list hands back, as Sk_AddOtherProductToOrderGrid reads it: the product numbers and the
        ' quantities, comma lists in the same order.
        Dim handedBack = screen.Text9.Text & "|" & screen.txtQty.Text
        Using New ModalAnswers(DialogResult.Yes)
            screen.Close()
        End Using
        pms.MDIForm1.Close()
        pms.MDIForm1 = mainWindow

        Assert.Equal({"Alpha Tab", "Beta Syrup", "Cough Drops"}, offered)
        Assert.Equal("3|7", handedBack)
    End Sub

    <Fact>
    Public Sub TextTypedInTheGridEditorOfTheReportWindowLandsInTheCell()
        CompanyFile.Open(CompanyFile.Create())
        Dim window As New Form11New
        window.Show()
        Dim grid = window.MSHFlexGrid1
        grid.Rows = 3 : grid.Cols = 3 : grid.FixedRows = 1 : grid.FixedCols = 0
        grid.set_TextMatrix(1, 0, "Ram Medicals") : grid.set_TextMatrix(1, 1, "100.00") : grid.set_TextMatrix(1, 2, "Agra")
        grid.Row = 1 : grid.Col = 1
        ' Grid > Editable lays the editor over the current cell with the cell's text; Enter stores the text typed
        ' there and moves to the next cell.
        window.EditableToolStripMenuItem.PerformClick()
        Dim editor = Global.ELDETRO.My.MyProject.Forms.Sk_FrmEditGrid
        Dim offered = editor.Text1.Text
        editor.Text1.Text = "125.50"
        editor.Text1.GetType().GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(editor.Text1, {New KeyEventArgs(Keys.Return)})
        Dim cell = grid.get_TextMatrix(1, 1) & "|" & grid.Row & "," & grid.Col
        window.Close()

        Assert.Equal("100.00", offered)
        Assert.Equal("125.50|1,2", cell)
    End Sub

    <Fact>
    Public Sub GodownStockVerificationShowsTheWaitWindowWhileItRebuildsTheGodownStock()
        CompanyFile.Open(CompanyFile.Create())
        pms.Db.Execute("Insert Into product (pno1, pname, pack1, pack2) Values (1, 'Alpha Tab', 10, 1)")
        pms.Db.Execute("Insert Into stock (pno1, pno2, batchno, quantity, mrp) Values (1, 1, 'A1', 7, 12)")
        pms.Db.Execute("Insert Into purchasedetail (sno, pno1, batchno, qtybilled, qtyfree, qtyrepl, godownname) Values ('1', 1, 'A1', 10, 0, 0, 'MAIN')")
        pms.Db.Execute("Insert Into saledetail (invno, pno1, batchno, quantity, freequantity, repqty, godownname) Values ('1', 1, 'A1', 3, 0, 0, 'MAIN')")
        Dim mainWindow = pms.MDIForm1
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        pms.MDIForm1.Show()
        ' The progress window as the verification shows it (the program's default instance).
        Dim wait = Global.ELDETRO.My.MyProject.Forms.Wait
        Dim shown As New List(Of String)
        AddHandler wait.VisibleChanged, Sub() If wait.Visible Then shown.Add(wait.Command1.Text & "|" & (wait.MdiParent Is pms.MDIForm1))
        Using answers As New ModalAnswers(DialogResult.Yes)
            ' Utility > Godown Stock Verification after its Old/New popup (mnuStockGodownVerification_Click).
            PmsUtl.asVerifyStockGodown(0, "", False)
            Assert.Contains(answers.Seen, Function(seen) seen.Contains("Godown Stock Verification completed successfully."))
        End Using
        pms.MDIForm1.Close()
        pms.MDIForm1 = mainWindow

        Assert.Equal({"PROCESSING ! PLEASE WAIT ..........|True"}, shown)
        Assert.True(wait.IsDisposed)
        Dim rs = pms.Db.OpenRecordset("Select pno1, batchno, godownname From stockgodown")
        Assert.False(rs.EOF)
        Assert.Equal("1|A1|MAIN", rs.Fields("pno1").Value & "|" & rs.Fields("batchno").Value & "|" & rs.Fields("godownname").Value)
        rs.Close()
    End Sub

    Private Shared Sub TypeKey(target As Control, ch As Char)
        target.GetType().GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, {New KeyPressEventArgs(ch)})
    End Sub
End Class
