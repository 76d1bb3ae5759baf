Imports System.Windows.Forms
Imports ELDETRO

' The shared pick-lists not covered by DialogTests / PickListTests, driven through their own callers:
' - Utility > Message & Remarks (MDIForm1.mnuutlmessrema_Click → Sk_FrmHolidayManagement) > Clear (Command7 →
'   SK_ClearMettingDetail): the list dialog cusParty offers what to clear; the line picked decides which
'   meetings are deleted.
' - Sale > Quick Sale (MDIForm1.mnuQuickSale_Click → pmsFrmSale): a double click on the salesman box opens the
'   grid pick-list asFrmDialog (pmsDialog.asShowDialog) over the salesmen the screen's Load reads in the
'   background; Enter on a row puts that salesman's code and name into the screen.
' - Sale > Invoice (Form3) > F2 in the invoice number box: the invoice list (KbBindDataGrid) shows the screen's
'   own column headings and widths, not the query's field names.
' - Utility > Other Utility > Claim Entry (MDIForm1.mnuutlclaim_Click → SK_FrmClaimMaintenance): the supplier, its
'   purchase and the product are picked on SK_FrmMulticolSelection (Sk_MultiColSelectionWindow: typing searches,
'   Enter keeps the row; Sk_Selectionwindow: the one-column product list of that purchase); each choice lands in
'   the claim's boxes with its code.
' - Master > Account > Account Master (PartyLoad(Form16)): the status box's list (Sk_SelectionwindowTx over a
'   comma list) puts the chosen status into the box.
' - Settlement > Stock Breakage/Expiry (Module3101.BreakageLoad → Form3101) with SHOWSALEOTHERINFO on: the extra-info
'   button opens JK_FrmSaleOtherInfo; its text is saved with the entry (asSaveOtherInfoForm → saleotherinfo).
' - Sale > Invoice (Form3) with USECOMPOUNDUNIT on: entering the quantity box opens the multi-unit panel
'   (pmsClsMultiUnit_UC.dmLoadMultiUnitPanelForRetail → pmsUCMultiUnit) over the product's units; Enter on the last
'   unit puts the total in the primary unit into the quantity box.
' - Sale > Invoice (Form3): a double click on the empty product box opens the product list (asBrowsProduct) under
'   the headings pmsEssGbNet.asBrowsProduct works out, by default or from the sale's product-list setting.
Public Class SelectionDialogTests
    <Fact>
    Public Sub ClearOfMessageAndRemarksDeletesTheMeetingsPickedInTheListDialog()
        CompanyFile.Open(CompanyFile.Create())
        pms.Db.Execute("Insert Into meeting (sno, narration, [continue], mdate) Values ('1', 'Stock audit', True, #05/02/2026#)")
        pms.Db.Execute("Insert Into meeting (sno, narration, [continue], mdate) Values ('2', 'Old visit', False, #04/02/2026#)")
        Dim screen = Global.ELDETRO.My.MyProject.Forms.Sk_FrmHolidayManagement
        screen.Show()
        Dim offered As New List(Of String)
        ' The dialog offers its choices in List2; Down to the second (the discontinued ones), Enter keeps it.
        Dim pick As Action(Of Form) = Sub(shown)
                                          Dim dialog = CType(shown, cusParty)
                                          For Each item In dialog.List2.Items
                                              offered.Add(CStr(item))
                                          Next
                                          dialog.List2.SelectedIndex = 1
                                          Press(dialog, Keys.Return)
                                      End Sub
        Using New WhenShown(Function(f) TypeOf f Is cusParty, pick)
            screen.Command7.PerformClick()
        End Using

        Assert.Equal({"All Messages", "All Discontiued Messages", "All Messages UpTo Date"}, offered)
        Assert.Equal({"Stock audit"}, Meetings())

        ' Escape: nothing is deleted.
        Using New WhenShown(Function(f) TypeOf f Is cusParty, Sub(shown) Press(shown, Keys.Escape))
            screen.Command7.PerformClick()
        End Using
        Assert.Equal({"Stock audit"}, Meetings())
        screen.Close()
    End Sub

    <Fact>
    Public Sub SalesmanListOfQuickSalePutsTheChosenSalesmanIntoTheScreen()
        CompanyFile.Open(CompanyFile.Create("st_pmsw", "pms"))
        pms.Db.Execute("Insert Into party (pcode, pname, city, accounttype, status) Values (21, 'Anil Kumar', 'Agra', 2, 'Continue')")
        pms.Db.Execute("Insert Into party (pcode, pname, city, accounttype, status) Values (22, 'Vijay Singh', 'Mathura', 2, 'Continue')")
        Dim sale As New pmsFrmSale
        sale.Show()
        ' The Load reads the salesmen in the background (a cached copy first, then the file).
        Dim waited = Stopwatch.StartNew()
        Do Until waited.ElapsedMilliseconds > 20000 OrElse (pmsMdlBackGroundWorker.pmsSalesPersonDataTable.Columns.Contains("pname") AndAlso
                                                           pmsMdlBackGroundWorker.pmsSalesPersonDataTable.Select("pname = 'Vijay Singh'").Length > 0)
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Dim offered As New List(Of String)
        Dim pick As Action(Of Form) = Sub(shown)
                                          Dim list = CType(shown, asFrmDialog)
                                          offered.Add(list.dg.Columns(0).HeaderText & "," & list.dg.Columns(1).HeaderText)
                                          For Each row As DataGridViewRow In list.dg.Rows
                                              offered.Add(CStr(row.Cells(1).Value))
                                          Next
                                          list.dg.CurrentCell = list.dg.Rows(1).Cells(1)
                                          Dim key As New Message
                                          list.GetType().GetMethod("ProcessCmdKey", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(list, {key, Keys.Return})
                                      End Sub
        Using New WhenShown(Function(f) TypeOf f Is asFrmDialog, pick)
            sale.txtSalesManName.GetType().GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(sale.txtSalesManName, {EventArgs.Empty})
        End Using

        Assert.Equal({"CODE,SALESPERSON NAME", "Anil Kumar", "Vijay Singh"}, offered)
        Assert.Equal("22|Vijay Singh", sale.txtSaleManCode.Text & "|" & sale.txtSalesManName.Text)
        sale.Dispose()
    End Sub

    <Fact>
    Public Sub InvoiceListOfTheSaleScreenShowsItsOwnHeadingsAndWidths()
        CompanyFile.Open(CompanyFile.Create("st_pmsw", "pms"))
        pms.Db.Execute("Insert Into party (pcode, pname, city, accounttype, status) Values (11, 'Ram Medicals', 'Agra', 1, 'Continue')")
        pms.Db.Execute("Insert Into sale (invno, invdate, invtime, pcode, gross, noitem, invoicetype) Values ('7', #05/02/2026#, #10:00:00#, 11, 100, 1, 1)")
        Dim field = GetType(KbModCommonForAll).GetField("G_con1")
        field.SetValue(Nothing, Activator.CreateInstance(field.FieldType, pms.ADOStrcnn))
        Dim sale As New Form3
        Dim heads As New List(Of String)
        Dim look As Action(Of Form) = Sub(shown)
                                          Dim list = CType(shown, KbFrmCommonDataGrid)
                                          For c = 0 To 3
                                              heads.Add(list.dg.Columns(c).HeaderText & "=" & list.dg.Columns(c).Width)
                                          Next
                                          Press(list.dg, Keys.Escape)
                                          shown.DialogResult = DialogResult.Cancel
                                      End Sub
        Using New WhenShown(Function(f) TypeOf f Is KbFrmCommonDataGrid, look)
            sale.Text5_KeyUp(sale.Text5, New KeyEventArgs(Keys.F2))
        End Using
        ' The layout of Text5_KeyUp (KbSetColWidthAndColAlign "DataF2": twips / 15).
        Assert.Equal({"INVNO=100", "Date=86", "TIME=86", "PARTY NAME=200"}, heads)
        sale.Dispose()
    End Sub

    <Fact>
    Public Sub ClaimEntryTakesTheSupplierPurchaseAndProductPickedInItsLists()
        CompanyFile.Open(CompanyFile.Create())
        pms.Db.Execute("Insert Into party (pcode, pname, city, accounttype, status) Values (11, 'Ram Medicals', 'Agra', 2, 'Continue')")
        pms.Db.Execute("Insert Into party (pcode, pname, city, accounttype, status) Values (12, 'Shyam Pharma', 'Mathura', 2, 'Continue')")
        pms.Db.Execute("Insert Into product (pno1, pname, pno, pack1, pack2) Values (101, 'Paracetamol 500', 'P1', 10, 10)")
        pms.Db.Execute("Insert Into product (pno1, pname, pno, pack1, pack2) Values (102, 'Cetrizine 10', 'C1', 10, 10)")
        pms.Db.Execute("Insert Into purchase (sno, type, sdate, invno, invdate, pcode, gross) Values ('5', 'PUR', #05/02/2026#, 'A-77', #05/01/2026#, 12, 500)")
        pms.Db.Execute("Insert Into purchasedetail (sno, pno1) Values ('5', 101)")
        pms.Db.Execute("Insert Into purchasedetail (sno, pno1) Values ('5', 102)")
        Dim claim = Global.ELDETRO.My.MyProject.Forms.SK_FrmClaimMaintenance
        claim.Show()
        Dim seen As New List(Of String)
        ' Party list: "SH" typed finds Shyam Pharma. Purchase list: its only row. Product list: the purchase's two
        ' products, Down to the second.
        Dim pick As Action(Of Form) = Sub(shown)
                                          Dim grid = CType(shown, SK_FrmMulticolSelection).MSHFlexGrid1
                                          seen.Add(grid.get_TextMatrix(0, If(grid.Cols > 1, 1, 0)) & ":" & (grid.Rows - 1))
                                          Select Case seen.Count
                                              Case 1
                                                  TypeKey(grid, "S"c)
                                                  TypeKey(grid, "H"c)
                                              Case 3
                                                  Press(grid, Keys.Down)
                                          End Select
                                          Press(shown, Keys.Return)
                                      End Sub
        Using New WhenShown(Function(f) TypeOf f Is SK_FrmMulticolSelection, pick)
            DoubleClick(claim.Text2)
            DoubleClick(claim.Text16)
            DoubleClick(claim.Text7)
        End Using

        Assert.Equal({"PARTY NAME:12", "NO:1", "PRODUCT LIST:2"}, seen)
        Assert.Equal("Shyam Pharma|12", claim.Text2.Text & "|" & claim.Text13.Text)
        Assert.Equal("5|PUR-5|A-77", claim.Text6.Text & "|" & claim.Text16.Text & "|" & claim.Text14.Text)
        Assert.Equal("Paracetamol 500|101", claim.Text7.Text & "|" & claim.Text12.Text)
        claim.Close()
    End Sub

    <Fact>
    Public Sub StatusListOfTheAccountMasterPutsTheChosenStatusIntoTheBox()
        CompanyFile.Open(CompanyFile.Create())
        pms.UseMultiWindow = True
        Dim master As New Form16
        Using New ModalAnswers(DialogResult.Yes)
            PartyLoad(master)
        End Using
        master.Show()
        Dim offered As New List(Of String)
        Dim pick As Action(Of Form) = Sub(shown)
                                          Dim grid = CType(shown, SK_FrmMulticolSelection).MSHFlexGrid1
                                          For r = 1 To grid.Rows - 1
                                              offered.Add(grid.get_TextMatrix(r, 0))
                                          Next
                                          grid.Row = 1
                                          Press(grid, Keys.Down)
                                          Press(shown, Keys.Return)
                                      End Sub
        Using New WhenShown(Function(f) TypeOf f Is SK_FrmMulticolSelection, pick)
            master.TxtStatus.Text = ""
            DoubleClick(master.TxtStatus)
        End Using

        Assert.Equal({"Continue", "Dis Continue"}, offered)
        Assert.Equal("Dis Continue", master.TxtStatus.Text)
        Using New ModalAnswers(DialogResult.OK)
            master.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ExtraInfoTypedInTheOtherInfoDialogIsSavedWithTheBreakageEntry()
        CompanyFile.Open(CompanyFile.Create())
        pms.ADOStrcnn3 = pms.JK_BuildAccdbConnectionString(CompanyFile.Create("st_pmswt"), "", "")
        pms.Db.Execute("Insert Into company (name, yearfrom, yearto, prodid) Values ('Test Traders', #" & Today.AddMonths(-6).ToString("MM/dd/yyyy") & "#, #" & Today.AddMonths(6).ToString("MM/dd/yyyy") & "#, 1)")
        pms.Db.Execute("Insert Into parameter2 (fieldname1, FieldValue1) Values ('SHOWSALEOTHERINFO', 1)")
        pms.Db.Execute("Insert Into product (pno1, pname, pack1, pack2) Values (1, 'Paracetamol', 1, 10)")
        pms.Db.Execute("Insert Into stock (pno1, batchno, quantity, purchaserate, pno2) Values (1, 'B1', 50, 2, 7)")
        pms.Dbopen(0)
        KbModCommonForAll.GetParameter2DataTable("", True)
        Dim mainWindow = pms.MDIForm1
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        pms.MDIForm1.Show()
        Dim screen As Form3101
        Using New ModalAnswers(DialogResult.Yes)
            pms.Menu3101 = 201
            Call New Module3101().BreakageLoad(Nothing)
            screen = Application.OpenForms.OfType(Of Form3101)().Single()
            Dim waited = Stopwatch.StartNew()
            Do While screen.Text5.Text = "" AndAlso waited.ElapsedMilliseconds < 20000
                Application.DoEvents()
            Loop
            screen.TextPrd.Text = "Paracetamol" : screen.TextPrd.AccessibleDescription = "1"
            screen.Text13.Text = "B1" : screen.Text23.Text = "10" : screen.Text8.Text = "2.00"
            screen.Command1.PerformClick()
        End Using
        Assert.True(screen.cmdAddlInfo.Visible)
        Dim kinds As New List(Of String)
        Using New WhenShown(Function(f) TypeOf f Is JK_FrmSaleOtherInfo, Sub(shown)
                                                                            Dim info = CType(shown, JK_FrmSaleOtherInfo)
                                                                            kinds.Add(info.lblOtherInfoType.Text)
                                                                            info.Text1.Text = "Expired in transit"
                                                                            info.Command1.PerformClick()
                                                                        End Sub)
            screen.cmdAddlInfo.PerformClick()
        End Using
        Using New ModalAnswers(DialogResult.Yes)
            screen.Command2.PerformClick()
            Application.DoEvents()
            screen.Close()
        End Using
        pms.MDIForm1.Close()
        pms.MDIForm1 = mainWindow

        Assert.Equal({"BREAKAGE"}, kinds)
        Dim rs = pms.Db.OpenRecordset("Select invno, invtype, otherinfo From saleotherinfo")
        Assert.False(rs.EOF)
        Assert.Equal("1|BREAKAGE|Expired in transit", rs.Fields("invno").Value & "|" & rs.Fields("invtype").Value & "|" & rs.Fields("otherinfo").Value)
        rs.Close()
    End Sub

    <Fact>
    Public Sub QuantityTypedInTheMultiUnitPanelLandsInTheSaleLine()
        CompanyFile.Open(CompanyFile.Create("st_pmsw", "pms"))
        pms.ADOStrcnn4 = pms.JK_BuildAccdbConnectionString(CompanyFile.Create("st_pmsur"), "", "")
        ' The batch's stock per unit (stockVariety, one column per unit number) shows in the panel's headings.
        Dim units As New ADODB.Connection
        units.Open(pms.ADOStrcnn4)
        units.Execute("Insert Into stockVariety (pno1, batchno, [1], [2]) Values (101, 'B1', 5, 4)")
        units.Close()
        pms.Db.Execute("Insert Into parameter2 (fieldname1, FieldValue1) Values ('USECOMPOUNDUNIT', 1)")
        pms.Db.Execute("Insert Into unit (unitno, unitname) Values (3, 'STRIP-TAB')")
        pms.Db.Execute("Insert Into unitname (sno, unitname) Values (1, 'Strip')")
        pms.Db.Execute("Insert Into unitname (sno, unitname) Values (2, 'Tab')")
        pms.Db.Execute("Insert Into unitdetail (unitno, unitNameNo, factor, factorValue, primaryUnit, batchFactor, packFactor, unitPos) Values (3, 1, '10', 10, 0, '', '', 1)")
        pms.Db.Execute("Insert Into unitdetail (unitno, unitNameNo, factor, factorValue, primaryUnit, batchFactor, packFactor, unitPos) Values (3, 2, '1', 1, 1, '', '', 2)")
        pms.Db.Execute("Insert Into product (pno1, pname, pno, pack1, pack2, company, groupname, mrp, salerate, prdblock, status) Values (101, 'Paracetamol 500', 'P1', 1, 10, 12, 'GENERAL', 20, 18, 0, 'Continue')")
        pms.Db.Execute("Insert Into stock (pno1, batchno, expdate, quantity, fquantity, mrp, salerate, traderate, purchaserate) Values (101, 'B1', #06/30/2027#, 50, 50, 20, 18, 17, 15)")
        Dim sale As New Form3
        Using New ModalAnswers(DialogResult.Yes)
            sale.Show()
            Application.DoEvents()
            ' The product line as the batch list leaves it; entering the quantity box opens the panel.
            sale.TextPrd.Text = "Paracetamol 500" : sale.TextPrd.AccessibleDescription = "101"
            sale.Text13.Text = "B1" : sale.lblUnitNo.Text = "3" : sale.Text8.Text = "18.00" : sale.Text43.Text = "20.00"
            sale.Text23.Focus()
            Application.DoEvents()
            Dim panel = sale.PmsUCMultiUnit1
            Assert.True(panel.Visible)
            Assert.Equal({"", "Strip (5)", "Tab (4)"}, panel.dg.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.HeaderText).ToArray())
            ' 2 strips of 10 and 3 tablets; Enter on the last unit hands the total to the quantity box.
            panel.dg.Rows(2).Cells(1).Value = "2"
            panel.dg.Rows(2).Cells(2).Value = "3"
            panel.dg.CurrentCell = panel.dg.Rows(2).Cells(2)
            Dim key As New Message
            panel.GetType().GetMethod("ProcessCmdKey", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(panel, {key, Keys.Return})
            Assert.False(panel.Visible)
            ' The line's quantity in tablets, and the unit breakdown the line's Add (Command1 → dmAddMultiUnit) records.
            Assert.Equal("23", sale.Text23.Text)
            Assert.Equal("1=2:2=3:", panel.txtQty.Text)
        End Using
        sale.Dispose()
    End Sub

    <Fact>
    Public Sub ProductListOfTheSaleScreenShowsTheColumnsAndHeadingsOfItsProductListSetting()
        CompanyFile.Open(CompanyFile.Create("st_pmsw", "pms"))
        pms.Db.Execute("Insert Into product (pno1, pname, pno, pack1, pack2, company, groupname, status) Values (101, 'Paracetamol 500', 'P1', 10, 10, 1, 'GENERAL', 'Continue')")
        KbModCommonForAll.Product = Nothing
        Dim sale As New Form3
        Dim heads As New List(Of String)
        Dim look As Action(Of Form) = Sub(shown)
                                          Dim grid = CType(shown, SK_FrmMulticolSelection).MSHFlexGrid1
                                          For c = 0 To 4
                                              heads.Add(grid.get_TextMatrix(0, c))
                                          Next
                                          Press(shown, Keys.Escape)
                                      End Sub
        Using New WhenShown(Function(f) TypeOf f Is SK_FrmProdSelectionUnv, look)
            DoubleClick(sale.TextPrd)
        End Using
        ' pmsEssGbNet.asBrowsProduct's default columns (no SALEPRODSETTING): headings, not field names.
        Assert.Equal({"NO", "PRODUCT NAME", "PNO", "PACKING", "COMPANY"}, heads)

        ' The sale's product-list setting (as asFrmProductListSetting saves it): its columns, headings and order.
        pms.Db.Execute("Insert Into parameter2 (fieldname1, fieldvalue3) Values ('SALEPRODSETTING', 'asFld1,asFld0,asFld3|PMS|ITEM,CODE,PACK|PMS|30,6,10|PMS|1,1,1|PMS|PRODUCT NAME|PMS|0')")
        KbModCommonForAll.dtParameter2 = New DataTable
        heads.Clear()
        Dim lookAll As Action(Of Form) = Sub(shown)
                                             Dim grid = CType(shown, SK_FrmMulticolSelection).MSHFlexGrid1
                                             For c = 0 To grid.Cols - 1
                                                 heads.Add(grid.get_TextMatrix(0, c) & "=" & grid.get_TextMatrix(1, c))
                                             Next
                                             Press(shown, Keys.Escape)
                                         End Sub
        Using New WhenShown(Function(f) TypeOf f Is SK_FrmProdSelectionUnv, lookAll)
            DoubleClick(sale.TextPrd)
        End Using
        Assert.Equal({"ITEM=Paracetamol 500", "CODE=101", "PACK=10 X 10"}, heads)
        sale.Dispose()
    End Sub

    Private Shared Function Meetings() As String()
        Dim rs = pms.Db.OpenRecordset("Select narration From meeting Order By sno")
        Dim left As New List(Of String)
        Do Until rs.EOF
            left.Add(CStr(rs.Fields("narration").Value))
            rs.MoveNext()
        Loop
        rs.Close()
        Return left.ToArray()
    End Function

    Private Shared Sub DoubleClick(box As Control)
        box.GetType().GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {EventArgs.Empty})
    End Sub

    Private Shared Sub TypeKey(target As Control, ch As Char)
        target.GetType().GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, {New KeyPressEventArgs(ch)})
    End Sub
End Class
