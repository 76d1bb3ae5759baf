' Builds the main MDI window at startup, shuts the whole application down on exit, and handles a
' set of menu clicks. Load_MdiForm runs a long fixed sequence against the shared connection
' pms.G_Con. It reads or seeds a parameter2 flag, opens the database, sets the caption, loads
' operator rights and menus, copies helper executables, checks licensing and then switches on
' optional services, logging a numbered step after each. Several menu handlers only store a mode
' code in a shared pms field, for example 702 or 703 before the party form loads. On Error Resume
' Next appears throughout, so a failing step does not stop the steps after it.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Partial Friend Class MDIFormOld
	Inherits System.Windows.Forms.Form

	Private Sub Load_MdiForm()
        ' Turning this off stops Windows Forms from raising InvalidOperationException when another
        ' thread touches this form's controls.
        System.Windows.Forms.Form.CheckForIllegalCrossThreadCalls = False
        On Error Resume Next
        WriteLogjk("1. Start Loading Mdi.", True, "MDIFORM_LOAD")
        Dim Methobj7 As Object
        Dim Methobj8 As Object
        Dim Methobj9 As Object
        Dim REstr As String = String.Empty
        Dim RS As New ADODB.Recordset
        ' The ALLOWFULLPERMISSIONFORNODES row decides whether the work-area folder gets its
        ' permissions opened. A missing row is created with value 0 below, so a first run never
        ' changes permissions; only a nonzero value does.
        REstr = "Select fieldvalue1 from parameter2 where UCASE(fieldname1)='ALLOWFULLPERMISSIONFORNODES'"
        RS.Open(REstr, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        Dim strDomain As Object
        Dim strWArea As Object
        Dim strUser As Object
        Dim strDomainUser As Object
        Dim objShell As Object
        Dim lngResult As Object
        Dim objFso As Object
        If Val(RS.RecordCount) > 0 Then
            If Not RS("Fieldvalue1").Value = 0 Then
                strWArea = WArea
                strUser = Environ("USERNAME")
                strDomain = Environ("USERDOMAIN")
                strDomainUser = Environ("USERDOMAIN") & "\" & Environ("USERNAME")
                objShell = CreateObject("Wscript.Shell")
                objFso = CreateObject("Scripting.FileSystemObject")
                If objFso.FolderExists(strWArea) Then
                    ' Runs the command shell hidden (window style 0) and waits for it to finish
                    ' (True). The piped Y answers the confirmation prompt that cacls shows. /t
                    ' recurses into subfolders, /c carries on past errors, and /g everyone:F
                    ' grants full control. The empty If that follows means a nonzero exit code
                    ' does not change what happens next.
                    lngResult = objShell.Run("%COMSPEC% /c echo Y| cacls """ & strWArea & """ /t /c /g everyone:F", 0, True)
                    If lngResult <> 0 Then
                    End If
                End If
            End If
        Else
            ' Seeds the flag with 0, so the next start finds the row and leaves the folder
            ' permissions alone.
            pms.G_Con.Execute("Insert into parameter2 (fieldname1,fieldvalue1)values('ALLOWFULLPERMISSIONFORNODES',0)")
        End If
        RS.Close()
        WriteLogjk("2. ALLOW FULL PERMISSION FOR NODES COMPLETE.", False, "MDIFORM_LOAD")
        asWriteLogForPmsUtility("", True)
        WriteLogjk("3. pmsModDos Loading COMPLETE.", False, "MDIFORM_LOAD")

        Dim s10 As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(100)
        Dim Getcursoradta As String
        Getcursoradta = ""
        WriteLogjk("4. Dbopen START.", False, "MDIFORM_LOAD")
        ' Runs before pms.Mytable1000 and pms.Mytable328 are read further down.
        pms.Dbopen()
        Me.Tag = 1
        WriteLogjk("5. Dbopen LOADING COMPLETE.", False, "MDIFORM_LOAD")
        pms.Menu_Renamed = 0
        Dim ss As Object
        Dim aa As Object
        ' The caption is the application title followed by the company name in parentheses.
        ss = My.Application.Info.Title & " ( " & pms.Mytable1000.Fields("companyinfo").Value & " )"
        aa = Len(ss)
        ' bb is the space left in a 100-character line after the caption. For example, a
        ' 40-character caption gives bb = 60, and the date/time text is right-aligned in that
        ' width.
        Dim bb As Short = 100 - aa
        Getcursoradta = Microsoft.VisualBasic.Compatibility.VB6.Format(Today, "DD/MM/YY") & "  " & Microsoft.VisualBasic.Compatibility.VB6.Format(TimeOfDay, "HH:MM:SS AMPM")
        Getcursoradta = AlignRight(Getcursoradta, bb)
        Me.Text = ss

        'Disable main menus
        Call MDiMenuOff()
        WriteLogjk("6. MDiMenuOff LOADING COMPLETE.", False, "MDIFORM_LOAD")
        Dim Grpcd As Object = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(pms.LoginOperator)
        WriteLogjk("7. K_Return_Group LOADING COMPLETE.", False, "MDIFORM_LOAD")

        ' The rights component gets the shared connection before LoadMain is called on it.
        JK_ModUserRightGlobalfunction.pmsuser = New PmsUserRightsNet4.Main
        JK_ModUserRightGlobalfunction.pmsuser.G_conJK = pms.G_Con

        JK_ModUserRightGlobalfunction.pmsuser.LoadMain(pms.G_Con)
        WriteLogjk("8. PmsUserRightsNet4 LOADING COMPLETE.", False, "MDIFORM_LOAD")

        Call PmsUserRightsNet4.Sk_ModOperator.SK_LoadOperatorMenu(pms.LoginOperator, Me, pms.G_Con)
        WriteLogjk("9. SK_LoadOperatorMenu LOADING COMPLETE.", False, "MDIFORM_LOAD")

        ' Employee services start hidden. They are shown only when a ShowEmpServices row exists
        ' with value 1; any other value, or no row at all, leaves them hidden.
        mnuempservice.Visible = False
        mnuempservice.Enabled = False
        Dim Mytable4 As New ADODB.Recordset
        Mytable4.Open("select * from Parameter2 where FieldName1 ='ShowEmpServices'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        If Mytable4.RecordCount > 0 Then
            If Val(Mytable4("FieldValue1").Value) = 1 Then
                mnuempservice.Visible = True
                mnuempservice.Enabled = True
            Else
                mnuempservice.Visible = False
                mnuempservice.Enabled = False
            End If
        End If
        Mytable4.Close()
        EmpServiceSettings()
        WriteLogjk("10. EmpServiceSettings LOADING COMPLETE.", False, "MDIFORM_LOAD")
        pms.asCheckFrameworkVersion()
        WriteLogjk("11. asCheckFrameworkVersion LOADING COMPLETE.", False, "MDIFORM_LOAD")
        asWriteLogForPmsUtility("DOT NET VERSION: " & pms.DotNetVal, False)
        JK_ModUserRightGlobalfunction.pmslol = New PmsLoyaltyProNet4.Main
        JK_ModUserRightGlobalfunction.pmsmarquee = New pmsMarqueeNet4.ExpiryMarquee
        ' Copies the "4"-suffixed files over the unsuffixed names, overwriting them on every
        ' start. If a source file is missing, the error is swallowed and loading continues.
        System.IO.File.Copy(My.Application.Info.DirectoryPath & "\pmsProgressBar4.exe", My.Application.Info.DirectoryPath & "\pmsProgressBar.exe", True)

        System.IO.File.Copy(My.Application.Info.DirectoryPath & "\pmsUtility4.exe", My.Application.Info.DirectoryPath & "\pmsUtility.exe", True)
        System.IO.File.Copy(My.Application.Info.DirectoryPath & "\pmsUtility4.XmlSerializers.dll", My.Application.Info.DirectoryPath & "\pmsUtility.XmlSerializers.dll", True)
        JK_ModUserRightGlobalfunction.pmslic = New PmsGuidSourceNet4.main
        JK_ModUserRightGlobalfunction.pmslic.main(pms.G_Con, "")
        WriteLogjk("12. PmsUserRightsNet4 LOADING COMPLETE.", False, "MDIFORM_LOAD")


        JK_ModUserRightGlobalfunction.pmslic.Myoperatorname = pms.LoginOperator
        JK_ModUserRightGlobalfunction.pmslic.getExeVersion = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision
        asMdlXML.asGetRegistrationNo()
        asWriteLogForPmsUtility("REGISTRATION NO USING PMSGUIDSOURCENET: " & asMdlXML.RegistrationNo, False)
        WriteLogjk("14. LIC NO LOADING COMPLETE.", False, "MDIFORM_LOAD")

        pmsCallMarquee()
        WriteLogjk("15. pmsCallMarquee LOADING COMPLETE.", False, "MDIFORM_LOAD")

        pmsValidationOfLicense()
        WriteLogjk("16. pmsValidationOfLicense LOADING COMPLETE.", False, "MDIFORM_LOAD")

        ' The operator name is compared case-insensitively, so "final" and "Final" also trigger
        ' this.
        If UCase(pms.LoginOperator) = "FINAL" Then
            PmsUtl.Sk_DelAllTinTout()
        End If
        WriteLogjk("17. Sk_DelAllTinTout LOADING COMPLETE.", False, "MDIFORM_LOAD")

        asFillCPanelMasterForMaintanance()
        WriteLogjk("18. asFillCPanelMasterForMaintanance LOADING COMPLETE.", False, "MDIFORM_LOAD")

        SK_LoadCpanelForm(Me)
        WriteLogjk("19. SK_LoadCpanelForm LOADING COMPLETE.", False, "MDIFORM_LOAD")

        PmsUtl.PmsStartupCheck()
        WriteLogjk("20. PmsStartupCheck LOADING COMPLETE.", False, "MDIFORM_LOAD")


        Dim PMYDEP As String
        PMYDEP = String.Empty
        PMYDEP = "SALE"
        Methobj9 = "SALE"
        Methobj8 = "InvNo"
        ' One less than the configured bill series size; a size of 6 gives 5.
        Methobj7 = pms.Mytable328.Fields("billseriessize").Value - 1
        ' Sends an Alt keystroke to the active window.
        SendKeys.Send("%")

        ' Stretches the banner picture to the full width of the form.
        Picture1.Width = Me.Width

        ' The scrollexpiry setting shows or hides the banner picture and the browser together.
        If pms.Mytable328.Fields("scrollexpiry").Value = True Then
            Picture1.Visible = True
            WebBrowser1.Visible = True
        Else
            Picture1.Visible = False
            WebBrowser1.Visible = False
        End If
        Dim logOutMinutes As String = String.Empty
        logOutMinutes = JK_ModTest.JK_GetIdleLogOutTime(pms.LoginOperator)
        If Not logOutMinutes = "" Then

        End If
        strSqlFestival = getScreenSaverSaverList()

        ' Resets the idle counter when the main window loads.
        IdleCtr = 0

        asGetComputerName()
        WriteLogjk("21. asGetComputerName LOADING COMPLETE.", False, "MDIFORM_LOAD")

        Timer7.Enabled = True
        pmsStartRTBackup()
        WriteLogjk("22. pmsStartRTBackup LOADING COMPLETE.", False, "MDIFORM_LOAD")

        If Class1.JK_detectAccept(pms.DotNetVal) = False Then

        End If
        WriteLogjk("23. JK_detectAccept LOADING COMPLETE.", False, "MDIFORM_LOAD")

        asVerifyUseSMS()
        WriteLogjk("24. asVerifyUseSMS LOADING COMPLETE.", False, "MDIFORM_LOAD")
        asVerifyUseMAIL()
        WriteLogjk("25. asVerifyUseMAIL LOADING COMPLETE.", False, "MDIFORM_LOAD")
        asVerifyUseIE_MAIL()
        WriteLogjk("26. asVerifyUseIE_MAIL LOADING COMPLETE.", False, "MDIFORM_LOAD")

        asWriteLogForPmsUtility("USESMS: " & UseSMS & ",  USEMAIL: " & UseMAIL & ",  USEIEMAIL: " & UseIEMAIL, False)

        ' IE mail notification starts only when it is enabled and a registration number was loaded
        ' earlier in this sequence; 60 and the ADO connection string are passed on.
        If UseIEMAIL = True And RegistrationNo <> "" Then

            dmEnableAutoNotifyIE(60, pms.ADOStrcnn)
        End If
        WriteLogjk("27. dmEnableAutoNotifyIE LOADING COMPLETE.", False, "MDIFORM_LOAD")

        pmsOpenSMSUtility()
        WriteLogjk("28. pmsOpenSMSUtility LOADING COMPLETE.", False, "MDIFORM_LOAD")

        asVerifyLINEDISPLAY()
        WriteLogjk("29. asVerifyLINEDISPLAY LOADING COMPLETE.", False, "MDIFORM_LOAD")

        asCheckGlobalVariableSetting()
        WriteLogjk("30. asCheckGlobalVariableSetting LOADING COMPLETE.", False, "MDIFORM_LOAD")

        asShowQuickSaleMenu()
        WriteLogjk("31. asShowQuickSaleMenu LOADING COMPLETE.", False, "MDIFORM_LOAD")


        asShowCutomerInformationVBNet()
        WriteLogjk("32. asShowCutomerInformationVBNet LOADING COMPLETE.", False, "MDIFORM_LOAD")

        dmAllowAdminApp()
        WriteLogjk("33. dmAllowAdminApp LOADING COMPLETE.", False, "MDIFORM_LOAD")

        ' When administration is not allowed for this operator, the Adminapp menu stays visible
        ' but cannot be clicked.
        If allowAppAdmin = False Then
            Adminapp.Enabled = False
        End If
        enable_AutoUploadXMLFILE(30000, pms.ADOStrcnn)
        WriteLogjk("34. enable_AutoUploadXMLFILE LOADING COMPLETE.", False, "MDIFORM_LOAD")

        asLoadMenu()
        WriteLogjk("35. asLoadMenu LOADING COMPLETE.", False, "MDIFORM_LOAD")

        dmAutoDownloadUpdateInfo()
        WriteLogjk("36. dmAutoDownloadUpdateInfo LOADING COMPLETE.", False, "MDIFORM_LOAD")

        pmsoperatorwisepartyselection()
        WriteLogjk("37. pmsoperatorwisepartyselection LOADING COMPLETE.", False, "MDIFORM_LOAD")

        pmsCheckGSTActive()
        WriteLogjk("38. pmsCheckGSTActive LOADING COMPLETE.", False, "MDIFORM_LOAD")


        ' When jk_Rmacheck is the text "True", the maintenance check is skipped. Step 39 is still
        ' logged in either case, so the numbered log sequence stays unbroken.
        If jk_Rmacheck = "True" Then
            WriteLogjk("39. asCheckIfDatamaintananceIsRequiredOrNot LOADING COMPLETE.", False, "MDIFORM_LOAD")
        Else
            Dim asPmsUtl2 As New PmsUtl2
            asPmsUtl2.asCheckIfDatamaintananceIsRequiredOrNot(0)
            WriteLogjk("39. asCheckIfDatamaintananceIsRequiredOrNot LOADING COMPLETE.", False, "MDIFORM_LOAD")
        End If
        WriteLogjk("40. RE pmsModDos LOADING COMPLETE.", False, "MDIFORM_LOAD")
        WriteLogjk("41. MDI LOADING COMPLETE.", False, "MDIFORM_LOAD")

        Exit Sub
Errhand:
        MsgBox("Error on Load: " & Err.Description)
        Resume Next
    End Sub

	Private Sub mnugroupunitent_Click()
		On Error Resume Next
        Dim frm1 As Object
        frm1.Show()
    End Sub
	''' <summary>
	''' Only records mode code 102; no form is opened here.
	''' </summary>
	Public Sub mnumodi_Click()
		On Error Resume Next
		pms.Menu2 = 102
    End Sub
	''' <summary>
	''' Mode 703 is stored before PartyLoad runs, so the form is loaded with that code already set.
	''' </summary>
	Public Sub mnupartydel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		On Error Resume Next
		pms.Menu16 = 703

        ' With multiple windows on, each click creates a new Form16, so several can be open at
        ' once. Otherwise the single default instance is reused. In both branches MdiParent is
        ' assigned before PartyLoad.
        If pms.UseMultiWindow Then
            Dim frm As New Form16
            frm.BringToFront()

            frm.MdiParent = Me


            Call PartyLoad(frm)
        Else
            Form16.BringToFront()

            Form16.MdiParent = Me


            Call PartyLoad(Form16)
        End If


    End Sub
    ''' <summary>
    ''' Same flow as the party delete handler, but with mode code 702.
    ''' </summary>
    Public Sub mnupartymodi_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		On Error Resume Next
		pms.Menu16 = 702
        If pms.UseMultiWindow Then
            Dim frm As New Form16
            frm.BringToFront()

            frm.MdiParent = Me


            Call PartyLoad(frm)
        Else
            Form16.BringToFront()

            Form16.MdiParent = Me


            Call PartyLoad(Form16)
        End If


    End Sub
    ''' <summary>
    ''' Always creates a new Form4, whatever UseMultiWindow says. Progress is written to the
    ''' "productopening" log before and after ProductLoad.
    ''' </summary>
    Public Sub mnuprdent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		On Error Resume Next
		Dim frm As Form4

        pmsCreateLogFile("productopening", "PRODUCT OPENING START", 1)

        pms.Menu4 = 501

        pmsCreateLogFile("productopening", "MENU4 SETED WITH VALUE " & pms.Menu4, False)

        frm = New Form4
        frm.MdiParent = Me
        Call ProductLoad(frm, 0)
        pmsCreateLogFile("productopening", "FUNCTION PRODUCTLOAD() COMPLETED AS MDIMENU CLICK", False)

    End Sub
    Private Sub mnupurdel_Click()
        On Error Resume Next
        pms.Menu2 = 103
    End Sub
	Public Sub mnupurexit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupurexit.Click
		On Error Resume Next
        ' Leaves at once during a restart, so no logout flag or connection is touched.
        If pms.IsApplicationRestarting Then
            Exit Sub
        End If
        Dim Frm As System.Windows.Forms.Form

        ' Opened as a table-type recordset, which DAO requires for setting Index and calling Seek.
        Dim ChkOperator As Microsoft.Office.Interop.Access.Dao.Recordset = pms.Db.OpenRecordset("operator", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        With ChkOperator
            .Index = "UserName"
            If .RecordCount > 0 Then
                .MoveFirst()
                .Seek("=", LoginOperator)
                If Not .NoMatch Then
                    ' The name is checked again, trimmed and case-insensitive, after Seek.
                    ' ActiveLogin is written only when it is currently True.
                    If UCase(LTrim(.Fields("Username").Value)) = UCase(LTrim(LoginOperator)) Then
                        If ChkOperator.Fields("ActiveLogin").Value = True Then
                            .Edit()
                            ChkOperator.Fields("ActiveLogin").Value = False
                            .Update()
                        End If
                    End If
                End If
            End If
        End With


        Call SafeCloseDaoRs(ChkOperator)
        pms.Menu_Renamed = 107


        Dim i As Integer
        ' Walks backwards because each Close removes the form from OpenForms and shifts the
        ' indices of the forms after it. Any form named "MDIForm1" is kept.
        For i = My.Application.OpenForms.Count - 1 To 0 Step -1
            Frm = My.Application.OpenForms(i)
            If Not Frm Is Nothing Then
                If Frm.Name <> "MDIForm1" Then
                    Frm.Close()
                End If
            End If
        Next

        ' Attendance and the global tables are handled first, then the DAO database, the main ADO
        ' connection and the optional second connection are closed.
        pmsComputerAttendance(False)
        Call pms.dmCloseAllGlobalDaoMyTable()


        Call SafeCloseDaoDb(pms.Db)
        Call SafeCloseAdoConnection(pms.G_Con)
        If Not pms.G_Con2 Is Nothing Then
            Call SafeCloseAdoConnection(pms.G_Con2)
        End If


        FileSystem.FileClose()

        ' Deletes every T*.Txt file in the application work folder.
        FileSystem.Kill(WAreaAppPath & "\T*.Txt")
        ' A caller that passes EventArgs.Empty exits without running the emergency backup.
        If eventArgs IsNot System.EventArgs.Empty Then
            Call EmergencybackEnd()
        End If

        FileSystem.FileClose()

        DAODBEngine_definst.Workspaces(0).Close()
        pms.AccessApplication_definst.Workspaces(0).Close()

        Dim objProcess As System.Diagnostics.Process()
        ' Process.Close only frees this program's handle to each pmsLt process; it does not end
        ' those processes.
        objProcess = System.Diagnostics.Process.GetProcessesByName("pmsLt")
        If objProcess.Length > 0 Then
            For Each p1 As System.Diagnostics.Process In objProcess
                p1.Close()
            Next
        End If

        Dim lg As New clsPmsFormInformations
        ' Records the operator and application id with flag 1 just before exit.
        lg.pmsSetApplicationDetails(pmsApplicationId, LoginOperator, 1)


        ' Application.Exit asks the message loop to stop, and End then ends the process straight
        ' away.
        System.Windows.Forms.Application.Exit()
        End
        Exit Sub
Errhand:
        MsgBox("Exit Menu: " & vbCr & Err.Description)

    End Sub
    ''' <summary>
    ''' Only stores mode 1003 in Menu6001; the edit handler below stores 1002.
    ''' </summary>
    Private Sub mnusaleorddel_Click()
        On Error Resume Next
        pms.Menu6001 = 1003
    End Sub
    Private Sub mnusaleordedit_Click()
        On Error Resume Next
        pms.Menu6001 = 1002
    End Sub
    ''' <summary>
    ''' Only stores mode 203 in Menu305; the edit handler below stores 202.
    ''' </summary>
    Private Sub mnusalesampledel_Click()
        On Error Resume Next
        pms.Menu305 = 203
    End Sub
    Private Sub mnusalesampleedit_Click()
        On Error Resume Next
        pms.Menu305 = 202
    End Sub

    ''' <summary>
    ''' Passes 3 to K_OperatorLoad; the modify handler passes 2.
    ''' </summary>
    Private Sub mnuutluserdel_Click()
        On Error Resume Next
        Dim Methobj9 As Object
        Methobj9 = 3
        Call K_OperatorLoad(Methobj9)

    End Sub
    Private Sub mnuutluserent_Click()
        On Error Resume Next
        Dim TestObj As Object
        With TestObj
            .Left = 0
            .Top = 0
            .Show()
        End With
    End Sub
    Private Sub mnuutlusermodi_Click()
        On Error Resume Next
        Dim Methobj9 As Object
        Methobj9 = 2
        Call K_OperatorLoad(Methobj9)

    End Sub
	Public Sub mnuUtlSendLetter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuUtlSendLetter.Click
		On Error Resume Next
        showLetterFormat()
	End Sub
	''' <summary>
	''' Making the main form the owner keeps the settings window above it and minimizes it together
	''' with the main form.
	''' </summary>
	Public Sub mnuutlSSaver_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlSSaver.Click
		On Error Resume Next

		frmScreenSaverSetting.Owner = Me

		frmScreenSaverSetting.Show()

	End Sub
	Public Sub mnuutltaxstructure_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		On Error Resume Next
        Dim frm8 As Object
        frm8.Show()


	End Sub

End Class
