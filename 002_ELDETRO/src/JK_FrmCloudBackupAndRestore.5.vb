' Implements the restore and cleaning tabs of a cloud backup form, plus the licence, password and
' one-time-code checks that unlock them. A restore takes the single checked row of dg1, downloads
' and extracts its archive into the download folder, and checks the database. It then either
' copies the database out as a separate file or closes every open connection, overwrites the
' working database and reopens it. Cleaning walks the checked rows of dg2, asks the web service to
' remove each file, and prunes the matching records from the licence's cloud info table. Both
' verification handlers end by filling TxtLicenseNo, which the restore and cleaning code then
' read.
Imports System.IO
Imports System.Configuration
Imports pmsCommon
Imports System.IO.Directory
Imports System.IO.Path
Imports System.Text
Imports System.Xml.XPath
Imports System.Xml.Serialization


Partial Public Class JK_FrmCloudBackupAndRestore
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Errors are not thrown here: On Error Resume Next lets execution continue, and any error
    ''' still set when the JK label is reached is shown once there. Every exit path after the grid
    ''' check goes through JK, so temporary files are deleted and the buttons are re-enabled even
    ''' after a failure or a No answer. Labels jk and JK are the same label because VB labels are
    ''' case-insensitive.
    ''' </summary>
    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        Dim lngFallBack As MsgBoxResult   'Button Click Value 
        Dim pmsCloudPath As String = String.Empty
        Dim myStr As String = String.Empty 'Get Lic No
        Dim DbPath As String = String.Empty 'Database Path
        Dim OverWriteFilePath As String
        Dim IsDeletedOk As Boolean
        Dim intID As Integer
        Dim BackupFilename As String = String.Empty  'File Name on Cloud
        Dim Downloadpath As String = String.Empty
        Dim LicNo As String = String.Empty
        Dim uploadfilepath As String = String.Empty
        Dim ReturnValue As String = String.Empty
        Dim pmsCloud As New clsPMSCloud
        Dim lStrError As String = String.Empty
        Dim IsSuccessDownload As Boolean
        Dim IsRestoreAsSeparate As Boolean = False
        On Error Resume Next
        'blank value check
        If Combo1.Text = "" Then
            MsgBox("Select Restore As ", MsgBoxStyle.Information)
            Combo1.Focus()
            Exit Sub
        End If
        ' Choosing NONE in Combo1 means the cloud copy is saved beside the working databases
        ' instead of replacing them; any other non-empty choice overwrites the file named by
        ' Label44.
        IsRestoreAsSeparate = String.Equals(Combo1.Text.Trim, "NONE", StringComparison.OrdinalIgnoreCase)
        ' The folders are created before any download because the download, extraction and
        ' temporary-file paths below all point inside them.
        Directory.CreateDirectory(AutoBackupRootPath)
        Directory.CreateDirectory(Combine(AutoBackupRootPath, "Upload"))
        Directory.CreateDirectory(AutoBackupDownloadPath)
        ' The controls are locked for the whole run and unlocked only at JK, so a second click
        ' cannot start another restore on top of this one.
        TabControl1.Enabled = False
        btnSearch.Enabled = False
        Command1.Text = "Please Wait..."
        Command1.Enabled = False
        ' By how the result is used, -1 means nothing is checked, 0 means the grid has not been
        ' filled, and a positive value is the 1-based row, hence the intID - 1 indexing below.
        intID = pmsCloud.RestoreForSingleCloudjk(dg1)
        If intID = -1 Then
            MsgBox("Select a file first", MsgBoxStyle.Information, "PMS Cloud Restore")
            dg1.Focus()
        ElseIf intID = 0 Then
            MsgBox("For Search files click on Search Button", MsgBoxStyle.Information, "PMS Cloud Restore")
            btnSearch.Focus()

        Else
            '---------------------
            If dg1.Rows(intID - 1).Cells(1).Value = "N/A" Then
                MsgBox("This is not valid data. So you cannot restore this data. Please delete This Data from your cloud Drive.", MsgBoxStyle.Information, "PMS Cloud Restore")
                dg1.Focus()
                GoTo JK
            End If
            '----------------------
            If IsRestoreAsSeparate Then
                lngFallBack = MsgBox("The selected cloud database will be saved as a separate copy." & vbCr & "Current PMS databases will not be replaced." & vbCr & "Do you want to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "PMS Cloud Restore")
            Else
                lngFallBack = MsgBox("Be Careful " & vbCr & "Current Data May Be Lost! " & vbCr & "Are you sure to restore selected file ", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "")   'Values can be checked as a Question Yes/No and press yes to Execute
            End If
            If lngFallBack = MsgBoxResult.No Then  'Pressed No
                GoTo JK
            Else
                'Else Block

                '------------ FileName on Cloud Drive
                If TxtLicenseNo.Text.Trim = "" Then
                    MsgBox("No Registration found for PMS!", MsgBoxStyle.Information, "PMS Cloud Restore")
                Else
                    ' The cloud file name comes from the row's tag with the download folder prefix
                    ' removed, so a tag of the download folder, a backslash and a name leaves just
                    ' the name.
                    BackupFilename = Replace(CStr(dg1.Item(1, intID - 1).Tag), AutoBackupDownloadPath & "\", "")
                    LicNo = TxtLicenseNo.Text
                    Downloadpath = AutoBackupDownloadPath
                    ' DbPath is the working database that will be overwritten, built from WArea
                    ' and the lower-cased name in Label44.
                    DbPath = Combine(WArea, Label44.Text.ToLower)
                    ' Column 7 holds the name of the database inside the archive, so
                    ' uploadfilepath is where extraction is expected to put it.
                    uploadfilepath = Combine(Downloadpath, dg1.Item(7, intID - 1).Value)
                    myStr = dg1.Item(6, intID - 1).Value
                    If myStr = "" Then
                        myStr = TxtLicenseNo.Text
                    End If
                    ' Only a reply of OK in any letter case counts as success; any other text is
                    ' shown to the user as the reason.
                    ReturnValue = pmsCloud.DownLoadFilesjk(BackupFilename, Downloadpath, LicNo, Command1)
                    If ReturnValue.ToUpper <> "OK" Then
                        MsgBox("Restore not completed successfully! Reason is as follows: " & vbCrLf & vbCrLf & "Reason: " & ReturnValue, MsgBoxStyle.OkOnly)
                    Else
                        'remove an old temp file before extracting
                        DeleteRestoreTemporaryFile(uploadfilepath)
                        ' The old copy was deleted just before extraction, so the validity check
                        ' cannot pass on a stale file left by an earlier restore.
                        IsSuccessDownload = pmsCloud.ExtractFilejk(Path.Combine(Downloadpath, BackupFilename), Downloadpath)
                        If Not IsSuccessDownload OrElse Not clsPMSCloud.RestoreDatabaseLooksValid(uploadfilepath, pms.D_pwd) Then
                            MsgBox("Restore failed! Extracted file not found or invalid.", MsgBoxStyle.Information, "PMS Cloud Restore")
                            GoTo jk
                        End If
                        If IsRestoreAsSeparate Then
                            ' An empty result means no destination name could be built, and the
                            ' copy is abandoned rather than writing to an unknown path.
                            Dim strCloudCopyDestination As String = clsPMSCloud.BuildCloudCopyDestinationPath(WArea, CStr(dg1.Item(7, intID - 1).Value))
                            If strCloudCopyDestination = "" Then
                                MsgBox("A safe cloud-copy filename could not be created.", MsgBoxStyle.Information, "PMS Cloud Restore")
                                GoTo jk
                            End If
                            IsSuccessDownload = pmsCloud.RestoreFilejk(uploadfilepath, strCloudCopyDestination)
                            If IsSuccessDownload Then
                                MsgBox("Cloud database restored as a separate copy:" & vbCr & strCloudCopyDestination, MsgBoxStyle.Information, "PMS Cloud Restore")
                            Else
                                MsgBox("Cloud database copy failed.", MsgBoxStyle.Information, "PMS Cloud Restore")
                                GoTo jk
                            End If
                        Else
                            '----------------close all databases
                            pms.Db.Close()
                            pms.G_Con.Close()
                            G_con1.Close()
                            pms.G_Con2.Close()
                            DAODBEngine_definst.Workspaces(0).Close()
                            pms.AccessApplication_definst.Workspaces(0).Close()
                            pmsessgb.DisposeOleCon()
                            pms.G_Con5_TaxDB.Close()
                            '--------------------
                            IsSuccessDownload = pmsCloud.RestoreFilejk(uploadfilepath, DbPath)
                            ' The databases are reopened whether or not the copy succeeded, so the
                            ' application keeps working after a failed restore.
                            pms.Dbopen()
                            If IsSuccessDownload Then
                                MsgBox("Restore Successfull!", MsgBoxStyle.Information, "PMS Cloud Restore")
                            Else
                                MsgBox("Restore Failed!", MsgBoxStyle.Information, "PMS Cloud Restore")
                            End If
                        End If
                    End If
                End If
            End If
        End If
' Both the extracted database and the downloaded archive are removed here; the archive is skipped
' when no name was ever set.
JK:
        DeleteRestoreTemporaryFile(uploadfilepath)
        If BackupFilename <> "" Then
            DeleteRestoreTemporaryFile(Path.Combine(Downloadpath, BackupFilename))
        End If
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Information, "PMS Cloud Restore")
            Err.Clear()
        End If
        Command1.Text = "Start Restore From PMS Cloud"
        Command1.Enabled = True
        TabControl1.Enabled = True
        btnSearch.Enabled = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Handling the event stops the grid from showing its default error dialog for bad cell values.
    ''' </summary>
    Private Sub dg1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dg1.DataError
        On Error Resume Next
        e.Cancel = False
    End Sub


    ''' <summary>
    ''' Clearing every box before setting the clicked one keeps at most one row checked, which is
    ''' what the restore's single-row lookup expects.
    ''' </summary>
    Private Sub dg1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg1.CellClick
        'Clicked to check the column
        If e.ColumnIndex = 0 Then   'Checkbox index = 0
            If dg1.Rows.Count > 0 Then
                For I As Integer = 0 To dg1.Rows.Count - 1
                    dg1.Rows(I).Cells(0).Value = False
                Next
            End If
            '-----------------

            'Checkbox Mark when clicked
            If dg1.CurrentRow.Cells(0).Value = True Then
                dg1.CurrentRow.Cells(0).Value = False
            Else
                dg1.CurrentRow.Cells(0).Value = True
                Dim UploadSizeCounter As Integer = 0
                ' The size cell is text such as "12.7 MB"; removing MB and applying Val gives
                ' 12.7, and storing it in an Integer rounds it to 13.
                UploadSizeCounter = Val(dg1.CurrentRow.Cells(2).Value.ToString.Replace("MB", "").Trim())
                lblUploadingSize1.Text = UploadSizeCounter.ToString
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rows are cleaned one at a time, with a status image and text updated per row and DoEvents
    ''' calls so the grid repaints during the slow web calls. The running totals feed the summary
    ''' panel shown at the end.
    ''' </summary>
    Private Sub btnClean_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClean.Click
        Dim RowsToDelete As Boolean = False
        On Error Resume Next
        Dim FileID As Integer = -1
        Dim Pmscloud As New clsPMSCloud
        FileID = Pmscloud.RestoreForSingleCloudjk(dg2)
        If FileID = -1 Then
            MsgBox("Select a file first", MsgBoxStyle.Information, "PMS Cloud Cleaning")
            dg2.Focus()
        ElseIf (FileID = 0) Then
            MsgBox("For Search files click on Search Button", MsgBoxStyle.Information, "PMS Cloud Cleaning")
            btnSearch.Focus()
        Else
            common.ans = MsgBox("Be Careful " & vbCr & "Current Backup Will Be Lost! " & vbCr & "Are you sure to Clean selected file ", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "")   'Values can be checked as a Question Yes/No and press yes to Execute
            If common.ans = MsgBoxResult.No Then
                GoTo TheEnd
            End If
            TabControl1.Enabled = False
            btnSearch.Enabled = False

            '-------------- Hide Total Cleaning Summary Panel
            pnlAlertC.Visible = False
            '----------------------
            btnClean.Enabled = False
            btnClean.ForeColor = Color.White
            Dim TotalDeleted As Integer = 0
            Dim TotalNotDeleted As Integer = 0
            Dim TotalIgnored As Integer = 0
            Dim TotalTryToDelete As Integer = 0
            ''''''''''''''''''''''''''''''''
            'Calculate Total Rows in dg2 And load total values
            For n = 0 To dg2.RowCount - 1
                dg2.Rows(n).Selected = False
                If dg2.Rows(n).Cells(0).Value = True Then 'Check Box
                    dg2.Rows(n).Cells(5).Value = My.Resources.Temp1
                    dg2.Rows(n).Cells(6).Value = "In Que..."
                    TotalTryToDelete = TotalTryToDelete + 1
                Else
                    TotalIgnored = TotalIgnored + 1
                End If
            Next
            lblTotalFiles3.Text = dg2.RowCount.ToString
            lblTotalIgnored3.Text = TotalIgnored.ToString
            '------------------------------------
            Application.DoEvents()
            For z As Integer = 0 To (dg2.Rows.Count) - 1
                'Check If Check Box Cell Is Nothing
                If IsNothing(dg2.Rows(z).Cells(0)) Then
                    Continue For
                End If

                If z = 0 Then
                Else
                    dg2.Rows(z - 1).Selected = False
                End If
                dg2.FirstDisplayedScrollingRowIndex = z
                dg2.Rows(z).Selected = True
                '-----------------
                If dg2.Rows(z).Cells(0).Value = True Then 'Check Box
                    Dim FullPathOnCloud As String = String.Empty
                    FullPathOnCloud = Application.StartupPath + "\" & dg2.Rows(z).Cells(1).Value
                    Dim tempfile As String = String.Empty
                    dg2.Rows(z).Cells(5).Value = My.Resources.Delete '--delete image from mytransfer
                    Application.DoEvents()
                    dg2.Rows(z).Cells(6).Value = "Wait.."  '--status message
                    Application.DoEvents()
                    dg2.Rows(z).Cells(6).Value = "Prepairing..."
                    Application.DoEvents()
                    dg2.Rows(z).Cells(6).Value = "Cleaning..."
                    dg2.Rows(z).Cells(5).Value = My.Resources.Delete
                    Dim Str11 As String = String.Empty
                    dg2.Rows(z).Cells(5).Value = My.Resources.Delete '--delete image from mytransfer
                    Application.DoEvents()
                    dg2.Rows(z).Cells(5).Value = My.Resources.loading '--loading image
                    Application.DoEvents()
                    Dim webservice As New com.telsavia.pmsWebService
                    ' The file is removed using the tag of column 1 and the value of column 7. A
                    ' reply of NOT EXISTS is treated like OK, so a file already gone from the
                    ' cloud still has its records removed.
                    Str11 = webservice.jkRemoveFileOnPMSCloud(dg2.Rows(z).Cells(1).Tag, dg2.Rows(z).Cells(7).Value)
                    Application.DoEvents()
                    If Str11 = "OK" Or Str11 = "NOT EXISTS" Then
                        '---------- remove row from cloud info data
                        RowsToDelete = True
                        dg2.Rows(z).Cells(5).Value = My.Resources.completeclear ' Completed
                        dg2.Rows(z).Cells(6).Value = "Cleaned"
                        TotalDeleted = TotalDeleted + 1
                        lblTotalUploaded3.Text = TotalDeleted.ToString + "/" + TotalTryToDelete.ToString
                        Application.DoEvents()
                        ' The licence's cloud info table is read fresh for each cleaned file,
                        ' every record whose column 6 matches the row's tag (ignoring case) is
                        ' dropped, and the table is written back.
                        Dim CloudDT As DataTable = webservice.JK_ReadCloudInfoData(TxtLicenseNo.Text.Trim)
                        '--------Read cloud info content
                        Dim LocalName As String = ""
                        LocalName = SafeCloudValue(dg2.Rows(z).Cells(1).Tag, "")
                        ' The loop runs backwards so RemoveAt does not shift rows that have not
                        ' been checked yet.
                        For w As Integer = CloudDT.Rows.Count - 1 To 0 Step -1
                            If String.Equals(SafeCloudValue(CloudDT.Rows(w).Item(6), ""), LocalName, StringComparison.OrdinalIgnoreCase) Then
                                CloudDT.Rows.RemoveAt(w)
                            End If
                        Next
                        webservice.JK_WriteCloudInfoData(TxtLicenseNo.Text.Trim, CloudDT)
                        ' After the row is removed, z is set to -1 so Next brings it back to 0 and
                        ' the scan restarts from the top over the shifted indices.
                        dg2.Rows.RemoveAt(z)
                        z = -1
                        Application.DoEvents()
                    Else 'Failed
                        dg2.Rows(z).Cells(5).Value = My.Resources.Delete
                        dg2.Rows(z).Cells(6).Value = "Failed"
                        TotalNotDeleted = TotalNotDeleted + 1
                        lblTotalFailed3.Text = TotalNotDeleted.ToString + "/" + TotalTryToDelete.ToString
                        Application.DoEvents()
                    End If
                    Application.DoEvents()
                End If
            Next
            '-------------Show Total Cleaning Summary Panel
            Label6C.Text = lblTotalFiles3.Text
            Label8C.Text = TotalIgnored.ToString
            Label7C.Text = TotalDeleted.ToString
            Label9C.Text = TotalNotDeleted.ToString
            pnlAlertC.Visible = True
            ' The grid stays disabled while the summary panel is shown; PictureBox2 re-enables it
            ' when the panel is closed.
            dg2.Enabled = False
            '--------------------
            btnClean.Enabled = True
            '-----------------
            If RowsToDelete Then
                FillDataInCleanTabGrid()
                asLoadCredentials()
                CheckBox1.CheckState = CheckState.Unchecked
            End If
            TabControl1.Enabled = True
            btnSearch.Enabled = True
        End If

TheEnd:

    End Sub


    Private Sub dg2_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg2.CellClick
        'Clicked to check the column
        If e.ColumnIndex = 0 Then   'Checkbox index = 0
            'Checkbox Mark when clicked
            If dg2.CurrentRow.Cells(0).Value = True Then
                dg2.CurrentRow.Cells(0).Value = False
            Else
                dg2.CurrentRow.Cells(0).Value = True
            End If
            jkCleaningSize()
        End If
    End Sub

    Private Sub dg2_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dg2.DataError
        On Error Resume Next
        ' Cancel is set here, whereas dg1's handler leaves it false.
        e.Cancel = True
    End Sub
    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        dg2.Enabled = True
        pnlAlertC.Visible = False
    End Sub
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        'Mark All Rows on clicked to select all checkbox
        Dim ChkStatus As Boolean = False
        ' Every row receives the same checked state as CheckBox1, and the total size is then
        ' recomputed once.
        ChkStatus = CheckBox1.Checked
        For i As Integer = 0 To dg2.Rows.Count - 1
            dg2.Rows(i).Cells(0).Value = ChkStatus
        Next
        jkCleaningSize()
        ChkStatus = False
    End Sub
    Private Sub Combo1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo1.TextChanged
        On Error Resume Next
        ' Clearing the restore choice also clears Label44, which the restore uses as the name of
        ' the database to overwrite.
        If Combo1.Text.Trim = "" Then
            Combo2.Text = ""
            Label44.Text = Combo2.Text
        End If
    End Sub
    Private Sub btnregister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnregister.Click
        Try
            ' Internet access is judged only by the text of the status label.
            If tspInterNet.Text = "Internet Connected" Then
            Else
                MsgBox("Check Internet!", MsgBoxStyle.Information, "PMS Cloud System")
                Exit Sub
            End If
            Panellic.Visible = True
            btnRefresh.Visible = False
            GroupBoxPwdVerify.Visible = True
            If txtlicno_pv.Text.Trim = "" Then
                MsgBox("LIC No Required!", MsgBoxStyle.Information, "PMS Cloud Drive")
                txtlicno_pv.Focus()
                Exit Sub
            End If
            If txtpwd_pv.Text.Trim = "" Then
                MsgBox("Password Required!", MsgBoxStyle.Information, "PMS Cloud Drive")
                txtpwd_pv.Focus()
                Exit Sub
            End If
            Dim WebS As New com.telsavia.pmsWebService
            Dim connect As New com.services.Service
            Dim str As String = String.Empty
            '---------CHECK IF PROPER REGISTRATION NO GIVEN
            If txtlicno_pv.Text.Trim <> "" Then
                ' The first check asks the service (code 7, today's date in dd/MM/yyyy) whether
                ' cloud access is active for the licence; any reply other than OK stops here.
                str = WebS.asWSCheckServices(7, txtlicno_pv.Text.Trim, Format(Today, "dd/MM/yyyy"), True)
                If str = "OK" Then
                Else
                    MsgBox("Access problem found!" + vbCr + "PMS Cloud System either not activated or needs to renewal for this license no." + vbCr +
                        "Click on Activation menu if you use first time PMS Cloud System, otherwise click on renewal menu." + vbCr +
                        "ror contact to PMS Central Support.", MsgBoxStyle.Information, "PMS Cloud System")
                    Exit Sub
                End If
            End If
            '------------CHECK LIC AND PWD
            If txtlicno_pv.Text.Trim <> "" And txtpwd_pv.Text.Trim <> "" Then
                ' The password check replies FAILED or OK; any other reply falls through both
                ' branches and leaves the form unchanged.
                str = connect.VerifyLICnoAndPwd(txtlicno_pv.Text.Trim, txtpwd_pv.Text.Trim)
            End If
            If str.Trim.ToUpper = "FAILED" Then
                MsgBox("Either your license no or password is invalid!" + vbCr + "Enter your correct license no and password.", MsgBoxStyle.Information, "PMS Cloud System")
                txtlicno_pv.Focus()
                Exit Sub
            ElseIf str.Trim.ToUpper = "OK" Then
                '------------SAVE PWD IN SETTING
                Try
                    ' The password is stored only when chkSavePwd is ticked; otherwise the stored
                    ' value is overwritten with an empty string. Any failure to save is ignored so
                    ' that login can continue.
                    If chkSavePwd.CheckState = CheckState.Checked Then
                        Dim aClayp As New MyAppSettingClassjk
                        aClayp.AddSettingPropertyjk("CloudDrivePwd", txtpwd_pv.Text.Trim)
                    Else
                        Dim aClayp As New MyAppSettingClassjk
                        aClayp.AddSettingPropertyjk("CloudDrivePwd", String.Empty)
                    End If
                Catch ex As Exception
                End Try
                '-----------------------
                Try
                    Panel3.Visible = True
                    Panellic.Visible = False
                    btnRefresh.Visible = True
                    If Not IO.Directory.Exists(Application.StartupPath + "\AutoBackup") Then
                        IO.Directory.CreateDirectory(Application.StartupPath + "\AutoBackup")
                    End If
                    If Not IO.Directory.Exists(Application.StartupPath + "\AutoBackup\upload") Then
                        IO.Directory.CreateDirectory(Application.StartupPath + "\AutoBackup\Upload")
                    End If
                    If Not IO.Directory.Exists(Application.StartupPath + "\AutoBackup\download") Then
                        IO.Directory.CreateDirectory(Application.StartupPath + "\AutoBackup\download")
                    End If
                    TxtLicenseNo.Text = txtlicno_pv.Text 'assign
                    lblRegNo.Text = txtlicno_pv.Text
                    lblPassword.Text = pms.D_pwd
                    lblMasterFileDB.Text = "pms"
                    Try
                        TabControl1.SelectedIndex = 0
                        ' Loading order matters here: status, then file names, then the restore
                        ' grid, then credentials. A failure here is reported, but the second
                        ' StatusLoadjk below still runs in its own Try.
                        StatusLoadjk()
                        KFullBackup.JK_FileNameAdd()
                        FillDataInRestoreGrid(True)
                        asLoadCredentials()
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                    Try
                        StatusLoadjk()
                    Catch ex As Exception
                    End Try
                    Exit Sub
                Catch ex As Exception
                    MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation)
                End Try
            End If
        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Information, "PMS Cloud System")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a four-digit code one digit at a time from a cryptographic random source. The result
    ''' is a string, so leading zeros are kept, and because there is no As clause the function
    ''' returns it as an Object.
    ''' </summary>
    Public Function generateOTP()
        On Error Resume Next
        Dim ch As Integer
        Dim OTP As Integer = 4
        Dim str As String = "0123456789"
        Dim myrandom As System.Security.Cryptography.RandomNumberGenerator = System.Security.Cryptography.RandomNumberGenerator.Create()
        Dim randomByte(0) As Byte
        Dim OTPstr As String = String.Empty
        For ch = 0 To OTP - 1
            Do
                myrandom.GetBytes(randomByte)
            Loop While randomByte(0) >= 250
            Dim value As Integer = randomByte(0) Mod str.Length
            OTPstr = OTPstr + value.ToString
        Next
        Return OTPstr
    End Function
    Private Sub txtfillotp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtfillotp.KeyPress
        On Error Resume Next
        ' Key filtering for the code box is passed to the shared KeyF routine.
        DateFormatDll.Module1.KeyF(e)
    End Sub
    Private Sub btnverify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnverify.Click
        Try
            If tspInterNet.Text = "Internet Connected" Then
            Else
                MsgBox("Check Internet!", MsgBoxStyle.Information, "PMS Cloud System")
                Exit Sub
            End If
            If txtfillotp.Text.Trim = "" Then
                MsgBox("Enter OTP First.", MsgBoxStyle.Information, "PMS Cloud System")
                txtfillotp.Focus()
                Exit Sub
            End If
            ' txtotp holds the code that was issued; when it is empty no valid code exists, and
            ' the form is closed.
            If txtotp.Text = "" Then
                MsgBox("Request for OTP First." + vbCr + "Either OTP Invalid or Expired", MsgBoxStyle.Information, "PMS Cloud System")
                Me.Close()
                Exit Sub
            End If
            Panellic.Visible = True
            btnRefresh.Visible = False
            GroupBoxPwdVerify.Visible = False
            GroupBoxotpverification.Visible = True
            ' The tag counts attempts, starting from Val of an empty tag, which is 0. Clicks 1 to
            ' 3 compare normally. On click 4 the count reaches 4, which is above 3, so the issued
            ' code is wiped, the comparison fails, and the next click closes the form.
            txtfillotp.Tag = Val(txtfillotp.Tag) + 1
            If Val(txtfillotp.Tag) > 3 Then
                txtotp.Text = ""
            End If
            ' On a match, the same folder setup and grid loading used after password login is run,
            ' unlocking the backup tabs for this licence.
            If txtfillotp.Text = txtotp.Text Then
                If txtlicno_pv.Text.Trim <> "" Then
                    Try
                        Panel3.Visible = True
                        Panellic.Visible = False
                        btnRefresh.Visible = True
                        If Not IO.Directory.Exists(Application.StartupPath + "\AutoBackup") Then
                            IO.Directory.CreateDirectory(Application.StartupPath + "\AutoBackup")
                        End If
                        If Not IO.Directory.Exists(Application.StartupPath + "\AutoBackup\upload") Then
                            IO.Directory.CreateDirectory(Application.StartupPath + "\AutoBackup\Upload")
                        End If
                        If Not IO.Directory.Exists(Application.StartupPath + "\AutoBackup\download") Then
                            IO.Directory.CreateDirectory(Application.StartupPath + "\AutoBackup\download")
                        End If
                        TxtLicenseNo.Text = txtlicno_pv.Text 'assign
                        lblRegNo.Text = txtlicno_pv.Text
                        lblPassword.Text = pms.D_pwd
                        lblMasterFileDB.Text = "pms"
                        Try
                            TabControl1.SelectedIndex = 0
                            StatusLoadjk()
                            KFullBackup.JK_FileNameAdd()
                            FillDataInRestoreGrid(True)
                            asLoadCredentials()
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                        Try
                            StatusLoadjk()
                        Catch ex As Exception
                        End Try
                    Catch ex As Exception
                        MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation)
                    End Try
                End If
            Else
                MsgBox("Either OTP Invalid or Expired.", MsgBoxStyle.Information, "PMS Cloud System")
            End If
        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Information, "PMS Cloud System")
        End Try
    End Sub
End Class
