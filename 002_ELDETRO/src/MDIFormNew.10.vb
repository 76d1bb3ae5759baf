' Runs the main MDI form's startup work after the form is shown, then handles a weekly report
' export, a one-time multi-unit stock check and a daily copy of the database into the working
' area. ContinueMDIForm1DeferredWork is a two-level step machine: startupDeferredStep picks a
' phase and startupDeferredInnerStep picks one slice of it, so each call does a single slice and
' the caller must keep calling it. FinalizeShownStartup is guarded by startupShownFinalized so its
' work runs once. AutoReportGenerate reads Settings.txt, a report XML and ReportStatus.xml, and
' ReportStatusSetting writes the status file that stops a second export on the same Tuesday.
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports pmsEssReportNet
Imports pmsEssACNet
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Threading
Imports System.Xml
Imports System.Xml.XPath
Imports System.IO
Imports System.Globalization

Partial Class MDIFormNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call runs one inner slice and then moves startupDeferredInnerStep forward. The last
    ''' slice of a phase sets the inner step back to 0 and moves startupDeferredStep on. For
    ''' example, phase 0 takes four calls (inner 0, 1, 2, then Case Else) before phase 1 begins. No
    ''' case handles phase 4, so once phase 3 is done, further calls do nothing.
    ''' </summary>
    Private Sub ContinueMDIForm1DeferredWork()
        ' A failing statement is skipped, and the step counters below it are still assigned, so a
        ' failure in one slice never stops the sequence from advancing.
        On Error Resume Next

        Select Case startupDeferredStep
            Case 0
                Select Case startupDeferredInnerStep
                    Case 0
                        strSqlFestival = getScreenSaverSaverList()
                        IdleCtr = 0
                        asGetComputerName()
                        Timer7.Enabled = True
                        pmsStartRTBackup()
                        ' Advancing only at the end of the slice means the next call starts with
                        ' the SMS and mail checks.
                        startupDeferredInnerStep = 1

                    Case 1
                        asVerifyUseSMS()
                        ' The cloud bill status check runs only when SMS is enabled and a
                        ' registration number is present.
                        If UseSMS = True And RegistrationNo <> "" Then
                            asCheckBillOnCloudStatus_Thread()
                        End If
                        asVerifyUseMAIL()
                        asVerifyUseIE_MAIL()
                        startupDeferredInnerStep = 2

                    Case 2
                        ' The IE mail notifier is enabled only when that mail mode was turned on
                        ' by the verification in the previous slice and a registration number
                        ' exists.
                        If UseIEMAIL = True And RegistrationNo <> "" Then
                            dmEnableAutoNotifyIE(60, ADOStrcnn)
                        End If
                        pmsOpenSMSUtility()
                        asVerifyLINEDISPLAY()
                        asCheckGlobalVariableSetting()
                        startupDeferredInnerStep = 3

                    Case Else
                        asShowQuickSaleMenu()
                        asShowCutomerInformationVBNet()
                        dmAllowAdminApp()
                        AutoExport.enable_AutoUploadXMLFILE(30000, ADOStrcnn)
                        ' Setting the inner step back to 0 before moving to phase 1 makes the next
                        ' call start phase 1 at its first slice.
                        startupDeferredInnerStep = 0
                        startupDeferredStep = 1
                End Select

            Case 1
                Select Case startupDeferredInnerStep
                    Case 0
                        asLoadMenu()
                        dmAutoDownloadUpdateInfo()
                        startupDeferredInnerStep = 1

                    Case 1
                        pmsoperatorwisepartyselection()
                        pmsCheckGSTActive()
                        ' jk_Rmacheck is compared as text, so the maintenance check runs for any
                        ' value other than exactly "True".
                        If jk_Rmacheck <> "True" Then
                            Dim Pm As New PmsUtl2
                            Pm.asCheckIfDatamaintananceIsRequiredOrNot(0)
                        End If
                        startupDeferredInnerStep = 2

                    Case 2
                        Dim ds As New pmsEssGbNet
                        ds.dmClearLockedInvNoFromXXX()
                        ds.asRemoveOtherApplicationFromXXX()
                        Dim Sa As New clsPmsFormInformations
                        Sa.ClsZalveviaPatchConversion(1)
                        startupDeferredInnerStep = 3

                    Case Else
                        ' The menu is hidden first and shown again only when the first company row
                        ' has sectorid 5. An empty company table leaves it hidden.
                        PMSRetailToolStripMenuItem.Visible = False
                        Using objAdp As New OleDb.OleDbDataAdapter("Select sectorid from [company]", ADOStrcnn)
                            Dim dtTemp As New DataTable
                            objAdp.Fill(dtTemp)
                            If dtTemp.Rows.Count > 0 Then
                                If dtTemp.Rows(0)("sectorid") = 5 Then
                                    PMSRetailToolStripMenuItem.Visible = True
                                End If
                            End If
                            dtTemp.Dispose()
                        End Using

                        startupDeferredInnerStep = 0
                        startupDeferredStep = 2
                End Select

            Case 2
                Select Case startupDeferredInnerStep
                    Case 0
                        Dim dtpack() As DataRow = GetParameter2DataTable("fieldname1='custinfo'", False, 0, False)
                        ' The copy runs on a separate thread so startup continues while the
                        ' database file is copied. Tracing fileName "C:\Data\PMS01": sFile is
                        ' "C:\Data\PMS01.accdb", the first Mid gives "PMS01.accdb", the second
                        ' gives "PMS01", and the text after the first "S" gives the target
                        ' "PmsArAi01.accdb" in WArea. Exit Sub inside the lambda only ends the
                        ' thread's work.
                        Dim th As New Thread(Sub()
                                                 Dim sFile As String = fileName & ".accdb"
                                                 Dim bFile As String
                                                 bFile = Mid(sFile, sFile.LastIndexOf("\") + 2, Len(sFile) - fileName.LastIndexOf("\"))
                                                 bFile = Mid(bFile, 1, bFile.LastIndexOf("."))
                                                 Dim aAiFile As String = "PmsArAi" & Split(bFile.ToUpper, "S").GetValue(1)
                                                 If System.IO.File.Exists(WArea & "\" & aAiFile & ".accdb") Then
                                                     ' The copy is skipped when the snapshot was already
                                                     ' written today, so it happens at most once a day
                                                     ' unless the file is removed.
                                                     If File.GetLastWriteTime(WArea & "\" & aAiFile & ".accdb").Date = Now.Date Then
                                                         Exit Sub
                                                     End If
                                                 End If
                                                 If JK_CanRunServerDatabaseMaintenance("Dashboard Snapshot Refresh", False) = False Then Exit Sub

                                                 Dim fso As IWshRuntimeLibrary.FileSystemObject = New IWshRuntimeLibrary.FileSystemObject
                                                 ' The final True lets CopyFile overwrite an older
                                                 ' snapshot.
                                                 fso.CopyFile(fileName & ".accdb", WArea & "\" & aAiFile & ".accdb", True)
                                                 fso = Nothing
                                             End Sub)
                        ' The thread is not joined; the step advances at once, and the next slices
                        ' may run before the copy finishes.
                        th.Start()
                        startupDeferredInnerStep = 1

                    Case 1
                        ' This path is built differently from the thread's name: take the file
                        ' name after the last backslash, lowercase it and remove "pms". "PMS01"
                        ' becomes "01", giving the same "PmsArAi01.accdb" as the thread in that
                        ' example.
                        Dim aIriFile As String = WArea & "\PmsArAi" & fileName.Substring(fileName.LastIndexOf("\") + 1, fileName.Length - fileName.LastIndexOf("\") - 1).ToLower.Replace("pms", "") & ".accdb"
                        Dim startupState As New MissingInvoiceStartupState()
                        startupState.AiriFile = aIriFile
                        startupState.DatabaseFile = fileName
                        startupState.DatabasePassword = D_pwd
                        startupState.ApplicationDirectory = My.Application.Info.DirectoryPath
                        ' The inner step advances here only when the call returns False. While it
                        ' returns True, the step stays at 1, so the next call reaches this case
                        ' again.
                        startupDeferredWorkerRunning = StartMissingInvoiceAndDiscountStartupWorker(startupState)
                        If startupDeferredWorkerRunning = False Then
                            startupDeferredInnerStep = 2
                        End If

                    Case Else
                        Dim aIriFile As String = WArea & "\PmsArAi" & fileName.Substring(fileName.LastIndexOf("\") + 1, fileName.Length - fileName.LastIndexOf("\") - 1).ToLower.Replace("pms", "") & ".accdb"
                        AutoVerifiyMultiUnitVeriety()
                        ' The loyalty process is started only when the working-area snapshot
                        ' exists and the dispatcher decides it should run.
                        If System.IO.File.Exists(aIriFile) Then
                            If SaleLoyaltyDispatcher.ShouldRunClientLoyaltyProcess(ADOStrcnn) Then
                                Dim MY_P As String
                                Dim strConnContinue As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & aIriFile & ";Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd
                                ' The command line for pmsCommonApp.exe carries several connection
                                ' strings, the file value and the password, joined by the "|PMS|"
                                ' separator. Shell with Hide starts it without a visible window
                                ' and does not wait for it.
                                MY_P = My.Application.Info.DirectoryPath & "\pmsCommonApp.exe >>LOYALITY|PMS|" & strConnContinue & "|PMS|" & ADOStrcnn4 & "|PMS|" & ADOStrcnn & "|PMS|" & file4 & "|PMS|" & D_pwd
                                Shell(MY_P, AppWinStyle.Hide)
                            End If
                        End If
                        startupDeferredInnerStep = 0
                        startupDeferredStep = 3
                End Select

            Case 3
                Select Case startupDeferredInnerStep
                    Case 0
                        Dim invPath As String = WArea & "\PmsArAi" & fileName.Substring(fileName.LastIndexOf("\") + 1, fileName.Length - fileName.LastIndexOf("\") - 1).ToLower.Replace("pms", "") & ".accdb"
                        ' The patch tool is considered only when not running from a node, the
                        ' IMSAIOCDACTIVE parameter is set to 1, and the working-area snapshot
                        ' exists.
                        If RunFromNode = False Then
                            Dim dtPack() As DataRow = GetParameter2DataTable("fieldname1='IMSAIOCDACTIVE' AND FIELDVALUE1=1", False, 0, False)
                            If dtPack.Length > 0 Then
                                Dim developerId As String = ""
                                Dim username As String = ""
                                Dim password As String = ""
                                Dim realTimeModeConnection As String = ""
                                If System.IO.File.Exists(invPath) Then
                                    realTimeModeConnection = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & invPath & ";Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd
                                    Using oadp As New OleDbDataAdapter("select * from ExportDetail_AI", realTimeModeConnection)
                                        Dim dtExport As New DataTable
                                        With dtExport
                                            oadp.Fill(dtExport)
                                            ' Only the first row of ExportDetail_AI is read. With
                                            ' no rows, username and password stay empty and
                                            ' nothing is launched.
                                            If .Rows.Count > 0 Then
                                                developerId = .Rows(0).Item("DeveloperID").ToString
                                                username = .Rows(0).Item("UserIDEX").ToString
                                                password = .Rows(0).Item("PasswordEX").ToString
                                            End If
                                            ' PmsPatch.exe receives the database file name after
                                            ' the last backslash and the password, joined by
                                            ' "|PMS|". It is started with no window and not waited
                                            ' for.
                                            If username.Length > 0 AndAlso password.Length > 0 Then
                                                Dim arg As String = fileName.Substring(fileName.LastIndexOf("\") + 1) & "|PMS|" & D_pwd
                                                Dim aIriFile As String = Application.StartupPath & "\PmsPatch.exe"
                                                Dim proc As New Process()
                                                proc.StartInfo = New ProcessStartInfo() With {.FileName = aIriFile, .Arguments = arg, .UseShellExecute = False, .CreateNoWindow = True}
                                                proc.Start()

                                            End If
                                            .Dispose()
                                        End With
                                    End Using
                                End If
                            End If
                        End If
                        startupDeferredInnerStep = 1

                    Case 1
                        AutoReportGenerate(ADOStrcnn)
                        startupDeferredInnerStep = 2

                    Case Else
                        ' ucase makes the lookup match DEBITDISCFORMAT in any letter case. The row
                        ' is inserted with value 0 only when no row exists, so repeated startups
                        ' do not add it again.
                        Dim CommandText = "Select * From Parameter2 Where ucase(fieldName1) ='DEBITDISCFORMAT'"
                        With pmsFillDataTable(CommandText, ADOStrcnn)
                            If .Rows.Count = 0 Then
                                Dim objCmd As New OleDbCommand
                                With objCmd
                                    CommandText = "Insert Into Parameter2(FieldName1,FieldValue1) Values('DEBITDISCFORMAT',0)"
                                    pmsRunSQLQuery(CommandText, ADOStrcnn)

                                End With
                            End If
                        End With
                        EnsureSalePartyNameTextSearchParameter()
                        startupDeferredInnerStep = 0
                        ' Phase 4 has no case above, which ends the deferred startup sequence.
                        startupDeferredStep = 4
                End Select

        End Select
    End Sub

    ''' <summary>
    ''' Because the flag is set before any other work, later calls return at once even if a
    ''' statement below failed and was skipped by On Error Resume Next.
    ''' </summary>
    Private Sub FinalizeShownStartup()
        On Error Resume Next

        If startupShownFinalized Then Exit Sub
        startupShownFinalized = True

        frmLogin.Hide() : frmLogin.Close() : frmLogin.Dispose()
        ' Testing the My.Forms backing field checks whether a default instance exists without
        ' creating one, which reading Sk_FrmOrglist directly would do.
        If My.Forms.m_Sk_FrmOrglist Is Nothing = False Then If Not Sk_FrmOrglist.IsDisposed Then Sk_FrmOrglist.Hide()
        If My.Forms.m_Sk_FrmCpanel Is Nothing = False Then If Not Sk_FrmCpanel.IsDisposed Then Sk_FrmCpanel.Focus()
        Me.Focus()
        ' DoEvents lets the pending hide, close and focus messages run before the slower startup
        ' changes that follow.
        System.Windows.Forms.Application.DoEvents()
        pmsAutoRunChanges()
        ValidateForTaxAcDetailsTableThread()
        If ShowOldStyleMenu = True Then
            mnuutlShowOldDesign.Enabled = True
            mnuutlShowOldDesign.Visible = True
        End If
        ' The DATEDIALOG row in Cusparty holds the saved date range. When it is absent, cdt1 and
        ' cdt2 keep their current values, and a conversion failure is skipped.
        Dim VarCompDatTemp As DataTable = pmsFillDataTable("SELECT Grid1, Grid2 FROM Cusparty WHERE ReportName='DATEDIALOG'", G_Con.ConnectionString)
        If VarCompDatTemp.Rows.Count > 0 Then
            cdt1 = Convert.ToDateTime(VarCompDatTemp.Rows(0)("Grid1"))
            cdt2 = Convert.ToDateTime(VarCompDatTemp.Rows(0)("Grid2"))
        End If

        Dim obMemClean As New jkMemoryCleaner
        obMemClean.FlushMem()

        Me.Focus()
    End Sub

    ''' <summary>
    ''' The method does nothing unless Settings.txt exists and today is a Tuesday. It then reads the
    ''' report's folder, setting name and report name from the weekly XML. With ReportStatus.xml
    ''' present, it exports unless that file records today with IsReportGenerated True. Without it,
    ''' it exports only when the ReportDate in Settings.txt is today, and then rewrites
    ''' Settings.txt.
    ''' </summary>
    Public Sub AutoReportGenerate(ByVal ADOStrcnn As String)
        Dim directoryPath As String = Path.Combine(Application.StartupPath, "OPERATION\AutoReport")

        If Not Directory.Exists(directoryPath) Then
            Directory.CreateDirectory(directoryPath)
        End If

        Dim SettingFilePath As String = Path.Combine(directoryPath, "Settings.txt")
        Dim ReportStatus As String

        ' Check if the file exists
        If File.Exists(SettingFilePath) Then
            ' Read the lines from the settings file
            Dim lines As String() = File.ReadAllLines(SettingFilePath)
            Dim AutoReport As String
            Dim ReportDate As Date

            ' Loop through each line in the file
            For Each line As String In lines
                ' Split the line into name and value pairs
                Dim parts As String() = Split(line, "=")

                ' Keys are matched in any letter case but are not trimmed. A line without "="
                ' makes parts(1) throw, and no handler surrounds this loop.
                If parts(0).ToLower = "AutoReport".ToLower Then
                    AutoReport = parts(1).Trim()
                ElseIf parts(0).ToLower = "ReportDate".ToLower Then
                    ' ReportDate is a Date, so the text is converted using the current culture
                    ' here and turned back into text when it is later passed to ParseExact.
                    ReportDate = parts(1).Trim()
                End If
            Next

            ' Setting Date
            Dim dateFormat As String = "dd/MM/yyyy"
            Dim enUS As CultureInfo = System.Globalization.CultureInfo.InvariantCulture
            Dim currentReportDate As Date = Date.Now
            currentReportDate = currentReportDate.Date

            ' Only Tuesday runs go further, which makes the export weekly.
            If currentReportDate.DayOfWeek = DayOfWeek.Tuesday Then

                Dim isReportGenerated As Boolean = False
                Dim xmlFilePath As String = Path.Combine(directoryPath, "SaleReportBillCopyByProductDatewise_Weekly.xml")
                Dim folderPath As String = ""
                Dim settingName As String = ""
                Dim reportName As String = ""

                ' Check if the XML file exists
                If File.Exists(xmlFilePath) Then

                    ' When the weekly XML is missing, folderPath, settingName and reportName stay
                    ' empty and are passed on as empty strings.
                    Dim doc = New XmlDocument
                    doc.Load(xmlFilePath)
                    ' Loop through each child node of the root element
                    For Each childNode As XmlNode In doc.DocumentElement.ChildNodes
                        ' Assign the value based on the child node's name
                        Select Case childNode.Name.ToLower
                            Case "folderPath".ToLower
                                folderPath = childNode.InnerText
                            Case "SettingName".ToLower
                                settingName = childNode.InnerText
                            Case "ReportName".ToLower
                                reportName = childNode.InnerText
                        End Select
                    Next

                End If

                ' The status file records the last export date and whether it completed;
                ' ReportStatusSetting writes it.
                ReportStatus = Path.Combine(directoryPath, "ReportStatus.xml")

                ' Check if the file exists
                If File.Exists(ReportStatus) Then
                    Dim doc As New XmlDocument
                    doc.Load(ReportStatus)
                    Dim lastReportDate As Date

                    ' Loop through each child node of the root element
                    For Each childNode As XmlNode In doc.DocumentElement.ChildNodes
                        ' Assign the value based on the child node's name
                        Select Case childNode.Name.ToLower
                            Case "ReportDate".ToLower
                                lastReportDate = childNode.InnerText
                            Case "IsReportGenerated".ToLower
                                ' CType accepts "True" or "False" in any letter case; other text
                                ' throws.
                                isReportGenerated = CType(childNode.InnerText, Boolean) ' Convert inner text to Boolean
                        End Select
                    Next
                    Dim dateTimeObject As Date
                    ' Date values passed to ParseExact become text in the current culture first.
                    ' The comparison therefore relies on that text having the dd/MM/yyyy shape;
                    ' otherwise ParseExact throws.
                    dateTimeObject = DateTime.ParseExact(lastReportDate, dateFormat, enUS)

                    currentReportDate = Date.Now
                    Dim dateTimeObject2 As Date
                    dateTimeObject2 = DateTime.ParseExact(currentReportDate.Date, dateFormat, enUS)

                    ' The export is skipped only when both conditions hold. A status from last
                    ' Tuesday, such as ReportDate 07/05/2024 with IsReportGenerated True, fails
                    ' the date test when today is 14/05/2024, so the report runs again.
                    If dateTimeObject2 = dateTimeObject AndAlso isReportGenerated = True Then
                        Exit Sub
                    Else
                        Dim sForm11New As Form11New = Nothing
                        Try
                            Dim pmsReportGenerate As New AutoReportAccSetting()
                            sForm11New = New Form11New

                            ' The order matters: generate fills the form's grid,
                            ' autoColumnSelection applies the named column setting, and DoEvents
                            ' lets the form process messages before CopyToExcel exports
                            ' MSHFlexGrid1 to folderPath under reportName.
                            pmsReportGenerate.generate(sForm11New, ADOStrcnn)
                            'Assign column for generate report
                            sForm11New.autoColumnSelection(settingName)
                            Application.DoEvents()
                            CopyToExcel(sForm11New.MSHFlexGrid1, 2, 1, Nothing, sForm11New, True, folderPath, True, reportName, False)

                            ' The status is written only when the export returned without
                            ' throwing, so a failed run is retried on the next call.
                            ReportStatusSetting(directoryPath, ReportStatus)
                        Catch ex As Exception
                            ' Errors are logged rather than rethrown, so a failed export does not
                            ' stop the startup sequence that calls this method.
                            GlobalErrorHandler.LogMessage("Auto weekly report skipped: " & ex.Message, "AutoReportGenerate", "PmsMdiMainNew.vb")
                        Finally
                            ' The report form is closed whether the export succeeded or failed.
                            If sForm11New IsNot Nothing Then
                                sForm11New.Close()
                            End If
                        End Try
                    End If
                Else
                    ' File doesn't exist, proceed with settings report generate
                    Dim dateTimeObject As Date
                    currentReportDate = Date.Now
                    ' Assigning a Date to a String uses the current culture's short date format,
                    ' and that text is then parsed as dd/MM/yyyy.
                    Dim currentDateStr As String = currentReportDate.Date

                    ' Parse the date string into a DateTime object
                    dateTimeObject = DateTime.ParseExact(currentDateStr, dateFormat, enUS)
                    Dim reportDateNew As Date
                    reportDateNew = DateTime.ParseExact(ReportDate, dateFormat, enUS)

                    ' Without a status file, the ReportDate saved in Settings.txt controls whether
                    ' this run exports.
                    If dateTimeObject = reportDateNew Then
                        Dim sForm11New As Form11New = Nothing
                        Try
                            Dim pmsReportGenerate As New AutoReportAccSetting()
                            sForm11New = New Form11New

                            pmsReportGenerate.generate(sForm11New, ADOStrcnn)
                            'Assign column for generate report
                            sForm11New.autoColumnSelection(settingName)
                            Application.DoEvents()
                            CopyToExcel(sForm11New.MSHFlexGrid1, 2, 1, Nothing, sForm11New, True, folderPath, True, reportName, False)

                            ReportStatusSetting(directoryPath, ReportStatus)

                            ' Update the Settings.txt file with the current date
                            Dim settingsData As New System.Collections.Generic.Dictionary(Of String, String) From {
                                        {"AutoReport", "Weekly"},
                                        {"ReportDate", Date.Now.Date.ToString("dd/MM/yyyy")}
                                        }
                            ' StreamWriter replaces the file's content, so only the AutoReport and
                            ' ReportDate lines are kept, with today's date.
                            Using writer As StreamWriter = New StreamWriter(SettingFilePath)
                                For Each kvp As KeyValuePair(Of String, String) In settingsData
                                    writer.WriteLine($"{kvp.Key}={kvp.Value}")
                                Next
                            End Using
                        Catch ex As Exception
                            GlobalErrorHandler.LogMessage("Auto weekly report skipped: " & ex.Message, "AutoReportGenerate", "PmsMdiMainNew.vb")
                        Finally
                            If sForm11New IsNot Nothing Then
                                sForm11New.Close()
                            End If
                        End Try

                    End If
                End If


            End If
        End If
    End Sub

    ''' <summary>
    ''' The file is written only on Tuesdays, and the path is rebuilt from directoryPath, so the
    ''' ReportStatus value passed in is not used. The result is a Status element holding ReportDate
    ''' as dd/MM/yyyy and IsReportGenerated as True, which AutoReportGenerate reads back.
    ''' XmlWriter.Create replaces any existing file.
    ''' </summary>
    Public Sub ReportStatusSetting(ByVal directoryPath As String, ByVal ReportStatus As String)
        Dim currentReportDate As Date = Date.Now
        currentReportDate = currentReportDate.Date

        If currentReportDate.DayOfWeek = DayOfWeek.Tuesday Then
            Dim settings As New XmlWriterSettings With {
                    .Indent = True
                }
            ReportStatus = Path.Combine(directoryPath, "ReportStatus.xml")
            ' Create a new XML file
            Using writer As XmlWriter = XmlWriter.Create(ReportStatus, settings)
                ' Start the XML document
                writer.WriteStartDocument()

                ' Write the root element
                writer.WriteStartElement("Status")

                ' Write the current date
                writer.WriteElementString("ReportDate", Date.Now.Date.ToString("dd/MM/yyyy"))

                ' Write the boolean value indicating that the report is generated
                writer.WriteElementString("IsReportGenerated", "True")

                ' End the root element
                writer.WriteEndElement()

                ' End the XML document
                writer.WriteEndDocument()

            End Using
        End If


    End Sub

    ''' <summary>
    ''' Runs the variety verification at most once per flag. It runs only when the
    ''' AutoMultiUnitStockVerification row is absent from InTernalPara and unitdetail has at least
    ''' one row; the flag row is then inserted. The insert runs on every call, and On Error Resume
    ''' Next skips any statement that fails.
    ''' </summary>
    Public Sub AutoVerifiyMultiUnitVeriety()
        On Error Resume Next
        Dim objCn As New OleDbConnection
        objCn.ConnectionString = ADOStrcnn4
        objCn.Open()

        ' G_OleCon is shared. It is created when missing, and its connection string is set only
        ' while it is closed, because an open connection keeps its current string.
        If G_OleCon Is Nothing Then G_OleCon = New OleDbConnection
        If G_OleCon.State = ConnectionState.Closed Then
            G_OleCon.ConnectionString = ADOStrcnn
            G_OleCon.Open()
        End If
        ' The unit plan update receives both connections: the local one on ADOStrcnn4 and the
        ' shared one on ADOStrcnn.
        UpdateUnitPlanForRetailForExistingUnitPlan(objCn, G_OleCon)
        Dim CommandText As String = "Select * from InTernalPara where fieldname1='AutoMultiUnitStockVerification'"
        Dim dt As New DataTable
        Using objAdp As New OleDbDataAdapter(CommandText, objCn)
            objAdp.Fill(dt)
        End Using
        If dt.Rows.Count = 0 Then
            CommandText = "Select count(*) as tot from unitdetail"
            dt = New DataTable
            Using objAdp As New OleDbDataAdapter(CommandText, G_OleCon)
                objAdp.Fill(dt)
            End Using
            If dt.Rows.Count > 0 Then
                ' The count comes back as a single row, so verification depends only on unitdetail
                ' having at least one row.
                If dt.Rows(0).Item("tot") > 0 Then
                    asVerifyVarietyForPMSR(0, True)
                End If
            End If
        End If
        CommandText = "INSERT INTO INTERNALPARA(FIELDNAME1,FIELDVALUE1)VALUES('AutoMultiUnitStockVerification',1)"
        Using objCmd As New OleDbCommand
            With objCmd
                .CommandText = CommandText
                .Connection = objCn
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        End Using
        ' Only the local connection is closed; G_OleCon stays open for other code that uses it.
        objCn.Close()
    End Sub

    ''' <summary>
    ''' Makes the same daily working-area copy as the startup thread, but synchronously, and it
    ''' checks maintenance permission before the date test rather than after. It returns Nothing
    ''' whether or not it copies.
    ''' </summary>
    Public Function testtt()
        If JK_CanRunServerDatabaseMaintenance("Dashboard Snapshot Refresh", False) = False Then Return Nothing

        Dim sFile As String = fileName & ".accdb"
        Dim bFile As String
        bFile = Mid(sFile, sFile.LastIndexOf("\") + 2, Len(sFile) - fileName.LastIndexOf("\"))
        bFile = Mid(bFile, 1, bFile.LastIndexOf("."))
        ' The same name trace applies: "C:\Data\PMS01" gives the target "PmsArAi01.accdb" in
        ' WArea.
        Dim aAiFile As String = "PmsArAi" & Split(bFile.ToUpper, "S").GetValue(1)
        If System.IO.File.Exists(WArea & "\" & aAiFile & ".accdb") Then
            If File.GetLastWriteTime(WArea & "\" & aAiFile & ".accdb").Date = Now.Date Then
                Exit Function
            End If
        End If

        ' CopyFile with True overwrites an existing snapshot. The COM object reference is dropped
        ' afterwards.
        Dim fso As IWshRuntimeLibrary.FileSystemObject = New IWshRuntimeLibrary.FileSystemObjectClass
        fso.CopyFile(fileName & ".accdb", WArea & "\" & aAiFile & ".accdb", True)
        fso = Nothing
    End Function

    ''' <summary>
    ''' Passes the current database fileName to clsPmsFormInformations, which shows the missing
    ''' invoices.
    ''' </summary>
    Public Sub asShowmissingInovice()
        Dim obj As New clsPmsFormInformations
        obj.asShowMissingInvoice(fileName)

    End Sub
End Class
