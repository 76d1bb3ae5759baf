' Handlers for the main MDI window's utility menu. Most open a child form as an MDI child at the
' top-left corner and bring it to front. Others pass pms.G_Con and this window to a
' PmsConversionNet4.Main helper that shows the screen, after copying the full-screen setting onto
' it. The database maintenance handlers follow one order: a permission check, an Old/New prompt,
' stopping the marquee and pmsLt processes, the work itself, then restarting the marquee. After a
' restore, mpCleanInvInternally empties most tables and clears the cached sale invoice numbers.
' Changing company closes every connection and DAO workspace before restarting the application.
Option Strict Off
Option Explicit On

Imports System.Drawing.Text
Imports System.Runtime.Serialization.Formatters.Binary
Imports ADODB
Imports System.Net.Http
Imports pmsCommonNet4
Imports Microsoft.Office
Imports System.Net.Sockets
Imports PmsUserRightsNet4
Imports pmsmdi

Partial Class MDIFormNew
    Inherits System.Windows.Forms.Form

    Public Sub mnuutlchacomp_Click(ByVal eventSender As System.Object,
                                   ByVal eventArgs As System.EventArgs) Handles mnuutlchacomp.Click
        ' Any failing step below is skipped and shutdown continues, so a connection that is
        ' already closed does not stop the restart.
        On Error Resume Next

        ' All eight timers are stopped first, so that no tick runs while the connections below are
        ' being closed.
        Me.TimerSaver.Enabled = False
        Me.Timer1.Enabled = False
        Me.Timer2.Enabled = False
        Me.Timer3.Enabled = False
        Me.Timer4.Enabled = False
        Me.Timer5.Enabled = False
        Me.Timer6.Enabled = False
        Me.Timer7.Enabled = False
        Dim s As String
        ' The alert applies only when the closing field of Mytable1000 is True, and only while
        ' parameter2 has no COMPALERT row.
        If pms.Mytable1000.Fields("closing").Value = True Then
            Dim cr() As DataRow = KbModCommonForAll.GetParameter2DataTable("fieldname1='COMPALERT'", True, 0, False)
            If cr.Length = 0 Then
                Dim msg As String = "IMPORTANT INFORMATION" & vbCrLf & vbCrLf & "Value Changed In Stock && Account Will Be Updated Automatically In Your New Financial Year Branch."
                Dim Ts = New TextStylejk()
                Dim Ts1 = New TextStylejk()
                Ts.Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular)
                Ts.TextAlign = ContentAlignment.MiddleCenter

                Ts1.Font = New System.Drawing.Font("Arial", 12, FontStyle.Bold)
                Ts1.TextAlign = ContentAlignment.MiddleCenter
                Dim response = JK_ModCustomeMsgBox.ShowCustomeMsgBoxJK(msg, "&Ok,&Don't Show Again", "Alert", "Location: Utility > Data Maintenance Manager > Maintenance && Refresh Database > Close Financial Year", "1", JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgInfo, 0, Ts1, Ts, "", False, 3)
                ' A response of 2 is the second button, "Don't Show Again". It stores a COMPALERT
                ' row, so the lookup above then finds one row and the alert is not shown again.
                ' The delete before the insert keeps a single row.
                If response = 2 Then
                    s = "delete from parameter2 where fieldname1='COMPALERT'"
                    pmsCommon.pmsRunQuery((s))
                    s = "INSERT INTO PARAMETER2(FIELDNAME1,FIELDVALUE1)VALUES('COMPALERT',1)"
                    pmsCommon.pmsRunQuery((s))
                End If
            End If
        End If

        Sk_Mod_Req_Globalfunction.isChangeCompanyThroughMenu = True
        KillProcessByNamejk("pmsLt")
        ' A window id above 0 means a utility process is recorded. It is terminated, and the id is
        ' reset to 0 so that a later call does not terminate it again.
        If asMdlXML.smsUtilityWindowId > 0 Then
            asMdlXML.asTerminateProcess(asMdlXML.smsUtilityWindowId)
            asMdlXML.smsUtilityWindowId = 0
        End If
        ' The selected company index is saved to user settings before anything is closed, so it is
        ' already persisted when the application restarts.
        My.Settings.LastCompanyIndex = Sk_Mod_Req_Globalfunction.SelCompanyIndex
        My.Settings.Save()
        ' Connections are closed in turn. G_Con2, PerG_Con and pmsG_con are checked for Nothing
        ' first, and the others rely on On Error Resume Next if a close fails.
        pms.Db.Close()
        pms.G_Con.Close()
        If Not pms.G_Con2 Is Nothing Then pms.G_Con2.Close()
        KbModCommonForAll.G_con1.Close()
        pms.G_Con5_TaxDB.Close()
        If Not common.PerG_Con Is Nothing Then common.PerG_Con.Close()
        If Not common.pmsG_con Is Nothing Then common.pmsG_con.Close()

        ' The DAO workspaces of both engines are closed last, just before
        ' RestartCurrentPmsApplication, and the open forms and this window are closed after it.
        DAODBEngine_definst.Workspaces.Item(0).Close()
        pms.AccessApplication_definst.Workspaces.Item(0).Close()
        RestartCurrentPmsApplication()
        For Each f As Form In My.Application.OpenForms
            f.Close()
        Next
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Reopens the login form with Tag "1" after resetting both menu markers to -1. AllowChangeUSER
    ''' is set to True before this window closes.
    ''' </summary>
    Public Sub mnuutlchangeuser_Click(ByVal eventSender As System.Object,
                                      ByVal eventArgs As System.EventArgs) Handles mnuutlchangeuser.Click
        On Error Resume Next

        frmLogin.Close()
        pms.Menu_Renamed = -1
        MenuMas = -1
        frmLogin.Tag = "1"
        frmLogin.Show()
        ' DoEvents lets the login form show before Me.Close runs.
        System.Windows.Forms.Application.DoEvents()
        AllowChangeUSER = True
        Me.Close()
        Exit Sub
