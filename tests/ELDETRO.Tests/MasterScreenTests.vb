Imports System.Windows.Forms
Imports ELDETRO

' Master, account and utility screens (shared/JOBS.md §2 E, F, H): each opened as its menu handler opens it, filled,
' saved with its own button, and the master read back from the company file.
'   Master > Account > Account Master (mnupartyent_Click → PartyLoad(Form16), Command1 → RK_PartyAdd)
'   Master > Tax Plan > Tax Plan (mnucretax_Click → Form19, Command2 → TaxPlanListAdd, Command1 → TaxPlanAdd)
'   Grid masters (pmsModGridMaster, cmdSave): Master > Product > HSN/SAC Entry; Master > Account > TransPortName Entry;
'     Master > … Scheme; Master > Cursor Movement Plan > Sale (asFrmSalePlan); Master > Monthly Rental > Rental Master
'   Master > Product > Product Browser Setting (asFrmProductListSetting → parameter2 SALEPRODSETTING, read by the browser)
'   Master > Multi Voucher Type Master (SK_FrmMultiVchType, Command2 → Sk_savevchtype)
'   Utility > Other Utility > Management Utilities > Target Entry (SK_FrmTargetEntry)
'   Master > Rate & Stock Query (Sk_FrmTempOrder: Enter on the search box picks the product, Command1 → Sk_AcceptTempOrder)
'   Master > In Sale - Rate Discount Manipulator (discountwiseratechange_Click → pmsdiscountwiseratechange, cmdChange)
'   Master > Bill Series (mnucrebillseries_Click → SK_FrmInvseries, Command2 → AcceptBillSeriesno)
'   Master > Letter Master > Letter Master Entry (mnuutlletterent_Click → LetterMasterLoad(Form1500), Command2)
'   Account > Journal / Contra (mnuaccjouent_Click → JournalLoad, Command4 adds a line, Command1 → JournalReceiptAdd)
'   Utility > User Account > Change Password (kfrmoperator, Command1 → K_Operator_Change)
'   Utility > Other Utility > Financial Year (mnuutlfyear_Click → Formyear, Command1 → YearAdd)
Public Class MasterScreenTests
    ' The globals the program sets on opening a company: the connections and the table recordsets (Dbopen).
    Private Shared Sub OpenCompany()
        CompanyFile.Open(CompanyFile.Create())
        pms.Dbopen(0)
        pms.LoginOperator = "Administrator"
    End Sub

    Private Shared Function Row(sql As String) As String
        Dim rs = pms.Db.OpenRecordset(sql)
        If rs.EOF Then Return "(none)"
        Dim values As New List(Of String)
        For i = 0 To rs.Fields.Count - 1
            values.Add(If(IsDBNull(rs.Fields(i).Value), "", CStr(rs.Fields(i).Value)))
        Next
        Return String.Join("|", values)
    End Function

    <Fact>
    Public Sub AccountMasterEntrySavesTheAccountAndReadsItBackForModify()
        OpenCompany()
        pms.Db.Execute("Insert Into groupaccount (groupaccno, groupname, grouptype) Values (40, 'CASH-IN-HAND', 'A')")
        pms.UseMultiWindow = True
        pms.Menu16 = 701
        Dim frm As New Form16
        Try
            Using answers As New ModalAnswers(DialogResult.Yes)
                PartyLoad(frm)
                Assert.Equal("11", frm.Text1.Text)
                frm.Text2.Text = "Ram Medicals"
                frm.Combo2.Text = "CASH-IN-HAND"
                frm.TxtgroupNo.Text = "40"
                frm.Text5.Text = "Agra"
                frm.Text27.Text = "5000"
                frm.Command1.PerformClick()
                Assert.Contains(answers.Seen, Function(s) s.Contains("Accept !!!"))
            End Using

            Assert.Equal("Ram Medicals|40|Agra|5000", Row("Select pname, accounttype, city, creditlimit From party Where pcode = 11"))
            Assert.Equal("12", frm.Text1.Text)

            pms.Menu16 = 702
            frm.Text1.Text = "11"
            RK_PartyRead(frm)
            Assert.Equal("Ram Medicals|CASH-IN-HAND|Agra|&Modify", frm.Text2.Text & "|" & frm.Combo2.Text & "|" & frm.Text5.Text & "|" & frm.Command1.Text)
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    ' Account Master: a click on the Fax No caption opens the inline editor over it (for the Programmer); Enter in
    ' the editor, answered OK, shows the caption and makes its parameter2 row (FAX / PARTY), which a second edit fills;
    ' the 2 beside Head Qtr. opens the State / Area / District master.
    <Fact>
    Public Sub AccountMasterCaptionClickEditsTheCaptionAndHeadQtrOpensItsMaster()
        OpenCompany()
        pms.LoginOperator = "Programmer"
        pms.Menu16 = 701
        Dim frm As New Form16
        Dim fire = Sub(target As Control, method As String, args As EventArgs) GetType(Control).GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, {args})
        Try
            Using answers As New ModalAnswers(DialogResult.OK)
                PartyLoad(frm)
                fire(frm.Label10, "OnClick", EventArgs.Empty)
                Assert.True(frm.TxtEditable.Visible)
                Assert.Same(frm.Label10.Parent, frm.TxtEditable.Parent)
                Assert.Equal("Fax No", frm.TxtEditable.Text)
                frm.TxtEditable.Text = "Fax / Phone"
                fire(frm.TxtEditable, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
                Assert.Contains(answers.Seen, Function(s) s.Contains("Update the Fax."))
                Assert.Equal("Fax / Phone", frm.Label10.Text)
                Assert.Equal("0|PARTY", Row("Select FieldValue1, FiledUsedName From parameter2 Where FieldName1 = 'FAX'"))

                fire(frm.TxtEditable, "OnLeave", EventArgs.Empty)
                fire(frm.Label10, "OnClick", EventArgs.Empty)
                frm.TxtEditable.Text = "Fax"
                fire(frm.TxtEditable, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
            End Using
            Assert.Equal("Fax", frm.Label10.Text)
            Assert.Equal("1|Fax", Row("Select FieldValue1, FiledValue2 From parameter2 Where FieldName1 = 'FAX' And FiledUsedName = 'PARTY'"))

            ' The 2 beside Head Qtr. opens the State / Area / District master.
            Dim master As Form = Nothing
            Using New WhenShown(Function(f) TypeOf f Is SK_FrmSADRM, Sub(f)
                                                                      master = f
                                                                      f.DialogResult = DialogResult.Cancel
                                                                  End Sub)
                fire(frm.Command5, "OnClick", EventArgs.Empty)
            End Using
            Assert.NotNull(master)
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub TaxPlanIsSavedLineByLineAndReadBackIntoTheGrid()
        OpenCompany()
        pms.Db.Execute("Insert Into party (pcode, pname) Values (21, 'CGST 6%')")
        pms.Db.Execute("Insert Into party (pcode, pname) Values (22, 'SGST 6%')")
        Dim frm As New Form19
        Try
            Using answers As New ModalAnswers(DialogResult.Yes)
                frm.Show()
                ' The plan name is looked up when the cursor leaves it (Text1_Validated), before the lines are typed.
                frm.Text1.Focus()
                frm.Text1.Text = "GST 12%"
                frm.txtAccount.Focus()
                frm.combo4.Text = "SALE"
                For Each line In {"CGST 6%|21", "SGST 6%|22"}
                    frm.txtAccount.Text = line.Split("|"c)(0)
                    frm.txtaccode.Text = line.Split("|"c)(1)
                    frm.Text2.Text = "6"
                    frm.txtSurcharge.Text = "TAX"
                    frm.txtTaxOn.Text = "SALE RATE"
                    frm.txtCalculateOn.Text = "SUB TOTAL"
                    frm.txtDiscount.Text = "AFTER"
                    frm.txtReimbursable.Text = "GST"
                    frm.Command2.PerformClick()
                Next
                Assert.Equal(2, frm.DgTaxPlan.Rows.Count)
                frm.Command1.PerformClick()
            End Using

            Dim rs = pms.Db.OpenRecordset("Select account, percent, taxsur, REIMBURSABLE, applicablefor, orderby From taxplan Where taxname = 'GST 12%' Order By orderby")
            Dim saved As New List(Of String)
            Do Until rs.EOF
                saved.Add(Val(rs.Fields(0).Value) & "|" & Val(rs.Fields(1).Value) & "|" & rs.Fields(2).Value & "|" & rs.Fields(3).Value & "|" & rs.Fields(4).Value & "|" & rs.Fields(5).Value)
                rs.MoveNext()
            Loop
            Assert.Equal({"21|6|1|3|1|1", "22|6|1|3|1|2"}, saved)
            Assert.Equal(0, frm.DgTaxPlan.Rows.Count)

            frm.Text1.Text = "GST 12%"
            P_ModTaxPlan.TaxPlanRead(frm)
            Assert.Equal("2|CGST 6%|SGST 6%|SALE", frm.DgTaxPlan.Rows.Count & "|" & frm.DgTaxPlan.Item(0, 0).Value & "|" & frm.DgTaxPlan.Item(0, 1).Value & "|" & frm.combo4.Text)
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    ' The grid masters keep the rows typed into their grid (added here to the grid's table) once saved.
    <Fact>
    Public Sub GridMastersKeepTheRowsOfTheirGrid()
        OpenCompany()
        Using answers As New ModalAnswers()
            Dim hsn = Global.ELDETRO.My.MyProject.Forms.Sk_FrmHsnSac
            hsn.Show()
            CType(hsn.dgMaster.DataSource, DataTable).Rows.Add("30049099")
            hsn.cmdSave.PerformClick()
            hsn.Close()

            Dim transport = Global.ELDETRO.My.MyProject.Forms.Sk_FrmTransPortMaster
            transport.Show()
            CType(transport.dgMaster.DataSource, DataTable).Rows.Add("Agra Roadways", "T-77", "09ABCDE1234F1Z5")
            transport.cmdSave.PerformClick()
            transport.Close()

            Dim scheme As New SK_FrmSchemeMaster
            scheme.Show()
            Dim r = CType(scheme.dgMaster.DataSource, DataTable).NewRow()
            r("pnoon") = 7 : r("Pcode") = 0 : r("Scheme1") = "10" : r("scheme2") = "1"
            CType(scheme.dgMaster.DataSource, DataTable).Rows.Add(r)
            scheme.cmdSave.PerformClick()
            scheme.Close()

            Dim plan = Global.ELDETRO.My.MyProject.Forms.asFrmSalePlan
            plan.Show()
            CType(plan.dgMaster.DataSource, DataTable).Rows.Add("MRP LESS 10", 0, 3, 1, 10)
            plan.cmdSave.PerformClick()
            plan.Close()

            Dim rental As New frmPropertyMaster
            rental.Show()
            CType(rental.dgMaster.DataSource, DataTable).Rows.Add("1", "Shop 4", "200 sq ft", "5", "6", 6)
            rental.cmdSave.PerformClick()
            rental.Close()
            Assert.Equal(5, answers.Seen.Count)
        End Using

        Assert.Equal("30049099", Row("Select HSNNo From HSNMaster"))
        Assert.Equal("Agra Roadways|T-77|09ABCDE1234F1Z5", Row("Select TransPortName, transId, TransGstin From TransportMaster"))
        Assert.Equal("7|0|10|1", Row("Select pnoon, Pcode, Scheme1, scheme2 From scheme"))
        Assert.Equal("MRP LESS 10|3|1|10", Row("Select [name], Saleratetype, Saleratetypecal, saleratetypeper From saleplan"))
        Assert.Equal("1|Shop 4|5|6|6", Row("Select sno, propertyname, onwercode, rentercode, BILLTO From PropertyMaster"))
    End Sub

    <Fact>
    Public Sub BillSeriesIsSavedWithItsCompaniesAndListed()
        OpenCompany()
        Dim frm = Global.ELDETRO.My.MyProject.Forms.SK_FrmInvseries
        Try
            Using answers As New ModalAnswers()
                frm.Show()
                Assert.Equal("1", frm.Text1.Text)
                frm.Text2.Text = "A"
                frm.Text4.Text = "5"
                frm.Text5.Text = "SALE"
                frm.Text6.Text = "TAX INVOICE"
                frm.Text7.Text = "SALEBILL"
                frm.List1.Items.Add("Ram Medicals    5")
                frm.Command2.PerformClick()
                Assert.Empty(answers.Seen)
            End Using

            Assert.Equal("1|A|SALE|1|SALEBILL", Row("Select Serialno, SeriesName, BillType, invoicetype, PrintRecordName From BillSeries"))
            Assert.Equal("1|5", Row("Select Serialno, companyno From BillSeriesCOMPdetail"))
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub LetterMasterEntryStoresTheLetterUnderTheNextNumber()
        OpenCompany()
        pms.Menu1500 = 1001
        Dim frm = Global.ELDETRO.My.MyProject.Forms.Form1500
        Try
            Using answers As New ModalAnswers()
                LetterMasterLoad(frm)
                Assert.Equal("1", frm.Text1.Text)
                frm.Text2.Text = "Payment Reminder"
                frm.RichTextBox1.Text = "Outstanding dues"
                frm.RichTextBox2.Text = "Please clear the bills below."
                frm.Text4.Text = "2"
                frm.Command2.PerformClick()
            End Using

            Assert.Equal("1|Payment Reminder|Outstanding dues|Please clear the bills below.|2", Row("Select letterno, lettername, subject, body1, subjectspace From lettermaster"))
            Assert.Equal("2", frm.Text1.Text)
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub JournalPostsItsLinesToTheAccounts()
        OpenCompany()
        pms.Db.Execute("Insert Into party (pcode, pname, debit, credit) Values (11, 'Ram Medicals', 0, 0)")
        ' The Cr side goes to the template's default CASH account (party code 1).
        ' The company row of this financial year (as the new-company wizard writes it), which the number pool reads.
        pms.Db.Execute("Insert Into company (name, yearfrom, yearto, prodid) Values ('Test Traders', #" & Today.AddMonths(-6).ToString("MM/dd/yyyy") & "#, #" & Today.AddMonths(6).ToString("MM/dd/yyyy") & "#, 1)")
        pms.Dbopen(0)
        ' The journal window places itself in the main window the program keeps in MDIForm1; its number comes from
        ' the invoice-number file (ADOStrcnn3).
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        pms.ADOStrcnn3 = pms.JK_BuildAccdbConnectionString(CompanyFile.Create("st_pmswt"), "", "")
        Dim frm = Global.ELDETRO.My.MyProject.Forms.Form888
        Try
            Using answers As New ModalAnswers(DialogResult.Yes)
                pms.Menu888 = 8011
                frm.Text2.Text = Format(Today, "dd/MM/yyyy")
                JournalLoad(0, Nothing, "", Nothing)
                ' The number is drawn on a worker thread and handed to Text1.
                Dim waited = Diagnostics.Stopwatch.StartNew()
                Do While frm.Text1.Text = "" AndAlso waited.ElapsedMilliseconds < 20000
                    Application.DoEvents()
                Loop
                Assert.Equal("1", frm.Text1.Text)
                ' The cursor leaves the number (Text1_Validating reserves it) before the lines are typed.
                frm.Text58.Focus()
                Application.DoEvents()
                For Each line In {"Dr|Ram Medicals|250|", "Cr|CASH||250"}
                    Dim part = line.Split("|"c)
                    frm.Text58.Text = part(0)
                    frm.Text3.Text = part(1)
                    frm.Text4.Text = part(2)
                    frm.Text5.Text = part(3)
                    frm.Command4.Enabled = True
                    frm.Command4.PerformClick()
                Next
                Assert.Equal("250.00|250.00|2", frm.Text6.Text & "|" & frm.Text8.Text & "|" & frm.MSHFlexGrid1.Rows)
                Assert.True(frm.Command1.Enabled)
                frm.Command1.PerformClick()
                Assert.Contains(answers.Seen, Function(s) s.Contains("Accept !!!"))
            End Using

            Assert.Equal("1|2", Row("Select mno, noofitem From journal"))
            Assert.Equal("250|0", Row("Select debit, credit From party Where pcode = 11"))
            Assert.Equal("0|250", Row("Select debit, credit From party Where pcode = 1"))
            Assert.Equal("Dr|250|0", Row("Select acctype, dramount, cramount From journaldetail Where pcode = 11"))
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
            pms.MDIForm1.Close()
            pms.MDIForm1 = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub OperatorChangesHisPasswordOnlyWithTheOldOne()
        OpenCompany()
        pms.Db.Execute("Insert Into operator (sno, username, password, [group]) Values (1, 'Administrator', 'old7', 0)")
        Dim frm = Global.ELDETRO.My.MyProject.Forms.kfrmoperator
        Try
            Using answers As New ModalAnswers()
                frm.Show()
                Assert.Equal("Administrator", frm.Text1.Text)
                frm.Text2.Text = "wrong"
                frm.Text3.Text = "new7"
                frm.Text4.Text = "new7"
                frm.Command1.PerformClick()
                Assert.Equal("old7", Row("Select password From operator"))

                frm.Text2.Text = "old7"
                frm.Command1.PerformClick()
                Assert.Equal({": Invalid Password", ": Password Change Successfull !!"}, answers.Seen.Select(Function(s) s.Substring(s.IndexOf(":"))))
            End Using
            Assert.Equal("new7", Row("Select password From operator"))
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub FinancialYearIsStoredWithItsPeriodsAndShownAgain()
        OpenCompany()
        Dim frm As New Formyear
        Using answers As New ModalAnswers()
            frm.Show()
            frm.Text1.Text = "01/04/2026"
            frm.Text2.Text = "31/03/2027"
            frm.Text3.Text = "04/2026"
            frm.Text4.Text = "01/04/2026"
            frm.Text5.Text = "30/04/2026"
            FinYear.AddYearList(frm)
            frm.Command1.PerformClick()
            frm.Close()
        End Using

        Assert.Equal("01/04/2026|31/03/2027", Row("Select fdate, todate From fyear"))
        Assert.Equal("04/2026|01/04/2026|30/04/2026", Row("Select month, fdate, todate From fyeardetail"))
        Dim again As New Formyear
        again.Show()
        Assert.Equal("01/04/2026|31/03/2027|1", again.Text1.Text & "|" & again.Text2.Text & "|" & again.List1.Items.Count)
        again.Close()
    End Sub

    <Fact>
    Public Sub ProductBrowserSettingIsStoredAndReachesTheBrowsersCache()
        OpenCompany()
        pms.Db.Execute("Insert Into parameter2 (FieldName1, fieldvalue3) Values ('SALEPRODSETTING', '')")
        Assert.Equal("", CStr(GetParameter2DataTable("fieldname1='SALEPRODSETTING'", False, 0, False)(0)("fieldvalue3")))
        Dim frm = Global.ELDETRO.My.MyProject.Forms.asFrmProductListSetting
        Using answers As New ModalAnswers()
            frm.Show()
            Assert.Equal("SALE", frm.cmbEntry.Text)
            Dim fields = CType(frm.dgFields.DataSource, DataTable)
            fields.Select("Field = 'asFld4'")(0)("Show") = False
            fields.Select("Field = 'asFld15'")(0)("Show") = True
            frm.cmbSort.Text = "PACKING"
            frm.cmdSave.PerformClick()
            frm.Close()
        End Using

        Dim spec = Split(Row("Select fieldvalue3 From parameter2 Where FieldName1 = 'SALEPRODSETTING'"), asSpecSep)
        Assert.Equal("asFld0,asFld1,asFld3,asFld15|PACKING", spec(0) & "|" & spec(4))
        Assert.Equal(String.Join(asSpecSep, spec), CStr(GetParameter2DataTable("fieldname1='SALEPRODSETTING'", False, 0, False)(0)("fieldvalue3")))
    End Sub

    <Fact>
    Public Sub MultiVoucherTypeIsSavedWithItsAccountGroups()
        OpenCompany()
        pms.Db.Execute("Delete From party Where pcode = 6")   ' the template's default account gives way
        pms.Db.Execute("Insert Into party (pcode, pname) Values (6, 'Cash')")
        Dim frm = Global.ELDETRO.My.MyProject.Forms.SK_FrmMultiVchType
        Try
            Using answers As New ModalAnswers(DialogResult.Yes)
                frm.Show()
                Assert.Equal("1", frm.Text1.Text)
                frm.Text2.Text = "Cash Payment"
                frm.Text3.Text = "CP"
                frm.Text4.Text = "1"
                frm.Combo1.SelectedIndex = frm.Combo1.Items.Count - 1
                Dim shortcut = frm.Combo1.Text
                frm.Text10.Text = "Cash"
                frm.Text5.Text = "6"
                frm.List1.Items.Add("EXPENSES    7")
                frm.Command2.PerformClick()
                Assert.Equal({": " & Space(4) & "Accept !!! " & vbCr & "Are You Sure ?"}, answers.Seen.Select(Function(s) s.Substring(s.IndexOf(":"))))
                Assert.Equal("1|Cash Payment|CP|1|6|" & shortcut, Row("Select sno, VchName, prefix, Entype, Type, Shortcut From vchtype"))
            End Using
            Assert.Equal("1|7", Row("Select Sno, Account From VchCrtypedetail"))
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub TargetIsSavedForTheMsrAndReadBackByItsNumber()
        OpenCompany()
        pms.Db.Execute("Insert Into msr (msrno, msrname) Values (3, 'Sunil')")
        Dim frm As New SK_FrmTargetEntry
        Try
            Using answers As New ModalAnswers()
                frm.Show()
                Assert.Equal("1", frm.cmbTargetNo.Text)
                frm.cmbMsr.SelectedValue = 3.0
                frm.dtpMonth.Value = #5/17/2026#
                Dim detail = CType(frm.dgMaster.DataSource, DataTable)
                detail.Rows.Add("TABLETS", "", 50000, DBNull.Value)
                frm.cmdSave.PerformClick()
            End Using

            Assert.Equal("1|3|01/05/2026", Row("Select targetno, msrno, targetmonth From target"))
            Assert.Equal("TABLETS|50000|1", Row("Select groupname, amount, targetno From targetdetail"))
            frm.cmbTargetNo.SelectedItem = "1"
            Assert.Equal("1|TABLETS", frm.dgMaster.Rows.Count - If(frm.dgMaster.AllowUserToAddRows, 1, 0) & "|" & CStr(frm.dgMaster.Rows(0).Cells(0).Value))
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    ' The day's wanted order keeps one line per product: accepting it again changes its quantity.
    <Fact>
    Public Sub RateAndStockQueryKeepsOneOrderLinePerProductAndDay()
        OpenCompany()
        pms.Db.Execute("Insert Into product (pno1, pno, pname) Values (7, '7', 'Paracetamol 500')")
        Dim frm = Global.ELDETRO.My.MyProject.Forms.Sk_FrmTempOrder
        Dim pick = Sub()
                       frm.Text2.Text = "Para"
                       frm.GetType().GetMethod("Text2_KeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {frm.Text2, New KeyEventArgs(Keys.Return)})
                   End Sub
        Try
            Using answers As New ModalAnswers(DialogResult.Yes)
                frm.Show()
                pick()
                Assert.Equal("7|Paracetamol 500", frm.Text1.Text & "|" & frm.Text2.Text)
                frm.Text3.Text = "20"
                frm.Command1.PerformClick()
                pick()
                frm.Text3.Text = "30"
                frm.Command1.PerformClick()
                Assert.Single(answers.Seen, Function(s) s.Contains("Already In Daily Wanting"))
            End Using

            Dim rs = pms.Db.OpenRecordset("Select Pno1, Qty, Odate From OrderGenTemp")
            rs.MoveLast()
            Assert.Equal("1|7|30|" & Format(Today, "dd/MM/yyyy"), rs.RecordCount & "|" & rs.Fields(0).Value & "|" & rs.Fields(1).Value & "|" & Format(CDate(rs.Fields(2).Value), "dd/MM/yyyy"))
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub DiscountRateManipulatorTakesTheDiscountIntoTheSaleRate()
        OpenCompany()
        pms.Db.Execute("Insert Into stock (pno1, batchno, salerate, discount) Values (7, 'B1', 100, 10)")
        pms.Db.Execute("Insert Into stock (pno1, batchno, salerate, discount) Values (7, 'B2', 80, 0)")
        Dim frm As New pmsdiscountwiseratechange
        Using answers As New ModalAnswers(DialogResult.Yes)
            frm.Show()
            frm.cmdChange.PerformClick()
            Assert.Contains(answers.Seen, Function(s) s.EndsWith("1 Batch(es) Changed."))
        End Using

        Assert.Equal("90|0", Row("Select salerate, discount From stock Where batchno = 'B1'"))
        Assert.Equal("80|0", Row("Select salerate, discount From stock Where batchno = 'B2'"))
    End Sub
End Class
