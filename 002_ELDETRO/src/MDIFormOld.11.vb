' Handles the utility menu of an MDI parent form. Most handlers open a child form, or pass the
' shared ADO connection and this form to an external library object. A few save settings or run
' database maintenance. The maintenance handlers follow one order: check server permission, show
' the Old/New popup, stop the marquee process and kill processes named pmsLt, run the job, then
' start the marquee again. The company-change handler instead disables the timers, closes every
' open database handle and requests an application restart. Nearly every handler uses On Error
' Resume Next, so a failing step is skipped silently and the steps after it still run.
Option Strict Off
Option Explicit On

Imports pmsMarqueeNet4
Imports Ionic.Zip
Imports System.Data.OleDb
Imports System.Management
Imports pmsClosing
Imports System.Threading
Imports System.Web.UI.WebControls
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.Http
Imports System.Web.Script.Serialization
Imports ADODB


Partial Friend Class MDIFormOld
    Inherits System.Windows.Forms.Form

#Region "Menu 1"


#Region "menu utility"

    ''' <summary>
    ''' Returns at once if a restart is already under way, so the connections are not torn down
    ''' twice. The timers are disabled before any handle is closed, so no timer tick can reach a
    ''' database that is half closed. The second ADO connection is closed only when it exists. The
    ''' restart is requested last, and because errors are ignored it still happens if one of the
    ''' closes fails.
    ''' </summary>
    Public Sub mnuutlchacomp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlchacomp.Click
        On Error Resume Next
        If pms.IsApplicationRestarting Then Exit Sub

        Sk_Mod_Req_Globalfunction.isChangeCompanyThroughMenu = True

        TimerSaver.Enabled = False
        Timer1.Enabled = False
        Timer2.Enabled = False
        Timer3.Enabled = False
        Timer4.Enabled = False
        Timer5.Enabled = False
        Timer6.Enabled = False
        Timer7.Enabled = False
        SK_G_Mod_Globalfunction.KillProcessByNamejk("pmsLt")
        If smsUtilityWindowId > 0 Then asTerminateProcess(smsUtilityWindowId) : smsUtilityWindowId = 0
        SafeCloseDaoDb(pms.Db)
        SafeCloseAdoConnection(pms.G_Con)
        If pms.G_Con2 IsNot Nothing Then SafeCloseAdoConnection(pms.G_Con2)
        DAODBEngine_definst.Workspaces(0).Close()
        pms.AccessApplication_definst.Workspaces(0).Close()
        RequestApplicationRestart(True)

    End Sub

    ''' <summary>
    ''' Attaches the shared kfrmoperator instance to this MDI parent and shows it. Repeated clicks
    ''' reuse that same window.
    ''' </summary>
    Public Sub mnuutlchange_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlchange.Click
        On Error Resume Next
        kfrmoperator.MdiParent = Me
        kfrmoperator.Show()


    End Sub

    ''' <summary>
    ''' Closes any open login form first, so the one shown next starts fresh. Both menu values are
    ''' reset to -1 and the form's Tag is set to "1" before it is shown. DoEvents lets the login
    ''' window paint before this form closes. AllowChangeUSER is set before Close, so it already
    ''' holds True while this form is closing.
    ''' </summary>
    Public Sub mnuutlchangeuser_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlchangeuser.Click
        On Error Resume Next
        frmLogin.Close()
        pms.Menu_Renamed = -1
        MenuMas = -1
        frmLogin.Tag = "1"
        frmLogin.Show()
        System.Windows.Forms.Application.DoEvents()
        Me.AllowChangeUSER = True
        Me.Close()
        Exit Sub
ERR1:
        MsgBox(Err.Description, MsgBoxStyle.Information)
        Resume Next
    End Sub
    ''' <summary>
    ''' Passes the shared connection and this form to the library's cheque-issue screen. The library
    ''' opens and places that screen itself.
    ''' </summary>
    Public Sub mnuutlChequeIssue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlChequeIssue.Click
        On Error Resume Next
        Dim AsgstLedger As New PmsConversionNet4.Main
        AsgstLedger = New PmsConversionNet4.Main
        AsgstLedger.pmsShowFrmchequeIssuedetail(pms.G_Con, Me)
    End Sub

    ''' <summary>
    ''' Shows the shared claim maintenance form as an MDI child at the top-left corner of the client
    ''' area.
    ''' </summary>
    Public Sub mnuutlclaim_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlclaim.Click
        On Error Resume Next
        With SK_FrmClaimMaintenance
            .MdiParent = Me
            .Left = 0
            .Top = 0
            .BringToFront()
            .Show()
        End With
    End Sub
    Public Sub mnuutlcleardate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlcleardate.Click
        On Error Resume Next
        kfrmclear.MdiParent = Me
        kfrmclear.BringToFront()
        kfrmclear.Show()
    End Sub

    Private Sub mnuutlcustomentry_Click()
        On Error Resume Next
        Dim kfrmparty As Object
        With kfrmparty
            .Top = 0
            .Left = 0
            .Show()
        End With
    End Sub

    ''' <summary>
    ''' Calls the menu-rights routine with this menu item and the commission form before the form is
    ''' attached and shown.
    ''' </summary>
    Public Sub mnuutlcommissionent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlcommissionent.Click
        On Error Resume Next
        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(Me.mnuutlcommissionent, SK_FrmPrdComission, 0, 0)
        SK_FrmPrdComission.MdiParent = Me
        SK_FrmPrdComission.BringToFront()
        SK_FrmPrdComission.Show()
    End Sub
    ''' <summary>
    ''' Unlike the other handlers here, this one does not set MdiParent, so the form keeps whatever
    ''' parent it already has.
    ''' </summary>
    Public Sub mnuutlcustomformentry_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlcustomformentry.Click
        On Error Resume Next
        With Sk_FrmPartyQCEntry
            .Top = 0
            .Left = 0
            .BringToFront()
            .Show()
        End With
    End Sub

    Public Sub mnuutlcustomformmaster_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlcustomformmaster.Click
        On Error Resume Next
        With Sk_FrmPartyQCmaster
            .MdiParent = Me
            .Top = 0
            .Left = 0
            .BringToFront()
            .Show()
        End With
    End Sub
    ''' <summary>
    ''' MdiParent is assigned before On Error Resume Next takes effect, so an error on that line
    ''' reaches the caller instead of being skipped.
    ''' </summary>
    Public Sub mnuutlcustomreport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlcustomreport.Click
        KfrmCustomReport.MdiParent = Me
        On Error Resume Next
        With KfrmCustomReport
            .Left = 0
            .Top = 0
            .BringToFront()
            .Show()
        End With
    End Sub


    ''' <summary>
    ''' The popup's return value decides the path. A value of 2 opens the multi-utility form centred
    ''' on screen and stops here. A value of 0 stops here. Any other value runs CopyDb(1) between
    ''' stopping and restarting the marquee. Because errors are ignored, the marquee is started
    ''' again even if the copy fails.
    ''' </summary>
    Public Sub mnuutldbcopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutldbcopy.Click
        If Not JK_CanRunServerDatabaseMaintenance("Re-Arrange Database", True) Then Exit Sub
        Dim j As Integer
        j = PmsUtl.AS_LoadPopUp_081011(PmsUtl.AS_enmPopUpOption.OptionNew, "Re-Arrange Database", "Re-Arrange ", "&Old", "&New", False, False, 0, True, 0)
        If j = 2 Then
            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()
        End If
        If j = 2 Or j = 0 Then Exit Sub

        On Error Resume Next
        JK_ModUserRightGlobalfunction.pmsmarquee.ProcessClose()
        SK_G_Mod_Globalfunction.KillProcessByNamejk("pmsLt")
        CopyDb(1)
        JK_ModUserRightGlobalfunction.pmsmarquee.ProcessStart()
    End Sub

    Public Sub mnuutlformd11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        Dim kfrmDataQuery As Object
        With kfrmDataQuery
            .Left = 0
            .Top = 0
            .Show()
        End With
    End Sub


    ''' <summary>
    ''' No error trap is set, so database errors reach the caller. The check mark is flipped before
    ''' the query runs, so the menu state changes even if the write fails. A static cursor is used
    ''' so RecordCount gives a usable count. When turning off, a missing FULLSCREEN row means
    ''' nothing is written and pms.PMSFullScreen keeps its old value. When turning on, a missing row
    ''' is inserted. -1 and 0 are the numeric forms of True and False in VB. If the table holds
    ''' duplicate rows, only the first row is changed.
    ''' </summary>
    Public Sub mnuutlFullScreen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlFullScreen.Click
        Dim QryRs As New ADODB.Recordset
        Dim cnt As Short = 0

        If mnuutlFullScreen.Checked Then
            mnuutlFullScreen.Checked = False
            QryRs.Open("select * from parameter2 where FieldName1='FULLSCREEN'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            cnt = QryRs.RecordCount
            If cnt > 0 Then
                QryRs.Fields("FieldValue1").Value = 0
                QryRs.Update()
                pms.PMSFullScreen = False
            End If
            QryRs.Close()

        Else
            mnuutlFullScreen.Checked = True
            QryRs.Open("select * from parameter2 where FieldName1='FULLSCREEN'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            cnt = QryRs.RecordCount
            If cnt > 0 Then
                QryRs.Fields("FieldValue1").Value = -1
                QryRs.Update()
                pms.PMSFullScreen = True
            Else
                QryRs.AddNew()
                QryRs.Fields("FieldName1").Value = "FULLSCREEN"
                QryRs.Fields("FieldValue1").Value = -1
                QryRs.Update()
                pms.PMSFullScreen = True
            End If
            QryRs.Close()

        End If


    End Sub

    ''' <summary>
    ''' Creates a new Formyear on every click, so repeated clicks open several windows instead of
    ''' bringing one window forward.
    ''' </summary>
    Public Sub mnuutlfyear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlfyear.Click
        On Error Resume Next
        Dim frmyear1 As Formyear
        frmyear1 = New Formyear
        frmyear1.MdiParent = Me
        frmyear1.BringToFront()
        frmyear1.Show()
    End Sub

    Private Sub mnuutlinfobar_Click()
        On Error Resume Next
    End Sub


    ''' <summary>
    ''' Runs the conversion routine directly, with no permission check and no marquee stop, unlike
    ''' the database maintenance handlers.
    ''' </summary>
    Public Sub mnuutlinvconvert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlinvconvert.Click
        On Error Resume Next
        Sk_SalePurConversion_NOV2009()
    End Sub
    Private Sub mnuutlletterdel_Click()
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' pms.Menu1500 is set to 1001 before the loader is called, and the loader receives the shared
    ''' Form1500 instance.
    ''' </summary>
    Public Sub mnuutlletterent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlletterent.Click
        On Error Resume Next
        pms.Menu1500 = 1001
        LetterMasterLoad(Form1500)
    End Sub

    Private Sub mnuutlmailsms_Click()
        On Error Resume Next
        Dim MenuSMSEnt As Object
        MenuSMSEnt.Show(1)
    End Sub

    ''' <summary>
    ''' Opens the library's multi-ledger master screen with the shared connection and this form.
    ''' </summary>
    Public Sub mnuutlmasterledger_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlmasterledger.Click
        On Error Resume Next
        Dim AsgstLedger As New PmsConversionNet4.Main
        AsgstLedger = New PmsConversionNet4.Main
        AsgstLedger.pmsShowpmsFrmMuliLedgerMaster(pms.G_Con, Me)

    End Sub

    ''' <summary>
    ''' Shows the shared holiday management form as an MDI child at the top-left corner.
    ''' </summary>
    Public Sub mnuutlmessrema_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlmessrema.Click
        On Error Resume Next
        With Sk_FrmHolidayManagement
            .MdiParent = Me
            .Left = 0
            .Top = 0
            .Show()
        End With
    End Sub

    ''' <summary>
    ''' Opens the library's money-receipt issue screen with the shared connection and this form.
    ''' </summary>
    Public Sub mnuutlmreceiptissue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlmreceiptissue.Click
        On Error Resume Next
        On Error Resume Next
        Dim AsgstLedger As New PmsConversionNet4.Main
        AsgstLedger = New PmsConversionNet4.Main
        AsgstLedger.ShowMoneyReceiptIssue(pms.G_Con, Me)

    End Sub

    Public Sub mnuutlPartySelectionBrowser_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlPartySelectionBrowser.Click
        On Error Resume Next

        asFrmPartyListingSetting.MdiParent = Me
        ' Centres the child horizontally using this form's width, and places it just under the
        ' main menu, offset by 15. Because Option Strict is off, the Double result of /2 is
        ' rounded to an integer, with halves going to the even number. For example, widths 1201
        ' and 400 give 801/2 = 400.5, which becomes 400.
        asFrmPartyListingSetting.Left = (Me.Width - asFrmPartyListingSetting.Width) / 2
        asFrmPartyListingSetting.Top = Me.Top + Me.MainMenu1.Height - 15

        asFrmPartyListingSetting.Show()

    End Sub

    ''' <summary>
    ''' Follows the same popup rule as the database copy: 2 opens the multi-utility form, 0 cancels,
    ''' and any other value runs pms.Repair. The marquee and the pmsLt processes are stopped around
    ''' the repair, and the marquee is started again afterwards even if a step fails.
    ''' </summary>
    Public Sub mnuutlrepair_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlrepair.Click
        If Not JK_CanRunServerDatabaseMaintenance("Compact and Repair", True) Then Exit Sub
        Dim j As Integer
        Dim empcode As Object
        j = PmsUtl.AS_LoadPopUp_081011(PmsUtl.AS_enmPopUpOption.OptionNew, "Repair Database", "Repair Database", "&Old", "&New", False, False, 0, True, 0)
        If j = 2 Then
            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()
        End If
        If j = 2 Or j = 0 Then Exit Sub

        On Error Resume Next
        Dim emp As Object

        JK_ModUserRightGlobalfunction.pmsmarquee.ProcessClose()
        SK_G_Mod_Globalfunction.KillProcessByNamejk("pmsLt")

        If empcode <> "" Then
            emp.Unload_Pro(0)
        End If

        pms.Repair()

        If empcode <> "" Then
            emp.EmpLoadMain(ADOStrcnn2, CStr(empcode), pms.LoginOperator, pms.G_Con.ConnectionString, pms.fileName, pms.D_pwd)
        End If

        JK_ModUserRightGlobalfunction.pmsmarquee.ProcessStart()
    End Sub

    ''' <summary>
    ''' After the import, a Yes/No prompt asks whether cash entries should be checked.
    ''' DefaultButton2 makes No the default, so pressing Enter skips as_UpdateMoney141012. That
    ''' routine runs only on an explicit Yes.
    ''' </summary>
    Public Sub mnuutlrestoredate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlrestoredate.Click
        If Not JK_CanRunServerDatabaseMaintenance("Database Restore", True) Then Exit Sub
        On Error Resume Next
        JK_ModUserRightGlobalfunction.pmsmarquee.ProcessClose()
        SK_G_Mod_Globalfunction.KillProcessByNamejk("pmsLt")

        Sk_ModImportData.SK_ImportDataFromExtDb_130510()
        Dim AA As Object
        AA = MsgBox("Verify Cash Entries ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
        If AA = MsgBoxResult.Yes Then
            PmsUtl.as_UpdateMoney141012()
        End If


        JK_ModUserRightGlobalfunction.pmsmarquee.ProcessStart()
    End Sub

    ''' <summary>
    ''' Passes the permission check, then runs DataRestore with the marquee and the pmsLt processes
    ''' stopped. The marquee is started again afterwards.
    ''' </summary>
    Public Sub mnuutlrestorefull_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlrestorefull.Click
        If Not JK_CanRunServerDatabaseMaintenance("Restore-Full", True) Then Exit Sub
        On Error Resume Next
        JK_ModUserRightGlobalfunction.pmsmarquee.ProcessClose()
        SK_G_Mod_Globalfunction.KillProcessByNamejk("pmsLt")
        DataRestore()
        JK_ModUserRightGlobalfunction.pmsmarquee.ProcessStart()
    End Sub

    ''' <summary>
    ''' Creates a new report form each time. It is set as an owned window rather than an MDI child,
    ''' so it floats above this form. Frame2 and Combo1 are hidden only after Show, so they exist
    ''' until that point.
    ''' </summary>
    Public Sub mnuutlrptana_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlrptana.Click
        On Error Resume Next
        Dim kfrmMisReport1 As Form11
        kfrmMisReport1 = New Form11
        kfrmMisReport1.Owner = Me
        kfrmMisReport1.Show()
        kfrmMisReport1.Frame2.Visible = False
        kfrmMisReport1.Combo1.Visible = False
    End Sub

    ''' <summary>
    ''' Menu331 is set to 101 before CommittLoad receives the new form. This handler attaches the
    ''' form to the MDI parent but never calls Show itself.
    ''' </summary>
    Public Sub mnuutlrptanacommittment_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlrptanacommittment.Click
        On Error Resume Next
        Dim kfrmcommitmentto1 As Form331
        kfrmcommitmentto1 = New Form331
        pms.Menu331 = 101
        kfrmcommitmentto1.MdiParent = Me
        kfrmcommitmentto1.BringToFront()
        CommittLoad(kfrmcommitmentto1)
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

    ''' <summary>
    ''' If the rights check returns False, the new form is closed and the handler returns before
    ''' anything is shown. The same menu item is passed as both the first and the third argument.
    ''' </summary>
    Public Sub mnuutlrptanareportff_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlrptanareportff.Click
        On Error Resume Next

        Dim kfrmMisReport1 As Extra1
        kfrmMisReport1 = New Extra1
        If Sk_ModGlobalForDAO.JK_DiableReportMenuRights(mnuutlrptanareportff, kfrmMisReport1, mnuutlrptanareportff) = False Then
            kfrmMisReport1.Close()
            Exit Sub
        End If
        kfrmMisReport1.Owner = Me
        kfrmMisReport1.Show()
        kfrmMisReport1.Frame2.Visible = False
        kfrmMisReport1.Combo1.Visible = False

    End Sub
    ''' <summary>
    ''' Turning the banner off clears scrollexpiry, hides Picture1 and WebBrowser1, and stops the
    ''' marquee process. Turning it on starts the marquee with the connection string and operator
    ''' and saves the expiry scroll option. It writes scrollexpiry True before checking whether
    ''' extraction worked. Only when extractExpMarqueeFile is True does it check this item, uncheck
    ''' the other scroll items and mnuimpdate, and show the banner. If extraction fails, the flag is
    ''' still True while the menu stays unchecked.
    ''' </summary>
    Public Sub mnuutlscrollexp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlscrollexp.Click
        On Error Resume Next
        If mnuutlscrollexp.CheckState = System.Windows.Forms.CheckState.Checked Then
            mnuutlscrollexp.CheckState = System.Windows.Forms.CheckState.Unchecked
            Mytable328.Edit()
            Mytable328.Fields("scrollexpiry").Value = False
            Mytable328.Update()
            Picture1.Visible = False
            WebBrowser1.Visible = False
            JK_ModUserRightGlobalfunction.pmsmarquee.ProcessClose()
        Else
            JK_ModUserRightGlobalfunction.pmsmarquee.Main(pms.G_Con.ConnectionString, pms.LoginOperator)

            JK_ModUserRightGlobalfunction.pmsmarquee.ScrollDataSave(pmsMarqueeNet4.ScrollOption.ScrollOptionEnum.ExpiryScroll)
            Mytable328.Edit()
            Mytable328.Fields("scrollexpiry").Value = True
            Mytable328.Update()
            If JK_ModUserRightGlobalfunction.pmsmarquee.extractExpMarqueeFile = True Then
                mnuutlscrollexp.Checked = True
                mnuutlscrollpout.Checked = False
                mnuutlscrollsout.Checked = False
                mnuutlscrollshortlist.Checked = False
                mnuimpdate.Checked = False
                Picture1.Visible = True
                WebBrowser1.Visible = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same toggle as the expiry banner, but it saves the POUT scroll option. It writes the same
    ''' scrollexpiry field, so switching off any scroll item clears that one shared flag.
    ''' </summary>
    Public Sub mnuutlscrollpout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlscrollpout.Click
        On Error Resume Next
        If mnuutlscrollpout.CheckState = System.Windows.Forms.CheckState.Checked Then
            mnuutlscrollpout.CheckState = System.Windows.Forms.CheckState.Unchecked
            Mytable328.Edit()
            Mytable328.Fields("scrollexpiry").Value = False
            Mytable328.Update()
            Picture1.Visible = False
            WebBrowser1.Visible = False
            JK_ModUserRightGlobalfunction.pmsmarquee.ProcessClose()
        Else
            JK_ModUserRightGlobalfunction.pmsmarquee.Main(pms.G_Con.ConnectionString, pms.LoginOperator)
            JK_ModUserRightGlobalfunction.pmsmarquee.ScrollDataSave(pmsMarqueeNet4.ScrollOption.ScrollOptionEnum.POUTScroll)
            Mytable328.Edit()
            Mytable328.Fields("scrollexpiry").Value = True
            Mytable328.Update()
            If JK_ModUserRightGlobalfunction.pmsmarquee.extractExpMarqueeFile = True Then
                mnuutlscrollpout.Checked = True
                mnuutlscrollexp.Checked = False
                mnuutlscrollsout.Checked = False
                mnuutlscrollshortlist.Checked = False
                mnuimpdate.Checked = False
                Picture1.Visible = True
                WebBrowser1.Visible = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same toggle again, with the short-list scroll option and the same shared scrollexpiry field.
    ''' On success it unchecks the expiry, POUT and other scroll items and mnuimpdate.
    ''' </summary>
    Public Sub mnuutlscrollshortlist_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlscrollshortlist.Click
        On Error Resume Next
        If mnuutlscrollshortlist.CheckState = System.Windows.Forms.CheckState.Checked Then
            mnuutlscrollshortlist.CheckState = System.Windows.Forms.CheckState.Unchecked
            Mytable328.Edit()
            Mytable328.Fields("scrollexpiry").Value = False
            Mytable328.Update()
            Picture1.Visible = False
            WebBrowser1.Visible = False
            JK_ModUserRightGlobalfunction.pmsmarquee.ProcessClose()
        Else
            JK_ModUserRightGlobalfunction.pmsmarquee.Main(pms.G_Con.ConnectionString, pms.LoginOperator)
            JK_ModUserRightGlobalfunction.pmsmarquee.ScrollDataSave(pmsMarqueeNet4.ScrollOption.ScrollOptionEnum.ShortListScroll)
            Mytable328.Edit()
            Mytable328.Fields("scrollexpiry").Value = True
            Mytable328.Update()
            If JK_ModUserRightGlobalfunction.pmsmarquee.extractExpMarqueeFile = True Then
                mnuutlscrollshortlist.Checked = True
                mnuutlscrollpout.Checked = False
                mnuutlscrollexp.Checked = False
                mnuutlscrollsout.Checked = False
                mnuimpdate.Checked = False
                Picture1.Visible = True
                WebBrowser1.Visible = True
            End If
        End If
    End Sub
#End Region

#End Region
End Class
