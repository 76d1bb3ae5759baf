Imports System.Reflection
Imports System.Windows.Forms
Imports ELDETRO

' Start: company list → Login (frmLogin OK → LOGINModule.pmsAcceptLogin → K_Mod_OPT_GROUP_FUNCTION.K_Login_Accept)
' → the main window (New MDIFormNew named "MDIForm1"): MDIForm1_Load (pms.Dbopen, menu rights, dashboard) and the
' start-up chain posted from it (licence check, start-up checks, the deferred work).
Public Class StartTests
    ' A company of the work area (the folder of the program, where its templates are), opened the way the company
    ' list opens it, with the administrator the first-run setup makes.
    Private Shared Function NewCompany(ByRef dataFile As String) As String
        WArea = Path.GetDirectoryName(GetType(frmLogin).Assembly.Location)
        MasterFile = "pms"
        ' The work area as the build lays it out: the company list and the templates the company open makes its side
        ' files from.
        If Not File.Exists(Path.Combine(WArea, "pms.accdb")) Then File.Move(CompanyFile.Create("st_pmsw", "pms"), Path.Combine(WArea, "pms.accdb"))
        For Each template In {"st_pmswt", "st_pmsur", "st_pmstax", "st_pmsM", "st_pmstmp"}
            If Not File.Exists(Path.Combine(WArea, template & ".accdb")) Then File.Move(CompanyFile.Create(template), Path.Combine(WArea, template & ".accdb"))
        Next
        dataFile = "pms" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim company = Path.Combine(WArea, dataFile & ".accdb")
        File.Move(CompanyFile.Create(), company)
        Dim cnn As New ADODB.Connection
        cnn.Open(Sk_ModCompanyInfo.Sk_GetConStr(company))
        cnn.Execute("Insert Into company (name, companyinfo, yearfrom, yearto) Values ('Main Branch', 'Acme Pharma', #01/04/" & Today.AddMonths(-3).Year & "#, #31/03/" & Today.AddMonths(-3).Year + 1 & "#)")
        cnn.Close()
        Using frm As New Sk_FrmOrganisationInfo
            frm.Command4.Text = "&Accept"
            frm.ApplyFirstRunSetup(New FirstRunSetupData With {.CompanyName = "Acme Pharma", .BranchName = "Main Branch", .AdminUserName = "Administrator", .AdminPassword = "secret7"})
            frm.Show()
            Application.DoEvents()
            Dim setupError As String = ""
            Assert.True(frm.TryCreateInitialAdministrator(company, setupError), setupError)
        End Using
        Assert.True(ModBeforeStart.pmsOpenCompany(dataFile))
        Return company
    End Function

    Private Shared Sub RemoveCompany(dataFile As String)
        For Each made In Directory.GetFiles(WArea, "*" & dataFile.Substring(3) & "*")
            Try
                File.Delete(made)
            Catch
            End Try
        Next
    End Sub

    <Fact>
    Public Sub LoginOpensTheMainWindowWithItsMenusAndDashboard()
        Dim dataFile As String = ""
        NewCompany(dataFile)
        Dim main As MDIFormNew = Nothing
        Try
            Using answers As New ModalAnswers(DialogResult.OK)
                Dim login = Global.ELDETRO.My.MyProject.Forms.frmLogin
                login.Show()
                login.UsernameTextBox.Text = "Administrator"
                login.PasswordTextBox.Text = "secret7"
                login.OK.PerformClick()

                main = TryCast(pms.MDIForm1, MDIFormNew)
                Assert.NotNull(main)
                ' The start-up chain runs step by step from the message loop.
                Dim deferredStep = GetType(MDIFormNew).GetField("startupDeferredStep", BindingFlags.NonPublic Or BindingFlags.Instance)
                Dim until = Now.AddSeconds(60)
                Do While CInt(deferredStep.GetValue(main)) <= 3 AndAlso Now < until
                    Application.DoEvents()
                    Threading.Thread.Sleep(10)
                Loop
                Assert.True(CInt(deferredStep.GetValue(main)) > 3, "start-up work unfinished; seen: " & String.Join(" | ", answers.Seen))

                Assert.Equal("MDIForm1", main.Name)
                Assert.True(main.Visible And main.IsMdiContainer)
                Assert.Equal("Administrator", pms.LoginOperator)
                Assert.False(login.Visible)
                Dim top = main.MainMenu1.Items.Cast(Of ToolStripItem)().Where(Function(i) i.Visible).Select(Function(i) UCase(i.Text.Replace("&", ""))).ToList()
                Assert.Contains("SALE", top)
                Assert.Contains("PURCHASE", top)
                Assert.Contains("UTILITY", top)
                Assert.True(main.mnusale.Enabled And main.mnupur.Enabled)
                ' The dashboard fills the main window.
                Assert.NotEmpty(main.MdiChildren)

                ' The login registered this instance (appActivities in the company's VAT file); the main window's
                ' tmrApplicationControl keeps its row fresh.
                Dim vat As New ADODB.Connection
                vat.Open(pms.ADOStrcnn3)
                Dim pid = Process.GetCurrentProcess().Id
                Dim row = vat.Execute("Select LoginName From appActivities Where exeprocid = " & pid)
                Assert.Equal("Administrator", row.Fields(0).Value)
                vat.Execute("Update appActivities Set RefreshDateTime = #01/01/2020# Where exeprocid = " & pid)
                GetType(Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main.tmrApplicationControl, {EventArgs.Empty})
                Assert.Equal(Today, CDate(vat.Execute("Select RefreshDateTime From appActivities Where exeprocid = " & pid).Fields(0).Value).Date)
                vat.Close()

                ' Utility > User Account > Switch To Other User closes the main window and shows the login again.
                main.mnuutlchangeuser.PerformClick()
                Application.DoEvents()
                Assert.False(main.Visible)
                Assert.True(Global.ELDETRO.My.MyProject.Forms.frmLogin.Visible)
            End Using
        Finally
            ' Closed any other way the main window ends the program (its exit routine).
            If main IsNot Nothing AndAlso main.Visible Then main.mnuutlchangeuser.PerformClick()
            Global.ELDETRO.My.MyProject.Forms.frmLogin.Dispose()
            pms.G_Con.Close()
            pms.Db.Close()
            RemoveCompany(dataFile)
        End Try
    End Sub

    ' Menu items, hot key and timer of the main window that nothing used to attach (issue 13): each item opens its
    ' screen inside the main window.
    <Fact>
    Public Sub MenuItemsAndTheTerritoryKeyOpenTheirScreensInTheMainWindow()
        CompanyFile.Open(CompanyFile.Create())
        pms.G_Con.Execute("Insert Into company (name) Values ('Main Branch')")
        Dim main As New MDIFormNew With {.Name = "MDIForm1"}
        pms.MDIForm1 = main
        Try
            Using answers As New ModalAnswers(DialogResult.OK)
                main.mnuutmultiprint.PerformClick()                    ' Utility > Multi Utility Facility (Ctrl+Q)
                main.RegularCustomerToolStripMenuItem.PerformClick()   ' Master Creation > Account > Regular Customer
                main.SupplierReportToolStripMenuItem.PerformClick()    ' Reports > Retailer Reports
                GetType(MDIFormNew).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, {New KeyEventArgs(Keys.F7)})
                Application.DoEvents()
                Dim opened = main.MdiChildren.Select(Function(f) f.GetType().Name).ToList()
                Assert.Contains("PrintSelectSeries", opened)
                Assert.Contains("Sk_FrmRegularCust", opened)
                Assert.Contains("pmsdisplayRNew", opened)
                ' F7 reaches Reports > Territory / Management Reports: its handler joins the report form to the main window.
                Assert.Contains("Form111New", opened)

                ' Login enables Timer8; its one tick turns it off again.
                main.Timer8.Enabled = True
                Dim until = Now.AddSeconds(10)
                Do While main.Timer8.Enabled AndAlso Now < until
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                Loop
                Assert.False(main.Timer8.Enabled)
            End Using
        Finally
            ' Closed any other way the main window ends the program (its exit routine).
            main.mnuutlchangeuser.PerformClick()
            Global.ELDETRO.My.MyProject.Forms.frmLogin.Dispose()
        End Try
    End Sub
End Class
