' Adds developer-gated automatic checks, file backups and an invoice-number reset to the
' multi-utility form. A marker file in the application startup folder decides whether the Auto
' Check button is shown, and whether clicking it opens one reused status window that receives the
' check tasks built here. MultiAutobackup copies the active .accdb file into WArea\OPERATION\RMD
' and then calls pms.Dbopen, pms.LoadMainjk and Sk_RefreshXXX, refusing to run when RunFromNode is
' True. CleanandResetInvoiceNumbers_MultiUtility asks for confirmation, empties most tables of the
' pms.File2 database and the xxx table, then clears pmsSaleInvMaxNo.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Access
Partial Public Class FrmMultiUtility
    Inherits System.Windows.Forms.Form

    Private Function IsAutoCheckDeveloperEnabled() As Boolean
        ' Any exception from building the path or probing the file, such as an access error,
        ' counts as "not enabled" rather than reaching the caller.
        Try
            Return IO.File.Exists(IO.Path.Combine(Application.StartupPath, AutoCheckDeveloperMarkerFileName))
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Enables Panel2 and BtnFB with no condition and always reports True.
    ''' </summary>
    Private Function ApplyDatabaseMaintenanceAvailability() As Boolean
        Panel2.Enabled = True
        BtnFB.Enabled = True
        Return True
    End Function

    Private Sub ConfigureAutoCheckButton()
        ' The marker is read on every call, so calling this again makes the button follow the file
        ' being added or removed.
        Dim isDeveloperEnabled As Boolean = IsAutoCheckDeveloperEnabled()
        ' The button is built and its Click handler is attached only on the first call. Later
        ' calls skip this block, so the handler is never attached twice.
        If btnAutoCheck Is Nothing Then
            btnAutoCheck = New Button
            With btnAutoCheck
                .Name = "btnAutoCheck"
                .AccessibleName = "Automatic database check"
                .AccessibleDescription = "Opens the developer-only automatic database check status window."
                .Anchor = AnchorStyles.Top Or AnchorStyles.Right
                .BackColor = Color.FromArgb(0, 176, 80)
                .Cursor = Cursors.Hand
                .FlatAppearance.BorderColor = Color.FromArgb(0, 112, 60)
                .FlatStyle = FlatStyle.Flat
                .Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold)
                .ForeColor = Color.White
                .Location = New Point(474, 7)
                .Size = New Size(92, 27)
                .TabStop = False
                .Text = "Auto Check"
                .UseVisualStyleBackColor = False
            End With
            AddHandler btnAutoCheck.Click, AddressOf btnAutoCheck_Click
            Panel1.Controls.Add(btnAutoCheck)
            ' Keeps the button above controls already in Panel1 that share its top-right area.
            btnAutoCheck.BringToFront()
        End If

        btnAutoCheck.Enabled = isDeveloperEnabled
        btnAutoCheck.Visible = isDeveloperEnabled
    End Sub

    Private Sub btnAutoCheck_Click(sender As Object, e As EventArgs)
        ' The marker is checked again at click time. If it has been removed since the button
        ' appeared, the button is hidden and nothing opens.
        If Not IsAutoCheckDeveloperEnabled() Then
            ConfigureAutoCheckButton()
            Exit Sub
        End If

        ' Only one status window is kept. A live one is restored if minimized and brought forward
        ' instead of opening a second window.
        If autoCheckStatusForm IsNot Nothing AndAlso Not autoCheckStatusForm.IsDisposed Then
            If autoCheckStatusForm.WindowState = FormWindowState.Minimized Then
                autoCheckStatusForm.WindowState = FormWindowState.Normal
            End If
            autoCheckStatusForm.BringToFront()
            autoCheckStatusForm.Activate()
            Exit Sub
        End If

        autoCheckStatusForm = New DataMaintenanceAutoCheckStatusForm(BuildAutoCheckTasks())
        ' Clearing the field on close lets the next click create a fresh window, because a closed
        ' form is disposed.
        AddHandler autoCheckStatusForm.FormClosed, AddressOf AutoCheckStatusFormClosed
        ' Passing Me makes this form the owner of the status window.
        autoCheckStatusForm.Show(Me)
    End Sub

    Private Sub AutoCheckStatusFormClosed(sender As Object, e As FormClosedEventArgs)
        autoCheckStatusForm = Nothing
    End Sub

    ''' <summary>
    ''' Each task pairs a caption with a lambda that produces its result. The lambdas are only
    ''' created here; nothing in this method runs them.
    ''' </summary>
    Private Function BuildAutoCheckTasks() As List(Of DataMaintenanceAutoCheckTask)
        Dim tasks As New List(Of DataMaintenanceAutoCheckTask)
        tasks.Add(New DataMaintenanceAutoCheckTask("Developer access", Function() DataMaintenanceAutoCheckResult.Passed("errorloga.txt was found in the PMS application folder.")))
        ' Both branches return Passed; the result of JK_CanRunServerDatabaseMaintenance only
        ' changes the message text.
        tasks.Add(New DataMaintenanceAutoCheckTask("Maintenance scope", Function()
                                                                             If JK_CanRunServerDatabaseMaintenance("Automatic Data Check", False) Then
                                                                                 Return DataMaintenanceAutoCheckResult.Passed("Server and client-local checks may run on this computer.")
                                                                             End If
                                                                             Return DataMaintenanceAutoCheckResult.Passed("Client-local/read-only checks may run. Shared WArea repairs remain disabled.")
                                                                         End Function))
        tasks.Add(New DataMaintenanceAutoCheckTask("Active company database", Function()
                                                                                   Dim activeDatabasePath As String = ResolveActiveDatabasePath()
                                                                                   ' An empty path from ResolveActiveDatabasePath is
                                                                                   ' the only case reported as Attention.
                                                                                   If activeDatabasePath = "" Then
                                                                                       Return DataMaintenanceAutoCheckResult.Attention("The active ACCDB/MDB file could not be found.")
                                                                                   End If
                                                                                   Return DataMaintenanceAutoCheckResult.Passed(activeDatabasePath)
                                                                               End Function))
        ' The last three tasks always return Pending and perform no check.
        tasks.Add(New DataMaintenanceAutoCheckTask("Tax amount checks", Function() DataMaintenanceAutoCheckResult.Pending("Waiting for the approved tax validation and repair rules.")))
        tasks.Add(New DataMaintenanceAutoCheckTask("Series and invoice checks", Function() DataMaintenanceAutoCheckResult.Pending("Waiting for the approved series-number validation and repair rules.")))
        tasks.Add(New DataMaintenanceAutoCheckTask("Settings and utility checks", Function() DataMaintenanceAutoCheckResult.Pending("Waiting for the approved settings and utility rules.")))
        Return tasks
    End Function

    ''' <summary>
    ''' Tries the stored name as is, then with ".accdb", then with ".mdb", and returns the full path
    ''' of the first file that exists. For example, if pms.fileName is "Co1" and only "Co1.mdb"
    ''' exists, the result is "Co1.mdb" resolved against the current directory. A blank name, no
    ''' match or an exception gives "".
    ''' </summary>
    Private Function ResolveActiveDatabasePath() As String
        Try
            If String.IsNullOrWhiteSpace(pms.fileName) Then Return ""
            If IO.File.Exists(pms.fileName) Then Return IO.Path.GetFullPath(pms.fileName)
            If IO.File.Exists(pms.fileName & ".accdb") Then Return IO.Path.GetFullPath(pms.fileName & ".accdb")
            If IO.File.Exists(pms.fileName & ".mdb") Then Return IO.Path.GetFullPath(pms.fileName & ".mdb")
        Catch
        End Try
        Return ""
    End Function

    Public Function fn_lbldatamtns_Click_CallByFunction() As Int16
        ' Runs the click handler with a placeholder sender. The Int16 result is never assigned, so
        ' it is 0.
        lbldatamtns_Click(New Object, New EventArgs)
    End Function

    Function MultiAutobackup(Optional tp As Integer = 0) As Integer
        Dim IIf_temp As String = String.Empty
        lblMessage.Text = ""
        ' Returning -5 tells the caller the backup was refused on a client. Otherwise the function
        ' ends without a Return and yields 0.
        If RunFromNode = True Then
            lblMessage.Text = "You Can't Perform Any Operation At This Is Client Computer."
            Return -5
        End If
        If RunFromNode = False Then

            Dim nm As String = String.Empty
            ' Scans backward for the last backslash. If there is none, i ends at 0.
            Dim i As Integer = Len(pms.fileName)
            Do While i >= 1
                If Mid(pms.fileName, i, 1) = "\" Then
                    Exit Do
                End If
                i = i - 1
            Loop
            ' Starts three characters after the backslash, dropping the backslash and the first
            ' three characters of the file name. For "D:\Data\ABC01", the backslash is at 8 and
            ' Mid from 12 gives "01".
            nm = Mid(pms.fileName, i + 4)

            Dim aa As String = String.Empty
            Dim dr As String = String.Empty
            Dim a1 As String = "ab"

            ' Each folder level is created separately when it is missing, so the copy below has a
            ' target directory.
            dr = WArea & "\OPERATION"
            If Not System.IO.Directory.Exists(dr) Then
                System.IO.Directory.CreateDirectory(dr)
            End If

            dr = WArea & "\OPERATION\RMD"
            If Not System.IO.Directory.Exists(dr) Then
                System.IO.Directory.CreateDirectory(dr)
            End If

            ' The prefix is "Tb" only when tp is 1, while the label and log choice below treat any
            ' nonzero tp as a manual backup.
            If tp = 1 Then
                a1 = "Tb"
            End If


            ' Day, month and year are appended as plain numbers with no padding or separators, so
            ' a given date yields a single fixed name.
            aa = dr & "\" & a1 & nm.Trim & "_" & Now.Day.ToString & Now.Month.ToString & Now.Year.ToString & ".accdb"


            ' pms.fileName is taken as a name without an extension, and ".accdb" is added here.
            FileCopy(pms.fileName & ".accdb", aa)
            If tp = 0 Then
                lblAutoBackUpPath.Text = "Path: " & aa
                ' Only the file name after the last backslash is written to the user log.
                WriteUserlog("MULTI UTILITY AUTO BACKUP", aa.Substring(aa.LastIndexOf("\") + 1), "", "", "", "", "", "", Nothing, 1, 0)
            Else
                lblForceBackUpPath.Text = "Foce BackUp Path: " & aa
                WriteUserlog("MULTI UTILITY MANUAL BACKUP", aa.Substring(aa.LastIndexOf("\") + 1), "", "", "", "", "", "", Nothing, 1, 0)
            End If

            ' These calls run after the copy, in this order.
            pms.Dbopen()
            pms.LoadMainjk()
            Sk_RefreshXXX(pms.G_Con, 1)
        End If

    End Function

    Function CleanandResetInvoiceNumbers_MultiUtility()

        Dim IIf_temp As String = String.Empty
        Dim SourceName As DAO.Workspace
        Dim dbsource As DAO.Database
        Dim tdfsource As DAO.TableDef
        Dim field As DAO.Field
        Dim count As Short
        Dim strx, strVoucherNo As String
        Dim Tcounter As Integer
        Dim DestCon, SourceCon As New OleDbConnection
        Dim destcmd As New OleDbCommand
        Dim DestSQL As String = String.Empty
        Dim rowid As Integer = 0
        Dim msz As String = String.Empty

        msz = "Please Close All Entry Sections From All Computers." + vbCrLf + vbCrLf + _
            "Do You Want To Clean And Reset Invoice No?" + vbCrLf + vbCrLf + _
        "Note" + vbCrLf + _
        "1. It Is Required To Fast Access Of Invoice While Loading Or Generation Of New Invoices." + vbCrLf + _
        "2. It Will Never Affect Existing Invoices You Made."
        Dim ernnt As Integer

        ' With YesNo buttons the only other answer is Yes, which goes on to the cleanup.
        ernnt = MsgBox(msz, MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "Invoice Re-Arrange")
        If ernnt = MsgBoxResult.No Then
            lblMessage.Text = ""
            Exit Function
        End If

        Try

            lblMessage.Text = "Press Yes to Clean & Refresh Invno . It may take few minuts....."

            asLoadPNlWait()
            ' Lets the wait panel paint before the long-running work blocks the UI thread.
            Application.DoEvents()

            Dim datasourcename As String = String.Empty
            datasourcename = pms.File2 + ".accdb"

            SourceName = DAODBEngine_definst.Workspaces(0)
            ' The DAO database is used only to list table names. The deletes below run through the
            ' OleDb connection built from pms.ADOStrcnn3.
            dbsource = SourceName.OpenDatabase(datasourcename, False, False, (";pwd=" & pms.D_pwd))
            count = dbsource.TableDefs.Count

            If SourceCon.State = ConnectionState.Closed Then
                SourceCon.ConnectionString = pms.ADOStrcnn3
                SourceCon.Open()
            End If

            If count > 0 Then

                strVoucherNo = ""
                For Tcounter = 0 To count - 1
                    strx = dbsource.TableDefs(Tcounter).Name

                    ' Names starting with "MSYS" in any case are skipped, as are the five CONFIG
                    ' and OPERATOR tables just below. Every other table is emptied.
                    If UCase(Strings.Left(strx, 4)) <> "MSYS" Then

                        If UCase(strx) <> "CONFIG" _
                            And UCase(strx) <> "OPERATOR" _
                            And UCase(strx) <> "OPERATORRIGHT" _
                            And UCase(strx) <> "OPERATORGROUP" _
                            And UCase(strx) <> "OPERATORGROUPRIGHT" Then

                            ' Disposes the command from the previous table before a new one is
                            ' created for this table.
                            If destcmd IsNot Nothing Then
                                Try
                                    destcmd.Dispose()
                                Catch ex As Exception

                                End Try
                            End If

                            ' A failed delete is swallowed, so one table's error does not stop the
                            ' remaining tables.
                            Try

                                Dim rowi As Integer = 0
                                DestSQL = ""
                                DestSQL = "delete * from [" & strx & "]"
                                destcmd = New OleDbCommand(DestSQL, SourceCon)

                                rowi = destcmd.ExecuteNonQuery
                                destcmd.Dispose()

                                ' rowid counts only tables that actually lost rows; empty tables
                                ' are not counted.
                                If rowi > 0 Then
                                    rowid = rowid + 1
                                End If


                            Catch ex As Exception

                            End Try

                        End If
                    End If

                Next Tcounter
            End If

            Try
                dbsource.Close()
            Catch ex As Exception

            End Try

            If SourceCon.State = ConnectionState.Open Then
                SourceCon.Close()
            End If


        Catch ex As Exception
            Try
                ' If OpenDatabase failed, dbsource is Nothing, and the inner Try absorbs the
                ' resulting error.
                dbsource.Close()
            Catch ex2 As Exception

            End Try
        End Try

        Dim rowindex As Integer = 0

        Try

            If DestCon.State = ConnectionState.Closed Then
                ' The xxx table is reached through pms.ADOStrcnn, a different connection string
                ' from the one used for the table loop.
                DestCon.ConnectionString = pms.ADOStrcnn
                DestCon.Open()
            End If

            If destcmd IsNot Nothing Then
                Try
                    destcmd.Dispose()
                Catch ex As Exception

                End Try
            End If

            Try
                'Reset SrNo of XXX table.
                DestSQL = ""
                DestSQL = "delete * from [xxx]"
                destcmd = New OleDbCommand(DestSQL, DestCon)
                rowindex = destcmd.ExecuteNonQuery
                destcmd.Dispose()

                If DestCon.State = ConnectionState.Open Then
                    DestCon.Close()
                End If

            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try


        'Clear dictonary data 
        pmsSaleInvMaxNo.Clear()
        ' This is reached whether or not the deletes above succeeded, because every exception is
        ' caught before this point.
        lblMessage.Text = "Inovice Clean and Refresh Completed Successfully."
        pnlWait.Visible = False
        Application.DoEvents()

    End Function

End Class
