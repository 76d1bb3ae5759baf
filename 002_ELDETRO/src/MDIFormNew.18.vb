' Loads the main MDI window after login and handles several menu actions. MdiReLoad runs a fixed
' sequence of startup stages. It reads and seeds flags in parameter2, sets the caption, rebuilds
' the operator's menu, refreshes helper executables, and loads licence and registration data. It
' then starts the marquee, backup, messaging and upload features, adding a timestamped line to
' iStep after each stage. Two background workers do work off the UI thread: one loads the control
' panel and closes the login form, and the other fetches the sale product recordset for
' pms.objSaleRsd. InvoiceRearrange_Click asks for confirmation, then deletes rows table by table.
' The backup menu handler passes callbacks to a coordinator.
Imports System.Windows.Forms
Imports System.Management
Imports PmsRmAppNet4
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop.Access.Dao
Imports System.Data.OleDb
Imports System.Web.Security
Imports Microsoft.Win32
Imports PmsGstValidationDll.GstValidation
Imports System.Runtime.InteropServices
Imports System.Net.Configuration
Imports System.IO
Imports System.Threading
Imports Newtonsoft.Json

Partial Class MDIFormNew
    Inherits System.Windows.Forms.Form

    Private Sub MdiReLoad()
        ' With On Error Resume Next, a failing stage does not stop the load. A failed recordset
        ' open or a missing source file in File.Copy is skipped, and execution continues with the
        ' next statement.
        On Error Resume Next
        ' Turning off cross-thread checks lets BackgroundWorker2 hide and close frmLogin and load
        ' the control panel from its worker thread without the runtime raising an exception.
        CheckForIllegalCrossThreadCalls = False

        Dim iStep As String = ""
        Dim ff, MassageDetailsCount As Integer
        Dim i, Tras_Code, mycaption, CompCaption, P1 As Object
        Dim P2 As Short
        Dim P3 As String
        Dim Company_Info As Object
        Dim AvailCount As Integer
        Dim MyOperator As Object
        Dim lCHN As Integer, cPrevMenu As String
        Dim strMsg As String
        Dim Rs12 As ADODB.Recordset

        ' iStep gains one line per finished stage with a timestamp. The numbers are only labels,
        ' and some values such as 4, 5, 13 and 39 never appear.
        iStep = iStep & vbCrLf & "1. Start Loading Mdi." & Format(Now, "dd/MM/yy hh:mm:ss")

        frmLogin.Hide()

        'ADDED ON 07/10/2019
        Dim rs As New ADODB.Recordset
        Dim sSql As String
        sSql = "Select fieldvalue1 from parameter2 where UCASE(fieldname1)='ALLOWFULLPERMISSIONFORNODES'"

        ' A static cursor makes RecordCount return the real row count rather than -1, so the
        ' existence test below works.
        rs.Open(sSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        ' If the ALLOWFULLPERMISSIONFORNODES row exists with a non-zero value, the folder in WArea
        ' gets an access-control change. If the row is missing, it is inserted with 0, so later
        ' loads find it and skip the change until the value is altered.
        If Val(rs.RecordCount) > 0 Then
            If Not rs.Fields("Fieldvalue1").Value = 0 Then

                'ADDED ON 07/18/2019
                Dim sapplicationPath, slogonName, sdomainName, fullLoginname, WshShell, fso, GetFolderpath, Ret_Val

                'to get path of application folder
                sapplicationPath = WArea
                slogonName = Environ("USERNAME")
                sdomainName = Environ("USERDOMAIN")
                fullLoginname = Environ("USERDOMAIN") & "\" & Environ("USERNAME")

                ' Windows Script Host and FileSystemObject are created late-bound through COM, so
                ' their members are resolved at run time.
                WshShell = CreateObject("Wscript.Shell")
                fso = CreateObject("Scripting.FileSystemObject")

                ' cacls runs hidden (window style 0) and waits for completion (True), with echo Y
                ' answering its prompt. /t covers subfolders, /c continues past errors and /g
                ' everyone:F grants full control. Ret_Val receives the process exit code.
                If fso.FolderExists(sapplicationPath) Then


                    'above login credentials code added on 07/15/2019
                    'to set full permission for folder and subfolders

                    Ret_Val = WshShell.Run("%COMSPEC% /c echo Y| cacls """ & sapplicationPath & """ " & "/t" & " " & "/c /g everyone:F", 0, True)

                    If Not Ret_Val = 0 Then

                    End If

                End If
            End If
        Else
            G_Con.Execute("Insert into parameter2 (fieldname1,fieldvalue1)values('ALLOWFULLPERMISSIONFORNODES',0)")
        End If
        rs.Close()

        iStep = iStep & vbCrLf & "2. ALLOW FULL PERMISSION FOR NODES COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asWriteLogForPmsUtility("", True)

        iStep = iStep & vbCrLf & "3. pmsModDos Loading COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")


        Dim MyStrName As New Compatibility.VB6.FixedLengthString(100)
        Menu_Renamed = 0

        mycaption = My.Application.Info.Title & " ( " & GetCompanyInfoText(True) & " )"

        ' P1 is the caption length and P2 the width left out of 100. For example, a 40-character
        ' caption gives P2 = 60, and AlignRight fits the date-time text to 60 characters. Only
        ' mycaption is assigned to Me.Text.
        P1 = Len(mycaption)

        P2 = 100 - P1
        P3 = Compatibility.VB6.Format(Today, "DD/MM/YY") & "  " & Compatibility.VB6.Format(TimeOfDay, "HH:MM:SS AMPM")

        P3 = AlignRight(P3, P2)
        Me.Text = mycaption

        'ADDED ON 12/18/2018
        Call rKCheckkhuhiEntryType()

        'If(Load_MDIMENU = True) is used, if you dont want the procedure called from irgen_mdiAeto_UpdateOnt(aeto) to be invoked .
        If Load_MDIMENU = False Then
            ' If Load_MDIMENU is False, the menu is switched off first and then rebuilt for
            ' LoginOperator: group lookup, user-rights setup, then SK_LoadOperatorMenu against
            ' this form. If it is True, the existing menu is left unchanged.
            Call MDiMenuOff()

            iStep = iStep & vbCrLf & "6. MDiMenuOff LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

            i = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(LoginOperator)

            iStep = iStep & vbCrLf & "7. K_Return_Group LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

            TryInitializePmsUserRights(False)

            iStep = iStep & vbCrLf & "8. PmsUserRightsNet4 LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

            PmsUserRightsNet4.Sk_ModOperator.SK_LoadOperatorMenu(LoginOperator, Me, Nothing)

            iStep = iStep & vbCrLf & "9. SK_LoadOperatorMenu LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")
        End If

        ' The employee-services menu starts hidden. It is shown and enabled only when a
        ' ShowEmpServices row has value 1; a missing row or any other value keeps it hidden.
        mnuempservice.Visible = False
        mnuempservice.Enabled = False

        Rs12 = New ADODB.Recordset
        Rs12.Open("select * from Parameter2 where FieldName1 ='ShowEmpServices'", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        If Rs12.RecordCount > 0 Then
            If Val(Rs12.Fields("FieldValue1").Value) = 1 Then
                mnuempservice.Visible = True
                mnuempservice.Enabled = True
            Else
                mnuempservice.Visible = False
                mnuempservice.Enabled = False
            End If
        End If
        Rs12.Close()


        Call EmpServiceSettings()

        iStep = iStep & vbCrLf & "10. EmpServiceSettings LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asCheckFrameworkVersion()

        iStep = iStep & vbCrLf & "11. asCheckFrameworkVersion LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asWriteLogForPmsUtility("DOT NET VERSION: " & DotNetVal, False)

        ' After the loyalty object is created, the file copies that follow overwrite
        ' pmsProgressBar.exe, pmsUtility.exe and pmsUtility.XmlSerializers.dll with their "4"
        ' counterparts in the application folder. A missing source file is passed over by On Error
        ' Resume Next.
        pmslol = New PmsLoyaltyProNet4.Main()

        '27/07/2013
        EnsureMarqueeReady()

        'LINE ADDED ON 22/01/2014
        File.Copy(My.Application.Info.DirectoryPath & "\" & "pmsProgressBar4.exe", My.Application.Info.DirectoryPath & "\" & "pmsProgressBar.exe", True)

        'LINE ADDED ON 13/01/2014
        File.Copy(My.Application.Info.DirectoryPath & "\" & "pmsUtility4.exe", My.Application.Info.DirectoryPath & "\" & "pmsUtility.exe", True)

        'LINE ADDED ON 17/12/2013
        File.Copy(My.Application.Info.DirectoryPath & "\" & "pmsUtility4.XmlSerializers.dll", My.Application.Info.DirectoryPath & "\" & "pmsUtility.XmlSerializers.dll", True)

        pmslic = New PmsGuidSourceNet4.main

        pmslic.main(G_Con, "")

        iStep = iStep & vbCrLf & "12. PmsUserRightsNet4 LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        pmslic.Myoperatorname = LoginOperator
        pmslic.getExeVersion = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision

        ' RegistrationNo is filled here and logged next. The IE notification step further down
        ' depends on it being non-empty.
        Call asGetRegistrationNo()

        asWriteLogForPmsUtility("REGISTRATION NO USING PMSGUIDSOURCENET: " & RegistrationNo, False)

        iStep = iStep & vbCrLf & "14. LIC NO LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        pmsCallMarquee(False, False)

        iStep = iStep & vbCrLf & "15. pmsCallMarquee LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        pmsValidationOfLicense()

        iStep = iStep & vbCrLf & "16. pmsValidationOfLicense LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        ' The comparison is case-insensitive, so "final" or "Final" also triggers
        ' Sk_DelAllTinTout.
        If UCase(LoginOperator) = "FINAL" Then
            Call Sk_DelAllTinTout()
        End If

        iStep = iStep & vbCrLf & "17. Sk_DelAllTinTout LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        Call asFillCPanelMasterForMaintanance()

        iStep = iStep & vbCrLf & "18. asFillCPanelMasterForMaintanance LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        iStep = iStep & vbCrLf & "19. SK_LoadCpanelForm LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        PmsStartupCheck()

        iStep = iStep & vbCrLf & "20. PmsStartupCheck LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        Dim lServiceSaleType As String      'ADDED ON 05-09-2011
        Dim lGstSaleType As Object      'ADDED ON 05-09-2011
        Dim lColumnDatabase As Object       'ADDED ON 05-09-2011
        Dim lTableBillSeriesSize As Object  'ADDED ON 05-09-2011

        lServiceSaleType = "SALE"
        lGstSaleType = "SALE"
        lColumnDatabase = "InvNo"
        ' The billseriessize value is reduced by one, e.g. 4 becomes 3. This requires Mytable328
        ' to be positioned on a record.
        lTableBillSeriesSize = Mytable328.Fields("billseriessize").Value - 1

        'chk added in menu for marquee(17/07/2013)

        Picture1.Width = Me.Width

        ' The marquee configuration cache is refreshed from its table first. Picture1 and
        ' WebBrowser1 are then shown or hidden together according to the cached flag.
        SyncMarqueeConfigCacheFromTable()

        If _cachedMarqueeConfigEnabled Then
            Picture1.Visible = True
            WebBrowser1.Visible = True
        Else
            Picture1.Visible = False
            WebBrowser1.Visible = False
        End If

        Dim IdleTime As String
        ' The idle logout time is read for the operator, the screen-saver list query is stored in
        ' strSqlFestival, and IdleCtr is reset to zero so idle counting starts fresh.
        IdleTime = JK_GetIdleLogOutTime(pms.LoginOperator)
        If IdleTime <> "" Then
        End If
        strSqlFestival = getScreenSaverSaverList()
        IdleCtr = 0


        Call asGetComputerName()

        iStep = iStep & vbCrLf & "21. asGetComputerName LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        Timer7.Enabled = True

        pmsStartRTBackup()

        iStep = iStep & vbCrLf & "22. pmsStartRTBackup LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        If Class1.JK_detectAccept(DotNetVal) = False Then
        End If

        iStep = iStep & vbCrLf & "23. JK_detectAccept LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asVerifyUseSMS()

        iStep = iStep & vbCrLf & "24. asVerifyUseSMS LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asVerifyUseMAIL()

        iStep = iStep & vbCrLf & "25. asVerifyUseMAIL LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asVerifyUseIE_MAIL()

        iStep = iStep & vbCrLf & "26. asVerifyUseIE_MAIL LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asWriteLogForPmsUtility("USESMS: " & UseSMS & ",  USEMAIL: " & UseMAIL & ",  USEIEMAIL: " & UseIEMAIL, False)

        ' Automatic IE notification starts only when IE mail is enabled and a registration number
        ' was found. It is given an interval of 60 and the ADOStrcnn connection string.
        If UseIEMAIL = True And RegistrationNo <> "" Then
            dmEnableAutoNotifyIE(60, ADOStrcnn)

        End If

        iStep = iStep & vbCrLf & "27. dmEnableAutoNotifyIE LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        pmsOpenSMSUtility()

        iStep = iStep & vbCrLf & "28. pmsOpenSMSUtility LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asVerifyLINEDISPLAY()

        iStep = iStep & vbCrLf & "29. asVerifyLINEDISPLAY LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asCheckGlobalVariableSetting()

        iStep = iStep & vbCrLf & "30. asCheckGlobalVariableSetting LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asShowQuickSaleMenu()

        iStep = iStep & vbCrLf & "31. asShowQuickSaleMenu LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        ' for displaying customer information window or not

        asShowCutomerInformationVBNet()

        iStep = iStep & vbCrLf & "32. asShowCutomerInformationVBNet LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        dmAllowAdminApp()

        iStep = iStep & vbCrLf & "33. dmAllowAdminApp LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        enable_AutoUploadXMLFILE(30000, (ADOStrcnn))

        iStep = iStep & vbCrLf & "34. enable_AutoUploadXMLFILE LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asLoadMenu()

        iStep = iStep & vbCrLf & "35. asLoadMenu LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        dmAutoDownloadUpdateInfo()

        iStep = iStep & vbCrLf & "36. dmAutoDownloadUpdateInfo LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        pmsoperatorwisepartyselection()

        iStep = iStep & vbCrLf & "37. pmsoperatorwisepartyselection LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        pmsCheckGSTActive()
        iStep = iStep & vbCrLf & "38. pmsCheckGSTActive LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")


        iStep = iStep & vbCrLf & "40. RE pmsModDos LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        iStep = iStep & vbCrLf & "41. MDI LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

    End Sub

    ''' <summary>
    ''' If cancellation is pending, the worker marks the result cancelled and reports 0 progress.
    ''' Otherwise it loads the control panel and revalidates the licence when showCpanel is False,
    ''' then hides, closes and disposes the login form. It relies on the cross-thread setting made
    ''' in MdiReLoad.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork

        On Error Resume Next

        If BackgroundWorker2.CancellationPending Then
            e.Cancel = True
            BackgroundWorker2.ReportProgress(0)
        Else

            If showCpanel = False Then
                Call SK_LoadCpanelForm(Me)
                Call pmsValidationOfLicense()
            End If

            frmLogin.Hide()
            frmLogin.Close()
            frmLogin.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' The product browse recordset for SALE is built on the worker thread and returned through
    ''' e.Result. The UI thread receives it in the completed handler.
    ''' </summary>
    Private Sub BgwProductLoad_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BgwProductLoad.DoWork
        On Error Resume Next
        Dim rstTemp As New ADODB.Recordset
        rstTemp = pms.objSaleRsd.asBrowsProduct("SALE", 0, 1, False, "", "SALE", "", 0)
        e.Result = rstTemp
    End Sub

    ''' <summary>
    ''' If DoWork raised an error, reading e.Result throws. On Error Resume Next then leaves rsdPrd
    ''' with its previous value.
    ''' </summary>
    Private Sub BgwProductLoad_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwProductLoad.RunWorkerCompleted
        On Error Resume Next
        pms.objSaleRsd.rsdPrd = e.Result
    End Sub

    ''' <summary>
    ''' JK_CanRunServerDatabaseMaintenance gates the whole action; when it returns False, nothing
    ''' else runs.
    ''' </summary>
    Private Sub InvoiceRearrange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InvoiceReArrange.Click
        If Not JK_CanRunServerDatabaseMaintenance("Invoice Re-Arrange", True) Then Exit Sub

        Dim x As Integer

        ' A popup result of 2 opens FrmMultiUtility centred as a child of this form and returns; 0
        ' just returns. Any other value goes on to the deletion below.
        x = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "Invoice Re-Arrange", "Invoice Re-Arrange", "&Old", "&New", False, False, 0, True, 0)

        If x = 2 Then

            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()

        End If
        If x = 2 Or x = 0 Then Exit Sub

        Dim sConn As New OleDbConnection
        Dim sConn1 As New OleDbConnection
        Dim sCmd As New OleDbCommand
        Dim Sql As String = ""
        Dim iCount1 As Integer = 0
        Dim iCount As Integer
        Dim sMsg As String = ""

        sMsg = "Please Close All Entry Sections From All Computers."

        sMsg = sMsg & vbCrLf & vbCrLf & "Do You Want To Continue?" & vbCrLf

        If MsgBox(sMsg, MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Invoice Re-Arrange") = MsgBoxResult.No Then Exit Sub

        Dim db As Database
        Dim ws As Workspace
        Dim DBName As String

        Dim tdfLoop As TableDef, fld As Field
        Dim j, k As Short
        Dim i As Object

        Try

            ' DAO opens the pms.File2 .accdb with its password only to list table names. The
            ' deletes themselves run through sConn, which uses ADOStrcnn3. common.count and
            ' common.tblname are shared fields overwritten here.
            DBName = pms.File2 & ".accdb"

            ws = DAODBEngine_definst.Workspaces(0)

            db = ws.OpenDatabase(DBName, False, False, ";pwd=" & pms.D_pwd)

            common.count = db.TableDefs.Count
            If sConn.State = ConnectionState.Closed Then
                sConn.ConnectionString = ADOStrcnn3
                sConn.Open()
            End If
            If common.count > 0 Then
                Sql = ""
                For i = 0 To common.count - 1
                    common.tblname = db.TableDefs.Item(i).Name 'Name of table

                    ' System tables whose names start with MSYS are skipped, as are CONFIG,
                    ' OPERATOR, OPERATORRIGHT, OPERATORGROUP and OPERATORGROUPRIGHT, so settings
                    ' and operator rights survive. Names are uppercased before comparison, so
                    ' "OperatorRight" is also skipped.
                    If (UCase(VB.Left(common.tblname, 4)) <> "MSYS") Then
                        If UCase(common.tblname) <> "CONFIG" And UCase(common.tblname) <> "OPERATOR" And UCase(common.tblname) <> "OPERATORRIGHT" And UCase(common.tblname) <> "OPERATORGROUP" And UCase(common.tblname) <> "OPERATORGROUPRIGHT" Then

                            If sCmd IsNot Nothing Then
                                Try
                                    sCmd.Dispose()
                                Catch ex1 As Exception

                                End Try
                            End If

                            ' Each delete has its own Try, so a failure on one table does not stop
                            ' the rest. The square brackets allow table names with spaces. iCount1
                            ' counts tables that had at least one row removed.
                            Try
                                Dim iCount2 As Integer = 0
                                Sql = ""
                                Sql = "delete * from [" & common.tblname & "]"
                                sCmd = New OleDbCommand(Sql, sConn)
                                iCount2 = sCmd.ExecuteNonQuery
                                sCmd.Dispose()
                                If iCount2 > 0 Then
                                    iCount1 = iCount1 + 1
                                End If
                            Catch ex2 As Exception

                            End Try

                        End If
                    End If
                Next
            End If

            ' The DAO database is closed before the ADO connection. The outer Catch repeats the
            ' close so an error during the loop does not leave the file open.
            Try
                db.Close()
            Catch ex As Exception

            End Try


            If sConn.State = ConnectionState.Open Then
                sConn.Close()
            End If

        Catch ex As Exception
            Try
                db.Close()
            Catch ex1 As Exception

            End Try
        End Try

        ' The second phase opens a separate connection with ADOStrcnn and empties the xxx table.
        ' iCount receives the number of rows it removed.
        iCount = 0

        Try
            If sConn1.State = ConnectionState.Closed Then
                sConn1.ConnectionString = ADOStrcnn
                sConn1.Open()
            End If

            If sCmd IsNot Nothing Then
                Try
                    sCmd.Dispose()
                Catch ex1 As Exception

                End Try
            End If

            Try
                Sql = ""
                Sql = "delete * from [xxx]"
                sCmd = New OleDbCommand(Sql, sConn1)
                iCount = sCmd.ExecuteNonQuery
                sCmd.Dispose()
                If sConn1.State = ConnectionState.Open Then
                    sConn1.Close()
                End If
            Catch ex2 As Exception

            End Try

        Catch ex As Exception

        End Try

        ' pmsSaleInvMaxNo is cleared after the deletes so it no longer holds values from before
        ' them. The success message follows.
        pmsSaleInvMaxNo.Clear()

        MsgBox("Invoice Re-Arrange Completed Successfully.", MsgBoxStyle.Information, "Invoice Re-Arrange")

    End Sub

    ''' <summary>
    ''' The coordinator receives this form, the startup folder and three callbacks for starting the
    ''' service, stopping it and showing the backup dialog; it decides when each is invoked.
    ''' </summary>
    Private Sub MnuAutoBackupService_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuAutoBackupService.Click
        AutoBackupServiceUiCoordinator.ShowDetails(
            Me,
            Application.StartupPath,
            AddressOf StartAutoBackupService,
            AddressOf StopAutoBackupService,
            AddressOf ShowBackupDialogSafe)
    End Sub

End Class
