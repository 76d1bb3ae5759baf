Imports System.Windows.Forms
Imports ELDETRO

' The shared pick-lists and dialogs not covered by DialogTests, driven through their own callers:
' - Sale > Invoice (Form3): F2 in the invoice number box (Text5_KeyUp) lists the sale invoices on the common
'   look-up window (JK_FrmSelectionF2 → JK_BindDataGridForF2 → KbBindDataGrid); Enter on a row puts that
'   invoice number into the sale screen.
' - Reports (Form11New) > right-click > Change Date (PopupMenuChangeDate_Click → Module2.Get_Dialog): the period
'   dialog SK_FrmDateDialog; the dates typed and accepted with Enter become the report period (pms.cdt1/cdt2);
'   on Escape Get_Dialog answers 5.
' - Reports (Form11New) > F12 (Form11_KeyDown): the program's PrintDialog over the report grid; Preview hands the
'   grid's rows to the grid print (Sk_GridPrintPreview), which writes them as pages into GridData.
Public Class PickListTests
    <Fact>
    Public Sub InvoiceListOfTheSaleScreenPutsTheChosenInvoiceIntoTheNumberBox()
        CompanyFile.Open(CompanyFile.Create("st_pmsw", "pms"))
        pms.Db.Execute("Insert Into party (pcode, pname, city, accounttype, status) Values (11, 'Ram Medicals', 'Agra', 1, 'Continue')")
        pms.Db.Execute("Insert Into party (pcode, pname, city, accounttype, status) Values (12, 'Shyam Pharma', 'Mathura', 1, 'Continue')")
        pms.Db.Execute("Insert Into sale (invno, invdate, invtime, pcode, gross, noitem, invoicetype) Values ('7', #05/02/2026#, #10:00:00#, 11, 100, 1, 1)")
        ' The list is read through G_con1, which the program opens beside G_Con when a company is opened.
        Dim field = GetType(KbModCommonForAll).GetField("G_con1")
        field.SetValue(Nothing, Activator.CreateInstance(field.FieldType, pms.ADOStrcnn))
        pms.Db.Execute("Insert Into sale (invno, invdate, invtime, pcode, gross, noitem, invoicetype) Values ('8', #05/03/2026#, #11:00:00#, 12, 250, 2, 2)")
        Dim sale As New Form3
        Dim offered As New List(Of String)
        ' The default list runs oldest first; Down moves to the second invoice, Enter keeps it.
        Dim pick As Action(Of Form) = Sub(shown)
                                          Dim list = CType(shown, KbFrmCommonDataGrid)
                                          For Each row As DataGridViewRow In list.dg.Rows
                                              offered.Add(CStr(row.Cells(0).Value) & "/" & CStr(row.Cells(3).Value))
                                          Next
                                          list.dg.CurrentCell = list.dg.Rows(1).Cells(0)
                                          Dim key As New Message
                                          list.GetType().GetMethod("ProcessCmdKey", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(list, {key, Keys.Return})
                                      End Sub

        Using New WhenShown(Function(f) TypeOf f Is KbFrmCommonDataGrid AndAlso f.Text = "SALE INVOICE SELECTION", pick)
            sale.Text5_KeyUp(sale.Text5, New KeyEventArgs(Keys.F2))
        End Using

        Assert.Equal({"7/Ram Medicals", "8/Shyam Pharma"}, offered)
        Assert.Equal("8", sale.Text5.Text.Trim)
        sale.Dispose()
    End Sub

    <Fact>
    Public Sub ChangeDateOfTheReportWindowTakesThePeriodTypedInTheDateDialog()
        CompanyFile.Open(CompanyFile.Create())
        pms.cdt1 = #4/1/2026#
        pms.cdt2 = #3/31/2027#
        pms.UseReportDateUniv = False
        Dim window As New Form11New
        Dim offered As New List(Of String)
        Dim typeDates As Action(Of Form) = Sub(shown)
                                               Dim dialog = CType(shown, SK_FrmDateDialog)
                                               offered.Add(dialog.MaskedTextBox1.Text & "-" & dialog.MaskedTextBox2.Text)
                                               dialog.MaskedTextBox1.Text = "01/05/2026"
                                               dialog.MaskedTextBox2.Text = "31/05/2026"
                                               Press(dialog.MaskedTextBox2, Keys.Return)
                                           End Sub
        Using New WhenShown(Function(f) TypeOf f Is SK_FrmDateDialog, typeDates)
            window.PopupMenuChangeDate.PerformClick()
        End Using

        Assert.Equal({"01/04/2026-31/03/2027"}, offered)
        Assert.Equal(#5/1/2026#, pms.cdt1)
        Assert.Equal(#5/31/2026#, pms.cdt2)
        Assert.True(pms.UseReportDateUniv)

        ' Escape: Get_Dialog answers 5 (the caller's cancel).
        Dim answer As Integer
        Using New WhenShown(Function(f) TypeOf f Is SK_FrmDateDialog, Sub(shown)
                                                                          Press(shown, Keys.Escape)
                                                                      End Sub)
            answer = Module2.Get_Dialog(0, 0, 0, 0, "report.date-range", "")
        End Using
        Assert.Equal(5, answer)
        window.Dispose()
    End Sub

    <Fact>
    Public Sub PrintDialogOfTheReportWindowHandsTheGridToTheGridPrint()
        CompanyFile.Open(CompanyFile.Create())
        pms.Db.Execute("Delete From party Where pcode = 5")   ' the template's default account gives way
        pms.Db.Execute("Insert Into party (pcode, pname, city) Values (5, 'Ram Medicals', 'Agra')")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid) Values ('1', #04/02/2026#, 5, 100, 40)")
        pms.Db.Execute("Insert Into griddata (sno, griddata) Values (9, 'an earlier print')")
        Dim window As New Form11New
        Dim record(100, 40) As Object
        Call New PmsEssReportNet.ReportEssNet().SaleReportBillAll_Main_Fast(window, pms.ADOStrcnn, True, #4/1/2026#, #4/30/2026#, -1, record, "Owner", "", "", 0)
        window.GetType().GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(window, {New KeyEventArgs(Keys.F12)})
        Dim dialog = Application.OpenForms.OfType(Of ELDETRO.PrintDialog)().Single()
        Assert.True(dialog.Visible)
        Assert.True(dialog.Frame1.Visible)

        dialog.Command2.PerformClick()

        Dim rs = pms.Db.OpenRecordset("Select sno, griddata From griddata Order By sno")
        Dim pages As New List(Of String)
        Do Until rs.EOF
            pages.Add(rs.Fields("sno").Value & ":" & rs.Fields("griddata").Value)
            rs.MoveNext()
        Loop
        rs.Close()
        Assert.Single(pages)
        Assert.Contains("Ram Medicals", pages(0))
        Assert.False(dialog.Visible)
        window.Dispose()
    End Sub
End Class