ERR_Ren:
        MsgBox(Err.Description, MsgBoxStyle.Information)
        Resume Next
    End Sub

    ''' <summary>
    ''' The helper receives the full-screen value before pmsShowFrmchequeIssuedetail is called with
    ''' the main connection and this window.
    ''' </summary>
    Public Sub mnuutlChequeIssue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlChequeIssue.Click
        On Error Resume Next
        Dim frmchequeIssuedetail As New PmsConversionNet4.Main()
        frmchequeIssuedetail = New PmsConversionNet4.Main()
        frmchequeIssuedetail.PMSFullScreenVal = pms.PMSFullScreen
        frmchequeIssuedetail.pmsShowFrmchequeIssuedetail(pms.G_Con, Me)
    End Sub

    Public Sub mnuutlclaim_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlclaim.Click
        On Error Resume Next

        ' The claim form is the default instance, so repeated clicks reuse the same form.
        With SK_FrmClaimMaintenance
            .MdiParent = Me
            .Left = 0
            .Top = 0
            .BringToFront()
            .Show()
        End With
    End Sub

    Private Sub mnuutlcustomentry_Click()
        On Error Resume Next
        Dim frmEntry As Object

        With frmEntry
            .Top = 0
            .Left = 0
            .Show()
        End With
    End Sub

    Public Sub mnuutlcommissionent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlcommissionent.Click
        On Error Resume Next
        ' The menu item and form go through Sk_GetMenuRight before the form is made an MDI child
        ' and shown. Errors in that call are skipped by On Error Resume Next.
        Call Sk_GetMenuRight(mnuutlcommissionent, SK_FrmPrdComission, 0, 0)
        SK_FrmPrdComission.MdiParent = Me
        SK_FrmPrdComission.BringToFront()
        SK_FrmPrdComission.Show()
    End Sub

    Public Sub mnuutlcustomformentry_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlcustomformentry.Click
        On Error Resume Next

        ' Unlike the master form below, no MdiParent is set here, so the entry form opens as a
        ' separate top-level window.
        With Sk_FrmPartyQCEntry
            .Top = 0
            .Left = 0
            .BringToFront()
            .Show()
        End With
    End Sub

    Public Sub mnuutlcustomformmaster_Click(ByVal eventSender As System.Object,
                                            ByVal eventArgs As System.EventArgs) Handles mnuutlcustomformmaster.Click
        On Error Resume Next

        With Sk_FrmPartyQCmaster
            .MdiParent = Me
            .Top = 0
            .Left = 0
            .BringToFront()
            .Show()
        End With
    End Sub

    Public Sub mnuutlcustomreport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlcustomreport.Click
        ' MdiParent is set before On Error Resume Next, so an exception on this line is not
        ' suppressed.
        KfrmCustomReport.MdiParent = Me
        On Error Resume Next
        With KfrmCustomReport
            .Left = 0
            .Top = 0
            .BringToFront()
            .Show()
        End With
    End Sub


    Public Sub mnuutldbcopy_Click(ByVal eventSender As System.Object,
                                  ByVal eventArgs As System.EventArgs) Handles mnuutldbcopy.Click
        ' The permission check comes before the prompt. The popup result decides the path: 2
        ' ("&New") opens FrmMultiUtility and exits, 0 exits, and any other value such as 1 runs
        ' CopyDb(1).
        If Not JK_CanRunServerDatabaseMaintenance("Re-Arrange Database", True) Then Exit Sub
        On Error Resume Next
        Dim ans As Integer
        ans = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "Re-Arrange Database", "Re-Arrange ", "&Old", "&New", False, False, 0, True, 0)
        If ans = 2 Then
            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()
        End If
        If ans = 2 Or ans = 0 Then Exit Sub
        On Error Resume Next
        ' The marquee process and pmsLt are stopped before CopyDb, and the marquee is started
        ' again only after it returns.
        pmsmarquee.ProcessClose()
        KillProcessByNamejk("pmsLt")
        CopyDb(1)
        pmsmarquee.ProcessStart()
    End Sub

    Public Sub mnuutlformd11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        Dim frmD11 As Object

        With frmD11
            .Left = 0
            .Top = 0
            .Show()
        End With
    End Sub


    Public Sub mnuutlFullScreen_Click(ByVal eventSender As System.Object,
                                      ByVal eventArgs As System.EventArgs) Handles mnuutlFullScreen.Click
        On Error Resume Next
        ' Owner rather than MdiParent is set, so the resolution form floats above the MDI window
        ' instead of sitting inside it.
        With JK_FrmSetResolution
            .Owner = Me
            .BringToFront()
            .Show()
        End With
    End Sub

    Public Sub mnuutlfyear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlfyear.Click
        On Error Resume Next
        ' A new Formyear instance is created on each click, so several can be open at once.
        Dim frm As Formyear
        frm = New Formyear()
        frm.MdiParent = Me
        frm.BringToFront()
        frm.Show()
    End Sub

    Public Sub mnuutlinvconvert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlinvconvert.Click
        On Error Resume Next
        Sk_SalePurConversion_NOV2009()
    End Sub

    Private Sub mnuutlletterdel_Click()
        On Error Resume Next
    End Sub

    Public Sub mnuutlletterent_Click(ByVal eventSender As System.Object,
                                     ByVal eventArgs As System.EventArgs) Handles mnuutlletterent.Click
        On Error Resume Next
        ' pms.Menu1500 is set to 1001 before Form1500 is handed to LetterMasterLoad.
        pms.Menu1500 = 1001
        LetterMasterLoad(Form1500)
    End Sub

    Private Sub mnuutlmailsms_Click()
        On Error Resume Next
        Dim frmMail As Object
        frmMail.Show(1)
    End Sub

    Public Sub mnuutlmasterledger_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlmasterledger.Click
        On Error Resume Next
        ' Same pattern as the cheque issue handler, with pmsShowpmsFrmMuliLedgerMaster showing the
        ' screen.
        Dim frmMultiLedgerMaster As New PmsConversionNet4.Main()
        frmMultiLedgerMaster = New PmsConversionNet4.Main()
        frmMultiLedgerMaster.PMSFullScreenVal = pms.PMSFullScreen
        frmMultiLedgerMaster.pmsShowpmsFrmMuliLedgerMaster(pms.G_Con, Me)
    End Sub

    Public Sub mnuutlmessrema_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlmessrema.Click
        On Error Resume Next

        With Sk_FrmHolidayManagement
            .MdiParent = Me
            .Left = 0
            .Top = 0
            .Show()
        End With
    End Sub

    Public Sub mnuutlmreceiptissue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlmreceiptissue.Click
        On Error Resume Next
        Dim frmMRBrowserview As New PmsConversionNet4.Main()
        frmMRBrowserview = New PmsConversionNet4.Main()
        frmMRBrowserview.PMSFullScreenVal = pms.PMSFullScreen
        frmMRBrowserview.ShowMoneyReceiptIssue(pms.G_Con, Me)
    End Sub

    Public Sub mnuutlPartySelectionBrowser_Click(ByVal eventSender As System.Object,
                                                 ByVal eventArgs As System.EventArgs) Handles mnuutlPartySelectionBrowser.Click
        On Error Resume Next
        With asFrmPartyListingSetting
            .MdiParent = Me
            ' Centres the form horizontally within this window. For example, Width 1200 and form
            ' width 600 give Left = 300. Top is placed at the menu bar's height minus 15.
            .Left = (Me.Width - .Width) / 2
            .Top = Me.Top + MainMenu1.Height - 15
            .Show()
        End With
    End Sub


    Public Sub mnuutlrepair_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlrepair.Click
        ' Same permission, prompt and process-stop sequence as the re-arrange handler, except that
        ' On Error Resume Next only starts after the prompt.
        If Not JK_CanRunServerDatabaseMaintenance("Compact and Repair", True) Then Exit Sub
        Dim ans As Integer
        ans = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "Repair Database", "Repair Database", "&Old", "&New", False, False, 0, True, 0)
        If ans = 2 Then
            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()
        End If
        If ans = 2 Or ans = 0 Then Exit Sub
        On Error Resume Next
        pmsmarquee.ProcessClose()
        KillProcessByNamejk("pmsLt")
        Dim EmpFrmToSelect As Object
        Dim EmpLoadMain As Object
        ' When EmpFrmToSelect holds a form name, the employee module is unloaded before pms.Repair
        ' and reloaded afterwards with the ADO strings, operator, file name and password.
        If EmpFrmToSelect <> "" Then
            EmpLoadMain.Unload_Pro(0)
        End If
        pms.Repair()
        If EmpFrmToSelect <> "" Then EmpLoadMain.EmpLoadMain(ModFunctions.ADOStrcnn2, CStr(EmpFrmToSelect), pms.LoginOperator, pms.G_Con.ConnectionString, pms.fileName, pms.D_pwd)
        pmsmarquee.ProcessStart()
    End Sub

    Public Sub mnuutlrestoredate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlrestoredate.Click
        ' Imports data from an external database, optionally verifies cash entries, restarts the
        ' marquee, and then cleans tables through mpCleanInvInternally.
        If Not JK_CanRunServerDatabaseMaintenance("Database Restore", True) Then Exit Sub
        On Error Resume Next
        pmsmarquee.ProcessClose()
        KillProcessByNamejk("pmsLt")
        SK_ImportDataFromExtDb_130510()
        Dim result As Object
        ' DefaultButton2 makes "No" the default, so pressing Enter skips as_UpdateMoney141012.
        result = MsgBox("Verify Cash Entries ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2)
        If result = MsgBoxResult.Yes Then as_UpdateMoney141012()
        pmsmarquee.ProcessStart()
        ' The cleanup runs after the marquee has been restarted.
        mpCleanInvInternally()
    End Sub

    ''' <summary>
    ''' Empties data tables in two steps. Table names come from the DAO database at pms.File2 &amp;
    ''' ".accdb", and rows are deleted through a connection on pms.ADOStrcnn3. The xxx table is then
    ''' emptied through pms.ADOStrcnn, and finally the sale invoice number cache is cleared.
    ''' </summary>
    Public Sub mpCleanInvInternally()
        Dim SDbNameTemp As String = String.Empty
        Dim DbTemp As Microsoft.Office.Interop.Access.Dao.Database = Nothing
        Dim Conn As New System.Data.OleDb.OleDbConnection
        Dim Conn1 As New System.Data.OleDb.OleDbConnection
        Dim cmd1 As New System.Data.OleDb.OleDbCommand
        Dim Sqltext As String = String.Empty
        Dim CHECK As Integer = 0
        Try
            System.Windows.Forms.Application.DoEvents()
            ' Opened read-write through the default DAO workspace, with pms.D_pwd passed as the
            ' database password.
            SDbNameTemp = pms.File2 & ".accdb"
            DbTemp = DAODBEngine_definst.Workspaces.Item(0) _
                .OpenDatabase(SDbNameTemp, Options:=False, ReadOnly:=False, Connect:=";pwd=" & pms.D_pwd)
            ' The table count and the current table name are kept in the shared common.b and
            ' common.b1 fields, so their previous values are overwritten.
            common.b = DbTemp.TableDefs.Count
            If Conn.State = ConnectionState.Closed Then
                Conn.ConnectionString = pms.ADOStrcnn3
                Conn.Open()
            End If
            If common.b > 0 Then
                Sqltext = ""
                For n As Integer = 0 To common.b - 1
                    common.b1 = DbTemp.TableDefs(n).Name
                    ' System tables starting with MSYS are skipped, compared case-insensitively.
                    ' The five tables CONFIG, OPERATOR, OPERATORRIGHT, OPERATORGROUP and
                    ' OPERATORGROUPRIGHT keep their rows.
                    If UCase(Microsoft.VisualBasic.Left(common.b1, 4)) = "MSYS" Then
                    Else
                        If (UCase(common.b1) <> "CONFIG") And (UCase(common.b1) <> "OPERATOR") And (UCase(common.b1) <> "OPERATORRIGHT") And (UCase(common.b1) <> "OPERATORGROUP") And (UCase(common.b1) <> "OPERATORGROUPRIGHT") Then
                            ' The previous command is disposed before a new one is built for the
                            ' next table.
                            If Not cmd1 Is Nothing Then
                                Try
                                    cmd1.Dispose()
                                Catch ex As Exception
                                End Try
                            End If
                            ' Each delete has its own Try, so a table that fails to delete does
                            ' not stop the loop from reaching the remaining tables.
                            Try
                                Dim RowsAffected As Integer = 0
                                Sqltext = ""
                                ' Brackets let table names that contain spaces be used in the SQL.
                                Sqltext = "delete * from [" & common.b1 & "]"
                                cmd1 = New System.Data.OleDb.OleDbCommand(Sqltext, Conn)
                                RowsAffected = cmd1.ExecuteNonQuery()
                                cmd1.Dispose()
                                ' CHECK counts tables that actually lost rows. For example, three
                                ' non-empty tables out of ten leave CHECK at 3.
                                If RowsAffected > 0 Then CHECK += 1
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                Next
            End If
            ' DbTemp is closed on both the success path and the outer Catch path, so the DAO file
            ' is released whether or not the loop failed.
            Try
                DbTemp.Close()
            Catch ex As Exception
            End Try
            If Conn.State = ConnectionState.Open Then Conn.Close()
        Catch ex As Exception
            Try
                DbTemp.Close()
            Catch ex1 As Exception
            End Try
        End Try
        Dim RowsAffected1 As Integer = 0
        ' The xxx delete uses its own connection on pms.ADOStrcnn. Every failure in this step is
        ' swallowed.
        Try
            If Conn1.State = ConnectionState.Closed Then
                Conn1.ConnectionString = pms.ADOStrcnn
                Conn1.Open()
            End If
            If Not cmd1 Is Nothing Then
                Try
                    cmd1.Dispose()
                Catch ex As Exception
                End Try
            End If
            Try
                Sqltext = ""
                Sqltext = "delete * from [xxx]"
                cmd1 = New System.Data.OleDb.OleDbCommand(Sqltext, Conn1)
                RowsAffected1 = cmd1.ExecuteNonQuery()
                cmd1.Dispose()
                If Conn1.State = ConnectionState.Open Then Conn1.Close()
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
        ' The cached maximum sale invoice numbers are cleared whether or not the deletes
        ' succeeded.
        Sk_Mod_Req_Globalfunction.pmsSaleInvMaxNo.Clear()
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Public Sub mnuutlrestorefull_Click(ByVal eventSender As System.Object,
                                       ByVal eventArgs As System.EventArgs) Handles mnuutlrestorefull.Click
        ' Same sequence as the date restore, but it calls DataRestore and has no cash verification
        ' prompt.
        If Not JK_CanRunServerDatabaseMaintenance("Restore-Full", True) Then Exit Sub
        On Error Resume Next
        pmsmarquee.ProcessClose()
        KillProcessByNamejk("pmsLt")
        DataRestore()
        pmsmarquee.ProcessStart()
        mpCleanInvInternally()
    End Sub

    Public Sub mnuutlrptana_Click(ByVal eventSender As System.Object,
                                  ByVal eventArgs As System.EventArgs) Handles mnuutlrptana.Click
        On Error Resume Next
        Form11New.MdiParent = Me
        ' The today's business result menu is added to Form11New before it is shown, with Frame2
        ' and Combo1 hidden.
        AddTodaysBusinessResultReportMenuToForm11New()
        Form11New.Frame2.Visible = False
        Form11New.Combo1.Visible = False
        Form11New.Show()
        Form11New.BringToFront()
    End Sub

    Public Sub mnuutlrptanacommittment_Click(ByVal eventSender As System.Object,
                                             ByVal eventArgs As System.EventArgs) Handles mnuutlrptanacommittment.Click
        On Error Resume Next

        ' A fresh Form331 is created each time. pms.Menu331 is set to 101 before CommittLoad
        ' receives it; other handlers set 102 and 103.
        Dim frm331 As New Form331()
        pms.Menu331 = 101
        frm331.MdiParent = Me
        frm331.BringToFront()
        CommittLoad(frm331)
    End Sub

    Private Sub mnuutlrptanacommittmententry_Click()
        On Error Resume Next
        pms.Menu331 = 101
    End Sub


    Private Sub mnuutlrptanalrdispatchdelete_Click()
        On Error Resume Next
        pms.Menu331 = 103
    End Sub
    Private Sub mnuutlrptanalrdispatchmodify_Click()
        On Error Resume Next
        pms.Menu331 = 102
    End Sub
    Private Sub mnuutlrptanamanagement_Click()
        On Error Resume Next
        Form111.Show()
        Form111.Frame2.Visible = False
        Form111.Combo1.Visible = False
    End Sub

    Public Sub mnuutlrptanareportff_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlrptanareportff.Click
        On Error Resume Next
        ' When JK_DiableReportMenuRights returns False, the form is closed instead of shown.
        If Sk_ModGlobalForDAO.JK_DiableReportMenuRights(mnuutlrptanareportff, Extra1New, mnuutlrptanareportff) = False Then
            Extra1New.Close()
        Else
            Extra1New.MdiParent = Me
            Extra1New.Frame2.Visible = False
            Extra1New.Combo1.Visible = False
            Extra1New.Show()
            Extra1New.BringToFront()

        End If
    End Sub

    Public Sub mnuutlscrollexp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlscrollexp.Click
        On Error Resume Next
        ' Captured before any state changes. If a marquee reload, refresh or worker is already
        ' busy, turning the option on persists the setting without calling pmsCallMarquee.
        Dim skipIdleMarqueeWarming As Boolean = marqueeReloadInProgress OrElse marqueeRefreshInProgress OrElse marqueeWorkerBusy
        ' Turning the option off clears the pending reload, writes scrollexpiry = False, refreshes
        ' the cached configuration and stops the marquee.
        If mnuutlscrollexp.Checked Then
            marqueeModeReloadPending = False
            mnuutlscrollexp.Checked = False
            pms.Mytable328.Edit()
            pms.Mytable328.Fields("scrollexpiry").Value = False
            pms.Mytable328.Update(1, False)
            SyncMarqueeConfigCacheFromTable()
            StopHighlightedPointMarquee()
        Else
            ' The two-second cooldown is set before the connection check. If
            ' EnsureMarqueeConnectionForSelection fails, the handler exits before any table update
            ' or menu change, but the cooldown stays in place.
            marqueeModeChangeCooldownUntil = DateAdd(DateInterval.Second, 2, Now)
            If Not EnsureMarqueeConnectionForSelection(pmsMarqueeNet4.ScrollOption.ScrollOptionEnum.scrollexpiry) Then Exit Sub
            marqueeModeReloadPending = True
            pms.Mytable328.Edit()
            pms.Mytable328.Fields("scrollexpiry").Value = True
            ' The table write is followed by SyncMarqueeConfigCacheFromTable, so the cached
            ' configuration matches the stored one.
            pms.Mytable328.Update(1, False)
            SyncMarqueeConfigCacheFromTable()
            mnuutlscrollexp.Checked = True
            ' The scroll options act as one choice: checking expiry unchecks the four other menu
            ' items, though only the scrollexpiry field is written here.
            mnuutlscrollpout.Checked = False
            mnuutlscrollsout.Checked = False
            mnuutlscrollshortlist.Checked = False
            mnuimpdate.Checked = False
            Picture1.Visible = True
            WebBrowser1.Visible = True
            ' When busy, marqueeModeReloadPending is left True and the marquee is not reloaded in
            ' this call.
            If skipIdleMarqueeWarming Then Exit Sub
            pmsCallMarquee(True, False)
        End If
    End Sub

End Class
