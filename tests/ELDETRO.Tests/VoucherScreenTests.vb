Imports System.Windows.Forms
Imports ELDETRO

' The account screens whose layout was rebuilt (issue 12), each opened as its menu handler opens it, filled and
' accepted through its own button, and read back from the company file:
' Account > Money Receipt (mnuaccmoneyent_Click → P_ModMoney.ShowMoney → Form8, lines by Command4, Accept = Command1 →
' MoneyReceiptAdd);
' Account > Payment Voucher (mnumonvocmain_Click → P_ModVoucher.jkShowVoucherEntry → Form7JK, Command1 → VoucherAdd);
' Account > Journal / Contra (mnuaccjouent_Click → P_ModJournal.JournalLoad → Form888, lines by Command4, Command1 →
' JournalReceiptAdd).
Public Class VoucherScreenTests
    ' A company of this financial year (the company row the new-company wizard writes) and its invoice-number
    ' pool file (st_pmswt, reached through ADOStrcnn3).
    Private Shared Sub OpenCompany()
        CompanyFile.Open(CompanyFile.Create())
        pms.ADOStrcnn3 = pms.JK_BuildAccdbConnectionString(CompanyFile.Create("st_pmswt"), "", "")
        pms.Db.Execute("Insert Into company (name, yearfrom, yearto, prodid) Values ('Test Traders', #" & Today.AddMonths(-6).ToString("MM/dd/yyyy") & "#, #" & Today.AddMonths(6).ToString("MM/dd/yyyy") & "#, 1)")
    End Sub

    ' The next number is proposed by a worker thread (pmsEssGbNetAll) that writes it into the screen's number box.
    Private Shared Function ProposedNumber(box As TextBox) As String
        Dim waited = Stopwatch.StartNew()
        Do While box.Text = "" AndAlso waited.ElapsedMilliseconds < 20000
            Application.DoEvents()
        Loop
        Return box.Text
    End Function

    Private Shared Sub Press(button As Button)
        GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(button, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    Private Shared Function Rows(sql As String) As List(Of String)
        Dim found = pms.Db.OpenRecordset(sql)
        Dim shown As New List(Of String)
        Do Until found.EOF
            Dim fields As New List(Of String)
            For i = 0 To found.Fields.Count - 1
                fields.Add(CStr(If(IsDBNull(found.Fields(i).Value), "", found.Fields(i).Value)))
            Next
            shown.Add(String.Join("|", fields))
            found.MoveNext()
        Loop
        Return shown
    End Function

    <Fact>
    Public Sub MoneyReceiptIsSavedWithItsLinesAndPartyTotals()
        OpenCompany()
        pms.Db.Execute("Delete From party Where pcode = 5")   ' the template's default account gives way
        pms.Db.Execute("Insert Into party (pcode, pname, accounttype, debit, credit) Values (5, 'Ram Medicals', 1, 0, 0)")
        pms.Dbopen(0)
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim screen As New Form8
            screen.Text2.Text = Format(Now, "dd/MM/yyyy")
            P_ModMoney.ShowMoney(screen, 0, "")
            Dim number = ProposedNumber(screen.Text1)
            screen.Combo3.Text = "Cr" : screen.Text3.Text = "Ram Medicals" : screen.Text5.Text = "150.00"
            Press(screen.Command4)
            screen.Text3.Text = "Cash"   ' the next line's side is Dr, and the account brings the balance into Text4
            Press(screen.Command4)
            screen.Combo1.Text = "Cash"

            Press(screen.Command1)

            Assert.Equal("1", number)
            Assert.Equal({"1|C"}, Rows("Select mno, mop From [money]"))
            Assert.Equal({"Cr|5|0|150", "Dr|1|150|0"}, Rows("Select acctype, pcode, dramount, cramount From moneydetail Order By mno2"))
            Assert.Equal({"1|150|0", "5|0|150"}, Rows("Select pcode, debit, credit From party Where debit <> 0 Or credit <> 0 Order By pcode"))
            Assert.Contains(answers.Seen, Function(seen) seen.Contains("Accept !!!"))
            screen.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PaymentVoucherIsSavedWithItsLinesAndPartyTotals()
        OpenCompany()
        pms.Db.Execute("Delete From party Where pcode = 5")   ' the template's default account gives way
        pms.Db.Execute("Insert Into party (pcode, pname, accounttype, debit, credit) Values (5, 'Shyam Pharma', 1, 0, 0)")
        pms.Dbopen(0)
        Using answers As New ModalAnswers(DialogResult.Yes)
            P_ModVoucher.jkShowVoucherEntry(pms.G_Con, "", Nothing, "")
            Dim screen = Application.OpenForms.OfType(Of Form7JK)().Single()
            Dim number = ProposedNumber(screen.Text1)
            screen.MSHFlexGrid1.Rows = 2
            screen.MSHFlexGrid1.set_TextMatrix(0, 0, "Dr") : screen.MSHFlexGrid1.set_TextMatrix(0, 1, "Shyam Pharma") : screen.MSHFlexGrid1.set_TextMatrix(0, 2, "80.00")
            screen.MSHFlexGrid1.set_TextMatrix(1, 0, "Cr") : screen.MSHFlexGrid1.set_TextMatrix(1, 1, "Cash") : screen.MSHFlexGrid1.set_TextMatrix(1, 3, "80.00")
            P_ModVoucher.SetBalanceV(screen)
            screen.Combo1.Text = "Cash"

            Press(screen.Command1)

            Assert.Equal("1", number)
            Assert.Equal({"1|C"}, Rows("Select mno, mop From voucher"))
            Assert.Equal({"Dr|5|80|0", "Cr|1|0|80"}, Rows("Select acctype, pcode, dramount, cramount From voucherdetail Order By mno2"))
            Assert.Equal({"1|0|80", "5|80|0"}, Rows("Select pcode, debit, credit From party Where debit <> 0 Or credit <> 0 Order By pcode"))
            Assert.Contains(answers.Seen, Function(seen) seen.Contains("Accept !!!"))
            screen.Close()
        End Using
    End Sub

    <Fact>
    Public Sub JournalLinesAddedOnTheScreenAreSavedWithThePartyTotals()
        OpenCompany()
        pms.Db.Execute("Delete From party Where pcode = 5")   ' the template's default account gives way
        pms.Db.Execute("Insert Into party (pcode, pname, accounttype, debit, credit) Values (5, 'Ram Medicals', 1, 0, 0)")
        pms.Db.Execute("Delete From party Where pcode = 7")   ' the template's default account gives way
        pms.Db.Execute("Insert Into party (pcode, pname, accounttype, debit, credit) Values (7, 'Discount Allowed', 3, 0, 0)")
        pms.Dbopen(0)
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        Using answers As New ModalAnswers(DialogResult.Yes)
            pms.Menu888 = 8011
            P_ModJournal.JournalLoad(0, Nothing, "", Nothing)
            Dim screen = Application.OpenForms.OfType(Of Form888)().Single()
            Dim number = ProposedNumber(screen.Text1)
            screen.Text58.Text = "Dr" : screen.Text3.Text = "Discount Allowed" : screen.Text4.Text = "25.00"
            Press(screen.Command4)
            screen.Text58.Text = "Cr" : screen.Text3.Text = "Ram Medicals" : screen.Text5.Text = "25.00"
            Press(screen.Command4)

            Press(screen.Command1)

            Assert.Equal("1", number)
            Assert.Equal({"1"}, Rows("Select mno From journal"))
            Assert.Equal({"Dr|7|25|0", "Cr|5|0|25"}, Rows("Select acctype, pcode, dramount, cramount From journaldetail"))
            Assert.Equal({"5|0|25", "7|25|0"}, Rows("Select pcode, debit, credit From party Where debit <> 0 Or credit <> 0 Order By pcode"))
            Assert.Contains(answers.Seen, Function(seen) seen.Contains("Accept !!!"))
            screen.Close()
        End Using
        pms.MDIForm1.Close()
    End Sub
End Class
