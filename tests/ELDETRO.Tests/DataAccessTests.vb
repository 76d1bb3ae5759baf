Imports System.Reflection
Imports System.Windows.Forms
Imports ELDETRO

' The Access engine stand-in under the program's own data code, one API each:
' ADODB - Master > Product Group (SK_frmGroupmaster as mnugrp_Click opens it: SK_NewMultiIntSNo, SK_DplRecord, SK_AcceptGroupno,
'         SK_GetPrevGroupno); DAO table recordsets with Index + Seek - the party's monthly gross limit checked on a
'         sale (Sk_Mod_Req_Globalfunction.asPartyMonthlyGrossCheck on pms.Dbopen's Mytable3); OleDbDataAdapter Fill -
'         Utility > Data Maintenance Manager > Data Maintenance, its date correction (PmsUtl2.CorrectWrongEnteredDate,
'         #date# literals).
Public Class DataAccessTests
    Private Shared Function Rows(sql As String) As List(Of String)
        Dim rs = pms.Db.OpenRecordset(sql)
        Dim r As New List(Of String)
        Do Until rs.EOF
            r.Add(String.Join("|", Enumerable.Range(0, rs.Fields.Count).Select(Function(i) rs.Fields(i).Value & "")))
            rs.MoveNext()
        Loop
        rs.Close()
        Return r
    End Function

    <Fact>
    Public Sub ProductGroupIsSavedThroughAdoAndReadBackWithItsJetCharactersAsTyped()
        CompanyFile.Open(CompanyFile.Create())
        ' The screen shows itself in pms.MDIForm1, as mnugrp_Click opens it (the real main window, shown, would
        ' run the whole start; a child of the unshown one never loads).
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        Dim frm As New SK_frmGroupmaster
        frm.Show()
        Try
            Assert.Equal("1", frm.Text1.Text)
            ' '&', '#…#' and '*' inside the program's string-built SQL literals stay text.
            frm.Text2.Text = "TOM & JERRY #4/5/26# *A*"
            frm.Check3.Checked = True
            frm.Command2.PerformClick()
            Assert.Equal("2", frm.Text1.Text)

            Using answers As New ModalAnswers()
                frm.Text2.Text = "tom & jerry #4/5/26# *a*"
                frm.Command2.PerformClick()
                Assert.Contains(answers.Seen, Function(s) s.Contains("Duplicate Group Name Not Allowed"))
            End Using
            Assert.Equal({"1|TOM & JERRY #4/5/26# *A*|-1"}, Rows("Select gno, groupname, allownegativestock From [group]"))

            frm.Text1.Text = "1"
            Assert.Equal("TOM & JERRY #4/5/26# *A*|&Modify|True", frm.Text2.Text & "|" & frm.Command2.Text & "|" & frm.Check3.Checked)
        Finally
            frm.Close()
            pms.MDIForm1.Dispose()
            pms.MDIForm1 = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub MonthlyGrossLimitSeeksThePartyAndSumsOnlyItsOtherBillsOfTheMonth()
        Dim file = CompanyFile.Create()
        CompanyFile.Open(file)
        fileName = file.Substring(0, file.Length - ".accdb".Length)
        Using New ModalAnswers()
            pms.Dbopen(1)
        End Using
        pms.G_Con.Execute("Insert Into party (pcode, pname, monthlygross) Values (11, 'Ram Traders', 50000)")
        pms.G_Con.Execute("Insert Into party (pcode, pname, monthlygross) Values (12, 'Shyam Stores', 0)")
        pms.G_Con.Execute("Insert Into sale (invno, invdate, pcode, gross) Values ('1', #05/04/2026#, 11, 20000)")
        pms.G_Con.Execute("Insert Into sale (invno, invdate, pcode, gross) Values ('2', #05/31/2026#, 11, 25000)")
        pms.G_Con.Execute("Insert Into sale (invno, invdate, pcode, gross) Values ('3', #04/30/2026#, 11, 30000)")
        pms.G_Con.Execute("Insert Into sale (invno, invdate, pcode, gross) Values ('4', #05/10/2026#, 12, 90000)")
        pms.G_Con.Execute("Insert Into sale (invno, invdate, pcode, gross) Values ('7', #05/10/2026#, 11, 9000)")

        Using answers As New ModalAnswers()
            ' Bill 7 is being saved again: its old gross does not count, the new 6000 does (45000 + 6000 > 50000).
            Assert.False(Sk_Mod_Req_Globalfunction.asPartyMonthlyGrossCheck(11, "7", #5/20/2026#, "", 6000, "sale", 1))
            Dim shown = Assert.Single(answers.Seen)
            Assert.Contains("Party: Ram Traders", shown)
            Assert.Contains("45000.00", shown)
            Assert.Contains("1000.00", shown)
            Assert.True(Sk_Mod_Req_Globalfunction.asPartyMonthlyGrossCheck(11, "7", #5/20/2026#, "", 5000, "sale", 1))
            Assert.True(Sk_Mod_Req_Globalfunction.asPartyMonthlyGrossCheck(12, "8", #5/20/2026#, "", 5000, "sale", 1))
            Assert.Single(answers.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub DataMaintenanceMovesOnlyEntriesDatedOutsideTheCompanyYear()
        CompanyFile.Open(CompanyFile.Create())
        ' DataMaintenance_Multiutility makes the shared OleDb connection before the date correction.
        pms.G_OleCon = Activator.CreateInstance(GetType(pms).GetField("G_OleCon").FieldType)
        pms.G_Con.Execute("Insert Into company (name, yearfrom, yearto) Values ('Main Branch', #04/01/2025#, #03/31/2026#)")
        pms.G_Con.Execute("Insert Into [money] (mno, mdate, mopdate) Values ('M1', #12/15/2024#, #12/15/2024#)")
        pms.G_Con.Execute("Insert Into [money] (mno, mdate, mopdate) Values ('M2', #06/10/2025#, #06/10/2025#)")
        pms.G_Con.Execute("Insert Into [money] (mno, mdate, mopdate) Values ('M3', #03/31/2026#, #03/31/2026#)")
        pms.G_Con.Execute("Insert Into transferout (invno, duedate) Values ('T1', #01/02/2030#)")

        GetType(PmsUtl2).GetMethod("CorrectWrongEnteredDate", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(New PmsUtl2, Nothing)

        Assert.Equal({"M1|01/04/2025", "M2|10/06/2025", "M3|31/03/2026"}, Rows("Select mno, Format(mopdate, 'dd/mm/yyyy') From [money] Order By mno"))
        Assert.Equal({"T1|01/04/2025"}, Rows("Select invno, Format(duedate, 'dd/mm/yyyy') From transferout"))
    End Sub
End Class
