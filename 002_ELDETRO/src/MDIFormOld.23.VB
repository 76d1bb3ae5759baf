Imports pmsCommonNet4.ModuleMDI

Imports pmsCommonNet4.ModuleMDI.rsGstSysConfiguration
Imports pmsCommonNet4.ModuleMDI.PmsModDosBase

Imports PmsUserRightsNet4.Sk_ModOperator
Imports PmsUserRightsNet4.ModUserRight


Imports AutoExportBase
Imports pmsCommonNet4.ModApplication
Partial Class MDIFormOld
    Inherits System.Windows.Forms.Form

    Private Sub MdiReLoad()
        On Error Resume Next

        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False


        Dim ls As String = String.Empty
        ls &= vbCrLf & "1. Start Loading Mdi." & Format(Now, "dd/MM/yy hh:mm:ss")


        frmLogin.Hide()

        Dim Mystr As String = String.Empty
        Dim MytableAllow As New ADODB.Recordset


        Mystr = "Select fieldvalue1 from parameter2 where UCASE(fieldname1)='ALLOWFULLPERMISSIONFORNODES'"

        MytableAllow.Open(Mystr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If Val(CStr(MytableAllow.RecordCount)) > 0 Then
            If Not MytableAllow.Fields("Fieldvalue1").Value = 0 Then

                Dim usr, dir, WArea, UName, UDom, shellName As Object
                Dim FileName1 As Object


                WArea = Module1.WArea
                UName = Environ("USERNAME")
                UDom = Environ("USERDOMAIN")
                usr = Environ("USERDOMAIN") & "\" & Environ("USERNAME")

                shellName = CreateObject("Wscript.Shell")

                dir = CreateObject("Scripting.FileSystemObject")

                If dir.FolderExists(WArea) Then
                    FileName1 = shellName.Run("%COMSPEC% /c echo Y| cacls """ & WArea & """ /t /c /g everyone:F", 0, True)
                    If FileName1 <> 0 Then
                    End If
                End If

            End If


        Else
            G_Con.Execute("Insert into parameter2 (fieldname1,fieldvalue1)values('ALLOWFULLPERMISSIONFORNODES',0)")

        End If
        MytableAllow.Close()

        ls &= vbCrLf & "2. ALLOW FULL PERMISSION FOR NODES COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")



        asWriteLogForPmsUtility("", True)


        ls &= vbCrLf & "3. pmsModDos Loading COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        Dim LstrStatusBar As New Compatibility.VB6.FixedLengthString(100)
        Dim LstrStatusText As String = String.Empty
        Dim LstrCurrBranchName, LstrOperatorName, ls_empty_Space As Object
        Dim LintBranchNamelength As Object
        Dim LintTempLength As Short


        pms.Menu_Renamed = 0

        ls_empty_Space = My.Application.Info.Title & " ( " & Mytable1000.Fields("companyinfo").Value & " )"


        LintBranchNamelength = Len(ls_empty_Space)
        LintTempLength = 100 - LintBranchNamelength


        LstrStatusText = String.Concat(Compatibility.VB6.Format(Today, "DD/MM/YY"), "  ", Compatibility.VB6.Format(TimeOfDay, "HH:MM:SS AMPM"))


        LstrStatusText = AlignRight(LstrStatusText, LintTempLength)


        Me.Text = ls_empty_Space


        Sk_Mod_Req_Globalfunction.rKCheckkhuhiEntryType()

        If Load_MDIMENU = False Then
            MDiMenuOff()
            ls &= vbCrLf & "6. MDiMenuOff LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

            Dim LobjOperatorGroup As Object = K_Return_Group(LoginOperator)
            ls &= vbCrLf & "7. K_Return_Group LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

            pmsuser = New PmsUserRightsNet4.Main

            pmsuser.G_conJK = G_Con
            pmsuser.LoadMain(G_Con)
            ls &= vbCrLf & "8. PmsUserRightsNet4 LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

            SK_LoadOperatorMenu(LoginOperator, Me, Nothing)
            ls &= vbCrLf & "9. SK_LoadOperatorMenu LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        End If

        mnuempservice.Visible = False
        mnuempservice.Enabled = False

        Dim rspar2 As New ADODB.Recordset
        rspar2.Open("select * from Parameter2 where FieldName1 ='ShowEmpServices'", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If rspar2.RecordCount > 0 Then
            If Val(rspar2.Fields("FieldValue1").Value) = 1 Then
                mnuempservice.Visible = True
                mnuempservice.Enabled = True
            Else
                mnuempservice.Visible = False
                mnuempservice.Enabled = False
            End If
        End If
        rspar2.Close()


        EmpServiceSettings()
        ls &= vbCrLf & "10. EmpServiceSettings LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asCheckFrameworkVersion()

        ls &= vbCrLf & "11. asCheckFrameworkVersion LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asWriteLogForPmsUtility("DOT NET VERSION: " & DotNetVal, False)

        pmslol = New PmsLoyaltyProNet4.Main
        pmsmarquee = New pmsMarqueeNet4.ExpiryMarquee
        System.IO.File.Copy(My.Application.Info.DirectoryPath & "\pmsProgressBar4.exe", My.Application.Info.DirectoryPath & "\pmsProgressBar.exe", True)

        System.IO.File.Copy(My.Application.Info.DirectoryPath & "\pmsUtility4.exe", My.Application.Info.DirectoryPath & "\pmsUtility.exe", True)

        System.IO.File.Copy(My.Application.Info.DirectoryPath & "\pmsUtility4.XmlSerializers.dll", My.Application.Info.DirectoryPath & "\pmsUtility.XmlSerializers.dll", True)

        pmslic = New PmsGuidSourceNet4.main
        pmslic.main(G_Con, "")
        ls &= vbCrLf & "12. PmsUserRightsNet4 LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        pmslic.Myoperatorname = LoginOperator

        pmslic.getExeVersion = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision

        asGetRegistrationNo()
        asWriteLogForPmsUtility("REGISTRATION NO USING PMSGUIDSOURCENET: " & RegistrationNo, False)

        ls &= vbCrLf & "14. LIC NO LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        pmsCallMarquee()
        ls &= vbCrLf & "15. pmsCallMarquee LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        pmsValidationOfLicense()
        ls &= vbCrLf & "16. pmsValidationOfLicense LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        If UCase(LoginOperator) = "FINAL" Then

            PmsUtl.Sk_DelAllTinTout()

        End If

        ls &= vbCrLf & "17. Sk_DelAllTinTout LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")


        SK_ModCpanel.asFillCPanelMasterForMaintanance()

        ls &= vbCrLf & "18. asFillCPanelMasterForMaintanance LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")


        ls &= vbCrLf & "19. SK_LoadCpanelForm LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        PmsUtl.PmsStartupCheck()

        ls &= vbCrLf & "20. PmsStartupCheck LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        Dim lstrinvtypeJK As String
        Dim lstrinvtypeJKFilter, lstrNumfildJK As Object
        Dim lstrnumfildsizeJK As Object


        lstrinvtypeJK = String.Empty

        lstrinvtypeJK = "SALE"
        lstrinvtypeJKFilter = "SALE"

        lstrNumfildJK = "InvNo"
        lstrnumfildsizeJK = Mytable328.Fields("billseriessize").Value - 1

        Picture1.Width = Me.Width

        If Mytable328.Fields("scrollexpiry").Value = True Then
            Picture1.Visible = True
            WebBrowser1.Visible = True
        Else
            Picture1.Visible = False
            WebBrowser1.Visible = False

        End If

        Dim MyidlelogOutok As String = String.Empty
        MyidlelogOutok = JK_GetIdleLogOutTime(LoginOperator)
        If MyidlelogOutok <> "" Then

        End If


        strSqlFestival = getScreenSaverSaverList()
        IdleCtr = 0

        asGetComputerName()


        ls &= vbCrLf & "21. asGetComputerName LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        Timer7.Enabled = True


        pmsStartRTBackup()
        ls &= vbCrLf & "22. pmsStartRTBackup LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        If Class1.JK_detectAccept(DotNetVal) = False Then

        End If
        ls &= vbCrLf & "23. JK_detectAccept LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asVerifyUseSMS()

        ls &= vbCrLf & "24. asVerifyUseSMS LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asVerifyUseMAIL()

        ls &= vbCrLf & "25. asVerifyUseMAIL LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asVerifyUseIE_MAIL()

        ls &= vbCrLf & "26. asVerifyUseIE_MAIL LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asWriteLogForPmsUtility("USESMS: " & UseSMS & ",  USEMAIL: " & UseMAIL & ",  USEIEMAIL: " & UseIEMAIL, False)

        If UseIEMAIL = True And RegistrationNo <> "" Then
            dmEnableAutoNotifyIE(60, ADOStrcnn)
        End If
        ls &= vbCrLf & "27. dmEnableAutoNotifyIE LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        pmsOpenSMSUtility()

        ls &= vbCrLf & "28. pmsOpenSMSUtility LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asVerifyLINEDISPLAY()

        ls &= vbCrLf & "29. asVerifyLINEDISPLAY LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asCheckGlobalVariableSetting()

        ls &= vbCrLf & "30. asCheckGlobalVariableSetting LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asShowQuickSaleMenu()

        ls &= vbCrLf & "31. asShowQuickSaleMenu LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asShowCutomerInformationVBNet()

        ls &= vbCrLf & "32. asShowCutomerInformationVBNet LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")


        dmAllowAdminApp()

        ls &= vbCrLf & "33. dmAllowAdminApp LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        If allowAppAdmin = False Then
            Adminapp.Enabled = False
        End If

        enable_AutoUploadXMLFILE(30000, ADOStrcnn)

        ls &= vbCrLf & "34. enable_AutoUploadXMLFILE LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        asLoadMenu()

        ls &= vbCrLf & "35. asLoadMenu LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        dmAutoDownloadUpdateInfo()

        ls &= vbCrLf & "36. dmAutoDownloadUpdateInfo LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        pmsoperatorwisepartyselection()

        ls &= vbCrLf & "37. pmsoperatorwisepartyselection LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        Sk_Mod_Req_Globalfunction.pmsCheckGSTActive()


        ls &= vbCrLf & "38. pmsCheckGSTActive LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")

        ls &= vbCrLf & "40. RE pmsModDos LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")


        ls &= vbCrLf & "41. MDI LOADING COMPLETE." & Format(Now, "dd/MM/yy hh:mm:ss")


        WriteLogjk(ls, True, "MdiReLoad")
        Exit Sub

ex_Renamed:
        ls &= vbCrLf & Err.Description & Format(Now, "dd/MM/yy hh:mm:ss")
        MsgBox("Error on Load: " & Err.Description)
        Resume Next


    End Sub
    Private Sub BackgroundWorker2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        On Error Resume Next
        If BackgroundWorker2.CancellationPending Then
            e.Cancel = True
            BackgroundWorker2.ReportProgress(0)
        Else


            If Not showCpanel = True Then

                SK_LoadCpanelForm(Me)

                pmsValidationOfLicense()
                WriteLogjk("16. pmsValidationOfLicense LOADING COMPLETE.", False, "MDIFORM_LOAD")

            End If
            frmLogin.Hide()
            frmLogin.Close()
            frmLogin.Dispose()

        End If
    End Sub

    Private Sub BgwProductLoad_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgwProductLoad.DoWork
        On Error Resume Next

        Dim MytableRsd As New ADODB.Recordset

        MytableRsd = objSaleRsd.asBrowsProduct("SALE", 0, 1, False, "", "SALE", "", 0)
        e.Result = MytableRsd


    End Sub

    Private Sub BgwProductLoad_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwProductLoad.RunWorkerCompleted
        On Error Resume Next
        objSaleRsd.rsdPrd = e.Result

    End Sub


End Class
