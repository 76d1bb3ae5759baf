Imports System.Windows.Forms
Imports ELDETRO
Imports DAO = Microsoft.Office.Interop.Access.Dao

' Control events that nothing handled (shared/EVENTS.md, issue 13), fired through the forms that own them.
Public Class FormEventTests
    Private Shared Sub Fire(target As Control, method As String, args As EventArgs)
        GetType(Control).GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, {args})
    End Sub

    ' Settlement > Stock Surplus (MDIFormNew.mnusetsur_Click → Form3103, Module3103.SurplusLoad): the form's Load sets
    ' it up, the line list follows the arrow keys, and Accept & Print (Command4) saves the voucher and its lines.
    <Fact>
    Public Sub StockSurplusLoadsMovesThroughItsLinesAndAcceptPrintSavesTheVoucher()
        CompanyFile.Open(CompanyFile.Create())
        pms.Db.Execute("Insert Into company (name, yearfrom, yearto) Values ('Test', #04/01/2026#, #03/31/2027#)")
        pms.Db.Execute("Insert Into product (pno1, pname) Values (11, 'Paracetamol')")
        pms.Mytable1000 = pms.Db.OpenRecordset("company", DAO.RecordsetTypeEnum.dbOpenTable)
        pms.Mytable3103 = pms.Db.OpenRecordset("surplus", DAO.RecordsetTypeEnum.dbOpenTable)
        pms.Mytable3104 = pms.Db.OpenRecordset("surplusdetail", DAO.RecordsetTypeEnum.dbOpenTable)
        pms.Mytable2 = pms.Db.OpenRecordset("stock", DAO.RecordsetTypeEnum.dbOpenTable)
        pms.Mytable3 = pms.Db.OpenRecordset("party", DAO.RecordsetTypeEnum.dbOpenTable)
        pms.Mytable8 = pms.Db.OpenRecordset("product", DAO.RecordsetTypeEnum.dbOpenTable)
        pms.UseDateInDMY = True
        pms.Menu3103 = 201
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim form As New Form3103
            form.Show()
            Assert.Equal("##/##/####", form.Text21.Mask)
            Assert.False(form.MSHFlexGrid2.Visible)

            form.Text5.Text = "7"
            form.Text6.Text = "10/05/2026"
            For Each batch In {"B1", "B2"}
                form.TextPrd.Text = "Paracetamol"
                form.TextPrd.AccessibleDescription = "11"
                form.Text13.Text = batch
                form.Text23.Text = "5"
                form.Text8.Text = "2"
                form.Text21.Text = "01/12/2027"
                form.Command1.PerformClick()
            Next
            Assert.Equal(2, form.List1.Items.Count)
            form.List1.SelectedIndex = 0
            Fire(form.List1, "OnKeyDown", New KeyEventArgs(Keys.Down))
            Assert.Equal(1, form.List3.SelectedIndex)

            form.Command4.PerformClick()

            Dim saved = pms.Db.OpenRecordset("Select noitem, total, INVMODE From surplus Where invno = '7'")
            Assert.False(saved.EOF)
            Assert.Equal("2|20|A", saved.Fields("noitem").Value & "|" & saved.Fields("total").Value & "|" & saved.Fields("INVMODE").Value)
            Dim lines = pms.Db.OpenRecordset("Select batchno From surplusdetail Where invno = '7' Order By batchno")
            lines.MoveLast()
            Assert.Equal(2, lines.RecordCount)
            form.Close()
            pms.MDIForm1.Close()
        End Using
    End Sub

    ' Production > Production Entry (pmsdisplayMfgNew.ProductionToolStripMenuItem2_Click → Sk_frmProcess): the screen
    ' opens on the next production number of the manufacturing file, and Esc on its Accept & Print / Close buttons
    ' goes back to the protocol box as on Accept.
    <Fact>
    Public Sub ProductionEntryOpensOnTheNextNumberAndEscOnItsButtonsReturnsToTheProtocol()
        Dim mfg = CompanyFile.Create("st_pmsM")
        Dim con As New ADODB.Connection
        con.Open(pms.JK_BuildAccdbConnectionString(mfg, "", ""))
        con.Execute("Insert Into processing (processingname, sno) Values ('4', '4')")
        con.Close()
        Module10.PmsConMfg = pms.JK_BuildAccdbConnectionString(mfg, "", "")
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim form As New Sk_frmProcess
            form.Show()
            Assert.Equal("5", form.Text1.Text)

            form.Command3.Focus()
            Fire(form.Command3, "OnKeyDown", New KeyEventArgs(Keys.Escape))
            Assert.True(form.Text41.Focused)
            form.Close()
        End Using
    End Sub

    ' Sale > document information (Form3 → pmsFrmDistributionObj, shown with ShowDialog): ticking "Place of supply
    ' and address of delivery is same" copies the supply side to the delivery side, and Close ends the dialog
    ' keeping what was entered.
    <Fact>
    Public Sub DocumentInformationCopiesSupplyToDeliveryAndCloseEndsTheDialog()
        CompanyFile.Open(CompanyFile.Create())
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim form As New pmsFrmDistributionObj
            form.Show()
            form.txtPlaceOfSupply.Text = "AGRA"
            form.txtAddressOfSupply.Text = "12 MG ROAD"
            form.Check1.Checked = True
            Assert.Equal("AGRA|12 MG ROAD", form.txtPlaceOfDeliveryDiff.Text & "|" & form.txtDeliveryAddress.Text)

            form.btnAccept.PerformClick()
            Assert.False(form.Visible)
            Assert.Equal("12 MG ROAD", form.txtDeliveryAddress.Text)
            form.Dispose()
        End Using
    End Sub

    ' Account > Voucher with reverse charge (Form7JK → pmsFrmRevChargeVhrObjJK, shown with ShowDialog): a discount
    ' typed on the line works out its amount as the rate does, and Accept marks the dialog accepted (Lblstatus 1,
    ' which the voucher reads) and hides it.
    <Fact>
    Public Sub ReverseChargeLineDiscountWorksOutAndAcceptMarksTheDialogAccepted()
        CompanyFile.Open(CompanyFile.Create())
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim form As New pmsFrmRevChargeVhrObjJK
            form.Show()
            form.txtqty.Text = "2"
            form.txtRate.Text = "10"
            form.txtdiscount.Text = "10"
            Assert.Equal("20.00|2.00", form.txtAmount.Text & "|" & form.txtDiscAmt.Text)

            form.Command1.PerformClick()
            Assert.Equal("1", form.Lblstatus.Text)
            Assert.False(form.Visible)
            form.Dispose()
        End Using
    End Sub

    ' Utility > Backup (kfrmnewbackup): the "8" beside the current backup path opens the folder picker, the restore
    ' tab's path box takes keys as the backup path box does, and the Cancel shown on the restore tab closes the screen.
    <Fact>
    Public Sub BackupPathPickerOpensAndCancelClosesTheBackupScreen()
        CompanyFile.Open(CompanyFile.Create())
        Using answers As New ModalAnswers(DialogResult.Cancel)
            Dim form As New kfrmnewbackup
            form.Show()
            form.txtcurrentpath.Text = "/tmp"
            answers.Seen.Clear()
            form.Command9.PerformClick()
            Assert.Single(answers.Seen)
            Assert.Equal("/tmp", form.txtcurrentpath.Text)
            Dim typed As New KeyPressEventArgs("c"c)
            GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.drive2, {typed})
            Assert.Equal("C"c, typed.KeyChar)                   ' the restore tab's path box types as the backup path does

            form.SSTab1.SelectedIndex = 1
            form.Commandx.PerformClick()
            Assert.True(form.IsDisposed)
        End Using
    End Sub

    ' Utility > Message / Reminder (MDIFormNew.mnuutlmessrema_Click → Sk_FrmHolidayManagement): Delete on the
    ' Special Date Entry tab, answered Yes, removes the operator's special-date reminders and leaves the others'.
    <Fact>
    Public Sub SpecialDateDeleteRemovesTheOperatorsRemindersOnly()
        CompanyFile.Open(CompanyFile.Create())
        pms.LoginOperator = "Administrator"
        pms.G_Con.Execute("Insert Into operator (sno, username) Values (1, 'Administrator')")
        pms.G_Con.Execute("Insert Into specialreminderdetail (OperatorNo, Sno, Name) Values ('1', '1', 'Ram')")
        pms.G_Con.Execute("Insert Into specialreminderdetail (OperatorNo, Sno, Name) Values ('2', '2', 'Shyam')")
        pms.G_Con.Execute("Insert Into specialreminder (OperatorNo) Values ('1')")
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim form = ELDETRO.My.MyProject.Forms.Sk_FrmHolidayManagement
            form.Show()
            form.SSTab1.SelectedIndex = 2
            form.Command11.PerformClick()
            Dim left = pms.Db.OpenRecordset("Select Name From specialreminderdetail")
            left.MoveLast()
            Assert.Equal("1|Shyam", left.RecordCount & "|" & left.Fields("Name").Value)
            form.Close()
        End Using
    End Sub

    ' Utility > Message / Reminder: the Holidays tab's National Ok (Command2) saves the holiday typed above it and
    ' lists it in the national holiday grid; + Contact Book (Command12) opens the contact card of the special date's row.
    <Fact>
    Public Sub NationalHolidayOkSavesAndListsTheHoliday()
        CompanyFile.Open(CompanyFile.Create())
        pms.LoginOperator = "Administrator"
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim form = ELDETRO.My.MyProject.Forms.Sk_FrmHolidayManagement
            form.Show()
            form.SSTab1.SelectedIndex = 1
            form.MaskEdBox4.Text = "01/04/2026"
            form.MaskEdBox5.Text = "31/03/2027"
            form.MaskEdBox3.Text = "15/08/2026"
            form.Text5.Text = "Independence Day"
            form.Command2.PerformClick()
            Dim saved = pms.Db.OpenRecordset("Select Type, Remarks From weeklyholidaydetail Where Type = 'N'")
            Assert.Equal("N|Independence Day", saved.Fields("Type").Value & "|" & saved.Fields("Remarks").Value)
            Assert.Equal("15/08/2026|Independence Day", form.MSHFlexGrid4.get_TextMatrix(1, 0) & "|" & form.MSHFlexGrid4.get_TextMatrix(1, 1))
            Assert.Equal("", form.Text5.Text)

            form.SSTab1.SelectedIndex = 2
            form.MSHFlexGrid5.Rows = 2
            form.MSHFlexGrid5.Cols = 7
            form.MSHFlexGrid5.Row = 1
            form.MSHFlexGrid5.set_TextMatrix(1, 2, "Ram")
            form.Command12.PerformClick()
            Assert.True(form.Frame16.Visible)
            Assert.Equal("Ram", form.name_TXT.Text)
            form.Close()
        End Using
    End Sub

    ' Reports (old window, Form11) > Purchase > Bill Copy > By Company: the menu item runs the purchase bill-copy
    ' report into the window and pushes its entry onto DispRecord, as Form11New's twin does.
    <Fact>
    Public Sub OldReportWindowPurchaseBillCopyByCompanyRunsTheReport()
        CompanyFile.Open(CompanyFile.Create())
        pms.Db.Execute("Delete From party Where pcode = 7")   ' the template's default account gives way
        pms.Db.Execute("Insert Into party (pcode, pname) Values (7, 'Sun Pharma')")
        pms.Db.Execute("Insert Into purchase (invno, invdate, pcode, gross) Values ('P1', #04/09/2026#, 7, 500)")
        pms.cdt1 = #4/1/2026#
        pms.cdt2 = #4/30/2026#
        pms.DispStack = 0
        ReDim pms.DispRecord(100, 40)
        Using answers As New ModalAnswers(DialogResult.OK)
            Dim window As New Form11
            window.mnurptpurbillcopybycompany.PerformClick()
            Assert.Equal(1, CInt(pms.DispStack))
            Assert.Contains("Purchase", CStr(pms.DispRecord(1, 0)))
            window.Dispose()
        End Using
    End Sub

    ' Account > Multi Journal (SK_FrmMultiVoucher): CR ADJUST opens the bill adjustment of the first CR party for the
    ' voucher total, as DR ADJUST does for the DR side.
    <Fact>
    Public Sub MultiJournalCreditAdjustOpensTheCreditPartysBillAdjustment()
        CompanyFile.Open(CompanyFile.Create())
        pms.Db.Execute("Delete From party Where pcode = 5")   ' the template's default account gives way
        pms.Db.Execute("Insert Into party (pcode, pname) Values (5, 'Ram Medicals')")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid) Values ('9', #04/05/2026#, 5, 30, 0)")
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        Using answers As New ModalAnswers(DialogResult.Cancel)
            Dim form As New SK_FrmMultiVoucher
            form.Show()
            form.MSHFlexGrid1.Rows = 2
            If form.MSHFlexGrid1.Cols < 5 Then form.MSHFlexGrid1.Cols = 5
            form.MSHFlexGrid1.set_TextMatrix(1, 0, "CR")
            form.MSHFlexGrid1.set_TextMatrix(1, 4, "5")
            form.Label22.Text = "30.00"
            answers.Seen.Clear()
            form.Command5.PerformClick()
            Assert.NotEmpty(answers.Seen)
            form.Dispose()
            pms.MDIForm1.Close()
        End Using
    End Sub
End Class
