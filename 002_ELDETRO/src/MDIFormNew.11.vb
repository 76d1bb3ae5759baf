' Startup and shutdown code for the main MDI window, plus a set of menu handlers. Load_MdiForm
' runs a long fixed sequence against the shared pms connection. It reads or seeds flags in
' parameter2, opens the database, and builds the caption and the operator's menus. It then starts
' the licensing, marquee, backup, notification and export helpers, and ends by checking whether
' data maintenance is needed. The exit handler reverses this: it saves the report date range and
' the alert choice, clears the operator's ActiveLogin flag, closes forms, connections and DAO
' workspaces, deletes temporary files and ends the process. The remaining handlers mostly store a
' numeric mode code in a pms Menu field or open a form with that code already set.
Imports System.IO
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports pmsCommonNet4
Imports System.IO.Compression
Imports System.Net.Http
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class MDIFormNew
    Inherits System.Windows.Forms.Form

    Private Sub Load_MdiForm()
        ' Cross-thread checks are turned off for the whole application, and On Error Resume Next
        ' lets the sequence carry on past any step that raises an error.
        Control.CheckForIllegalCrossThreadCalls = False
        On Error Resume Next
        Dim MyRs120 As New ADODB.Recordset
        Dim Lnsql120 As String
        Dim mTitle5 As Object

        ' The ALLOWFULLPERMISSIONFORNODES row works as an on/off switch. When the row is missing
        ' it is created with 0; when it is present with a non-zero value, the work area folder is
        ' granted full control for everyone.
        Lnsql120 = "Select fieldvalue1 from parameter2 where UCASE(fieldname1)='ALLOWFULLPERMISSIONFORNODES'"
        MyRs120.Open(Lnsql120, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        Dim Area, uname, DomainUname, PcUname, OsObj, fsobj
        ' RecordCount is joined to an empty string before Val, so the test always compares a
        ' number.
        If Val(MyRs120.RecordCount & "") > 0 Then
            If Not (MyRs120.Fields("Fieldvalue1").Value = 0) Then
                Area = WArea
                uname = Environ("USERNAME")
                DomainUname = Environ("USERDOMAIN")
                PcUname = Environ("USERDOMAIN") & "\" & Environ("USERNAME")
                OsObj = CreateObject("Wscript.Shell")
                fsobj = CreateObject("Scripting.FileSystemObject")
                If fsobj.FolderExists(Area) Then
                    ' cacls runs with a hidden window (style 0) and the call waits for it to
                    ' finish (True). echo Y answers its confirmation prompt, /t recurses into
                    ' subfolders, /c continues past errors, and /g without /e replaces the
                    ' existing entries with the Everyone grant.
                    mTitle5 = OsObj.Run("%COMSPEC% /c echo Y| cacls " & Chr(34) & Area & Chr(34) & " /t /c /g everyone:F", 0, True) ' g for group
                    If mTitle5 <> 0 Then
                    End If
                End If
            End If
        Else
            ' Seeds the switch as disabled, so later startups find the row and read it instead of
            ' inserting again.
            pms.G_Con.Execute("Insert into parameter2 (fieldname1,fieldvalue1)values('ALLOWFULLPERMISSIONFORNODES',0)")
        End If
        MyRs120.Close()

        asWriteLogForPmsUtility("", True)

        Dim strtxt1 As New VB6.FixedLengthString(100)
        Dim strtxt As String

        pms.Dbopen()

        Me.Tag = 1
        pms.Menu_Renamed = 0
        Dim FCAPTION As Object

        ' The caption's length decides the padding width for the date and time text. Example: a
        ' 40-character caption gives tmnm = 100 - 40 = 60, so AlignRight is called with 60.
        FCAPTION = My.Application.Info.Title & " ( " & GetCompanyInfoText(True) & " )"
        Dim CaptionLen
        Dim tmnm As Short
        CaptionLen = Len(FCAPTION)
        tmnm = (100 - CaptionLen)
        strtxt = VB6.Format(Today, "DD/MM/YY") & "  " & VB6.Format(TimeOfDay, "HH:MM:SS AMPM")
        strtxt = AlignRight(strtxt, tmnm)
        Me.Text = FCAPTION
        ' Menus are switched off before the operator's group, rights and menu set are loaded for
        ' the logged-in operator.
        Call MDiMenuOff()
        Dim R
        R = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(pms.LoginOperator)
        TryInitializePmsUserRights(False)
        PmsUserRightsNet4.Sk_ModOperator.SK_LoadOperatorMenu(pms.LoginOperator, CType(Me, Object), pms.G_Con)
        ' The employee services menu starts hidden. A ShowEmpServices row whose value is 1 shows
        ' it, any other value hides it, and a missing row leaves it hidden.
        mnuempservice.Visible = False
        mnuempservice.Enabled = False

        Dim MyRs1 As New ADODB.Recordset
        MyRs1.Open("select * from Parameter2 where FieldName1 ='ShowEmpServices'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        If MyRs1.RecordCount > 0 Then
            If Val(MyRs1.Fields("FieldValue1").Value) = 1 Then
                mnuempservice.Visible = True
                mnuempservice.Enabled = True
            Else
                mnuempservice.Visible = False
                mnuempservice.Enabled = False
            End If
        End If
        MyRs1.Close()
        EmpServiceSettings()
        pms.asCheckFrameworkVersion()

        asWriteLogForPmsUtility("DOT NET VERSION: " & pms.DotNetVal, False)

        pmslol = New PmsLoyaltyProNet4.Main

        EnsureMarqueeReady()

        ' The executables and serializer assembly with the 4 suffix are copied over the unsuffixed
        ' names on each start; True overwrites any existing copy.
        System.IO.File.Copy(My.Application.Info.DirectoryPath & "\pmsProgressBar4.exe", My.Application.Info.DirectoryPath & "\pmsProgressBar.exe", True)
        System.IO.File.Copy(My.Application.Info.DirectoryPath & "\pmsUtility4.exe", My.Application.Info.DirectoryPath & "\pmsUtility.exe", True)
        System.IO.File.Copy(My.Application.Info.DirectoryPath & "\pmsUtility4.XmlSerializers.dll", My.Application.Info.DirectoryPath & "\pmsUtility.XmlSerializers.dll", True)

        pmslic = New PmsGuidSourceNet4.main
        pmslic.main(pms.G_Con, "")
        pmslic.Myoperatorname = pms.LoginOperator

        pmslic.getExeVersion = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision
        asMdlXML.asGetRegistrationNo()
        asWriteLogForPmsUtility("REGISTRATION NO USING PMSGUIDSOURCENET: " & asMdlXML.RegistrationNo, False)

        pmsCallMarquee(False, False)
        pmsValidationOfLicense()

        ' Sk_DelAllTinTout runs only for the operator named FINAL, compared case-insensitively.
        If UCase(pms.LoginOperator) = "FINAL" Then
            Call PmsUtl.Sk_DelAllTinTout()

        End If
        asFillCPanelMasterForMaintanance()

        Call SK_LoadCpanelForm(Me)

        Call PmsUtl.PmsStartupCheck()

        Dim V As String

        V = "SALE"
        Dim pa, FileNp
        FileNp = "SALE"
        pa = "InvNo"
        Dim amq As Object = pms.Mytable328.Fields("billseriessize").Value - 1
        ' Sends one Alt keystroke to the active window.
        SendKeys.Send("%")

        Picture1.Width = Me.Width

        ' The marquee strip and its browser are shown or hidden together, following
        ' GetMarqueeScrollEnabled.
        If GetMarqueeScrollEnabled(False) Then
            Picture1.Visible = True
            WebBrowser1.Visible = True
        Else
            Picture1.Visible = False
            WebBrowser1.Visible = False
        End If
        '==========FOR SET IDLE TIME CODE
        Dim mIdleLogOutTime As String
        mIdleLogOutTime = JK_GetIdleLogOutTime(pms.LoginOperator)
        If Not (mIdleLogOutTime = "") Then

        End If

        ' The screen saver list is loaded and IdleCtr is reset to 0 before Timer7 is enabled.
        strSqlFestival = getScreenSaverSaverList()
        IdleCtr = 0
        Call asGetComputerName()

        Timer7.Enabled = True
        pmsStartRTBackup()
        If Class1.JK_detectAccept(pms.DotNetVal) = True Then

        Else
        End If

        ' The three notification flags are read before they are logged and tested. IE mail
        ' auto-notify starts only when UseIEMAIL is set and asGetRegistrationNo produced a
        ' non-empty registration number.
        asMdlXML.asVerifyUseSMS()
        asMdlXML.asVerifyUseMAIL()
        asMdlXML.asVerifyUseIE_MAIL()
        asWriteLogForPmsUtility("USESMS: " & asMdlXML.UseSMS & ",  USEMAIL: " & asMdlXML.UseMAIL & ",  USEIEMAIL: " & asMdlXML.UseIEMAIL, False)
        If asMdlXML.UseIEMAIL = True And Not asMdlXML.RegistrationNo = "" Then
            AutoExport.dmEnableAutoNotifyIE(60, pms.ADOStrcnn)
        End If
        Call pmsOpenSMSUtility()
        Call pms.asVerifyLINEDISPLAY()
        Call pms.asCheckGlobalVariableSetting()
        asShowQuickSaleMenu()
        Call pms.asShowCutomerInformationVBNet()


        AutoExport.dmAllowAdminApp()
        AutoExport.enable_AutoUploadXMLFILE(30000, pms.ADOStrcnn)

        Call asLoadMenu()

        AutoExport.dmAutoDownloadUpdateInfo()

        Call pmsoperatorwisepartyselection()
        Call pmsCheckGSTActive()

        ' jk_Rmacheck is compared as text. Any value other than "True" runs the data maintenance
        ' check.
        If jk_Rmacheck = "True" Then
        Else
            Dim ckobjline As New PmsUtl2

            ckobjline.asCheckIfDatamaintananceIsRequiredOrNot(0)
        End If
Ext:
        Exit Sub
ERR1:
        MsgBox("Error on Load: " & Err.Description)
        Resume Next
    End Sub


    Private Sub mnugroupunitent_Click()
        On Error Resume Next
        Dim obj As Object
        obj.Show()
    End Sub
    ''' <summary>
    ''' Only stores 102 in Menu2; no form is opened here.
    ''' </summary>
    Sub mnumodi_Click()
        On Error Resume Next
        pms.Menu2 = 102
    End Sub
    ''' <summary>
    ''' Stores 703 in Menu16 before PartyLoad runs. With UseMultiWindow a new Form16 is created on
    ''' each click; otherwise the default Form16 instance is reused.
    ''' </summary>
    Sub mnupartydel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        'FOR DELETION
        pms.Menu16 = 703
        If pms.UseMultiWindow = True Then
            Dim F As Form16
            F = New Form16
            F.MdiParent = Me
            PartyLoad(F)
        Else
            Form16.MdiParent = Me
            PartyLoad(Form16)
        End If
    End Sub
    ''' <summary>
    ''' Same flow as the deletion handler, with 702 stored in Menu16.
    ''' </summary>
    Sub mnupartymodi_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        'FOR MODIFICATION
        pms.Menu16 = 702
        If pms.UseMultiWindow = True Then
            Dim F As Form16
            F = New Form16
            F.MdiParent = Me
            PartyLoad(F)
        Else
            Form16.MdiParent = Me
            PartyLoad(Form16)
        End If
    End Sub
    ''' <summary>
    ''' A new Form4 is always created here, unlike the party handlers. Menu4 is set to 501 and each
    ''' step is written to the productopening log; the first log call passes 1 and the later ones
    ''' pass 0.
    ''' </summary>
    Sub mnuprdent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        Dim F As Form4

        Dim ax As String
        ax = "productopening"
        pmsCreateLogFile(ax, "PRODUCT OPENING START", 1)

        pms.Menu4 = 501
        pmsCreateLogFile("productopening", "MENU4 SETED WITH VALUE " & pms.Menu4, 0)

        F = New Form4
        F.MdiParent = Me
        ProductLoad(F, 0)
        ax = "productopening"
        pmsCreateLogFile(ax, "FUNCTION PRODUCTLOAD() COMPLETED AS MDIMENU CLICK", 0)

    End Sub
    ''' <summary>
    ''' Only stores 103 in Menu2.
    ''' </summary>
    Private Sub mnupurdel_Click()
        On Error Resume Next
        'FOR DELETION
        pms.Menu2 = 103
    End Sub

    ''' <summary>
    ''' Reads Data Source from pms.ADOStrcnn through OleDbConnectionStringBuilder. A blank string, a
    ''' missing key or a parse exception all return String.Empty. Example: "Provider=X;Data
    ''' Source=D:\a.mdb" gives "D:\a.mdb".
    ''' </summary>
    Private Function GetCurrentDbPathFromConnectionString() As String
        Try
            Dim connectionString As String = pms.ADOStrcnn

            If String.IsNullOrWhiteSpace(connectionString) Then
                Return String.Empty
            End If

            Dim builder As New System.Data.OleDb.OleDbConnectionStringBuilder(connectionString)

            If builder.ContainsKey("Data Source") Then
                Return Convert.ToString(builder("Data Source"))
            End If
        Catch
        End Try

        Return String.Empty
    End Function

    ''' <summary>
    ''' True only when a Data Source was found and that file exists. The exit handler uses this
    ''' result to skip its database writes and DAO access.
    ''' </summary>
    Private Function CanUseCurrentDbOnExit() As Boolean
        Try
            Dim dbPath As String = GetCurrentDbPathFromConnectionString()
            Return (dbPath <> String.Empty AndAlso File.Exists(dbPath))
        Catch
            Return False
        End Try
    End Function

    Sub mnupurexit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupurexit.Click
        On Error Resume Next
        ' Timer4 is stopped before the shutdown work below begins.
        Timer4.Enabled = False

        Dim canUseCurrentDb As Boolean = CanUseCurrentDbOnExit()

        ' The date range is saved only when the database file exists and both connections are
        ' non-null and open; State = 1 is ADO's open state. G_con1 runs the count query and
        ' pms.G_Con runs the write.
        If canUseCurrentDb AndAlso pms.G_Con IsNot Nothing AndAlso G_con1 IsNot Nothing _
        AndAlso pms.G_Con.State = 1 AndAlso G_con1.State = ConnectionState.Open Then
            ' cdt1 and cdt2 go into the DATEDIALOG row's Grid1 and Grid2 as dd/MM/yyyy text. The
            ' row is updated when it is present and inserted otherwise.
            If pms.cdt2 <> Nothing Then
                Dim CusPartyExists As Boolean = False
                Using MyObjectSqlCmd As New System.Data.OleDb.OleDbCommand("SELECT COUNT(*) FROM Cusparty WHERE ReportName='DATEDIALOG'", G_con1)
                    CusPartyExists = (Convert.ToInt32(MyObjectSqlCmd.ExecuteScalar()) > 0)
                End Using

                ' Update the DATEDIALOG record if it exists
                If CusPartyExists Then
                    pms.G_Con.Execute("UPDATE Cusparty SET Grid1='" & Format(pms.cdt1, "dd/MM/yyyy") & "', Grid2='" & Format(pms.cdt2, "dd/MM/yyyy") & "' WHERE ReportName='DATEDIALOG'")
                Else
                    pms.G_Con.Execute("INSERT INTO Cusparty (ReportName, Grid1, Grid2) VALUES('DATEDIALOG', '" & Format(pms.cdt1, "dd/MM/yyyy") & "', '" & Format(pms.cdt2, "dd/MM/yyyy") & "')")
                End If
            End If
        End If

        ' Skipped when the company is changed through the menu. The year-close alert appears only
        ' when Mytable1000's closing flag is True and no COMPALERT row exists. Choosing the second
        ' button (r = 2, Don't Show Again) deletes any COMPALERT row and inserts it again with 1,
        ' so the alert stays hidden while that row remains.
        If Not isChangeCompanyThroughMenu Then
            If canUseCurrentDb AndAlso pms.Mytable1000 IsNot Nothing Then
                Dim Isclosing As Boolean = False
                Isclosing = pms.Mytable1000.Fields("closing").Value
                If Isclosing = True Then
                    Dim strDispAlertCom As String
                    Dim okMsg As String
                    Dim MyObjectCusPartyExists As Boolean = False
                    Using cmdObj As New System.Data.OleDb.OleDbCommand("SELECT COUNT(*) FROM parameter2 WHERE fieldname1='COMPALERT'", G_con1)
                        MyObjectCusPartyExists = (Convert.ToInt32(cmdObj.ExecuteScalar()) > 0)
                    End Using
                    If MyObjectCusPartyExists = False Then
                        okMsg = "IMPORTANT INFORMATION" & ControlChars.NewLine & ControlChars.NewLine & "Value Changed In Stock && Account Will Be Updated Automatically In Your New Financial Year Branch."
                        Dim clsObj As New TextStylejk
                        Dim clsObjMsg As New TextStylejk
                        clsObj.Font = New Font("Arial", 10, FontStyle.Regular)
                        clsObj.TextAlign = ContentAlignment.MiddleCenter
                        clsObjMsg.Font = New Font("Arial", 12, FontStyle.Bold)
                        clsObjMsg.TextAlign = ContentAlignment.MiddleCenter
                        Dim r As Short = ShowCustomeMsgBoxJK(okMsg, "&Ok,&Don't Show Again", "Alert", "Location: Utility > Data Maintenance Manager > Maintenance && Refresh Database > Close Financial Year", "1", JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgInfo, 0, clsObjMsg, clsObj, "", False, 3)
                        If r = 2 Then
                            strDispAlertCom = "DELETE FROM parameter2 WHERE fieldname1='COMPALERT'"
                            pms.G_Con.Execute(strDispAlertCom)
                            strDispAlertCom = "INSERT INTO PARAMETER2(FIELDNAME1, FIELDVALUE1) VALUES('COMPALERT', 1)"
                            pms.G_Con.Execute(strDispAlertCom)
                        End If
                    End If
                End If
            End If
        End If

        Dim Mydao1000 As Microsoft.Office.Interop.Access.Dao.Recordset
        Mydao1000 = Nothing
        ' The operator table is opened as a DAO table recordset because Seek works only on that
        ' type and needs Index set first. After a match, the name is compared again in upper case
        ' with leading spaces trimmed, and ActiveLogin is cleared only when it is currently True.
        If canUseCurrentDb AndAlso pms.Db IsNot Nothing Then
            Mydao1000 = pms.Db.OpenRecordset("operator", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        End If

        If Mydao1000 IsNot Nothing Then
            With Mydao1000
                .Index = "UserName"

                If .RecordCount > 0 Then
                    .MoveFirst()

                    .Seek("=", pms.LoginOperator)
                    If Not .NoMatch Then
                        If UCase(LTrim(CStr(.Fields("Username").Value))) = UCase(LTrim((pms.LoginOperator))) Then
                            If .Fields("ActiveLogin").Value = True Then
                                .Edit()
                                .Fields("ActiveLogin").Value = False
                                .Update()
                            End If
                        End If
                    End If
                End If
            End With
            Mydao1000.Close()
        End If
        Dim A As New clsPmsFormInformations
        A.ClsShantiPatchConversion(2)
        pms.Menu_Renamed = 107
        ' Forms other than MDIForm1 and Sk_FrmOrglist are examined. A progress bar form closes
        ' through JK_CloseProgressbar and any other form through Close, and the loop stops after
        ' the first such form.
        For Each KfrmIsOpen As Form In My.Application.OpenForms
            If Not KfrmIsOpen.Name = "MDIForm1" AndAlso Not KfrmIsOpen.Name = "Sk_FrmOrglist" Then
                If TypeOf KfrmIsOpen Is JK_FrmProgressBar Then
                    Call JK_CloseProgressbar()
                Else
                    KfrmIsOpen.Close()
                End If
                Exit For
            End If
        Next
        ' Attendance and the global DAO tables are handled first, then the DAO database, then both
        ' ADO connections, so tables are released before the connections behind them.
        pmsComputerAttendance(False)
        pms.dmCloseAllGlobalDaoMyTable()
        If pms.Db IsNot Nothing Then
            pms.Db.Close()
        End If

        If pms.G_Con IsNot Nothing Then
            pms.G_Con.Close()
        End If

        If pms.G_Con2 IsNot Nothing Then
            pms.G_Con2.Close()
        End If

        ' FileClose with no arguments closes every file opened with FileOpen before the T*.txt
        ' files in WAreaAppPath are deleted.
        FileClose()
        Dim fileList As Object = Directory.GetFiles(WAreaAppPath, "T*.txt")
        If fileList.Length > 0 Then
            For Each strfl As String In fileList
                File.Delete(strfl)
            Next
        End If
        ' EmergencybackEnd runs only when real event arguments are passed; a caller passing
        ' EventArgs.Empty skips it.
        If eventArgs IsNot System.EventArgs.Empty Then
            Call EmergencybackEnd()
        End If
        FileClose()
        If DAODBEngine_definst IsNot Nothing Then
            DAODBEngine_definst.Workspaces(0).Close()
        End If
        If pms.AccessApplication_definst IsNot Nothing Then
            pms.AccessApplication_definst.Workspaces(0).Close()
        End If
        ' Process.Close on each pmsLt entry releases only this program's handle to it, while
        ' pmsCommonApp is ended through KillProcessByNamejk.
        Dim p() As Process
        p = Process.GetProcessesByName("pmsLt")
        If p.Length > 0 Then
            For Each p1 As Process In p
                p1.Close()
            Next
        End If
        SK_G_Mod_Globalfunction.KillProcessByNamejk("pmsCommonApp")
        ' Application details are recorded with 1 for this operator before Application.Exit, and
        ' End then stops the process at once.
        Dim clsApplicationDetails As New clsPmsFormInformations
        clsApplicationDetails.pmsSetApplicationDetails(pmsApplicationId, pms.LoginOperator, 1)
        Application.Exit()
        End
ERR1:
        MsgBox("Exit Menu:     " & Chr(13) & Err.Description)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Only stores 1003 in Menu6001; the edit handler below stores 1002.
    ''' </summary>
    Private Sub mnusaleorddel_Click()
        On Error Resume Next
        'FOR DELETION
        pms.Menu6001 = 1003
    End Sub
    Private Sub mnusaleordedit_Click()
        On Error Resume Next
        pms.Menu6001 = 1002
    End Sub
    ''' <summary>
    ''' Only stores 203 in Menu305; the edit handler below stores 202.
    ''' </summary>
    Private Sub mnusalesampledel_Click()
        On Error Resume Next
        'FOR DELETION
        pms.Menu305 = 203
    End Sub
    Private Sub mnusalesnowampleedit_Click()
        On Error Resume Next
        'FOR MODIFICATION
        pms.Menu305 = 202
    End Sub

    ''' <summary>
    ''' Passes mode 3 to K_OperatorLoad; the modify handler below passes 2.
    ''' </summary>
    Private Sub mnuutluserdel_Click()
        On Error Resume Next
        Dim A
        A = 3
        PmsUtl.K_OperatorLoad(A)
    End Sub
    Private Sub mnuutluserent_Click()
        On Error Resume Next
        Dim KOp As Object
        With KOp
            .Left = 0
            .Top = 0
            .Show()
        End With
    End Sub
    Private Sub mnuutlusermodi_Click()
        On Error Resume Next
        Dim A
        A = 2
        PmsUtl.K_OperatorLoad(A)
    End Sub
    Sub mnuUtlSendLetter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuUtlSendLetter.Click
        On Error Resume Next
        showLetterFormat()
    End Sub

    ''' <summary>
    ''' Uses the default frmScreenSaverSetting instance, so repeated clicks show the same window
    ''' under this form.
    ''' </summary>
    Sub mnuutlSSaver_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlSSaver.Click
        On Error Resume Next
        frmScreenSaverSetting.MdiParent = Me
        frmScreenSaverSetting.Show()
    End Sub
    Sub mnuutltaxstructure_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        Dim KF As Object
        KF.Show()
    End Sub

End Class
