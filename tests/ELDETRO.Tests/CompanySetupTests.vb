Imports System.Windows.Forms
Imports ELDETRO
Imports DAO = Microsoft.Office.Interop.Access.Dao

' Utility > Company setup (Sk_AcceptOrganisationInfo): the company is the work folder's master file copied to
' <MasterFile><N>.accdb (Sk_CreateCompany) and gets its first administrator; then Login (K_Login_Accept).
Public Class CompanySetupTests
    ' The setup screen runs only where the databases sit beside the program (JK_CanRunServerDatabaseMaintenance).
    Private Shared Function NewWorkArea() As String
        WArea = Path.GetDirectoryName(GetType(frmLogin).Assembly.Location)
        MasterFile = "pmsT" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim master = Path.Combine(WArea, MasterFile & ".accdb")
        File.Move(CompanyFile.Create("st_pmsw", "pms"), master)
        Return master
    End Function

    <Fact>
    Public Sub ANewCompanyIsACopyOfTheMasterFileWithOnlyItsOwnCompanyRow()
        Dim master = NewWorkArea()
        Dim made = Path.Combine(WArea, MasterFile & "7.accdb")
        Try
            Dim cnn As New ADODB.Connection
            cnn.Open(Sk_ModCompanyInfo.Sk_GetConStr(master))
            cnn.Execute("Insert Into Company (name) Values ('TEMPLATE ROW')")
            With Global.ELDETRO.My.MyProject.Forms.Sk_FrmOrganisationInfo
                .Text20.Text = "Acme Pharma"
                .Text2.Text = "Main Branch"
                .Text6.Text = "Agra"
            End With

            Assert.Equal("\" & MasterFile & "7", Sk_ModCompanyInfo.Sk_CreateCompany(7, cnn))

            cnn.Close()
            Dim db As DAO.Database = New DAO.DBEngine().Workspaces(0).OpenDatabase(made, False, False, "")
            Dim rs = db.OpenRecordset("Select name, companyinfo, city From Company")
            rs.MoveLast()
            Assert.Equal(1, rs.RecordCount)
            Assert.Equal("Main Branch|Acme Pharma|Agra", rs.Fields(0).Value & "|" & rs.Fields(1).Value & "|" & rs.Fields(2).Value)
            db.Close()
        Finally
            File.Delete(master)
            File.Delete(made)
        End Try
    End Sub

    <Fact>
    Public Sub TheFirstAdministratorIsStoredAndAWrongPasswordOrUserIsRefused()
        Dim master = NewWorkArea()
        Dim company = CompanyFile.Create()
        Try
            Using frm As New Sk_FrmOrganisationInfo
                frm.Command4.Text = "&Accept"
                frm.ApplyFirstRunSetup(New FirstRunSetupData With {.CompanyName = "Acme Pharma", .BranchName = "Main Branch", .AdminUserName = "Owner", .AdminPassword = "secret7"})
                frm.Show()
                Application.DoEvents()
                Dim setupError As String = ""
                Assert.True(frm.TryCreateInitialAdministrator(company, setupError), setupError)
            End Using
            CompanyFile.Open(company)
            Dim admin = pms.Db.OpenRecordset("Select password, [group] From operator Where username = 'Owner'")
            Assert.Equal("secret7|1", admin.Fields(0).Value & "|" & admin.Fields(1).Value)

            Assert.Equal("PWD", K_Mod_OPT_GROUP_FUNCTION.K_Login_Accept(Nothing, Nothing, "Owner", "Secret7"))
            Assert.Equal("INVALID", K_Mod_OPT_GROUP_FUNCTION.K_Login_Accept(Nothing, Nothing, "Nobody", "secret7"))
        Finally
            File.Delete(master)
        End Try
    End Sub
End Class
