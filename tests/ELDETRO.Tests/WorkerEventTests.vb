Imports System.Windows.Forms
Imports ELDETRO

' Timers and menu items that nothing joined (issue 13), fired through the windows that own them:
'   Utility > Show PMS Old Design (MDIFormNew.mnuutlShowOldDesign_Click → MDIFormOld): its Master > Ref. By (the
'     second of the two items), Master > Print > Pur Print Label, and Utility > Settings > XML Export (a job the new
'     menu lacks, shared/JOBS.md §5)
'   Utility > Data Backup & Restore > PMS Cloud Drive (MDIFormNew.mnupmsclouddrive_Click → JK_FrmCloudBackupAndRestore):
'     its Load and its retry timer (Timer1)
'   Old design Utility > Other > Voucher Clear Date (MDIFormOld.mnuutlcleardate_Click → kfrmclear; the new menu's
'     Account > Banking > Voucher Clear Date opens the same form): Enter on the To date lists the bank's uncleared
'     cheque vouchers, Accept stamps the dated rows' cleardate
'   Home dashboard > Service & Support (ManagedHomeDashboard → pmsFrmServiceAndSupportMain): its Load draws the sales
'     chart (the chart stand-in, stubs/DataVisualization), the chart-type labels redraw it and keep the style
Public Class WorkerEventTests
    Private Shared Sub OpenCompany()
        Dim file = CompanyFile.Create()
        CompanyFile.Open(file)
        ' The old design's Load reopens the company file by this name (pms.Dbopen); without it pms.Db is left Nothing.
        pms.fileName = file.Substring(0, file.Length - ".accdb".Length)
        pms.Db.Execute("Insert Into company (name, yearfrom, yearto) Values ('Test Traders', #04/01/2026#, #03/31/2027#)")
        pms.Dbopen(0)
        pms.LoginOperator = "Administrator"
        pms.cdt1 = #4/1/2026#
        pms.cdt2 = #4/30/2026#
    End Sub

    ' Opens the old design the way Utility > Show PMS Old Design does (it becomes pms.MDIForm1 and is shown).
    Private Shared Function OpenOldDesign() As MDIFormOld
        Dim main As New MDIFormNew
        pms.MDIForm1 = main
        main.mnuutlShowOldDesign.PerformClick()
        Application.DoEvents()
        Return CType(pms.MDIForm1, MDIFormOld)
    End Function

    ' The old design's Master menu holds Ref. By twice; the second item opens the Ref. By master as the first does.
    ' Pur Print Label asks Old/New barcode style; Management Utilities (an empty item in the old menu) asks nothing.
    <Fact>
    Public Sub OldDesignsRefByAndPurchaseLabelItemsReachTheirScreens()
        OpenCompany()
        Using answers As New ModalAnswers(DialogResult.Cancel)
            Dim old = OpenOldDesign()
            Assert.True(old.Visible)
            old.RefByToolStripMenuItem.PerformClick()
            Dim refBy = Global.ELDETRO.My.MyProject.Forms.CK_RefBy_230509
            Assert.Same(old, refBy.MdiParent)
            Assert.True(Val(refBy.Text1.Text) > 0)

            answers.Seen.Clear()
            old.ToolStripMenuItem1.PerformClick()
            Assert.Empty(answers.Seen)
            old.mnupurprintlabel.PerformClick()
            Assert.Equal({"BarCode: AS_FrmPopUp"}, answers.Seen.ToArray())
            old.Hide()
        End Using
    End Sub

    ' One of the old design's own jobs: Utility > Settings > XML Export opens the Tally export over the report period.
    <Fact>
    Public Sub OldDesignsXmlExportOpensTheTallyExport()
        OpenCompany()
        Using answers As New ModalAnswers(DialogResult.Cancel)
            Dim old = OpenOldDesign()
            old.xmlExport.PerformClick()
            Dim export = Global.ELDETRO.My.MyProject.Forms.pmsFrmTallyXmlExport
            Assert.Same(old, export.MdiParent)
            Assert.Equal("SALE", export.cmbType.Text)
            Assert.Equal(#4/1/2026#, export.dtpFrom.Value.Date)
            old.Hide()
        End Using
    End Sub

    ' The cloud drive window's Load probes the connection: with it, the licence and data file fields are filled;
    ' without it, the no-internet message shows and Timer1 retries every 5 s, its tick probing again.
    <Fact>
    Public Sub CloudDriveWindowLoadsAndItsTimerRetriesTheConnection()
        OpenCompany()
        Dim cloud = Global.ELDETRO.My.MyProject.Forms.JK_FrmCloudBackupAndRestore
        Using answers As New ModalAnswers(DialogResult.OK)
            cloud.Show()
            Dim waited = Stopwatch.StartNew()
            Do While cloud.lbinternetCon.Text.StartsWith("Checking") AndAlso waited.ElapsedMilliseconds < 8000
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
            If common.pmsInternetConnected Then
                Assert.Equal("pms", cloud.lblMasterFileDB.Text)
            Else
                Assert.Equal("Internet unavailable - retry", cloud.lbinternetCon.Text)
                Assert.True(cloud.Timer1.Enabled)
                Assert.Equal(5000, cloud.Timer1.Interval)

                cloud.lbinternetCon.Text = ""
                cloud.Timer1.GetType().GetMethod("OnTick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(cloud.Timer1, {EventArgs.Empty})
                waited.Restart()
                Do While cloud.lbinternetCon.Text = "" AndAlso waited.ElapsedMilliseconds < 8000
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                Loop
                Assert.Equal("Internet unavailable - retry", cloud.lbinternetCon.Text)
                Assert.True(cloud.Timer1.Enabled)
            End If
            cloud.Close()
        End Using
    End Sub

    ' The dashboard opens on the saved style (none: Sales, Daily, Column over the last 7 days) with the totals of the
    ' sales in it; a chart-type label lights up under the mouse and, clicked, redraws the chart as that type and
    ' stores the style in parameter2.
    <Fact>
    Public Sub ServiceDashboardLoadsItsSalesChartAndItsChartTypeLabelsRedrawIt()
        OpenCompany()
        Dim d1 = Format(Today.AddDays(-1), "MM/dd/yyyy"), d2 = Format(Today, "MM/dd/yyyy")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, invoicetype, gross) Values ('1', #" & d1 & "#, 1, 1, 100)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, invoicetype, gross) Values ('2', #" & d2 & "#, 11, 2, 50)")
        Dim board = Global.ELDETRO.My.MyProject.Forms.pmsFrmServiceAndSupportMain
        Using answers As New ModalAnswers(DialogResult.OK)
            board.Show()
            Application.DoEvents()
            Assert.Equal("150|2|100|50", board.lblGross.Text & "|" & board.lblTotalBills.Text & "|" & board.lblCash.Text & "|" & board.lblCredit.Text)
            Assert.Equal(1, board.Chart1.Series.Count)
            Assert.Equal(Windows.Forms.DataVisualization.Charting.SeriesChartType.Column, board.Chart1.Series(0).ChartType)
            Assert.Equal(2, CType(board.Chart1.DataSource, DataTable).Rows.Count)

            GetType(Control).GetMethod("OnMouseEnter", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(board.Label33, {EventArgs.Empty})
            Assert.Equal(Drawing.Color.Linen.ToArgb(), board.Label33.BackColor.ToArgb())
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(board.Label33, {EventArgs.Empty})
            Assert.Equal("Spline", board.lblChartType.Text)
            Assert.Equal(Windows.Forms.DataVisualization.Charting.SeriesChartType.Spline, board.Chart1.Series(0).ChartType)
            Dim style = pms.Db.OpenRecordset("Select FiledValue2 From parameter2 Where fieldname1 = 'DASHBOARDSTYLE'")
            Assert.Equal("Sales;Daily;Spline;BrightPastel", style.Fields(0).Value)
            board.Close()
        End Using
    End Sub

    ' A cheque voucher paid through bank 21 in April is listed for that bank and period; a clear date typed into its row
    ' and Accept save entry 1 (clear, cleardetail) and stamp the voucher's cleardate.
    <Fact>
    Public Sub OldDesignsVoucherClearDateStampsTheChequeVoucher()
        OpenCompany()
        pms.Db.Execute("Insert Into party (pcode, pname, accounttype, status) Values (21, 'STATE BANK', 17, 'Continue')")
        pms.Db.Execute("Insert Into party (pcode, pname, accounttype, status) Values (22, 'RAVI TRADERS', 2, 'Continue')")
        pms.Db.Execute("Insert Into voucher (mno, mdate, mop, mopno, mopdate, mopbank) Values ('7', #04/10/2026#, 'H', '445566', #04/10/2026#, 'SBI')")
        pms.Db.Execute("Insert Into voucherdetail (mno, mdate, acctype, pcode, cramount, dramount) Values ('7', #04/10/2026#, 'Cr', 21, 1500, 0)")
        pms.Db.Execute("Insert Into voucherdetail (mno, mdate, acctype, pcode, cramount, dramount) Values ('7', #04/10/2026#, 'Dr', 22, 0, 1500)")
        Dim old As MDIFormOld
        Using answers As New ModalAnswers(DialogResult.Cancel)
            old = OpenOldDesign()
        End Using
        Using answers As New ModalAnswers(DialogResult.Yes)
            old.mnuutlcleardate.PerformClick()
            Dim frm = Global.ELDETRO.My.MyProject.Forms.kfrmclear
            Assert.Same(old, frm.MdiParent)
            Assert.Equal("1", frm.Text1.Text)
            Assert.Contains("STATE BANK     21", frm.Combo2.Items.Cast(Of Object).Select(Function(i) i.ToString()))
            frm.Combo2.Text = "STATE BANK     21"
            frm.MaskEdBox2.Text = "01/04/2026" : frm.MaskEdBox3.Text = "30/04/2026"
            frm.Combo1.SetItemChecked(1, True)
            frm.GetType().GetMethod("MaskEdBox3_KeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {frm.MaskEdBox3, New KeyPressEventArgs(ChrW(13))})
            Assert.Equal("Voucher|7|445566|1500.00|RAVI TRADERS", String.Join("|", {0, 1, 3, 6, 7}.Select(Function(c) frm.MSHFlexGrid1.TextMatrix(1, c))))
            frm.MSHFlexGrid1.TextMatrix(1, 4) = "15/04/2026"
            frm.Command1.PerformClick()
            Dim voucher = pms.Db.OpenRecordset("Select cleardate From voucher Where mno = '7'")
            Assert.Equal(#4/15/2026#, CDate(voucher.Fields(0).Value))
            Dim entry = pms.Db.OpenRecordset("Select clear.pcode, cleardetail.selection, cleardetail.[no] From clear Inner Join cleardetail On clear.sno = cleardetail.sno Where clear.sno = 1")
            Assert.Equal("21|Voucher|7", entry.Fields(0).Value & "|" & entry.Fields(1).Value & "|" & entry.Fields(2).Value)
            frm.Close()
            old.Hide()
        End Using
    End Sub
End Class
