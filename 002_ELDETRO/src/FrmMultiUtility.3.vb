' Hosts the database maintenance screen: forced and load-time backups, repair, refresh/re-arrange,
' invoice number reset, temporary table cleaning, null and apostrophe removal, and splitting bill
' series from invoice numbers. Most handlers follow one sequence: centre and show pnlWait through
' asLoadPNlWait, call Application.DoEvents so the panel and lblMessage repaint before the long
' call, run the external routine, then set the closing status, write a user log entry and hide the
' panel. lblMessage is the shared status line, and several handlers finish by enabling tmrClear.
' The form can be dragged by its header through the fields bit, p1 and p2, which the mouse
' handlers share.
Partial Public Class FrmMultiUtility
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so a Handles clause can receive its Tick; BtnFB_Click, the load-time
    ''' backup, repair, refresh and invoice reset enable it once their final message is set.
    ''' </summary>
    Public WithEvents tmrClear As System.Windows.Forms.Timer

    ''' <summary>
    ''' THIS SECTION WORKS TO TAKE THE BACKUP OF THE DATABASES FORCEFULLY
    ''' </summary>

    Private Sub BtnFB_Click(sender As System.Object, e As System.EventArgs) Handles BtnFB.Click
        ' With On Error Resume Next, any statement that raises an error is skipped and execution
        ' carries on with the next one.
        On Error Resume Next
        Dim YNBackUp As MsgBoxResult
        Dim Picture1 As Boolean
        Dim Timer1 As Boolean
        Dim Timer2 As Boolean
        Dim Timer3 As Boolean
        Dim Timer4 As Boolean
        Dim Timer5 As Boolean
        Dim Timer6 As Boolean
        Dim Timer7 As Boolean
        Dim TimerSaver As Boolean
        ' Saves the main MDI form's picture visibility and the enabled state of its eight timers
        ' so they can be passed back to pms.asSetTimerSetting later.
        Picture1 = pms.MDIForm1.Picture1.Visible
        Timer1 = pms.MDIForm1.Timer1.Enabled
        Timer2 = pms.MDIForm1.Timer2.Enabled
        Timer3 = pms.MDIForm1.Timer3.Enabled
        Timer4 = pms.MDIForm1.Timer4.Enabled
        Timer5 = pms.MDIForm1.Timer5.Enabled
        Timer6 = pms.MDIForm1.Timer6.Enabled
        Timer7 = pms.MDIForm1.Timer7.Enabled
        TimerSaver = pms.MDIForm1.TimerSaver.Enabled
        ' Hides the picture and stops every timer on the main form so none of them fires while the
        ' backup is running.
        pms.MDIForm1.Picture1.Visible = False
        pms.MDIForm1.Timer1.Enabled = False
        pms.MDIForm1.Timer2.Enabled = False
        pms.MDIForm1.Timer3.Enabled = False
        pms.MDIForm1.Timer4.Enabled = False
        pms.MDIForm1.Timer5.Enabled = False
        pms.MDIForm1.Timer6.Enabled = False
        pms.MDIForm1.Timer7.Enabled = False
        pms.MDIForm1.TimerSaver.Enabled = False
        If YNBackUp = vbNo Then
            lblMessage.Text = ""
            ' Restores the saved picture and timer states in the same order they were captured.
            pms.asSetTimerSetting(Timer1, Timer2, Timer3, Timer4, Timer5, Timer6, Timer7, TimerSaver, Picture1)
        Else

            lblMessage.Text = "Force BackUp Started. It May Takes Some Times..."
            ' The wait panel is shown and DoEvents is pumped before the blocking backup call;
            ' otherwise the message and panel would not paint until the backup returns.
            asLoadPNlWait()
            Application.DoEvents()
            ' The forced path passes 1, while the load-time automatic backup in
            ' PmsMultiUtility_Load passes 0.
            MultiAutobackup(1)
            Timer1 = False
            Timer2 = False
            Timer3 = False
            Timer4 = False
            Timer5 = False
            Timer6 = False
            Timer7 = False
            TimerSaver = False
            lblMessage.Text = " Backup Completed Successfully..."
            pnlWait.Visible = False
            Application.DoEvents()
            tmrClear.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Centres Panel9 inside Panel2. The "/" operator yields Doubles that are narrowed to Integer
    ''' with banker's rounding: for Panel2 801 wide and Panel9 300 wide, X = 400.5 - 150 = 250.5,
    ''' which becomes 250.
    ''' </summary>
    Public Sub asInfoLoadCentre()
        Dim a As New Point
        a = New Point(Panel2.Width / 2 - Panel9.Width / 2, Panel2.Height / 2 - Panel9.Height / 2)
        Panel9.Location = a
        Panel9.BringToFront()
        Panel9.Visible = True
    End Sub
    ''' <summary>
    ''' Centres pnlWait inside Panel2 using the same arithmetic as asInfoLoadCentre, then brings it
    ''' to the front so it covers the utility controls while a routine runs.
    ''' </summary>
    Public Sub asLoadPNlWait()
        Dim a As New Point
        a = New Point(Panel2.Width / 2 - pnlWait.Width / 2, Panel2.Height / 2 - pnlWait.Height / 2)
        pnlWait.Location = a
        pnlWait.BringToFront()
        pnlWait.Visible = True
    End Sub
    Private Sub PmsMultiUtility_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        On Error Resume Next
        Dim blnMultiAutoBackup As Boolean
        ' AllowResize acts as a one-shot flag, so ResizeSelectionFormjk scales the form only the
        ' first time Load runs.
        If Me.AllowResize Then
            Call ResizeSelectionFormjk(Me, False, 0, 0)
            Me.AllowResize = False
        End If
        Call ConfigureAutoCheckButton()
        ' The Boolean returned here decides whether an automatic backup runs as soon as the form
        ' opens.
        blnMultiAutoBackup = ApplyDatabaseMaintenanceAvailability()
        lblLoggedInUser.Text = pms.LoginOperator
        If blnMultiAutoBackup Then
            lblMessage.Text = "Auto BackUp Is Being Taking....."
            asLoadPNlWait()
            Application.DoEvents()
            ' Runs while the form is still loading, so the wait panel and message are forced to
            ' paint first.
            MultiAutobackup(0)
            lblMessage.Text = "Auto BackUp Completed Successfully."
            pnlWait.Visible = False
            tmrClear.Enabled = True
        End If
        ' The retail stock and strip verification menu item is hidden by default and shown only
        ' when the first row of the company table has sectorid 5.
        PMSRetailStocksAndStripTabVerificationToolStripMenuItem.Visible = False
        Using ful As New OleDb.OleDbDataAdapter("Select sectorid from [company]", pms.ADOStrcnn)
            Dim dtblfu As New DataTable
            ful.Fill(dtblfu)
            If dtblfu.Rows(0).Item("sectorid") = 5 Then
                PMSRetailStocksAndStripTabVerificationToolStripMenuItem.Visible = True
            End If
            dtblfu.Dispose()
        End Using


    End Sub
    Private Sub btnclose_Click_1(sender As System.Object, e As System.EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Ends the pmsmarquee process and every "pmsLt" process before Repair_MultiUtility runs, then
    ''' enables tmrClear and logs the action under this form's name.
    ''' </summary>
    Private Sub Lblrepairdb_Click(sender As System.Object, e As System.EventArgs) Handles Lblrepairdb.Click
        On Error Resume Next
        Dim blnIsFailed As Integer
        Dim FrmProgress As Object

        Call pmsmarquee.ProcessClose()
        Call KillProcessByNamejk("pmsLt")
        If FrmProgress <> "" Then
            FrmProgress.Unload_Pro(0)
        End If

        Call Repair_MultiUtility()
        If FrmProgress <> "" Then
            FrmProgress.EmpLoadMain(ADOStrcnn2, CStr(blnIsFailed), LoginOperator, G_Con.ConnectionString, fileName, D_pwd)
        End If
        tmrClear.Enabled = True
        WriteUserlog("Repair Database", Me.Name, "", "", "", "", "", "", Nothing, 1, 0)
    End Sub
    Private Sub lblrearrange_Click(sender As System.Object, e As System.EventArgs) Handles lblrearrange.Click
        On Error Resume Next

        ' Refuses to refresh while any process named PmsPatch is running, reporting this both in
        ' the status label and in a message box before leaving.
        If System.Diagnostics.Process.GetProcessesByName("PmsPatch").Length > 0 Then
            lblMessage.Text = "Refresh DataBase is not allowed while PmsPatch is running. Close PmsPatch and try again."
            MsgBox("Refresh DataBase is not allowed while PmsPatch is running." & vbCrLf & _
                   "Please close PmsPatch and then try again.", MsgBoxStyle.Exclamation, "Refresh DataBase")
            Exit Sub
        End If
        Call pmsmarquee.ProcessClose()
        Call KillProcessByNamejk("pmsLt")
        Dim rearrangeMessage As String = String.Empty
        Dim rearrangeStatus As Integer

        ' Waits at most about three seconds for the progress form to exist, not be disposed and
        ' have a window handle. Each pass pumps messages and sleeps one second, so the loop runs
        ' about three times at most.
        Dim stopwatchTime As DateTime = Now.AddSeconds(3)
        JK_ShowProgressbar("Refresh/Re-Arrange", "Re-Arranging, Please Wait...", Nothing, 0, 0, "Elapsed: 00:00:00", False)
        While Now < stopwatchTime
            If Not JK_FrmProgress Is Nothing AndAlso _
                Not JK_FrmProgress.IsDisposed AndAlso _
                JK_FrmProgress.IsHandleCreated Then
                Exit While
            End If
            Application.DoEvents()
            Threading.Thread.Sleep(1000)
        End While
        ' The trailing -1L is passed as the last argument when the bar is reset, before the copy
        ' starts.
        JK_ReSetProgressbar("Refresh/Re-Arrange", "Re-Arranging, Please Wait...", 0, 0, "Elapsed: 00:00:00" & vbCrLf & "Preparing refresh database...", -1L)

        ' CopyDb_Multiutility returns text that starts with a numeric status, optionally followed
        ' by ":::" and a detail, e.g. "-3:::..." or "0:::Disk full".
        rearrangeMessage = CopyDb_Multiutility(1, Me)
        ' An empty or blank reply counts as a failure (status 0) and gets a default detail, so the
        ' label reads "Error Found. Refresh database returned no status."
        If String.IsNullOrWhiteSpace(rearrangeMessage) Then
            rearrangeStatus = 0
            rearrangeMessage = "0:::Refresh database returned no status."
        Else
            ' A leading "0" is matched as text before Val is used, so any reply beginning with
            ' zero is taken as failure.
            If rearrangeMessage.StartsWith("0", StringComparison.Ordinal) Then
                rearrangeStatus = 0
            Else
                ' Val reads the leading number and stops at the first character it cannot parse:
                ' "1:::done" gives 1 and "-2:::..." gives -2.
                rearrangeStatus = Val(rearrangeMessage)
            End If
        End If
        If rearrangeStatus = 1 Then
            lblMessage.Text = "DataBase Refresh/Re-Arrange Completed Successfully."

        ElseIf rearrangeStatus = -1 Then
            lblMessage.Text = "DataBase Refresh/Re-Arrange Is Not Allowed On Node/Client Computer. Run On Server."

        ElseIf rearrangeStatus = -2 Then
            lblMessage.Text = "User Declined DataBase Refresh/Re-Arrange."

        ElseIf rearrangeStatus = -3 Then
            lblMessage.Text = "Start File (st_pmswt.accdb) Does Not Exists! Can Not Proceed For Refresh/Re-Arrange."

        ElseIf rearrangeStatus = -4 Then
            lblMessage.Text = "Your ""Start""(st_pmsw.accdb) File Is Older And Is Not Compatible With Current PMS Version. It Will Cause Of Corruption Of Data."


        ElseIf rearrangeStatus = 0 Then
            Dim rearrangeFailureText As String = "Refresh database failed."
            ' Only the part after the "0:::" prefix is shown: "0:::Disk full" displays "Error
            ' Found. Disk full". A bare "0" or "0:::" keeps the generic "Refresh database failed."
            ' text.
            If rearrangeMessage.StartsWith("0:::", StringComparison.Ordinal) AndAlso rearrangeMessage.Length > 4 Then
                rearrangeFailureText = rearrangeMessage.Substring(4)
            End If
            lblMessage.Text = "Error Found. " & rearrangeFailureText

        ElseIf rearrangeStatus = 2 Then
            lblMessage.Text = "DataBase Has Not Been Copied Successfully. Try Again."
        End If

        ' Logs whatever text the label holds at this point. A status not listed above leaves the
        ' label unchanged, so the earlier text is logged. A second entry under the form's name
        ' follows.
        WriteUserlog("REFRESH/RE-ARRANGE DB", lblMessage.Text, "", "", "", "", "", "", Nothing, 1, 0)
        tmrClear.Enabled = True

        Call WriteUserlog("Refresh DataBase", Me.Name, "", "", "", "", "", "", Nothing, 1, 0)
    End Sub
    Private Sub lblClose_MouseHover(sender As Object, e As System.EventArgs) Handles lblClose.MouseHover
        lblClose.ForeColor = Color.Red
    End Sub
    Private Sub lblClose_MouseLeave(sender As Object, e As System.EventArgs) Handles lblClose.MouseLeave
        lblClose.ForeColor = Color.Black
    End Sub
    Private Sub btnclose_MouseHover(sender As Object, e As System.EventArgs) Handles btnclose.MouseHover
        btnclose.ForeColor = Color.Red
    End Sub
    Private Sub btnclose_MouseLeave(sender As Object, e As System.EventArgs) Handles btnclose.MouseLeave
        btnclose.ForeColor = Color.Black
    End Sub
    Private Sub lblClose_Click(sender As Object, e As System.EventArgs) Handles lblClose.Click
        Me.Close()
    End Sub
    Private Sub lblinvNo_Click(sender As System.Object, e As System.EventArgs) Handles lblinvNo.Click
        On Error Resume Next
        ' Runs the invoice number clean and reset, then writes two log entries: a descriptive one
        ' and one that records this form's name.
        CleanandResetInvoiceNumbers_MultiUtility()

        WriteUserlog("INVOICE RE-ARRANGE", "CLEANING AND RESETING OF INVOICE NO LIST FROM WT DATABASE", "", "", "", "", "", "", Nothing, 1, 0)
        tmrClear.Enabled = True
        Call WriteUserlog("Clean And Reset Invoice Number", Me.Name, "", "", "", "", "", "", Nothing, 1, 0)
    End Sub

    ''' <summary>
    ''' Shared by the header panel, its picture and its label. bit marks a drag in progress, and p2
    ''' keeps where the mouse was pressed inside the control.
    ''' </summary>
    Private Sub Panel1_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDown, PictureBox1.MouseDown, Label1.MouseDown
        bit = 1
        p1 = Me.Location
        p2 = e.Location
    End Sub

    Private Sub Panel1_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseMove, PictureBox1.MouseMove, Label1.MouseMove
        If bit = 1 Then
            ' Moves the form by the mouse's offset from the press point. For a press at (10,5) and
            ' a move to (25,8), the form shifts by (15,3).
            Me.Location += e.Location - p2
        End If
    End Sub


    ''' <summary>
    ''' Handles the utility labels and the force-backup button together. sender is late-bound, so
    ''' ForeColor, Font, Location and AccessibleDescription resolve at run time on whichever control
    ''' raised the event.
    ''' </summary>
    Private Sub lblreftable_MouseHover(sender As Object, e As System.EventArgs) Handles lblrearrange.MouseHover, Label29.MouseHover, Label11.MouseHover, lblChangeNo.MouseHover, lblChngGroup.MouseHover, BtnFB.MouseHover, Label7.MouseHover, lbldatamtns.MouseHover, lblSlectStmnt.MouseHover
        lblTooltip.Text = sender.AccessibleDescription
        sender.ForeColor = Color.Red
        Dim lblFont As Font
        Dim lblFontStyle As FontStyle = FontStyle.Regular
        ' Adding Underline (4) to Regular (0) gives style 4, which is underline alone.
        lblFontStyle += FontStyle.Underline
        lblFont = New Font("Microsoft Sans Serif", 9.75, lblFontStyle)
        sender.Font = lblFont
        Dim Location2 As New Point

        Location2 = sender.Location
        Dim Location3 As New Point

        Location3 = New Point(Location2.X, 3)
        Application.DoEvents()
        ' Lifts the control to Y = 3 for 100 ms and puts it back, giving a short bounce. Sleep
        ' blocks the UI thread, and the DoEvents calls let each position paint.
        sender.Location = Location3 '2nd
        Threading.Thread.Sleep(100)
        sender.Location = Location2
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Undoes the hover effect: clears the tooltip text and restores black text in the regular font
    ''' at the same size.
    ''' </summary>
    Private Sub lblreftable_MouseLeave(sender As Object, e As System.EventArgs) Handles lblrearrange.MouseLeave, Label29.MouseLeave, Label11.MouseLeave, lblChangeNo.MouseLeave, lblChngGroup.MouseLeave, BtnFB.MouseLeave, Label7.MouseLeave, lbldatamtns.MouseLeave, lblSlectStmnt.MouseLeave
        lblTooltip.Text = ""
        sender.ForeColor = Color.Black
        Dim lblFont As Font

        Dim lblFontStyle As FontStyle = FontStyle.Regular
        lblFont = New Font("Microsoft Sans Serif", 9.75, lblFontStyle)
        sender.Font = lblFont
    End Sub

    Private Sub CleanTemporaryTablesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CleanTemporaryTablesToolStripMenuItem.Click
        On Error Resume Next
        Dim sqlArr As ArrayList
        Dim i As Integer
        Dim countRecourd As Integer
        asLoadPNlWait()
        Application.DoEvents()
        ' Opens the database and loads the main connection data before any deletes run.
        pms.Dbopen()
        pms.LoadMainjk()
        sqlArr = New ArrayList
        ' The delete statements are queued in this order and run one by one on G_con1 inside the
        ' loop below.
        sqlArr.Add("Delete * from [xxx]")
        sqlArr.Add("Delete * from [Temp]")
        sqlArr.Add("Delete * from [temp1]")
        sqlArr.Add("Delete * from [temp3]")
        sqlArr.Add("Delete * from [temp333]")
        sqlArr.Add("Delete * from [temp4]")
        lblMessage.Text = "Cleaning Temporary Tables. Please Wait For Few Times..."
        Application.DoEvents()
        If G_con1.State = ConnectionState.Closed Then
            G_con1.Open()

            countRecourd = sqlArr.Count - 1
            For i = 0 To countRecourd
                pmsRunSQLQuery(sqlArr.Item(i), G_con1, False)
            Next
        End If
        ' After the temporary tables, duplicate rows are removed from the copy master table and
        ' the two operator rights tables.
        PmsUtl.Sk_DelAllDuplicates("PCopyMaster")
        PmsUtl.Sk_DelAllDuplicates("OperatorGroupRight")
        PmsUtl.Sk_DelAllDuplicates("OperatorRight")
        lblMessage.Text = "Cleaning Of Temporary Tables Completed Successfully."
        Application.DoEvents()
        WriteUserlog("MULTI UTL>TEMP TBL CLEANING", "CLEANING OF TEMP TABLES E.G. TEMP1, TMEP ETC.", "", "", "", "", "", "", Nothing, 1, 0)
        pnlWait.Visible = False
    End Sub

    ' More utilities > Delete Product Batches With Zero Stock and Non-Transaction: the routine written for it, which
    ' backs the company file up, lists the zero-stock batches no transaction names and deletes them once confirmed.
    Private Sub DeleteProductBatchesWithZeroStockAndNonTransactionToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DeleteProductBatchesWithZeroStockAndNonTransactionToolStripMenuItem.Click
        On Error Resume Next
        Call pmsdeleteuntransactedbatchWithzeroStock()
    End Sub

    Private Sub RemoveNullValuesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RemoveNullValuesToolStripMenuItem.Click
        On Error Resume Next
        lblMessage.Text = "Removing Of Null Values From Masters Is Started..."
        asLoadPNlWait()
        Application.DoEvents()
        ' Calls Sk_DelNullPrimery for the product and party masters, then Sk_DelNullField on the
        ' product name column.
        PmsUtl.Sk_DelNullPrimery("product")
        PmsUtl.Sk_DelNullPrimery("Party")
        PmsUtl.Sk_DelNullField("Product", "Pname")

        lblMessage.Text = "Null Values Removed Successfully."
        Application.DoEvents()
        WriteUserlog("MULTI UTL> NULL REMOVE", "REMOVAL OF NULL VALUES FROM MASTERS.", "", "", "", "", "", "", Nothing, 1, 0)
        pnlWait.Visible = False
    End Sub

    Private Sub RemoveSpecialCharectersToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RemoveSpecialCharectersToolStripMenuItem.Click
        On Error Resume Next
        lblMessage.Text = "Removing Special Charecters. It May Take Few Minuts..."
        asLoadPNlWait()
        Application.DoEvents()
        ' Each call checks one column of one table for the apostrophe character. Product and party
        ' names are checked, along with group names in both the product and group tables.
        PmsUtl.Sk_SpcCharVerification("Pname", "'", pms.G_Con, "Product", "", 1)
        PmsUtl.Sk_SpcCharVerification("groupname", "'", pms.G_Con, "Product", "", 1)
        PmsUtl.Sk_SpcCharVerification("groupname", "'", pms.G_Con, "group", "", 1)
        PmsUtl.Sk_SpcCharVerification("Pname", "'", pms.G_Con, "Party", "", 1)

        ' After the text columns are checked, duplicates in the InvalidChar table are removed and
        ' Sk_DeleteProdSelectionTbl is called with the connection string.
        PmsUtl.Sk_DelAllDuplicates("InvalidChar")
        PmsUtl.Sk_DeleteProdSelectionTbl(pms.ADOStrcnn)
        lblMessage.Text = " Special Characters Removed Successfully."
        Application.DoEvents()
        WriteUserlog("MULTI UTL SPL_CHAR_REMOVE", "REMOVAL OF SPECIAL CHARECTERS FROM MASTERS.", "", "", "", "", "", "", Nothing, 1, 0)
        pnlWait.Visible = False
    End Sub
    Private Sub MakeSeriesAndInvNoSeparateToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MakeSeriesAndInvNoSeparateToolStripMenuItem.Click
        On Error Resume Next
        asLoadPNlWait()
        lblMessage.Text = "Bill Series And Invoice Number Preperation For SALE Started..."
        Application.DoEvents()
        ' Runs the series and number split for nine document types in turn, from sale through
        ' sample. Only the enum value changes between calls, and the status label is updated and
        ' repainted before each one.
        Dim status As Integer = pms.as_breakInvoiceINSeriesAndCSNO(pms.enmTableTypeForInvoiceBreaking.BreakInvoice_SALE, "", #1/1/1001#, #1/1/1001#, "")
        lblMessage.Text = "Bill Series And Invoice Number Preperation For CREDIT Started..."
        Application.DoEvents()
        status = pms.as_breakInvoiceINSeriesAndCSNO(pms.enmTableTypeForInvoiceBreaking.BreakInvoice_CREDIT, "", #1/1/1001#, #1/1/1001#, "")
        lblMessage.Text = "Bill Series And Invoice Number Preperation For DEBIT Started..."
        Application.DoEvents()
        status = pms.as_breakInvoiceINSeriesAndCSNO(pms.enmTableTypeForInvoiceBreaking.BreakInvoice_DEBIT, "", #1/1/1001#, #1/1/1001#, "")
        lblMessage.Text = "Bill Series And Invoice Number Preperation For QUOTATION Started..."
        Application.DoEvents()
        status = pms.as_breakInvoiceINSeriesAndCSNO(pms.enmTableTypeForInvoiceBreaking.BreakInvoice_QUOTATION, "", #1/1/1001#, #1/1/1001#, "")
        lblMessage.Text = "Bill Series And Invoice Number Preperation For TRANSFEROUT Started..."
        Application.DoEvents()
        status = pms.as_breakInvoiceINSeriesAndCSNO(pms.enmTableTypeForInvoiceBreaking.BreakInvoice_TRANSFEROUT, "", #1/1/1001#, #1/1/1001#, "")
        lblMessage.Text = "Bill Series And Invoice Number Preperation For MONEY RECIEPT Started..."
        Application.DoEvents()
        status = pms.as_breakInvoiceINSeriesAndCSNO(pms.enmTableTypeForInvoiceBreaking.BreakInvoice_MONEY_RECIEPT, "", #1/1/1001#, #1/1/1001#, "")
        lblMessage.Text = "Bill Series And Invoice Number Preperation For VOUCHER Started..."
        Application.DoEvents()
        status = pms.as_breakInvoiceINSeriesAndCSNO(pms.enmTableTypeForInvoiceBreaking.BreakInvoice_VOUCHER, "", #1/1/1001#, #1/1/1001#, "")
        lblMessage.Text = "Bill Series And Invoice Number Preperation For JOURNAL Started..."
        Application.DoEvents()
        status = pms.as_breakInvoiceINSeriesAndCSNO(pms.enmTableTypeForInvoiceBreaking.BreakInvoice_JOURNAL, "", #1/1/1001#, #1/1/1001#, "")
        lblMessage.Text = "Bill Series And Invoice Number Preperation For SAMPLE Started..."
        Application.DoEvents()
        status = pms.as_breakInvoiceINSeriesAndCSNO(pms.enmTableTypeForInvoiceBreaking.BreakInvoice_SAMPLE, "", #1/1/1001#, #1/1/1001#, "")

        lblMessage.Text = "Bill Series And Invoice Number are seperated Successfully....."
        Application.DoEvents()
        WriteUserlog("INVOICE SEPRATION", "SEPARATION OF CSNO AND SERIESNAME", "", "", "", "", "", "", Nothing, 1, 0)
        pnlWait.Visible = False
    End Sub

End Class
