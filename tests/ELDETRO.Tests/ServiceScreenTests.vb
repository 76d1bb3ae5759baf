Imports System.Reflection
Imports System.Windows.Forms
Imports ELDETRO

' A fresh company's default accounts and groups, and service screens (shared/JOBS.md §2 E, H, I):
'   Start-up (MDIForm load → PmsStartupCheck: party codes 1 to 10 are the default accounts)
'   Master > Account > Account Master (mnupartyent_Click → PartyLoad(Form16)): the group typed and picked with Enter
'     from the template's groupaccount rows, Command1 → RK_PartyAdd
'   Utility > Other Utility > Custom Forms & Reports > Custom Report (mnuutlcustomreport_Click → KfrmCustomReport,
'     Command1 → K_EditAdd_CustomReport)
'   Utility > Other Utility > Management Utilities > SRO search (frmInvoiceSerachLinked, cmdSearch)
Public Class ServiceScreenTests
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

    ' The key as the user presses it in a box: the control's own KeyPress event, which its handlers answer.
    Private Shared Sub Press(box As Control, key As Char)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {New KeyPressEventArgs(key)})
    End Sub

    <Fact>
    Public Sub FreshCompanyHasItsDefaultAccountsAtStartUp()
        OpenCompany()
        Using answers As New ModalAnswers(DialogResult.OK)
            PmsUtl.PmsStartupCheck()
            Assert.DoesNotContain(answers.Seen, Function(s) s.Contains("Default A/cs Not Present"))

            pms.G_Con.Execute("Delete From party Where pcode = 10")
            PmsUtl.PmsStartupCheck()
            Assert.Contains(answers.Seen, Function(s) s.Contains("Default A/cs Not Present"))
        End Using
    End Sub

    <Fact>
    Public Sub AccountMasterSavesAnAccountUnderADefaultGroup()
        OpenCompany()
        pms.UseMultiWindow = True
        pms.Menu16 = 701
        Dim frm As New Form16
        Try
            Using answers As New ModalAnswers(DialogResult.Yes)
                PartyLoad(frm)
                Assert.Equal("11", frm.Text1.Text)
                frm.Text2.Text = "Sharma Traders"
                frm.Combo2.Text = "SUNDRY DEBTORS"
                Press(frm.Combo2, ChrW(13))
                Assert.Equal("1", frm.TxtgroupNo.Text)
                frm.Text5.Text = "Agra"
                frm.Command1.PerformClick()
                Assert.Contains(answers.Seen, Function(s) s.Contains("Accept !!!"))
            End Using

            Assert.Equal("Sharma Traders|1|Agra", Row("Select pname, accounttype, city From party Where pcode = 11"))
            Assert.Equal("SUNDRY DEBTORS", Row("Select groupname From party Inner Join groupaccount On party.accounttype = groupaccount.groupaccno Where pcode = 11"))
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub CustomReportIsSavedUnderItsNumberAndListed()
        OpenCompany()
        Dim frm = Global.ELDETRO.My.MyProject.Forms.KfrmCustomReport
        Try
            Using answers As New ModalAnswers(DialogResult.OK)
                frm.Show()
                Assert.Equal("1", frm.Text1.Text)
                frm.Text3.Text = "Party QC Sheet"
                frm.Text4.Text = "qcsheet.rpt"
                frm.Command1.PerformClick()
                Assert.Empty(answers.Seen)
            End Using

            Assert.Equal("1|Party QC Sheet|qcsheet.rpt", Row("Select SNo, ReportName, PrintFileName From customreport"))
            Assert.Equal("2", frm.Text1.Text)
            Assert.Equal("1|Party QC Sheet", frm.MSHFlexGrid1.TextMatrix(1, 0) & "|" & frm.MSHFlexGrid1.TextMatrix(1, 1))
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub OrderSearchShowsTheInvoicesMadeAgainstTheOrder()
        OpenCompany()
        pms.Db.Execute("Insert Into party (pcode, pname) Values (11, 'Ram Medicals')")
        pms.Db.Execute("Insert Into orderin (sno, [date], pcode, refno, total) Values ('7', #01/05/2026#, 11, 'SRO-44', 900)")
        pms.Db.Execute("Insert Into orderin (sno, [date], pcode, refno, total) Values ('8', #01/06/2026#, 11, 'SRO-45', 100)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, amount, orderno) Values ('101', #01/07/2026#, 11, 500, '7')")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, amount, orderno) Values ('102', #01/08/2026#, 11, 400, '7')")
        Dim frm = Global.ELDETRO.My.MyProject.Forms.frmInvoiceSerachLinked
        Try
            frm.Show()
            frm.txtSearch.Text = "SRO-44"
            frm.cmdSearch.PerformClick()
            Dim lines As New List(Of String)
            For Each r As DataGridViewRow In frm.dgResult.Rows
                If Not r.IsNewRow Then lines.Add(r.Cells("Order No").Value & "|" & r.Cells("Party").Value & "|" & r.Cells("Invoice No").Value)
            Next
            lines.Sort()
            Assert.Equal({"7|Ram Medicals|101", "7|Ram Medicals|102"}, lines)
        Finally
            frm.Close()
        End Try
    End Sub
End Class
