Imports System.Windows.Forms
Imports ELDETRO

' The stock and order screens whose layout was rebuilt (issue 12), each opened as its menu handler opens it, filled
' and accepted through its own button, and read back from the company file:
' Settlement > Stock Breakage/Expiry (mnusetgod_Click → Module3101.BreakageLoad → Form3101, line by Command1,
' Accept = Command2 → BreakageAdd);
' Purchase > Purchase Order with COMPANYORDERFORMSTYLE = 1 (mnupurorderform_Click → Module15.CompanyOrderLoad → Form1001,
' line by Command1, Accept = Command2 → CompanyOrderAdd).
Public Class StockScreenTests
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
    Public Sub BreakageLineTakenFromStockIsSavedAndTheBatchReduced()
        OpenCompany()
        pms.Db.Execute("Insert Into product (pno1, pname, pack1, pack2) Values (1, 'Paracetamol', 1, 10)")
        pms.Db.Execute("Insert Into stock (pno1, batchno, quantity, purchaserate, pno2) Values (1, 'B1', 50, 2, 7)")
        pms.Dbopen(0)
        Dim mainWindow = pms.MDIForm1
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        pms.MDIForm1.Show()
        Using answers As New ModalAnswers(DialogResult.Yes)
            pms.Menu3101 = 201
            Dim objm As New Module3101
            objm.BreakageLoad(Nothing)
            Dim screen = Application.OpenForms.OfType(Of Form3101)().Single()
            Dim number = ProposedNumber(screen.Text5)
            screen.TextPrd.Text = "Paracetamol" : screen.TextPrd.AccessibleDescription = "1"
            screen.Text13.Text = "B1" : screen.Text23.Text = "10" : screen.Text19.Text = "2" : screen.Text8.Text = "2.00"
            Press(screen.Command1)

            Press(screen.Command2)

            Assert.Equal("1", number)
            Assert.Equal({"1|1|20|A"}, Rows("Select invno, noitem, total, INVMODE From breakage"))
            Assert.Equal({"1|1|B1|10|2|2|20|7"}, Rows("Select invno, pno1, batchno, quantity, freequantity, rate, amount, pno2 From breakagedetail"))
            Assert.Equal({"38"}, Rows("Select quantity From stock"))
            Assert.Contains(answers.Seen, Function(seen) seen.Contains("Accept !!!"))
            screen.Close()
        End Using
        pms.MDIForm1.Close()
        pms.MDIForm1 = mainWindow  ' a shown window is gone once closed; later screens must not take it as parent
    End Sub
    <Fact>
    Public Sub PurchaseOrderIsNumberedAndSavedWithItsLine()
        OpenCompany()
        pms.Db.Execute("Insert Into parameter2 (fieldname1, FieldValue1) Values ('COMPANYORDERFORMSTYLE', 1)")
        pms.Db.Execute("Insert Into parameter (godown) Values (False)")
        pms.Db.Execute("Insert Into party (pcode, pname, accounttype) Values (5, 'Shyam Pharma', 1)")
        pms.Db.Execute("Insert Into product (pno1, pname, pack1, pack2) Values (1, 'Paracetamol', 1, 10)")
        pms.Dbopen(0)
        KbModCommonForAll.GetParameterDataTable("", True)  ' the parameter row is read once and kept
        Dim mainWindow = pms.MDIForm1
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        pms.MDIForm1.Show()
        Using answers As New ModalAnswers(DialogResult.Yes)
            Assert.Equal(1, Module15.RkCheckCompanyOrderBatchmenu())
            pms.Menu1001 = 1001
            Dim screen As New Form1001
            screen.MdiParent = pms.MDIForm1
            Module15.CompanyOrderLoad(1, screen)
            Dim number = ProposedNumber(screen.Text1)
            screen.txtParty.Text = "Shyam Pharma" : screen.txtPartyNo.Text = "5"
            screen.Combo3.Text = "PurchaseRate"
            screen.txtPrdName.Text = "Paracetamol" : screen.txtpno.Text = "1"
            screen.Text4.Text = "12" : screen.Text6.Text = "3.50"
            Press(screen.Command1)

            Press(screen.Command2)

            Assert.Equal("1", number)
            Assert.Equal({"1|5"}, Rows("Select sno, pcode From companyorder"))
            Assert.Equal({"1|12|3.5|42"}, Rows("Select pno1, quantity, rate, amount From companyorderdetail"))
            Assert.Contains(answers.Seen, Function(seen) seen.Contains("Accept !!!"))
            screen.Close()
        End Using
        pms.MDIForm1.Close()
        pms.MDIForm1 = mainWindow  ' a shown window is gone once closed; later screens must not take it as parent
    End Sub
End Class
