' Runs the main window's startup sequence when the form loads. It opens the database through pms,
' titles the window, and loads the operator's menus and rights. It then brings up the license,
' registration and marquee objects, the control panel, the idle-screen timer, the notification and
' backup services and the menus. Each step appends a timestamped milestone to LogMsg, which is
' written once near the end, before background threads copy the database and load discount data.
' The steps share module-level globals such as pms.G_Con, RegistrationNo, UseSMS, UseMAIL,
' UseIEMAIL and allowAppAdmin, so a step that reads one must stay after the step that sets it.
Partial Class MDIFormOld
    Inherits System.Windows.Forms.Form

    Public Sub MDIForm1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' With Resume Next, a failing step is skipped and loading carries on with the next
        ' statement, so later steps run even when an earlier one fails.
        On Error Resume Next
        InstallBackupCenterMenu()
        JK_ApplyServerMaintenanceUiState()
        ' Turns off the cross-thread check on control access, which matters here because
        ' BackgroundWorker4 and the threads started at the end run alongside the UI thread.
        Control.CheckForIllegalCrossThreadCalls = False
        Dim osGrp_UsrCde As Object
        Dim StrComputerName As String
        Dim LogMsg As String

        LogMsg = String.Empty
        ' LogMsg gathers numbered milestones for the single WriteLogjk call. "hh" is a 12-hour
        ' clock with no AM/PM marker, so a morning time and an evening time can look the same.
        LogMsg = LogMsg + vbCrLf + "1. Start Loading Mdi. " & Format(Now, "dd/MM/yy hh:mm:ss")

        frmLogin.Hide()
        StrComputerName = String.Empty

        Me.Refresh()

        ' The worker starts here and runs at the same time as everything that follows; Load does
        ' not wait for it to finish.
        BackgroundWorker4.RunWorkerAsync()
        Call Sk_Mod_Req_Globalfunction.rKCheckkhuhiEntryType()
        LogMsg = LogMsg + vbCrLf + "2. LOAD OF KHUSHIENTRY COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        LogMsg = LogMsg + vbCrLf + "3. ALLOW FULL PERMISSION FOR NODES COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")

        LogMsg = LogMsg + vbCrLf + "3.1. Dbopen START." & Format(Now, "dd/MM/yy hh:mm:ss")
        ' Dbopen has to come before any step that reads pms.Mytable1000, pms.Mytable328 or
        ' pms.G_Con, and nearly every later step does.
        pms.Dbopen()
        Me.Tag = 1
        LogMsg = LogMsg + vbCrLf + "3.2. Dbopen LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        pms.Menu_Renamed = 0

        ' The title takes the form Title ( company ). For example, a title "App" and companyinfo
        ' "Acme" give "App ( Acme )".
        Dim DispName As Object = My.Application.Info.Title & " ( " & pms.Mytable1000.Fields("companyinfo").Value & " )"
        Dim NoBlank As Object
        Dim PadLengthRight As Short
        Dim DateTimeString As String
        NoBlank = Len(DispName)
        ' The pad width is 100 minus the title length, so a 30-character title gives 70.
        PadLengthRight = 100 - (NoBlank)
        DateTimeString = Format(Today, "dd/MM/yy") + "  " + Format(Now, "hh:mm:ss tt")

        DateTimeString = AlignRight((DateTimeString), (PadLengthRight))
        Me.Text = DispName

        MDiMenuOff()   ' hide right menu, clear and exit
        LogMsg = LogMsg + vbCrLf + "4. MDiMenuOff LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")
        osGrp_UsrCde = 0
        ' The operator's group code decides whether operator-specific menus load; a group of 0
        ' skips SK_LoadOperatorMenu.
        osGrp_UsrCde = jk_Return_Group(pms.LoginOperator)
        LogMsg = LogMsg + vbCrLf + "5. K_Return_Group LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")
        If (osGrp_UsrCde <> 0) Then ' since it will come back on form load
            PmsUserRightsNet4.Sk_ModOperator.SK_LoadOperatorMenu(pms.LoginOperator, Me, pms.G_Con)
            LogMsg = LogMsg + vbCrLf + "6. SK_LoadOperatorMenu LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")
        End If
        pmsuser = New PmsUserRightsNet4.Main
        ' The rights object gets the shared connection before LoadMain is called with it.
        pmsuser.G_conJK = pms.G_Con

        pmsuser.LoadMain(pms.G_Con)
        LogMsg = LogMsg + vbCrLf + "7. PmsUserRightsNet4 LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")
        Load_MDIMENU = True

        ' empservicesettings
        mnuempservice.Visible = False
        mnuempservice.Enabled = False

        Dim rsEmp As New ADODB.Recordset
        ' A static cursor is used so that RecordCount returns a real count for the check below.
        rsEmp.Open("select * from Parameter2 where FieldName1 ='ShowEmpServices'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        If rsEmp.RecordCount > 0 Then
            ' Val reads the leading number of the text, so "1" switches the menu on, while an
            ' empty or non-numeric value gives 0 and keeps it hidden.
            If Val(rsEmp("FieldValue1").Value) = 1 Then
                mnuempservice.Visible = True
                mnuempservice.Enabled = True
                EmpServiceSettings()
            Else
                mnuempservice.Visible = False
                mnuempservice.Enabled = False
            End If

        End If
        rsEmp.Close()
        LogMsg = LogMsg + vbCrLf + "8. EmpServiceSettings LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")

        pms.DotNetVal = "4.0"
        LogMsg = LogMsg + vbCrLf + "9. asCheckFrameworkVersion LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")
        asWriteLogForPmsUtility("DOT NET VERSION: " & DotNetVal, False)
        If IO.File.Exists(My.Application.Info.DirectoryPath & "\pmsProgressBar4.exe") = False Then
            IO.File.Copy(My.Application.Info.DirectoryPath & "\pmsProgressBar4.exe", My.Application.Info.DirectoryPath & "\pmsProgressBar.exe", True)
        End If
        If IO.File.Exists(My.Application.Info.DirectoryPath & "\pmsUtility4.exe") = False Then
            IO.File.Copy(My.Application.Info.DirectoryPath & "\pmsUtility4.exe", My.Application.Info.DirectoryPath & "\pmsUtility.exe", True)
            IO.File.Copy(My.Application.Info.DirectoryPath & "\pmsUtility4.XmlSerializers.dll", My.Application.Info.DirectoryPath & "\pmsUtility.XmlSerializers.dll", True)

        End If

        ' The license object is built on the same connection and is then given the operator name
        ' and an exe version.
        pmslic = New PmsGuidSourceNet4.main()
        pmslic.main(pms.G_Con, "")
        pmslic.Myoperatorname = pms.LoginOperator

        pmslic.getExeVersion = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision
        LogMsg = LogMsg + vbCrLf + "10. PmsUserRightsNet4 LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")

        ' This sets the global RegistrationNo, which is logged next and gates the IE-mail notifier
        ' below.
        asMdlXML.asGetRegistrationNo()
        asWriteLogForPmsUtility("REGISTRATION NO USING PMSGUIDSOURCENET: " & RegistrationNo, False)
        LogMsg = LogMsg + vbCrLf + "12. LIC NO LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")
        pmsmarquee = New pmsMarqueeNet4.ExpiryMarquee()
        pmsCallMarquee()
        LogMsg = LogMsg + vbCrLf + "13. pmsCallMarquee LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")


        pmsValidationOfLicense()
        LogMsg = LogMsg + vbCrLf + "14. pmsValidationOfLicense LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")

        ' UCase makes the match case-insensitive, so "final" and "Final" both run
        ' Sk_DelAllTinTout.
        If UCase(pms.LoginOperator) = "FINAL" Then
            Sk_DelAllTinTout()
        End If
        LogMsg = LogMsg + vbCrLf + "15. Sk_DelAllTinTout LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")


        asFillCPanelMasterForMaintanance()
        LogMsg = LogMsg + vbCrLf + "16. asFillCPanelMasterForMaintanance LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")

        SK_LoadCpanelForm(Me)


        showCpanel = True
        LogMsg = LogMsg + vbCrLf + "17. SK_LoadCpanelForm LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")

        PmsStartupCheck()
        LogMsg = LogMsg + vbCrLf + "18. PmsStartupCheck LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")
        'Marquee and IDLE screen Runing
        Picture1.Width = Me.Width
        ' The scrollexpiry setting shows or hides the marquee strip and the browser as a pair.
        If pms.Mytable328.Fields("scrollexpiry").Value = True Then
            Picture1.Visible = True
            WebBrowser1.Visible = True
        Else
            Picture1.Visible = False
            WebBrowser1.Visible = False
        End If

        'screen start calculation by idle time
        strSqlFestival = getScreenSaverSaverList()
        ' The idle counter is reset before Timer7 starts, so idle time is counted from the end of
        ' loading.
        IdleCtr = 0
        asGetComputerName()
        LogMsg = LogMsg + vbCrLf + "19. asGetComputerName LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")
        Timer7.Enabled = True

        pmsStartRTBackup()
        LogMsg = LogMsg + vbCrLf + "20. pmsStartRTBackup LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        ' These three calls set UseSMS, UseMAIL and UseIEMAIL, which are logged and tested just
        ' below, so they have to stay ahead of that code.
        asMdlXML.asVerifyUseSMS()
        LogMsg = LogMsg + vbCrLf + "21. asVerifyUseSMS LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")
        asMdlXML.asVerifyUseMAIL()
        LogMsg = LogMsg + vbCrLf + "22. asVerifyUseMAIL LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")
        asMdlXML.asVerifyUseIE_MAIL()

        LogMsg = LogMsg + vbCrLf + "23. asVerifyUseIE_MAIL LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")
        asWriteLogForPmsUtility("USESMS: " & UseSMS & ",  USEMAIL: " & UseMAIL & ",  USEIEMAIL: " & UseIEMAIL, False)
        ' The IE-mail auto-notifier starts only when that channel is enabled and a registration
        ' number was found.
        If UseIEMAIL And (RegistrationNo <> "") Then
            dmEnableAutoNotifyIE(60, pms.ADOStrcnn)
        End If
        LogMsg = LogMsg + vbCrLf + "24. dmEnableAutoNotifyIE LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")
        pmsOpenSMSUtility()
        LogMsg = LogMsg + vbCrLf + "25. pmsOpenSMSUtility LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")
        asVerifyLINEDISPLAY()
        LogMsg = LogMsg + vbCrLf + "26. asVerifyLINEDISPLAY LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")

        asCheckGlobalVariableSetting()
        LogMsg = LogMsg + vbCrLf + "27. asCheckGlobalVariableSetting LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")


        asShowQuickSaleMenu()
        LogMsg = LogMsg + vbCrLf + "28. asShowQuickSaleMenu LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")

        'customer information
        asShowCutomerInformationVBNet()
        LogMsg = LogMsg + vbCrLf + "29. asShowCutomerInformationVBNet LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        dmAllowAdminApp()

        LogMsg = LogMsg + vbCrLf + "30. dmAllowAdminApp LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")
        ' This can only turn the Adminapp item off; nothing in Load switches it back on.
        If Not (allowAppAdmin) Then
            Adminapp.Enabled = False
        End If
        enable_AutoUploadXMLFILE(30000, pms.ADOStrcnn)
        LogMsg = LogMsg + vbCrLf + "31. enable_AutoUploadXMLFILE LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asLoadMenu()
        LogMsg = LogMsg + vbCrLf + "32. asLoadMenu LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")

        dmAutoDownloadUpdateInfo()
        LogMsg = LogMsg + vbCrLf + "33. dmAutoDownloadUpdateInfo LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")


        pmsoperatorwisepartyselection()
        LogMsg = LogMsg + vbCrLf + "34. pmsoperatorwisepartyselection LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")
        Sk_Mod_Req_Globalfunction.pmsCheckGSTActive()
        LogMsg = LogMsg + vbCrLf + "35. pmsCheckGSTActive LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")

        ' jk_Rmacheck is compared as the text "True". When it matches, the maintenance check is
        ' skipped, but milestone 36 is still logged.
        If jk_Rmacheck = "True" Then
            LogMsg = LogMsg + vbCrLf + "36. asCheckIfDatamaintananceIsRequiredOrNot LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")
        Else
            Dim objpmsUtl2 As New PmsUtl2
            objpmsUtl2.asCheckIfDatamaintananceIsRequiredOrNot(0)
            LogMsg = LogMsg + vbCrLf + "36. asCheckIfDatamaintananceIsRequiredOrNot LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")
        End If
        LogMsg = LogMsg + vbCrLf + "37. RE pmsModDos LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")
        LogMsg = LogMsg + vbCrLf + "38. MDI LOADING COMPLETE. " & Format(Now, "dd/MM/yy hh:mm:ss")
        ' The whole accumulated log is written in one call. The steps after this point are not
        ' included in it.
        WriteLogjk(LogMsg, True, "MDIFORM_LOAD")


        '*********************************************Start Process*********************************
        Dim objPmsEssGbNet4 As New pmsEssGbNet
        objPmsEssGbNet4.dmClearLockedInvNoFromXXX()
        objPmsEssGbNet4.asRemoveOtherApplicationFromXXX()
        Dim obj1 As New clsPmsFormInformations
        obj1.asGetMissingInvList(pms.fileName, False)
        obj1.asCopyMissingFileInfoToClient(pms.fileName)
        obj1.asShowMissingInvoice(pms.fileName)
        ' The Or below is not short-circuiting, so the custinfo row is always read. Its
        ' filedvalue2 counts as on when its first three characters contain a "1", for example
        ' "010".
        Dim objCustRow2() As DataRow = GetParameter2DataTable("fieldname1='custinfo'", False, 0, False)

        If pms.Mytable328.Fields("saleautoshowqtyf2").Value = True Or objCustRow2(0)("filedvalue2").ToString.Substring(0, 3).Contains("1") Then
            ' This thread copies the live database into WArea as a dated snapshot, without holding
            ' up the form.
            Dim t1 As New Threading.Thread(Sub()
                                               Dim strSourceFile As String = pms.fileName & ".accdb"
                                               Dim strDbName As String
                                               ' Trace for fileName "C:\Data\CoS12": the source is
                                               ' "C:\Data\CoS12.accdb", Mid starts at 1-based
                                               ' position 9 and gives "CoS12.accdb", and trimming
                                               ' from the last dot gives "CoS12".
                                               strDbName = Mid(strSourceFile, strSourceFile.LastIndexOf("\") + 2, Len(strSourceFile) - pms.fileName.LastIndexOf("\"))
                                               strDbName = Mid(strDbName, 1, strDbName.LastIndexOf("."))
                                               ' The name part is upper-cased and split on "S", and
                                               ' the piece after the first S is used. For "COS12"
                                               ' that piece is "12", which gives "PmsArAi12".
                                               Dim strArName As String = "PmsArAi" & Split(strDbName.ToUpper(), "S").GetValue(1)
                                               Dim fso As IWshRuntimeLibrary.FileSystemObject
                                               ' The copy is skipped if a snapshot already exists
                                               ' and was last written today, so it runs at most
                                               ' once per day per snapshot name.
                                               If IO.File.Exists(WArea & "\" & strArName & ".accdb") AndAlso IO.File.GetLastWriteTime(WArea & "\" & strArName & ".accdb").Date = Now.Date Then
                                                   Exit Sub
                                               End If
                                               ' The copy also waits for the server-maintenance
                                               ' gate, with "Dashboard Snapshot Refresh" as the
                                               ' label; if the gate refuses, the thread ends
                                               ' without copying.
                                               If Not JK_CanRunServerDatabaseMaintenance("Dashboard Snapshot Refresh", False) Then
                                                   Exit Sub
                                               End If
                                               fso = New IWshRuntimeLibrary.FileSystemObject
                                               ' The third argument is True, so an older snapshot
                                               ' with the same name is overwritten.
                                               fso.CopyFile(pms.fileName & ".accdb", WArea & "\" & strArName & ".accdb", True)
                                               fso = Nothing
                                           End Sub)
            t1.Start()
        End If

        Dim tr4 As Threading.Thread
        ' The discount table loads on its own thread, and Load returns without waiting for it.
        tr4 = New Threading.Thread(AddressOf KbModCommonForAll.getDiscountDataTable)
        tr4.Start()

        ' Exit Sub keeps normal completion from running into the handler lines below.
        Exit Sub
pHandler:
        ' The handler adds the error text to LogMsg, shows it in a message box and resumes at the
        ' statement after the failing one.
        LogMsg = LogMsg + vbCrLf + Err.Description & Format(Now, "dd/MM/yy hh:mm:ss")
        MsgBox("Error on Load: " & Err.Description)
        Resume Next
    End Sub
End Class
