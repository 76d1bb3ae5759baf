Imports ELDETRO

' The maker's report libraries (issue 7), one report each, run by the report window's own menu handler:
'   Reports > Salesman … (Extra1New) > All Sales Man By Sales Man → PmsSmEssNet.SaleReportBillAllBillBySalesMan_Main
'   Reports > Territory / Management (Form111New) > Critical Bill MSR → PmsMGTReportNet4.MsrReport_Main
'   Reports > Inventory / Stock & Account (Form11New) > Breakage/Expiry Product Company → PmsEssReport2Net.AS_PartyWiseCompanyWiseCreditNoteRegister_090411_main
'   same > Account Books > Sales Date Wise → PmsEssacNet.PmsEssac4.SalesRegisterDateWise_Main
'   same > GST Report > Other Report > Inter/Intra State I/O Report → PmsEssReportNet.ReportEssNet.MR_InterstateInOut_Main
'   Reports > Production Section (pmsdisplayMfgNew) > Daily Mfg Register → PmsEssReportMNet4v2.ReportEssMfg.K_Report_DailyMFGRegister
'   same > Test Frequency List → ReportEssMfg.K_ReportFreqMaster_List
'   Reports > Salesman (Extra1New) > Comparative Analysis > Company Wise Investment Analysis → PmsSmEssNet.CompanyWiseInvestment_Main (called by name)
'   the old design's special report window (Extra1) > GST Input / Output → PmsSmEssNet.RG_GstInputOutput (late bound), passed on to PmsEssac4
' Each report is computed from rows put into a fresh company file, for the period in cdt1/cdt2 (universal report
' date on, so no period dialog), and shown in the window's grid with a closing Total row.
Public Class ReportLibraryTests

    Private Shared Sub OpenCompanyForPeriod(ParamArray templates As String())
        CompanyFile.Open(CompanyFile.Create(templates))
        pms.UseReportDateUniv = True
        pms.cdt1 = #4/1/2026#
        pms.cdt2 = #4/30/2026#
        pms.DispStack = -1
        pms.DispRecord = New Object(100, 40) {}
        pms.LoginOperator = "Owner"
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

    Private Shared Sub AddSaleBills()
        pms.Db.Execute("Insert Into party (pcode, pname, city, msrno) Values (15, 'Ram Medicals', 'Agra', 1)")
        pms.Db.Execute("Insert Into party (pcode, pname, city, accounttype) Values (30, 'Mohan', 'Agra', 30)")
        pms.Db.Execute("Insert Into msr (msrno, msrname) Values (1, 'Sohan')")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid, prodwisetax, salespersonno) Values ('2', #04/09/2026#, 15, 50, 0, 5, 30)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid, prodwisetax, salespersonno) Values ('1', #04/02/2026#, 15, 100, 40, 10, 30)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid, prodwisetax, salespersonno) Values ('4', #04/09/2026#, 15, 20, 0, 2, 30)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid, prodwisetax, salespersonno) Values ('3', #05/01/2026#, 15, 70, 0, 7, 30)")
    End Sub

    <Fact>
    Public Sub SalesManBillReportListsThePeriodsBillsUnderTheirSalesMan()
        OpenCompanyForPeriod()
        AddSaleBills()
        Dim window As New Extra1New

        window.mnurptallsalesmanbysalesman_Click(Nothing, EventArgs.Empty)

        Assert.Equal({"Sales Man|Inv No|Date|Party|Amount|Paid|Balance",
                      "Mohan|1|02/04/2026|Ram Medicals|100.00|40.00|60.00",
                      "Mohan|2|09/04/2026|Ram Medicals|50.00|0.00|50.00",
                      "Mohan|4|09/04/2026|Ram Medicals|20.00|0.00|20.00",
                      "Total||||170.00|40.00|130.00"}, FlexRows(window.MSHFlexGrid1))
        Assert.Equal(#4/30/2026#, pms.cdt2)
    End Sub

    <Fact>
    Public Sub MsrBillReportListsThePeriodsBillsOfTheMsrsParties()
        OpenCompanyForPeriod()
        AddSaleBills()
        Dim window As New Form111New

        window.mnumgtcriticalbillmsr_Click(Nothing, EventArgs.Empty)

        Assert.Equal({"MSR|Inv No|Date|Party|Amount",
                      "Sohan|1|02/04/2026|Ram Medicals|100.00",
                      "Sohan|2|09/04/2026|Ram Medicals|50.00",
                      "Sohan|4|09/04/2026|Ram Medicals|20.00",
                      "Total||||170.00"}, FlexRows(window.MSHFlexGrid1))
    End Sub

    ' The Territory / Management window (Form111New) opens without error boxes: its constructor styles the
    ' SettingBox and its Load fills the Favorite / Frequent menus, which its layout once lacked.
    <Fact>
    Public Sub TerritoryWindowOpensWithoutErrorBoxes()
        OpenCompanyForPeriod()
        Using answers As New ModalAnswers(Windows.Forms.DialogResult.OK)
            Dim window As New Form111New
            window.Show()
            Windows.Forms.Application.DoEvents()
            window.Close()
            Assert.Empty(answers.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub SaleRegisterDateWiseSumsTheBillsOfEachDay()
        OpenCompanyForPeriod()
        AddSaleBills()
        Dim window As New Form11New

        window.mnuaccountbookssalesdatewise_Click(Nothing, EventArgs.Empty)

        Assert.Equal({"Date|Bills|Tax|Amount",
                      "02/04/2026|1|10.00|100.00",
                      "09/04/2026|2|7.00|70.00",
                      "Total|3.00|17.00|170.00"}, FlexRows(window.MSHFlexGrid1))
    End Sub

    <Fact>
    Public Sub BreakageExpiryReportSumsTheCreditNotesByPartyCompanyAndProduct()
        OpenCompanyForPeriod()
        pms.Db.Execute("Insert Into party (pcode, pname) Values (15, 'Ram Medicals')")
        pms.Db.Execute("Insert Into party (pcode, pname) Values (19, 'Cipla')")
        pms.Db.Execute("Insert Into product (pno1, pname, company) Values (11, 'Crocin', 19)")
        pms.Db.Execute("Insert Into credit (creditno, creditdate, pcode, Gross) Values ('1', #04/05/2026#, 15, 30)")
        pms.Db.Execute("Insert Into credit (creditno, creditdate, pcode, Gross) Values ('2', #04/20/2026#, 15, 12)")
        pms.Db.Execute("Insert Into credit (creditno, creditdate, pcode, Gross) Values ('3', #05/02/2026#, 15, 99)")
        pms.Db.Execute("Insert Into creditdetail (creditno, pno1, quantity, quantityfree, amount) Values (1, 11, 3, 1, 30)")
        pms.Db.Execute("Insert Into creditdetail (creditno, pno1, quantity, quantityfree, amount) Values (2, 11, 1, 0, 12)")
        pms.Db.Execute("Insert Into creditdetail (creditno, pno1, quantity, quantityfree, amount) Values (3, 11, 9, 0, 99)")
        Dim window As New Form11New

        window.mnurptsalebreakexpiryprodcomp_Click(Nothing, EventArgs.Empty)

        Assert.Equal({"Party|Company|Product|Qty|Free|Amount",
                      "Ram Medicals|Cipla|Crocin|4.00|1.00|42.00",
                      "Total|||4.00|1.00|42.00"}, FlexRows(window.MSHFlexGrid1))
    End Sub

    ' A bill is inter-state when the state code saved on it differs from the company's (blank is the company's own).
    <Fact>
    Public Sub InterIntraStateReportSplitsThePeriodsSalesAndPurchasesByTheBillsState()
        OpenCompanyForPeriod()
        pms.Db.Execute("Insert Into company (name, statecode) Values ('Main Branch', '09')")
        pms.Db.Execute("Insert Into party (pcode, pname, bstno, statecode) Values (15, 'Ram Medicals', '09AAACR1234A1Z5', '09')")
        pms.Db.Execute("Insert Into party (pcode, pname, bstno, statecode) Values (16, 'Delhi Pharma', '07AAACD1234A1Z5', '07')")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, statecode, total, prodwisetax, gross) Values ('1', #04/02/2026#, 15, '09', 100, 12, 112)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, statecode, total, prodwisetax, gross) Values ('2', #04/05/2026#, 16, '07', 200, 36, 236)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, statecode, total, prodwisetax, gross) Values ('3', #05/01/2026#, 16, '07', 50, 9, 59)")
        pms.Db.Execute("Insert Into purchase (sno, sdate, pcode, STATECODE, total, prodtax, Gross) Values ('7', #04/10/2026#, 16, '07', 80, 4, 84)")
        Dim window As New Form11New

        window.InterIntraStateIOReportToolStripMenuItem.PerformClick()

        Assert.Equal({"In/Out|Supply|No|Date|Party|GSTIN|State Code|Taxable|Tax|Amount",
                      "Out|Inter State|2|05/04/2026|Delhi Pharma|07AAACD1234A1Z5|07|200.00|36.00|236.00",
                      "Out|Intra State|1|02/04/2026|Ram Medicals|09AAACR1234A1Z5|09|100.00|12.00|112.00",
                      "In|Inter State|7|10/04/2026|Delhi Pharma|07AAACD1234A1Z5|07|80.00|4.00|84.00",
                      "Total|||||||380.00|52.00|432.00"}, FlexRows(window.MSHFlexGrid1))
    End Sub

    <Fact>
    Public Sub DailyManufacturingRegisterListsTheBatchesStartedInThePeriod()
        OpenCompanyForPeriod()
        Dim mfg = CompanyFile.Create("st_pmsM")
        Module10.PmsConMfg = pms.JK_BuildAccdbConnectionString(mfg, "", "")
        Dim cn As New ADODB.Connection
        cn.Open(Module10.PmsConMfg)
        cn.Execute("Insert Into prodstart (Sno, Sdate, ProtocolName, Batchno, BatchSize) Values ('2', #04/10/2026#, 'Syrup', 'B2', '50')")
        cn.Execute("Insert Into prodstart (Sno, Sdate, ProtocolName, Batchno, BatchSize) Values ('1', #04/03/2026#, 'Tablet', 'B1', '100')")
        cn.Execute("Insert Into prodstart (Sno, Sdate, ProtocolName, Batchno, BatchSize) Values ('3', #05/03/2026#, 'Tablet', 'B3', '70')")
        cn.Close()
        Dim window As New pmsdisplayMfgNew

        window.DailyMfgRegisterToolStripMenuItem_Click(Nothing, EventArgs.Empty)

        Assert.Equal({"03/04/2026|1|Tablet|B1|100", "10/04/2026|2|Syrup|B2|50", "Total||||150.00"}, DataGridRows(window.dg, 5))
    End Sub

    ' Production Section > Test Frequency List: the rows of the frequency master that its list screen writes
    ' (the report once threw NotSupportedException, which the handler's On Error Resume Next hid: an empty window).
    <Fact>
    Public Sub TestFrequencyListShowsTheFrequencyMaster()
        OpenCompanyForPeriod()
        Module10.PmsConMfg = pms.JK_BuildAccdbConnectionString(CompanyFile.Create("st_pmsM"), "", "")
        Dim cn As New ADODB.Connection
        cn.Open(Module10.PmsConMfg)
        cn.Execute("Insert Into freqmaster (Sno, Sname) Values ('2', 'Weekly')")
        cn.Execute("Insert Into freqmaster (Sno, Sname) Values ('1', 'Daily')")
        cn.Close()
        Dim window As New pmsdisplayMfgNew

        window.TestFrequencyListToolStripMenuItem_Click(Nothing, EventArgs.Empty)

        Assert.Equal({"1|Daily", "2|Weekly"}, DataGridRows(window.dg, 2))
    End Sub

    <Fact>
    Public Sub CompanyInvestmentAnalysisSumsThePeriodsPurchaseAndSaleAndTheStockHeldByCompany()
        OpenCompanyForPeriod()
        pms.Db.Execute("Insert Into party (pcode, pname) Values (19, 'Cipla')")
        pms.Db.Execute("Insert Into party (pcode, pname) Values (20, 'Mankind')")
        pms.Db.Execute("Insert Into product (pno1, pname, company) Values (11, 'Crocin', 19)")
        pms.Db.Execute("Insert Into product (pno1, pname, company) Values (12, 'Dolo', 19)")
        pms.Db.Execute("Insert Into product (pno1, pname, company) Values (13, 'Manforce', 20)")
        pms.Db.Execute("Insert Into stock (pno1, batchno, quantity, purchaserate) Values (11, 'B1', 10, 5)")
        pms.Db.Execute("Insert Into stock (pno1, batchno, quantity, purchaserate) Values (13, 'M1', 2, 30)")
        pms.Db.Execute("Insert Into purchase (sno, sdate, pcode) Values ('7', #04/10/2026#, 19)")
        pms.Db.Execute("Insert Into purchase (sno, sdate, pcode) Values ('8', #05/02/2026#, 19)")
        pms.Db.Execute("Insert Into purchasedetail (sno, pno1, qtybilled, purchaserate) Values ('7', 11, 8, 10)")
        pms.Db.Execute("Insert Into purchasedetail (sno, pno1, qtybilled, purchaserate) Values ('8', 12, 1, 100)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode) Values ('1', #04/02/2026#, 19)")
        pms.Db.Execute("Insert Into saledetail (invno, pno1, quantity, rate) Values ('1', 12, 3, 20)")
        Dim window As New Extra1New

        Using answers As New ModalAnswers()
            window.CompanyWiseInvestmentAnalysisToolStripMenuItem.PerformClick()
            Assert.Empty(answers.Seen)
        End Using

        Assert.Equal({"Company|Purchase|Sale|Stock Value",
                      "Cipla|80.00|60.00|50.00",
                      "Mankind|||60.00",
                      "Total|80.00|60.00|110.00"}, FlexRows(window.MSHFlexGrid1))
    End Sub

    <Fact>
    Public Sub OldSpecialReportWindowsGstInputOutputSetsThePeriodsOutputTaxAgainstItsInputTax()
        OpenCompanyForPeriod()
        AddSaleBills()
        pms.Db.Execute("Insert Into purchase (sno, sdate, pcode, Gross, prodtax) Values ('7', #04/10/2026#, 15, 84, 4)")
        Dim window As New Extra1

        window.mnugstinputoutput.PerformClick()

        Assert.Equal({"Year|Month|Sale Taxable|Output Tax|Purchase Taxable|Input Tax|Tax Payable",
                      "2026|4|153.00|17.00|80.00|4.00|13.00",
                      "Total||153.00|17.00|80.00|4.00|13.00"}, FlexRows(window.MSHFlexGrid1))
    End Sub

    Private Shared Function DataGridRows(dg As Windows.Forms.DataGridView, cols As Integer) As String()
        Dim shown As New List(Of String)
        For Each row As Windows.Forms.DataGridViewRow In dg.Rows
            If row.IsNewRow Then Continue For
            shown.Add(String.Join("|", Enumerable.Range(0, cols).Select(Function(c) CStr(row.Cells(c).Value))))
        Next
        Return shown.ToArray()
    End Function
End Class
