Imports ELDETRO

' Reports > Production Section (MDIFormNew.mnuProductionSection_Click → pmsdisplayMfgNew): the window's own menu
' item Listing Register > Washing Master List, clicked, runs ReportEssMfg.functionMising over the washing master that
' Washing Master (PmsConversionNet4 kfrmwasting) writes in the manufacturing file, and shows its rows in the grid;
' Production > Rejection Price List runs ReportEssMfg.RejectionPriceList over the rejected quantity and rate that the
' processing entry (Sk_ModProcess) saves with each batch of the period.
' Reports > Inventory / Stock & Account (Form11New): Breakage/Expiry > Party runs ReportEssNet.BreakageReportParty_Fast_Main
' (called by name); GST > Advance Receipt Report > Adjust / UnAdjust run MR_Advancepayment_Main (late bound) over the
' advance receipts of the period, split by whether a sale bill took them; Accounts > Account Books > Sale > Sale Register
' Account runs Module2.SalesRegisterAccount, a row per bill with its sale under the exempt account and its tax by plan.
Public Class ReportMenuTests
    Private Shared Function FindItem(items As Windows.Forms.ToolStripItemCollection, ParamArray path() As String) As Windows.Forms.ToolStripMenuItem
        For Each item In items.OfType(Of Windows.Forms.ToolStripMenuItem)()
            If item.Text.Replace("&", "") = path(0) Then
                If path.Length = 1 Then Return item
                Return FindItem(item.DropDownItems, path.Skip(1).ToArray())
            End If
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub ProductionWindowListsTheWashingMasterFromItsMenu()
        CompanyFile.Open(CompanyFile.Create())
        pms.UseReportDateUniv = True
        pms.cdt1 = #4/1/2026#
        pms.cdt2 = #4/30/2026#
        pms.DispStack = -1
        pms.DispRecord = New Object(100, 40) {}
        Module10.PmsConMfg = pms.JK_BuildAccdbConnectionString(CompanyFile.Create("st_pmsM"), "", "")
        Dim cn As New ADODB.Connection
        cn.Open(Module10.PmsConMfg)
        cn.Execute("Insert Into wasting (Sno, Sname) Values ('2', 'Vessel Rinse')")
        cn.Execute("Insert Into wasting (Sno, Sname) Values ('1', 'Floor Wash')")
        cn.Close()
        Dim mdi As New MDIFormNew
        Using answers As New ModalAnswers(Windows.Forms.DialogResult.OK)
            mdi.mnuProductionSection.PerformClick()
            Windows.Forms.Application.DoEvents()
            Dim window = mdi.MdiChildren.OfType(Of pmsdisplayMfgNew)().Single()
            Try
                FindItem(window.MainMenu1.Items, "Listing Register", "Washing Master List").PerformClick()

                Dim shown As New List(Of String)
                For Each row As Windows.Forms.DataGridViewRow In window.dg.Rows
                    If Not row.IsNewRow Then shown.Add(CStr(row.Cells(0).Value) & "|" & CStr(row.Cells(1).Value))
                Next
                Assert.Equal({"1|Floor Wash", "2|Vessel Rinse"}, shown)
                Assert.Empty(answers.Seen)
            Finally
                window.Dispose()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ProductionWindowListsTheRejectedBatchesOfThePeriodWithTheirRate()
        CompanyFile.Open(CompanyFile.Create())
        pms.UseReportDateUniv = True
        pms.cdt1 = #4/1/2026#
        pms.cdt2 = #4/30/2026#
        pms.DispStack = -1
        pms.DispRecord = New Object(100, 40) {}
        Module10.PmsConMfg = pms.JK_BuildAccdbConnectionString(CompanyFile.Create("st_pmsM"), "", "")
        Dim cn As New ADODB.Connection
        cn.Open(Module10.PmsConMfg)
        cn.Execute("Insert Into processing (processingname, dateofprocessing, BatchNo, RejQty, rejrate) Values ('7', #04/12/2026#, 'B7', 4, 12.5)")
        cn.Execute("Insert Into processing (processingname, dateofprocessing, BatchNo, RejQty, rejrate) Values ('5', #04/03/2026#, 'B5', 2, 10)")
        cn.Execute("Insert Into processing (processingname, dateofprocessing, BatchNo, RejQty, rejrate) Values ('6', #04/08/2026#, 'B6', 0, 10)")
        cn.Execute("Insert Into processing (processingname, dateofprocessing, BatchNo, RejQty, rejrate) Values ('8', #05/02/2026#, 'B8', 3, 10)")
        cn.Close()
        Dim mdi As New MDIFormNew
        Using answers As New ModalAnswers(Windows.Forms.DialogResult.OK)
            mdi.mnuProductionSection.PerformClick()
            Windows.Forms.Application.DoEvents()
            Dim window = mdi.MdiChildren.OfType(Of pmsdisplayMfgNew)().Single()
            Try
                ' Two top menus are captioned Production; the report stands under one of them.
                window.MainMenu1.Items.OfType(Of Windows.Forms.ToolStripMenuItem)().Where(Function(m) m.Text = "Production") _
                    .SelectMany(Function(m) m.DropDownItems.OfType(Of Windows.Forms.ToolStripMenuItem)()) _
                    .Single(Function(m) m.Text = "Rejection Price List").PerformClick()

                Dim shown As New List(Of String)
                For Each row As Windows.Forms.DataGridViewRow In window.dg.Rows
                    If Not row.IsNewRow Then shown.Add(String.Join("|", row.Cells.Cast(Of Windows.Forms.DataGridViewCell)().Select(Function(c) CStr(c.Value))))
                Next
                Assert.Equal({"03/04/2026|5|B5|2.00|10.00|20.00",
                              "12/04/2026|7|B7|4.00|12.50|50.00",
                              "Total|||6.00||70.00"}, shown)
                Assert.Empty(answers.Seen)
            Finally
                window.Dispose()
            End Try
        End Using
    End Sub

    Private Shared Function FlexRows(grid As Object) As String()
        Dim shown As New List(Of String)
        For r = 0 To grid.Rows - 1
            Dim cells As New List(Of String)
            For c = 0 To grid.Cols - 1
                cells.Add(grid.get_TextMatrix(r, c))
            Next
            shown.Add(String.Join("|", cells))
        Next
        Return shown.ToArray()
    End Function

    <Fact>
    Public Sub StockWindowsBreakagePartyReportSumsTheCreditNotesOfThePeriod()
        CompanyFile.Open(CompanyFile.Create())
        pms.UseReportDateUniv = True
        pms.cdt1 = #4/1/2026#
        pms.cdt2 = #4/30/2026#
        pms.DispStack = -1
        pms.DispRecord = New Object(100, 40) {}
        pms.Db.Execute("Insert Into party (pcode, pname) Values (15, 'Ram Medicals')")
        pms.Db.Execute("Insert Into product (pno1, pname) Values (11, 'Crocin')")
        pms.Db.Execute("Insert Into credit (creditno, creditdate, pcode, Gross) Values ('1', #04/05/2026#, 15, 30)")
        pms.Db.Execute("Insert Into credit (creditno, creditdate, pcode, Gross) Values ('2', #04/20/2026#, 15, 12)")
        pms.Db.Execute("Insert Into credit (creditno, creditdate, pcode, Gross) Values ('3', #05/02/2026#, 15, 99)")
        pms.Db.Execute("Insert Into creditdetail (creditno, pno1, quantity, amount) Values (1, 11, 3, 30)")
        pms.Db.Execute("Insert Into creditdetail (creditno, pno1, quantity, amount) Values (2, 11, 1, 12)")
        pms.Db.Execute("Insert Into creditdetail (creditno, pno1, quantity, amount) Values (3, 11, 9, 99)")
        Dim window As New Form11New

        window.mnurptsalebreakexpiryparty_Click(Nothing, EventArgs.Empty)

        Assert.Equal({"Party|Product|Qty|Amount",
                      "Ram Medicals|Crocin|4.00|42.00",
                      "Total||4.00|42.00"}, FlexRows(window.MSHFlexGrid1))
    End Sub

    <Fact>
    Public Sub StockWindowsAdvanceReceiptReportSplitsTheReceiptsASaleBillTookFromTheRest()
        CompanyFile.Open(CompanyFile.Create())
        pms.UseReportDateUniv = True
        pms.cdt1 = #4/1/2026#
        pms.cdt2 = #4/30/2026#
        pms.DispStack = -1
        pms.DispRecord = New Object(100, 40) {}
        pms.Db.Execute("Insert Into party (pcode, pname) Values (15, 'Ram Medicals')")
        pms.Db.Execute("Insert Into [money] (mno, mdate, pcode, isAdvancePayment, PlaceOfSupply, AdvanceTaxOnAmount, AdvanceTaxAmount, AdvanceAmount) Values ('1', #04/03/2026#, 15, 1, '09', 100, 18, 118)")
        pms.Db.Execute("Insert Into [money] (mno, mdate, pcode, isAdvancePayment, PlaceOfSupply, AdvanceTaxOnAmount, AdvanceTaxAmount, AdvanceAmount) Values ('2', #04/09/2026#, 15, 1, '09', 50, 9, 59)")
        pms.Db.Execute("Insert Into [money] (mno, mdate, pcode, isAdvancePayment) Values ('3', #04/10/2026#, 15, 0)")
        pms.Db.Execute("Insert Into [money] (mno, mdate, pcode, isAdvancePayment, AdvanceTaxOnAmount, AdvanceTaxAmount, AdvanceAmount) Values ('4', #05/03/2026#, 15, 1, 10, 1, 11)")
        pms.Db.Execute("Insert Into adjustvalue (fromno, tono, amount, type) Values ('7', '1', 118, 11)")
        Dim window As New Form11New

        window.AdjustToolStripMenuItem1_Click(Nothing, EventArgs.Empty)
        Dim adjusted = FlexRows(window.MSHFlexGrid1)
        window.UnAdjustToolStripMenuItem1_Click(Nothing, EventArgs.Empty)

        Assert.Equal({"No|Date|Party|Place Of Supply|Taxable Amount|Tax|Advance Amount",
                      "1|03/04/2026|Ram Medicals|09|100.00|18.00|118.00",
                      "Total||||100.00|18.00|118.00"}, adjusted)
        Assert.Equal({"No|Date|Party|Place Of Supply|Taxable Amount|Tax|Advance Amount",
                      "2|09/04/2026|Ram Medicals|09|50.00|9.00|59.00",
                      "Total||||50.00|9.00|59.00"}, FlexRows(window.MSHFlexGrid1))
    End Sub

    <Fact>
    Public Sub StockWindowsSaleRegisterAccountPutsEachBillsTaxUnderItsTaxAccount()
        CompanyFile.Open(CompanyFile.Create())
        pms.UseReportDateUniv = True
        pms.cdt1 = #4/1/2026#
        pms.cdt2 = #4/30/2026#
        pms.Db.Execute("Insert Into party (pcode, pname, city, accounttype) Values (15, 'Ram Medicals', 'Agra', 1)")
        pms.Db.Execute("Insert Into party (pcode, pname, accounttype) Values (21, 'Output GST 12', 20)")
        pms.Db.Execute("Insert Into taxplan (taxname, orderby, applicablefor, percent, account, taxplanaccount, TaxOnRate, taxsur, CalculateOn, afterbefore, TaxOnFree, LessPerOnAmt) Values ('GST12', 1, 1, 12, 21, 3, 1, 1, 1, 0, 0, 0)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, frieght, roundedoff, gross) Values ('1', #04/05/2026#, 15, 0, 0, 112)")
        pms.Db.Execute("Insert Into saledetail (invno, taxper, quantity, freequantity, rate, orgrate, amount, discount, discountper, disfornet, discountrs, mrp, orgmrp) Values ('1', 'GST12', 1, 0, 100, 0, 100, 0, 0, 0, 0, 150, 0)")
        pms.Mytable3 = pms.Db.OpenRecordset("party", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Dim window As New Form11New
        Try
            Dim frequent = IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "OPERATION", "PMSFREQUENTMENU_FORM11NEW_" & pms.LoginOperator.ToUpper & ".TXT")
            If IO.File.Exists(frequent) Then IO.File.Delete(frequent)
            FindItem(window.MainMenu1.Items, "AccountS", "Account Books", "Sale", "Sale Register Account").PerformClick()

            ' Columns: the exempt accounts SALE (3) and CREDIT NOTE (7) of the template, Disc, then the tax account.
            Assert.Equal("1|05/04/26|Ram Medicals|Agra|100.00|||12.00|0.00|0.00|112.00|0.00|0.00|0.00", FlexRows(window.MSHFlexGrid1)(1))
            ' The item clicked is recorded and listed under Frequent (favourite / frequent handlers attached in New()).
            Assert.Contains(window.mnuFrequent.DropDownItems.OfType(Of System.Windows.Forms.ToolStripItem)(), Function(i) i.Text.Contains("Sale Register Account"))
        Finally
            window.Dispose()
        End Try
    End Sub
End Class
