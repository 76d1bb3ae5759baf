Imports System.Reflection
Imports System.Windows.Forms
Imports ELDETRO

' The maker's missing libraries (issue 6) as the program's own screens use them:
'   DateFormatDll.IsMaskDateBlank: Utility > Other Utility > Financial Year (Formyear, AddYearList: what Enter on the last date runs)
'   DateFormatDll.ExportToExcelWithCompInfo: Ctrl+F9 on Reports > Inventory / Stock & Account Reports (Form11New_KeyDown) after its Sale Register (Date Wise)
'   PmsUtl.WriteUserlog: Master > Account > Territory Hierarchy (TerritoryHierarchyToolStripMenuItem → SK_FrmSADRM, Command2 → SK_AcceptNewStateno)
'   PmsRmAppNet4.jkWriteRmwFiles / pmsCommonNet4.xmlUtility.asWriteMostRecentFiles: Settlement > Transfer In (mnusetstockinent_Click)
'   PmsGstValidationDll.CommonMod.VerifyGSTNo: the GSTIN box of the account master (Form16.Text14_Validating)
'   PmsConversionNet4 masters: Master > Product Unit (mnugroupunit_Click → PmsUnitMaster), Utility > Other Utility > Management Utilities > Sale Type (FrmSaletype)
'   PmsPartyModificationNet4: Master > Account > Account Master Edit (Bulk) (mnuaccmaster_Click → jkShowPartyModification)
'   PmsLoyaltyProNet4: Master > Loyalty System > Loyalty Card Type Master / Create Loyalty Card (MnuLoyaltyCardTypeMaster, mnuCreateLoyaltyCard)
'   pmsClosing.clsClosingMain.pmsOpenCompare: the opening-compare picture of the account master (Form16.pbOpng_Click)
'   pmsMarqueeNet4.ExpiryMarquee: Utility > Highlighted Point > Near Expiry Product (mnuutlscrollexp_Click → pmsCallMarquee: the ticker file of the main window)
'   PmsEngToHinConverterNet4: F9 on the product description of the credit note (Form12.txtPrdDisc_KeyDown)
'   pmsCommonNet4.clsSmallUtilities.asShowLastFinishedInvoiceAndGross: the last invoice panel of Sale > Sale Entry (mnusaleent_Click → Form3_Load_1)
'   pmsCommonNet4v2.frmAcGroupHead: the account group heads of Account > Multi Voucher (SK_FrmMultiVoucher: Command8 saves them with the voucher, Text1_TextChanged reads them back)
Public Class MakerLibraryTests
    Private Shared Sub OpenCompany(ParamArray templates As String())
        CompanyFile.Open(CompanyFile.Create(templates))
        pms.Dbopen(0)
        pms.LoginOperator = "Administrator"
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

    Private Shared Sub Raise(ctl As Control, method As String, e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {e})
        Application.DoEvents()
    End Sub

    ' While held, a modal window of type T that the program shows is handed to fill, then closed with OK.
    Private Shared Function Answering(Of T As Form)(fill As Action(Of T)) As IDisposable
        Dim ticker As New Timer With {.Interval = 50}
        AddHandler ticker.Tick, Sub()
                                    For Each shown In Application.OpenForms.OfType(Of T)().Where(Function(f) f.Modal).ToList()
                                        fill(shown)
                                        shown.DialogResult = DialogResult.OK
                                    Next
                                End Sub
        ticker.Start()
        Return ticker
    End Function

    Private Shared Function MainWindowChild(Of T As Form)(click As Func(Of MDIFormNew, ToolStripMenuItem)) As T
        Dim mdi As New MDIFormNew
        Using New ModalAnswers()
            click(mdi).PerformClick()
        End Using
        Application.DoEvents()
        Return mdi.MdiChildren.OfType(Of T)().Last()
    End Function

    ' The list screen reads its rows when it loads; an MDI child of a main window not on screen is not loaded yet.
    Private Shared Function Grid(frm As PmsConversionNet4.FrmMasterList) As DataTable
        If frm.DG.DataSource Is Nothing Then GetType(Form).GetMethod("OnLoad", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {EventArgs.Empty})
        Return CType(frm.DG.DataSource, DataTable)
    End Function

    <Fact>
    Public Sub FinancialYearPeriodIsListedOnlyOnceItsStartDateIsFilled()
        OpenCompany()
        Dim frm As New Formyear
        Using New ModalAnswers()
            frm.Show()
            frm.Text3.Text = "04/2026"
            frm.Text5.Text = "30/04/2026"
            FinYear.AddYearList(frm)
            Assert.Equal(0, frm.List1.Items.Count)

            frm.Text4.Text = "01/04/2026"
            FinYear.AddYearList(frm)
            Assert.Equal({"04/2026", "01/04/2026", "30/04/2026"}, {frm.List1.Items(0), frm.List2.Items(0), frm.List3.Items(0)})
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CtrlF9OnTheReportWindowWritesTheReportWithTheCompanyHeadingToAnExcelFile()
        OpenCompany()
        pms.Db.Execute("Insert Into company (name, address1, city) Values ('Main Branch', 'Station Road', 'Agra')")
        pms.Mytable1000 = pms.Db.OpenRecordset("company", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        pms.Db.Execute("Insert Into parameter2 (FieldName1, FieldValue1) Values ('ExportToExcelWithCompanyInfo', 1)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid) Values ('1', #04/02/2026#, 1, 100, 0)")
        pms.cdt1 = #4/1/2026#
        pms.cdt2 = #4/30/2026#
        Dim mainWindow = pms.MDIForm1
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        Dim window = MainWindowChild(Of Form11New)(Function(m) m.mnuutlrptana)
        Dim folder = IO.Path.Combine(Application.StartupPath, "Export")
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        Dim path = Environment.GetEnvironmentVariable("PATH")
        Try
            Dim sales = window.MainMenu1.Items.OfType(Of ToolStripMenuItem)().First(Function(i) i.Text.Replace("&", "") = "AccountS")
            Dim register = sales.DropDownItems.OfType(Of ToolStripMenuItem)().First(Function(i) i.Text.Replace("&", "") = "Account Books").
                DropDownItems.OfType(Of ToolStripMenuItem)().First(Function(i) i.Text.Replace("&", "") = "Sale").
                DropDownItems.OfType(Of ToolStripMenuItem)().First(Function(i) i.Text.Replace("&", "") = "Sale Register (Date Wise)")
            Using New ModalAnswers()
                register.PerformClick()
            End Using
            ' No program to open the workbook with on this machine: it stays in the Export folder.
            Environment.SetEnvironmentVariable("PATH", "")
            Raise(window, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.F9))
        Finally
            Environment.SetEnvironmentVariable("PATH", path)
            window.Dispose()
            pms.MDIForm1.Dispose()
            pms.MDIForm1 = mainWindow
        End Try
        Dim xml = IO.File.ReadAllText(IO.Directory.GetFiles(folder).Single())
        Dim cells = Text.RegularExpressions.Regex.Matches(xml, "<Data [^>]*>([^<]*)</Data>").Cast(Of Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value).ToList()
        Assert.Equal({"Main Branch", "Station Road", "Agra", "Date", "Bills"}, cells.Take(5))
        Assert.Contains("02/04/2026", cells)
        Assert.Contains("<Data ss:Type=""Number"">100.00</Data>", xml)
    End Sub

    <Fact>
    Public Sub TerritoryStateEntryIsLoggedInTheUserLog()
        ' The company file reaches Userlog in its side file (pmsur); here both are one file.
        OpenCompany("st_pmsw", "st_pmsur")
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        Dim frm = Global.ELDETRO.My.MyProject.Forms.SK_FrmSADRM
        Try
            Using answers As New ModalAnswers(DialogResult.Yes)
                frm.Show()
                frm.Text1.Text = "7"
                frm.Text2.Text = "Rajasthan"
                frm.Command2.PerformClick()
            End Using
            Assert.Equal({"7|Rajasthan"}, Rows("Select stateno, statename From state"))
            Assert.Equal({"Administrator|ACCOUNTS|7|NEW|Territory State Entry"}, Rows("Select username, rtype, recno, action, effectedpage From Userlog"))
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
            pms.MDIForm1.Dispose()
            pms.MDIForm1 = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub TransferInMenuIsRecordedAsTheNewestRecentMenu()
        OpenCompany()
        Dim recent = IO.Path.Combine(Global.ELDETRO.My.Application.Info.DirectoryPath, "RecentMenu.rmw")
        IO.File.WriteAllLines(recent, {"Sale Entry" & vbTab & "mnusaleent_Click" & vbTab & "MDI" & vbTab & "1" & vbTab & "2026-01-01 10:00:00"})
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        Try
            Dim frm = MainWindowChild(Of Form)(Function(m) m.mnusetstockinent)
            frm.Close()
            Dim lines = IO.File.ReadAllLines(recent).Select(Function(l) String.Join("|", l.Split(ControlChars.Tab).Take(2))).ToArray()
            Assert.Equal({"Transfer IN|mnusetstockinent_Click", "Sale Entry|mnusaleent_Click"}, lines)
            Dim grid = Global.ELDETRO.My.MyProject.Forms.Sk_FrmCpanel.mshRecent
            Assert.Equal("Transfer IN|Sale Entry", grid.get_TextMatrix(1, 0) & "|" & grid.get_TextMatrix(2, 0))
        Finally
            IO.File.Delete(recent)
            pms.MDIForm1.Dispose()
            pms.MDIForm1 = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub AccountMasterRefusesAGstinWithAWrongCheckCharacter()
        OpenCompany()
        pms.UseMultiWindow = True
        pms.Menu16 = 701
        Dim frm As New Form16
        Try
            Using answers As New ModalAnswers()
                PartyLoad(frm)
                Dim verdicts As New List(Of Boolean)
                For Each gstin In {"27AAPFU0939F1ZW", "27AAPFU0939F1ZV"}
                    frm.Text14.Text = gstin
                    Dim e As New System.ComponentModel.CancelEventArgs
                    Raise(frm.Text14, "OnValidating", e)
                    verdicts.Add(e.Cancel)
                Next
                Assert.Equal({True, False}, verdicts)
                Assert.Single(answers.Seen, Function(s) s.EndsWith(": Invalid GST NO."))
            End Using
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub UnitAndSaleTypeMastersSaveTheRowsAddedOnTheirScreens()
        OpenCompany()
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        Try
            Dim menus As Func(Of MDIFormNew, ToolStripMenuItem)() = {Function(m) m.mnugroupunit, Function(m) m.SaleTypeToolStripMenuItem}
            Dim names = {"STRIP", "WHOLESALE"}
            For i = 0 To 1
                Dim frm = MainWindowChild(Of PmsConversionNet4.FrmMasterList)(menus(i))
                Grid(frm).Rows.Add(DBNull.Value, names(i))
                Raise(frm.cmdSave, "OnClick", EventArgs.Empty)   ' (its window is inside a main window not on screen)
                frm.Close()
            Next
            Assert.Contains("STRIP", Rows("Select unitname From unit"))
            Assert.Equal({"1|WHOLESALE"}, Rows("Select sno, saletype From saletype"))
        Finally
            pms.MDIForm1.Dispose()
            pms.MDIForm1 = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub AccountMasterEditSavesTheCityChangedInItsGrid()
        OpenCompany()
        pms.G_Con.Execute("Insert Into party (pcode, pname, city) Values (11, 'Ram Medicals', 'Agra')")
        Dim frm = MainWindowChild(Of PmsConversionNet4.FrmMasterList)(Function(m) m.mnuaccmaster)
        Grid(frm)
        Dim row = frm.DG.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(0).Value) = "11")
        row.Cells(3).Value = "Jaipur"
        Raise(frm.cmdSave, "OnClick", EventArgs.Empty)
        frm.Close()
        Assert.Equal({"Ram Medicals|Jaipur"}, Rows("Select pname, city From party Where pcode = 11"))
    End Sub

    <Fact>
    Public Sub LoyaltyCardTypeAndCardAreSavedWhereTheSaleEntryReadsThem()
        OpenCompany()
        pms.G_Con.Execute("Insert Into party (pcode, pname) Values (11, 'Points Account')")
        pms.G_Con.Execute("Insert Into party (pcode, pname) Values (12, 'Ram Medicals')")
        Dim cardType = MainWindowChild(Of PmsConversionNet4.FrmMasterList)(Function(m) m.MnuLoyaltyCardTypeMaster)
        Grid(cardType).Rows.Add("1", "GOLD", "11")
        Raise(cardType.cmdSave, "OnClick", EventArgs.Empty)
        cardType.Close()
        Dim card = MainWindowChild(Of PmsConversionNet4.FrmMasterList)(Function(m) m.mnuCreateLoyaltyCard)
        Grid(card).Rows.Add("501", 12, "1", "G-501", #12/31/2027#)
        Raise(card.cmdSave, "OnClick", EventArgs.Empty)
        card.Close()
        ' The sale entry's look-up of the party's card (Form3.10).
        Assert.Equal({"1|GOLD|501|Points Account"}, Rows("SELECT LoyaltyParty.CardType, LoyaltyCardType.CardName, LoyaltyParty.CardNo, party.pname FROM (LoyaltyParty INNER JOIN LoyaltyCardType ON LoyaltyParty.CardType = LoyaltyCardType.CardTypeNo) INNER JOIN party ON LoyaltyCardType.LoylityAc = party.pcode where LoyaltyParty.pcode=12"))
    End Sub

    <Fact>
    Public Sub OpeningCompareShowsThePartyWhoseOpeningDiffersFromLastYearsClosing()
        Dim lastYear = CompanyFile.Create()
        OpenCompany()
        Dim old As New ADODB.Connection
        old.Open(pms.JK_BuildAccdbConnectionString(lastYear, "", ""))
        old.Execute("Insert Into party (pcode, pname, debit, credit) Values (11, 'Ram Medicals', 500, 0)")
        old.Execute("Insert Into party (pcode, pname, debit, credit) Values (12, 'Shyam Stores', 0, 80)")
        pms.G_Con.Execute("Insert Into party (pcode, pname, dropening, cropening) Values (11, 'Ram Medicals', 300, 0)")
        pms.G_Con.Execute("Insert Into party (pcode, pname, dropening, cropening) Values (12, 'Shyam Stores', 0, 80)")
        pms.G_Con.Execute("Insert Into company (name, OldDataFile) Values ('Main Branch', '" & IO.Path.GetFileNameWithoutExtension(lastYear) & "')")
        Module1.WArea = IO.Path.GetDirectoryName(lastYear) & IO.Path.DirectorySeparatorChar
        Dim shown As New List(Of String)
        Dim frm As New Form16
        Using Answering(Of pmsClosing.FrmOpeningCompare)(Sub(f) shown.AddRange(f.DG.Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value))))))
            Raise(frm.pbOpng, "OnClick", EventArgs.Empty)
        End Using
        frm.Dispose()
        Assert.Equal({"Ram Medicals|500|300|200"}, shown)
    End Sub

    <Fact>
    Public Sub ExpiryTickerChosenFromTheMenuListsTheBatchNearItsExpiry()
        OpenCompany()
        pms.G_Con.Execute("Insert Into product (pno1, pname, pno) Values (1, 'PARACETAMOL', '1')")
        pms.G_Con.Execute("Insert Into product (pno1, pname, pno) Values (2, 'CETIRIZINE', '2')")
        pms.G_Con.Execute("Insert Into stock (pno1, pno2, batchno, quantity, expdate) Values (1, 1, 'B1', 40, #" & Format(Today.AddDays(20), "MM/dd/yyyy") & "#)")
        pms.G_Con.Execute("Insert Into stock (pno1, pno2, batchno, quantity, expdate) Values (2, 1, 'B2', 40, #" & Format(Today.AddYears(2), "MM/dd/yyyy") & "#)")
        Dim ticker = pmsMarqueeNet4.ExpiryMarquee.TextFile
        IO.File.Delete(ticker)
        Dim mdi As New MDIFormNew
        Try
            Using New ModalAnswers()
                mdi.mnuutlscrollexp.PerformClick()
                Dim waited = Stopwatch.StartNew()
                Do Until IO.File.Exists(ticker) OrElse waited.ElapsedMilliseconds > 10000
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                Loop
            End Using
            Dim text = IO.File.ReadAllText(ticker)
            Assert.Contains("PARACETAMOL B:B1", text)
            Assert.DoesNotContain("CETIRIZINE", text)
            Assert.True(CBool(pms.Mytable328.Fields("scrollexpiry").Value))
        Finally
            JK_ModUserRightGlobalfunction.pmsmarquee.ProcessClose()
            IO.File.Delete(ticker)
        End Try
    End Sub

    <Fact>
    Public Sub F9OnTheCreditNoteDescriptionTakesTheHindiTextTyped()
        OpenCompany()
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        Dim frm As New Form12
        Using Answering(Of Form)(Sub(f) If f.Text = "Hindi Text" Then f.Controls.OfType(Of TextBox)().Single().Text = "पैरासिटामोल")
            Raise(frm.txtPrdDisc, "OnKeyDown", New KeyEventArgs(Keys.F9))
        End Using
        Assert.Equal("पैरासिटामोल", frm.txtPrdDisc.Text)
        frm.Dispose()
        pms.MDIForm1.Dispose()
        pms.MDIForm1 = Nothing
    End Sub
    <Fact>
    Public Sub MultiVoucherKeepsTheAmountSetOnAnAccountGroupHead()
        OpenCompany()
        pms.G_Con.Execute("Insert Into ACCOUNTGROUPHEAD (Sno, Sname) Values ('1', 'ADVERTISEMENT')")
        pms.G_Con.Execute("Insert Into ACCOUNTGROUPHEAD (Sno, Sname) Values ('2', 'REPAIRS')")
        pms.G_Con.Execute("Insert Into vchtype (VchName, Entype, sno, AskMop, startno) Values ('JOURNAL', '1', '1', 0, '1')")
        pms.G_Con.Execute("Insert Into party (pcode, pname) Values (11, 'Ram Medicals')")
        pms.G_Con.Execute("Insert Into party (pcode, pname) Values (12, 'Shyam Stores')")
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        Dim frm As New SK_FrmMultiVoucher
        Try
            Using New ModalAnswers()
                frm.Show()
                frm.Text2.Text = "JOURNAL"
                frm.Check2.Checked = True
                Raise(frm.Text2, "OnValidating", New System.ComponentModel.CancelEventArgs)
            End Using
            Dim number = "1"
            frm.Text1.Text = number
            frm.MSHFlexGrid1.Rows = 3
            If frm.MSHFlexGrid1.Cols < 5 Then frm.MSHFlexGrid1.Cols = 5
            frm.MSHFlexGrid1.set_TextMatrix(1, 0, "CR") : frm.MSHFlexGrid1.set_TextMatrix(1, 1, "500.00") : frm.MSHFlexGrid1.set_TextMatrix(1, 2, "11") : frm.MSHFlexGrid1.set_TextMatrix(1, 4, "11")
            frm.MSHFlexGrid1.set_TextMatrix(2, 0, "DR") : frm.MSHFlexGrid1.set_TextMatrix(2, 1, "500.00") : frm.MSHFlexGrid1.set_TextMatrix(2, 2, "12") : frm.MSHFlexGrid1.set_TextMatrix(2, 4, "12")
            frm.Label22.Text = "500.00" : frm.Label20.Text = "500.00"
            ' The heads window as its OK leaves it (its button, btnAcGroupHead_Click, stops in a test on its party look-up
            ' PartyTableAll, which stays empty here).
            Dim heads = CType(GetType(SK_FrmMultiVoucher).GetField("frmAcGroupHead_MJRL", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), pmsCommonNet4v2.frmAcGroupHead)
            heads.DG.Rows(1).Cells(2).Value = "500.00"
            ' "Are You Sure" after the save only prints: No.
            Using New ModalAnswers(DialogResult.No)
                frm.Command8.PerformClick()
            End Using
            Assert.Equal({"MJRL|" & number & "|2|500"}, Rows("Select VchType, VchNo, Sno, Amount From ACCOUNTGROUPHEADDETAILS"))
            Dim shown As New List(Of String)
            Using New ModalAnswers()
                frm.Text1.Text = ""
                frm.Text1.Text = number
            End Using
            heads = CType(GetType(SK_FrmMultiVoucher).GetField("frmAcGroupHead_MJRL", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), pmsCommonNet4v2.frmAcGroupHead)
            shown.AddRange(heads.DG.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value) & "|" & CStr(r.Cells(2).Value)))
            Assert.Equal({"ADVERTISEMENT|0.00", "REPAIRS|500.00"}, shown)
        Finally
            frm.Dispose()
            pms.MDIForm1.Dispose()
            pms.MDIForm1 = Nothing
        End Try
    End Sub
    <Fact>
    Public Sub SaleScreenShowsTheLastSavedInvoiceWithItsPartyAndGross()
        OpenCompany("st_pmsw", "pms")
        pms.G_Con.Execute("Insert Into party (pcode, pname) Values (11, 'Ram Medicals')")
        pms.G_Con.Execute("Insert Into sale (invno, invdate, invtime, pcode, gross, paid) Values ('6', #04/01/2026#, #10:00:00#, 1, 80, 0)")
        pms.G_Con.Execute("Insert Into sale (invno, invdate, invtime, pcode, gross, paid) Values ('7', #04/02/2026#, #11:00:00#, 11, 250, 0)")
        ' The sale window makes itself a child of the main window, which is on screen.
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        pms.MDIForm1.Show()
        Using New ModalAnswers()
            Call New MDIFormNew().mnusaleent.PerformClick()
        End Using
        Application.DoEvents()
        Dim sale = Application.OpenForms.OfType(Of Form3)().Single()
        Try
            Dim panel = sale._FLX1_2
            Assert.Equal("7|02/04/2026|Ram Medicals|250.00", String.Join("|", Enumerable.Range(0, 4).Select(Function(c) panel.get_TextMatrix(1, c))))
        Finally
            sale.Dispose()
            pms.MDIForm1.Dispose()
            pms.MDIForm1 = Nothing
        End Try
    End Sub
End Class
