Imports System.Windows.Forms
Imports ELDETRO

' The shared pick-lists, driven by keys through their own handlers while the caller waits on them:
' - Reports > Account > Ledger > Group Ledger Detail (Form11New.mnuaccountaccountledgerdetatil_Click →
'   Module2.GroupLedger_main): two SK_FrmCusparty dialogs (Sk_LoadCusparty), groups then parties; the ticked
'   rows decide what the report window shows.
' - Sale > Invoice > New / Edit (Form3): a double click on the party box opens the party list
'   (asLoadPartyListForSale → KbBindDataGrid on KbFrmCommonDataGrid); Enter on a row puts that party into the
'   sale screen's party fields (aschngparty); a double click on the product box opens the product list
'   (asBrowsProduct) and then the product's batch list (asBatchBrowsing_NET on asFrmBatchList_net), whose
'   Enter puts the batch into the item line.
Public Class DialogTests
    <Fact>
    Public Sub GroupLedgerShowsOnlyTheGroupAndPartyTickedInItsOptionDialogs()
        CompanyFile.Open(CompanyFile.Create())
        ' Only these two groups (not the template's), so the option dialog offers just them.
        pms.Db.Execute("Delete From groupaccount")
        pms.Db.Execute("Insert Into groupaccount (groupaccno, groupname) Values (1, 'Sundry Debtors')")
        pms.Db.Execute("Insert Into groupaccount (groupaccno, groupname) Values (2, 'Sundry Creditors')")
        pms.Db.Execute("Insert Into party (pcode, pname, city, accounttype, status) Values (11, 'Ram Medicals', 'Agra', 1, 'Continue')")
        pms.Db.Execute("Insert Into party (pcode, pname, city, accounttype, status) Values (12, 'Shyam Pharma', 'Mathura', 1, 'Continue')")
        pms.Db.Execute("Insert Into party (pcode, pname, city, accounttype, status) Values (13, 'Mohan Traders', 'Delhi', 2, 'Continue')")
        pms.UseReportDateUniv = True
        pms.cdt1 = #4/1/2026#
        pms.cdt2 = #3/31/2027#
        Dim window As New Form11New
        Dim seen As New List(Of String)
        ' Each showing: the rows offered, then Down + Space ticks the second row and Enter accepts.
        Dim pick As Action(Of Form) = Sub(shown)
                                          Dim grid = CType(shown, SK_FrmCusparty).MSHFlexGrid1
                                          seen.Add(grid.get_TextMatrix(1, 2) & "," & grid.get_TextMatrix(2, 2))
                                          grid.Row = 1
                                          Press(grid, Keys.Down)
                                          Type(grid, " "c)
                                          Press(grid, Keys.Return)
                                      End Sub

        Using New WhenShown(Function(f) TypeOf f Is SK_FrmCusparty, pick)
            window.mnuaccountaccountledgerdetatil.PerformClick()
        End Using

        Assert.Equal({"Sundry Creditors,Sundry Debtors", "Ram Medicals,Shyam Pharma"}, seen)
        Dim shownRows As New List(Of String)
        For r = 2 To window.MSHFlexGrid1.Rows - 1
            If window.MSHFlexGrid1.get_TextMatrix(r, 1) <> "" Then shownRows.Add(window.MSHFlexGrid1.get_TextMatrix(r, 1))
        Next
        Assert.Equal({"Sundry Debtors", "Shyam Pharma", "Op. Bal. "}, shownRows)
        window.Dispose()
    End Sub

    <Fact>
    Public Sub PartyListOfTheSaleScreenPutsTheChosenPartyIntoItsPartyFields()
        ' A company file holds StateMaster (made by the company form; the list joins it).
        CompanyFile.Open(CompanyFile.Create("st_pmsw", "pms"))
        pms.Db.Execute("Insert Into party (pcode, pname, city, accounttype, status) Values (11, 'Ram Medicals', 'Agra', 1, 'Continue')")
        pms.Db.Execute("Insert Into party (pcode, pname, city, accounttype, status) Values (12, 'Shyam Pharma', 'Mathura', 1, 'Continue')")
        KbModCommonForAll.PartyTableAll.Clear()
        Dim sale As New Form3
        Dim offered As New List(Of String)
        ' Down moves to the second party, Enter keeps it.
        Dim pick As Action(Of Form) = Sub(shown)
                                          Dim list = CType(shown, KbFrmCommonDataGrid)
                                          For Each row As DataGridViewRow In list.dg.Rows
                                              offered.Add(CStr(row.Cells(1).Value))
                                          Next
                                          list.dg.CurrentCell = list.dg.Rows(1).Cells(0)
                                          Dim key As New Message
                                          list.GetType().GetMethod("ProcessCmdKey", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(list, {key, Keys.Return})
                                      End Sub

        Using New WhenShown(Function(f) TypeOf f Is KbFrmCommonDataGrid AndAlso f.Text = "PARTY SELECTION WINDOW", pick)
            sale.TextParty.GetType().GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(sale.TextParty, {EventArgs.Empty})
        End Using

        Assert.Equal({"Ram Medicals", "Shyam Pharma"}, offered)
        Assert.Equal("12", sale.txtPcode.Text)
        Assert.Equal("Shyam Pharma    Mathura    12", sale.TextParty.Text)
        sale.Dispose()
    End Sub

    <Fact>
    Public Sub BatchListOfTheSaleScreenPutsTheChosenBatchIntoTheItemLine()
        CompanyFile.Open(CompanyFile.Create("st_pmsw", "pms"))
        pms.Db.Execute("Insert Into party (pcode, pname, city, accounttype, status) Values (12, 'Shyam Pharma', 'Mathura', 2, 'Continue')")
        pms.Db.Execute("Insert Into product (pno1, pname, pno, pack1, pack2, company, groupname, mrp, salerate, prdblock, status) Values (101, 'Paracetamol 500', 'P1', 10, 10, 12, 'GENERAL', 20, 18, 0, 'Continue')")
        pms.Db.Execute("Insert Into stock (pno1, batchno, expdate, quantity, fquantity, mrp, salerate, traderate, purchaserate) Values (101, 'B-OLD', #06/30/2027#, 50, 50, 20, 18, 17, 15)")
        pms.Db.Execute("Insert Into stock (pno1, batchno, expdate, quantity, fquantity, mrp, salerate, traderate, purchaserate) Values (101, 'B-NEW', #01/31/2028#, 30, 30, 22, 19, 18, 16)")
        KbModCommonForAll.Product = Nothing
        Dim sale As New Form3
        Dim batches As New List(Of String)
        ' The product list: Enter keeps its only row. The batch list, laid out by the default sale layout
        ' (headings; the purchase rate hidden unless the parameter shows it): Down to the second batch, Enter keeps it.
        Dim pick As Action(Of Form) = Sub(shown)
                                          If TypeOf shown Is SK_FrmMulticolSelection Then
                                              shown.GetType().GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(shown, {New KeyEventArgs(Keys.Return)})
                                              Exit Sub
                                          End If
                                          Dim list = CType(shown, asFrmBatchList_net)
                                          batches.Add(list.DG.Columns("asfld1").HeaderText & "/" & list.DG.Columns("asfld9").Visible)
                                          For Each row As DataGridViewRow In list.DG.Rows
                                              batches.Add(CStr(row.Cells("asfld1").Value))
                                          Next
                                          list.DG.CurrentCell = list.DG.Rows(1).Cells("asfld1")
                                          Dim key As New Message
                                          list.GetType().GetMethod("ProcessCmdKey", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(list, {key, Keys.Return})
                                      End Sub

        Using New WhenShown(Function(f) TypeOf f Is SK_FrmMulticolSelection OrElse TypeOf f Is asFrmBatchList_net, pick)
            sale.TextPrd.GetType().GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(sale.TextPrd, {EventArgs.Empty})
        End Using

        Assert.Equal({"BATCH/False", "B-NEW", "B-OLD"}, batches)
        Assert.Equal("Paracetamol 500", sale.TextPrd.Text)
        Assert.Equal("B-OLD|20.00|18.00", sale.Text13.Text & "|" & sale.Text43.Text & "|" & sale.Text8.Text)
        sale.Dispose()
    End Sub

    ' The Old/New popup (PmsUtl.AS_LoadPopUp_081011, ~65 menu items): its Ok hands back the ticked option and
    ' leaves the program's other windows usable (Mono kept them disabled when the modal popup was only hidden).
    <Fact>
    Public Sub OldNewPopupHandsBackTheTickedOptionAndFreesTheOtherWindows()
        Dim other As New Form
        other.Show()
        Dim choice As Short
        Using New WhenShown(Function(f) TypeOf f Is AS_FrmPopUp, Sub(shown)
                                                                    CType(shown, AS_FrmPopUp).Option1.Checked = True
                                                                    CType(shown, AS_FrmPopUp).Command1.PerformClick()
                                                                End Sub)
            choice = PmsUtl.AS_LoadPopUp_081011(1, "Print Control Panel")
        End Using
        Assert.Equal(1S, choice)
        Assert.True(other.Enabled)
        other.Dispose()
    End Sub

    Private Shared Sub Type(grid As Control, ch As Char)
        grid.GetType().GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, {New KeyPressEventArgs(ch)})
    End Sub
End Class
