Imports System.Windows.Forms
Imports ELDETRO

' Buttons and fields of entry screens that nothing attached (issue 13, shared/EVENTS.md):
' Utility > Reports Analysis > Commitment (mnuutlrptanacommittment_Click → CommittLoad(Form331), Add = Command3, Accept =
' Command1 → CommittAdd); Utility > Commission Entry (mnuutlcommissionent_Click → SK_FrmPrdComission, Load →
' Sk_PrepareCommissionform, Accept = Command2 → Sk_AcceptcommissionSno); Account > Journal (mnuaccjouent_Click →
' JournalLoad → Form888), Enter on the adjusted-invoice box Combo2.
Public Class EntryFormEventTests
    Private Shared Sub OpenCompany()
        CompanyFile.Open(CompanyFile.Create())
        pms.Db.Execute("Insert Into company (name, yearfrom, yearto, prodid) Values ('Test Traders', #" & Today.AddMonths(-6).ToString("MM/dd/yyyy") & "#, #" & Today.AddMonths(6).ToString("MM/dd/yyyy") & "#, 1)")
        pms.Db.Execute("Delete From party Where pcode = 5")   ' the template's default account gives way
        pms.Db.Execute("Insert Into party (pcode, pname, accounttype, debit, credit) Values (5, 'Ram Medicals', 1, 0, 0)")
        pms.Db.Execute("Insert Into product (pno, pname) Values (7, 'Paracetamol 500')")
        pms.Dbopen(0)
    End Sub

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
    Public Sub CommitmentIsSavedThroughItsAcceptButton()
        OpenCompany()
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim screen As New Form331()
            pms.Menu331 = 101
            CommittLoad(screen)
            Assert.Equal("1", screen.Text1.Text)
            screen.Text7.Text = "1"
            screen.Text8.Text = "250"
            screen.MSHFlexGrid1.Rows = 1
            screen.MSHFlexGrid1.Cols = 8
            For Each cell In {"Distribution", "12", Format(Today, "dd/MM/yyyy"), "400", "100", "300", "250", Format(Today, "dd/MM/yyyy")}.Select(Function(t, i) New With {t, i})
                screen.MSHFlexGrid1.set_TextMatrix(0, cell.i, cell.t)
            Next
            Press(screen.Command1)
            screen.Close()
        End Using
        Assert.Equal({"1|1|250"}, Rows("Select commttno, noofitem, amount From commtt"))
        Assert.Equal({"1|12|250"}, Rows("Select commttno, invno, commttamt From commttdetail"))
    End Sub

    ' Commitment: Add (Command3) puts the invoice line typed above into the grid and counts and totals it; Accept
    ' saves the commitment with that line.
    <Fact>
    Public Sub CommitmentLineAddedWithAddIsSaved()
        OpenCompany()
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim screen As New Form331()
            pms.Menu331 = 101
            CommittLoad(screen)
            screen.Text11.Text = "Distribution"
            screen.Text12.Text = "12"
            screen.Text102.Text = Format(Today, "dd/MM/yyyy")
            screen.Text3.Text = "400"
            screen.Text4.Text = "100"
            screen.Text5.Text = "300"
            screen.Text6.Text = "250"
            screen.Text103.Text = Format(Today, "dd/MM/yyyy")
            Press(screen.Command3)
            Assert.Equal("Distribution|12|400|250", String.Join("|", {0, 1, 3, 6}.Select(Function(c) screen.MSHFlexGrid1.get_TextMatrix(0, c))))
            Assert.Equal("1|250.00|", screen.Text7.Text & "|" & screen.Text8.Text & "|" & screen.Text12.Text)
            Press(screen.Command1)
            screen.Close()
        End Using
        Assert.Equal({"1|1|250"}, Rows("Select commttno, noofitem, amount From commtt"))
        Assert.Equal({"1|12|400|250"}, Rows("Select commttno, invno, invamt, commttamt From commttdetail"))
    End Sub

    <Fact>
    Public Sub CommissionIsSavedThroughItsAcceptButton()
        OpenCompany()
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim screen = Global.ELDETRO.My.MyProject.Forms.SK_FrmPrdComission
            screen.Show()
            Application.DoEvents()
            Dim number = screen.Text1.Text
            Assert.NotEqual("", number)
            screen.Text11.Text = "Ram Medicals"
            screen.Text5.Text = "5"
            screen.MSHFlexGrid1.Rows = 2
            screen.MSHFlexGrid1.Cols = 16
            screen.MSHFlexGrid1.set_TextMatrix(1, 5, "2.5")
            screen.MSHFlexGrid1.set_TextMatrix(1, 8, "7")
            Press(screen.Command2)
            screen.Close()
            Assert.Equal({number & "|5|1"}, Rows("Select Sno, Pcode, Noofitems From commission"))
        End Using
        Assert.Equal({"7|2.5"}, Rows("Select pno1, Commissionper From commissiondetail"))
    End Sub

    ' Commission Entry's footer: Delete (Command1), answered Yes, removes the scheme read back into the screen;
    ' Close (Command3) shuts it.
    <Fact>
    Public Sub CommissionDeleteRemovesTheSchemeAndCloseShutsTheScreen()
        OpenCompany()
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim screen = Global.ELDETRO.My.MyProject.Forms.SK_FrmPrdComission
            screen.Show()
            Application.DoEvents()
            Dim number = screen.Text1.Text
            screen.Text11.Text = "Ram Medicals"
            screen.Text5.Text = "5"
            screen.MSHFlexGrid1.Rows = 2
            screen.MSHFlexGrid1.Cols = 16
            screen.MSHFlexGrid1.set_TextMatrix(1, 5, "2.5")
            screen.MSHFlexGrid1.set_TextMatrix(1, 8, "7")
            Press(screen.Command2)
            Assert.Single(Rows("Select Sno From commission"))
            screen.Text1.Text = number                              ' the saved scheme is read back for Modify
            Assert.Equal("&Modify", screen.Command2.Text)
            Press(screen.Command1)
            Assert.Contains(answers.Seen, Function(s) s.Contains("Delete !!!"))
            Assert.Empty(Rows("Select Sno From commission"))
            Assert.Empty(Rows("Select Sno From commissiondetail"))
            Press(screen.Command3)
            Assert.False(screen.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub EnterOnTheJournalsInvoiceBoxMovesToTheNextField()
        CompanyFile.Open(CompanyFile.Create())
        pms.ADOStrcnn3 = pms.JK_BuildAccdbConnectionString(CompanyFile.Create("st_pmswt"), "", "")
        pms.Db.Execute("Insert Into company (name, yearfrom, yearto, prodid) Values ('Test Traders', #" & Today.AddMonths(-6).ToString("MM/dd/yyyy") & "#, #" & Today.AddMonths(6).ToString("MM/dd/yyyy") & "#, 1)")
        pms.Dbopen(0)
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        Using answers As New ModalAnswers(DialogResult.Yes)
            pms.Menu888 = 8011
            P_ModJournal.JournalLoad(0, Nothing, "", Nothing)
            Dim screen = Application.OpenForms.OfType(Of Form888)().Single()
            ' The number worker writes Text1 on its own; it is let finish before the form closes.
            Dim waited = Stopwatch.StartNew()
            Do While screen.Text1.Text = "" AndAlso waited.ElapsedMilliseconds < 20000
                Application.DoEvents()
            Loop
            screen.Combo2.Focus()
            Application.DoEvents()
            Assert.True(screen.Combo2.Focused)
            Dim enter As New KeyPressEventArgs(ChrW(13))
            GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(screen.Combo2, {enter})
            Application.DoEvents()
            Assert.True(enter.Handled)
            Assert.False(screen.Combo2.Focused)
            screen.Close()
        End Using
        pms.MDIForm1.Close()
    End Sub
End Class
