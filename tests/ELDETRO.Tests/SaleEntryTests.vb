Imports System.Windows.Forms
Imports ELDETRO

' Sale > Sale Entry (MDIFormNew.mnusaleent_Click → Form3 shown as a child of the main window, Form3_Shown →
' DistributionLoad; line entry Command1; Accept = Command2 → DistributionAdd): a party (code above 10), a
' salesperson picked from the salesperson list (the line's salesperson code is cut from the entry by DateFormatDll
' Cutting, Command1) and two items, saved and read back from the company file.
Public Class SaleEntryTests
    ' A company in its financial year (invoices numbered on, salesperson per line) with a party (pcode 11), a
    ' salesperson (pcode 12), a tax plan and two products, each with one batch in stock.
    Private Shared Sub OpenCompany()
        Dim file = CompanyFile.Create("st_pmsw", "pms")   ' the party lists join the state names (pms)
        CompanyFile.Open(file)
        pms.fileName = file.Substring(0, file.Length - ".accdb".Length)
        pms.ADOStrcnn3 = pms.JK_BuildAccdbConnectionString(CompanyFile.Create("st_pmswt"), "", "")
        pms.G_OleCon = Activator.CreateInstance(GetType(pms).GetField("G_OleCon").FieldType, pms.ADOStrcnn)
        pms.G_OleCon.Open()
        ' The party lists are read through G_con1, which the program opens beside G_Con when a company is opened.
        Dim con1 = GetType(KbModCommonForAll).GetField("G_con1")
        con1.SetValue(Nothing, Activator.CreateInstance(con1.FieldType, pms.ADOStrcnn))
        pms.Db.Execute("Insert Into company (name, prodid, yearfrom, yearto, statecode) Values ('Main Branch', 3, #" & Format(Today.AddYears(-1), "MM/dd/yyyy") & "#, #" & Format(Today.AddYears(1), "MM/dd/yyyy") & "#, '09')")
        pms.Db.Execute("Insert Into parameter (godown, godnegative, useexpdate, negativebilling, showcurrencybox, salespersonshow) Values (0, 0, 0, 0, 0, 2)")
        pms.Db.Execute("Insert Into party (pcode, pname, city, statecode, accounttype, debit, credit, status) Values (11, 'Ram Medicals', 'Agra', '09', 1, 0, 0, 'Continue')")
        pms.Db.Execute("Insert Into party (pcode, pname, accounttype, staffperson, status) Values (12, 'Suresh Kumar', 30, 0, 'Continue')")
        pms.Db.Execute("Insert Into taxplan (taxname, percent) Values ('Exempt', 0)")
        pms.Db.Execute("Insert Into product (pno1, pname, pack1, pack2, unit) Values (1, 'Alpha Tab', 10, 1, 1)")
        pms.Db.Execute("Insert Into product (pno1, pname, pack1, pack2, unit) Values (2, 'Beta Syrup', 1, 1, 1)")
        pms.Db.Execute("Insert Into stock (pno1, pno2, batchno, quantity, mrp, salerate, purchaserate) Values (1, 1, 'A1', 10, 12, 10, 8)")
        pms.Db.Execute("Insert Into stock (pno1, pno2, batchno, quantity, mrp, salerate, purchaserate) Values (2, 1, 'B1', 5, 60, 50, 40)")
        pms.Dbopen()
        KbModCommonForAll.GetParameterDataTable("", True)  ' the parameter row is read once and kept
        pmsLockSALEEntry_Reg = 0   ' a fresh company is inside its demo period: sale entry is not locked
    End Sub

    Private Shared Function Rows(sql As String) As List(Of String)
        Dim found As New List(Of String)
        Dim rs = pms.Db.OpenRecordset(sql)
        Do Until rs.EOF
            Dim cells As New List(Of String)
            For i = 0 To rs.Fields.Count - 1
                cells.Add(Convert.ToString(rs.Fields(i).Value))
            Next
            found.Add(String.Join("|", cells))
            rs.MoveNext()
        Loop
        Return found
    End Function

    <Fact>
    Public Sub SaleEntryFromTheMenuSavesThePartySalespersonAndTwoItems()
        OpenCompany()
        Dim main As New Form With {.IsMdiContainer = True}
        main.Show()   ' the sale window makes itself a child of the main window (Form3_Shown), which is on screen
        pms.MDIForm1 = main
        Try
            Using answers As New ModalAnswers(DialogResult.Yes)
                Call New MDIFormNew().mnusaleent.PerformClick()
                Application.DoEvents()
                Dim sale = Application.OpenForms.OfType(Of Form3)().Single()
                Assert.Equal("1", sale.Text5.Text)
                sale.txtPcode.Text = "11" : sale.TextParty.Text = "Ram Medicals" : sale.TextParty.AccessibleDescription = "11"
                sale.txtCommon(5).Text = "09" : sale.Combo9.Text = "Credit"
                ' The salesperson list fills as the box is entered; its entries end with the salesperson's code.
                GetType(Control).GetMethod("OnEnter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(sale.Combo18, {EventArgs.Empty})
                sale.Combo18.SelectedIndex = 1
                For Each item In {({"Alpha Tab", "1", "A1", "3", "10"}), ({"Beta Syrup", "2", "B1", "2", "50"})}
                    sale.TextPrd.Text = item(0) : sale.TextPrd.AccessibleDescription = item(1) : sale.Text13.Text = item(2)
                    sale.Text23.Text = item(3) : sale.Text8.Text = item(4) : sale.Combo10.Text = "Exempt"
                    sale.Command1.PerformClick()
                Next
                Assert.Equal("130.00", sale.Text14.Text)
                answers.Seen.Clear()
                sale.Command2.PerformClick()
                Assert.Contains(answers.Seen, Function(s) s.EndsWith("Accept !!! " & vbCr & "Are You Sure ?"))

                Assert.Equal({"1|11|12|130|2"}, Rows("Select invno, pcode, salespersonno, gross, noitem From sale"))
                Assert.Equal({"1|1|A1|3|10|12", "1|2|B1|2|50|12"}, Rows("Select invno, pno1, batchno, quantity, rate, salespersonno From saledetail Order By pno1"))
                Assert.Equal({"1|A1|7", "2|B1|3"}, Rows("Select pno1, batchno, quantity From stock Order By pno1"))
                sale.Dispose()
            End Using
        Finally
            main.Dispose()
            pms.MDIForm1 = Nothing
        End Try
    End Sub
End Class
