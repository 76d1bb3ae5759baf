Imports System.Windows.Forms
Imports ELDETRO
Imports DAO = Microsoft.Office.Interop.Access.Dao

' Control events that nothing handled (shared/EVENTS.md, issue 13) on the stock hold / release screens and the
' production entry, fired through the forms that own them.
Public Class DialogEventTests
    Private Shared Sub Fire(target As Control, method As String, args As EventArgs)
        target.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {args.GetType()}, Nothing).Invoke(target, {args})
    End Sub

    ' Settlement > Stock Hold (MDIFormNew.mnusethold_Click → Form3107, HoldLoad): Load prepares the screen
    ' (SA_Prepare_PmsHold_Form), the date picker fills the date box, Esc on a footer button returns to the number and
    ' Close asks and shuts the window.
    <Fact>
    Public Sub StockHoldLoadsTakesThePickedDateAndClosesWhenAsked()
        CompanyFile.Open(CompanyFile.Create())
        pms.Db.Execute("Insert Into company (name, yearfrom, yearto) Values ('Test', #04/01/2026#, #03/31/2027#)")
        pms.Mytable1000 = pms.Db.OpenRecordset("company", DAO.RecordsetTypeEnum.dbOpenTable)
        pms.UseDateInDMY = True
        pms.Menu3107 = 201
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        Using answers As New ModalAnswers(DialogResult.OK)
            Dim form As New Form3107
            Module3107.HoldLoad(form)
            Assert.Equal("##/##/####", form.Text21.Mask)
            Assert.Equal(Format(Today, "dd/MM/yyyy"), form.Text6.Text)

            form.DTPicker1.Value = #5/10/2026#
            Fire(form.DTPicker1, "OnCloseUp", EventArgs.Empty)
            Assert.Equal("10/05/2026", form.Text6.Text)

            form.Command4.Focus()
            Fire(form.Command4, "OnKeyPress", New KeyPressEventArgs(ChrW(27)))
            Assert.True(form.Text5.Focused)

            form.Text5.Text = "1"
            form.Command3.PerformClick()
            Assert.Contains(answers.Seen, Function(s) s.Contains("Close !!!"))
            Assert.True(form.IsDisposed)
            pms.MDIForm1.Close()
        End Using
    End Sub

    ' Settlement > Stock Release (MDIFormNew → Form3109, ReleaseLoad): Delete (Command5) removes the shown release,
    ' and Close (Command3) asks and shuts the window.
    <Fact>
    Public Sub StockReleaseDeleteRemovesTheVoucherAndCloseShutsTheWindow()
        CompanyFile.Open(CompanyFile.Create())
        pms.Db.Execute("Insert Into release (invno, total) Values (7, 0)")
        pms.UseDateInDMY = True
        pms.Menu3109 = 201
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim form As New Form3109
            Module3109.ReleaseLoad(form)
            form.Text5.Text = "7"
            form.Command5.PerformClick()
            Assert.Contains(answers.Seen, Function(s) s.Contains("Delete !!!"))
            Assert.True(pms.Db.OpenRecordset("Select invno From release Where invno = 7").EOF)
        End Using
        Using answers As New ModalAnswers(DialogResult.OK)
            Dim form = Application.OpenForms.OfType(Of Form3109).First()
            form.Command3.PerformClick()
            Assert.True(form.IsDisposed)
            pms.MDIForm1.Close()
        End Using
    End Sub

    ' Production > Production Entry (Sk_frmProcess): Accept & Print (Command2) runs Accept, which first asks for the
    ' protocol; Esc on the hidden footer buttons goes back to the protocol box.
    <Fact>
    Public Sub ProductionAcceptPrintRunsAcceptAndEscReturnsToTheProtocol()
        Dim mfg = CompanyFile.Create("st_pmsM")
        Module10.PmsConMfg = pms.JK_BuildAccdbConnectionString(mfg, "", "")
        Using answers As New ModalAnswers(DialogResult.OK)
            Dim form As New Sk_frmProcess
            form.Show()
            form.Command2.PerformClick()
            Assert.Contains(answers.Seen, Function(s) s.Contains("Please Select Protocol"))

            form.Command2.Focus()
            Fire(form.Command5, "OnKeyDown", New KeyEventArgs(Keys.Escape))
            Assert.True(form.Text41.Focused)
            form.Dispose()
        End Using
    End Sub
End Class
