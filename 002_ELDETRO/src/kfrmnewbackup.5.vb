' Event handlers for a backup form. A tab strip shows one panel per tab. Option buttons pass an
' index to K_FindBackupSize to refresh the size label and usually set the current path. Three
' grids of files respond to F2 by toggling row selection. Clicking column 5 of the first grid
' opens that Access database and summarizes its company and transaction tables. A timer cycles the
' reminder label's colours through the shared counters P_BC and P_FC, which closing resets. Most
' handlers run under On Error Resume Next, so a failing statement is skipped rather than reported.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.Vbe.Interop.Forms
Partial Friend Class kfrmnewbackup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SSTab1_SelectedIndexChanged shows Picture1, Picture3, Picture5 and Picture4 one at a time,
    ''' for tabs 1, 2, 3 and 4 respectively.
    ''' </summary>
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public WithEvents Option6 As System.Windows.Forms.RadioButton
    Public WithEvents Option5 As System.Windows.Forms.RadioButton
    Public WithEvents Picture3 As System.Windows.Forms.Panel
    Public WithEvents Picture5 As System.Windows.Forms.Panel
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents txtdays As System.Windows.Forms.TextBox
    Public WithEvents Picture4 As System.Windows.Forms.Panel

    ''' <summary>
    ''' Only a data row (row 0 is the header) in column 5 reacts. The database path joins the folder
    ''' in column 1 with the file name in column 0, so "D:\Back" and "x.accdb" give
    ''' "D:\Back\x.accdb", which is opened with the shared password in pms.D_pwd.
    ''' </summary>
    Private Sub MSHFlexGrid1_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.ClickEvent
        ' The handler label resumes at the next statement, so a missing table or field only drops
        ' its line from the summary. The message box still appears with whatever text was
        ' gathered.
        On Error GoTo eee
        Dim gi, gj As Integer
        Dim ldb As Access.Dao.Database
        Dim lrs As Access.Dao.Recordset
        Dim gf As String = String.Empty
        Dim gt As String = String.Empty
        gi = MSHFlexGrid1.Row
        gj = MSHFlexGrid1.Col
        If gi > 0 And gj = 5 Then
            gf = MSHFlexGrid1.TextMatrix(gi, 1) & "\" & MSHFlexGrid1.TextMatrix(gi, 0)
            ldb = DAODBEngine_definst.Workspaces(0).OpenDatabase(gf, False, False, ";pwd=" + pms.D_pwd)
            ' A table-type recordset starts on the first record, so the summary shows only that
            ' row of the company table.
            lrs = ldb.OpenRecordset("company", RecordsetTypeEnum.dbOpenTable)
            gt = "Company " & lrs.Fields("name").Value
            gt = gt + vbCr + "Company Info " & lrs.Fields("companyinfo").Value
            gt = gt + vbCr + "Fin Year From " & lrs.Fields("yearfrom").Value & " To " & lrs.Fields("yearto").Value
            lrs.Close()
            lrs = ldb.OpenRecordset("sale", RecordsetTypeEnum.dbOpenTable)
            ' On a table-type recordset RecordCount is the row count of the whole table. MoveLast
            ' then lands on the last record in table order, and its invno and invdate are reported
            ' as the latest.
            gt = gt + vbCr + "Sale has Total " & lrs.RecordCount & " records"
            If lrs.RecordCount > 0 Then
                lrs.MoveLast()
                gt = gt + vbCr + "Last Invno " & lrs.Fields("invno").Value
                gt = gt + vbCr + "Last Invdate " & lrs.Fields("invdate").Value
            End If
            If lrs IsNot Nothing Then
                lrs.Close()
            End If
            lrs = ldb.OpenRecordset("purchase", RecordsetTypeEnum.dbOpenTable)
            gt = gt + vbCr + "Purchase has Total " & lrs.RecordCount & " records"
            If lrs.RecordCount > 0 Then
                lrs.MoveLast()
                gt = gt + vbCr + "Last Invno " & lrs.Fields("invno").Value
                gt = gt + vbCr + "Last Invdate " & lrs.Fields("invdate").Value
            End If
            If lrs IsNot Nothing Then
                lrs.Close()
            End If
            lrs = ldb.OpenRecordset("transferin", RecordsetTypeEnum.dbOpenTable)
            gt = gt + vbCr + "Transfer In has Total " & lrs.RecordCount & " records"
            If lrs.RecordCount > 0 Then
                lrs.MoveLast()
                gt = gt + vbCr + "Last Invno " & lrs.Fields("invno").Value
                gt = gt + vbCr + "Last Invdate " & lrs.Fields("invdate").Value
            End If
            If lrs IsNot Nothing Then
                lrs.Close()
            End If
            lrs = ldb.OpenRecordset("transferout", RecordsetTypeEnum.dbOpenTable)
            gt = gt + vbCr + "Transfer Out has Total " & lrs.RecordCount & " records"
            If lrs.RecordCount > 0 Then
                lrs.MoveLast()
                gt = gt + vbCr + "Last Invno " & lrs.Fields("invno").Value
                gt = gt + vbCr + "Last Invdate " & lrs.Fields("invdate").Value
            End If
            If lrs IsNot Nothing Then
                lrs.Close()
            End If
            ' The database is closed before workspace 0 so that no open handle remains on the file
            ' after the summary is shown.
            ldb.Close()
            DAODBEngine_definst.Workspaces(0).Close()
            MsgBox(gt, MsgBoxStyle.Information)
        End If
        ' Locals are cleared before Exit Sub. Exit Sub keeps normal flow from falling into the
        ' error label.
        gi = 0
        gj = 0
        ldb = Nothing
        lrs = Nothing
        gf = Nothing
        gt = Nothing
        Exit Sub
eee:
        Resume Next
    End Sub

    ''' <summary>
    ''' F2 toggles the mark on the current row of grid 1 through column 0. Other keys are ignored.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        With eventArgs
            If .keyCode = System.Windows.Forms.Keys.F2 Then K_CheckUnCheckFile(MSHFlexGrid1, 0)
        End With
    End Sub

    ''' <summary>
    ''' A shift value of 0 means no modifier, and 1 is the Shift bit. Plain F2 toggles one row and
    ''' Shift+F2 toggles every row. Any other modifier mix, such as Ctrl+F2 (shift 2), does nothing.
    ''' </summary>
    Private Sub MSHFlexGrid2_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid2.KeyDownEvent
        On Error Resume Next
        With eventArgs
            If .keyCode = System.Windows.Forms.Keys.F2 And .shift = 0 Then
                K_CheckUnCheckFile(MSHFlexGrid2, 0)
            ElseIf .keyCode = System.Windows.Forms.Keys.F2 And .shift = 1 Then
                K_CheckUnCheckFileAll(MSHFlexGrid2, 0)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Grid 3 uses JK_CheckUnCheckFile, which takes an extra third argument of 1.
    ''' </summary>
    Private Sub MSHFlexGrid3_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid3.KeyDownEvent
        On Error Resume Next
        With eventArgs
            If .keyCode = System.Windows.Forms.Keys.F2 Then JK_CheckUnCheckFile(MSHFlexGrid3, 0, 1)
        End With
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the button losing its check and for the one gaining it.
    ''' Testing eventSender.Checked limits the work to the newly chosen option. Because the
    ''' colon-joined statements sit on a single-line If, the path copy also runs only when Opt5 is
    ''' checked.
    ''' </summary>
    Private Sub Opt5_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Opt5.CheckedChanged
        If eventSender.Checked Then
            On Error Resume Next
            If Opt5.Checked Then lbldatas.Text = K_FindBackupSize(4) : Me.txtcurrentpath.Text = LblBaPath.Text
        End If
    End Sub

    Private Sub Opt6_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Opt6.CheckedChanged
        If eventSender.Checked Then
            On Error Resume Next
            If Opt6.Checked Then lbldatas.Text = K_FindBackupSize(5) : Me.txtcurrentpath.Text = LblBaPath.Text
        End If
    End Sub

    Private Sub Opt7_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Opt7.CheckedChanged
        If eventSender.Checked Then
            On Error Resume Next
            ' Unlike the other options, Opt7 copies LblBAPMSPath into the path box only when the
            ' box is blank. The nested If is part of the outer single-line If, so it runs only
            ' when Opt7 is checked.
            If Opt7.Checked Then lbldatas.Text = K_FindBackupSize(6) : If Me.txtcurrentpath.Text.Trim = "" Then Me.txtcurrentpath.Text = LblBAPMSPath.Text
        End If
    End Sub

    Private Sub optdata_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optdata.CheckedChanged
        If eventSender.Checked Then
            On Error Resume Next
            If optdata.Checked Then lbldatas.Text = K_FindBackupSize(0) : Me.txtcurrentpath.Text = LblBaPath.Text
        End If
    End Sub
    ''' <summary>
    ''' Every check refreshes the size with index 3. The lookup in pms.accdb under WArea runs only
    ''' when OptDefComp holds focus, meaning the user chose it, so setting the option from code
    ''' raises no prompts.
    ''' </summary>
    Private Sub OptDefComp_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptDefComp.CheckedChanged
        If eventSender.Checked Then
            On Error Resume Next
            Dim ldb As Access.Dao.Database
            Dim lrs As Access.Dao.Recordset
            If OptDefComp.Checked Then
                lbldatas.Text = K_FindBackupSize(3)
            End If
            If Me.ActiveControl Is Nothing Then Exit Sub
            If OptDefComp.Checked And Me.ActiveControl.Name = "OptDefComp" Then
                ldb = DAODBEngine_definst.Workspaces(0).OpenDatabase(WArea + "\pms.accdb", False, False, ";pwd=" + pms.D_pwd)
                lrs = ldb.OpenRecordset("Select * From Master Where DefaultCompany = True")

                ' RecordCount of this query recordset is above zero exactly when at least one
                ' Master row is flagged DefaultCompany. The first such row is then tested for an
                ' empty datafile.
                If Val(lrs.RecordCount.ToString) > 0 Then
                    If lrs.Fields("datafile").Value.ToString = "" Then
                        MsgBox("Set Default Company's datafile First ???", MsgBoxStyle.Information)
                    End If

                Else
                    MsgBox("Set Default Company First ???", MsgBoxStyle.Information)
                End If
                If lrs IsNot Nothing Then
                    lrs.Close()
                End If
                ldb.Close()
            End If
        End If
    End Sub
    Private Sub optfull_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optfull.CheckedChanged
        If eventSender.Checked Then
            On Error Resume Next
            If optfull.Checked Then lbldatas.Text = K_FindBackupSize(1) : Me.txtcurrentpath.Text = LblBaPath.Text
        End If
    End Sub

    Private Sub optfullsubd_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optfullsubd.CheckedChanged
        If eventSender.Checked Then
            On Error Resume Next
            If optfullsubd.Checked Then lbldatas.Text = K_FindBackupSize(2) : Me.txtcurrentpath.Text = LblBaPath.Text
        End If
    End Sub

    ''' <summary>
    ''' Option3 and Option4 switch grid 1's source between drive2 and ComMypath. The grid is cleared
    ''' and reformatted either way. DoEvents lets the cleared grid repaint before any search runs.
    ''' </summary>
    Private Sub Option3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option3.CheckedChanged
        If eventSender.Checked Then
            If Option3.Checked = True Then
                drive2.Visible = True
                ComMypath.Visible = False
                MSHFlexGrid1.Clear()
                K_GridSetting(MSHFlexGrid1, 6, 1)
                System.Windows.Forms.Application.DoEvents()
            End If
        End If
    End Sub

    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option4.CheckedChanged
        If eventSender.Checked Then
            If Option4.Checked = True Then
                ComMypath.Visible = True
                drive2.Visible = False
                MSHFlexGrid1.Clear()
                K_GridSetting(MSHFlexGrid1, 6, 1)
                System.Windows.Forms.Application.DoEvents()
                ' Only the ComMypath choice refills the grid immediately. The drive2 choice leaves
                ' it empty until another action fills it.
                SearchBackFileByDef()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Option5 mirrors Option4 for grid 2: it shows ComMyClenPath, reformats the grid with 5 and 0,
    ''' and runs SearchForCleanByDef at once.
    ''' </summary>
    Private Sub Option5_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option5.CheckedChanged
        If eventSender.Checked Then
            If Option5.Checked = True Then
                ComMyClenPath.Visible = True
                drive3.Visible = False
                MSHFlexGrid2.Clear()
                K_GridSetting(MSHFlexGrid2, 5, 0)
                System.Windows.Forms.Application.DoEvents()
                SearchForCleanByDef()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Option6 shows drive3 and leaves grid 2 empty.
    ''' </summary>
    Private Sub Option6_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option6.CheckedChanged
        If eventSender.Checked Then
            If Option6.Checked = True Then
                drive3.Visible = True
                ComMyClenPath.Visible = False
                MSHFlexGrid2.Clear()
                K_GridSetting(MSHFlexGrid2, 5, 0)
                System.Windows.Forms.Application.DoEvents()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each tab index maps to one panel. Command6 is shown only on tab 0, and Commandx only on tabs
    ''' 1 to 3. Opening tab 1 or 2 forces Option4 or Option5 on, and through their handlers this
    ''' clears the grid and searches again. If that option was already checked, no CheckedChanged
    ''' fires and no new search happens.
    ''' </summary>
    Private Sub SSTab1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTab1.SelectedIndexChanged
        ' The Static gv is set from the index on the first call and saved again at the end.
        ' Nothing in this handler reads it.
        Static gv As Short = SSTab1.SelectedIndex
        On Error Resume Next
        If SSTab1.SelectedIndex = 0 Then
            Me.Frame9.Visible = True : Me.Picture1.Visible = False : Me.Picture2.Visible = True
            Me.Picture3.Visible = False : Me.Picture4.Visible = False : Me.Picture5.Visible = False
            Me.Commandx.Visible = False : Me.Command6.Visible = True : Option1.Focus()
        End If
        If SSTab1.SelectedIndex = 1 Then
            Option3.Checked = False : Option4.Checked = True
            Me.Frame9.Visible = False : Me.Picture1.Visible = True : Me.Picture2.Visible = False
            Me.Picture3.Visible = False : Me.Picture4.Visible = False : Me.Picture5.Visible = False
            Me.Commandx.Visible = True : Me.Command6.Visible = False : Option4.Focus()
        End If
        If SSTab1.SelectedIndex = 2 Then
            Option6.Checked = False : Option5.Checked = True
            Me.Frame9.Visible = False : Me.Picture1.Visible = False : Me.Picture2.Visible = False
            Me.Picture3.Visible = True : Me.Picture4.Visible = False : Me.Picture5.Visible = False
            Me.Commandx.Visible = True : Me.Command6.Visible = False : Option5.Focus()
        End If
        If SSTab1.SelectedIndex = 3 Then
            Me.Frame9.Visible = False : Me.Picture1.Visible = False : Me.Picture2.Visible = False
            Me.Picture3.Visible = False : Me.Picture4.Visible = False : Me.Picture5.Visible = True
            Me.Commandx.Visible = True
            Me.Command6.Visible = False
            Combo8.Focus()
        End If
        If SSTab1.SelectedIndex = 4 Then
            Me.Frame9.Visible = True : Me.Command6.Visible = False : Me.Picture1.Visible = False : Me.Picture2.Visible = False
            Me.Picture3.Visible = False : Me.Picture4.Visible = True : Me.Picture5.Visible = False
            Me.Commandx.Visible = False
            Me.Command6.Visible = False
            Check1.Focus()
        End If
        ' The cloud drives tab is matched by object identity, not by index, and this check runs
        ' last. Wherever that tab sits, it hides every panel and both command buttons, overriding
        ' any index block above.
        If _cloudDrivesPageInstalled AndAlso SSTab1.SelectedTab Is _cloudDrivesPage Then
            Me.Frame9.Visible = False : Me.Picture1.Visible = False : Me.Picture2.Visible = False
            Me.Picture3.Visible = False : Me.Picture4.Visible = False : Me.Picture5.Visible = False
            Me.Commandx.Visible = False
            Me.Command6.Visible = False
        End If
        gv = SSTab1.SelectedIndex
    End Sub
    ''' <summary>
    ''' P_BC counts up and P_FC counts down, each wrapping within QBColor's 0 to 15 range. From 15,
    ''' P_BC becomes 16 and resets to 0. From 0, P_FC becomes -1 and resets to 15. Starting from the
    ''' reset values 0 and 0, the first tick gives back colour 1 and fore colour 15.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        Me.lblremindermsg.Text = "You Have Not Taken Backup From Last " & tdays & " Days. Please Take Backup Immediately."
        P_BC = P_BC + 1
        P_FC = P_FC - 1
        If P_BC = 16 Then P_BC = 0
        If P_FC < 0 Then P_FC = 15
        Me.lblremindermsg.ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(P_FC))
        Me.lblremindermsg.BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(P_BC))
    End Sub
    ''' <summary>
    ''' Editing Txt5 refreshes the size for index 4 only while Opt5 is selected.
    ''' </summary>
    Private Sub Txt5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt5.TextChanged
        On Error Resume Next
        If Opt5.Checked Then
            lbldatas.Text = K_FindBackupSize(4)
        End If
    End Sub

    Private Sub txtcurrentpath_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtcurrentpath.Enter
        On Error Resume Next
        txtcurrentpath.SelectAll()
    End Sub

    Private Sub txtcurrentpath_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtcurrentpath.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' This handler also serves drive2. ChangeToUCase converts each typed character before KeyF
    ''' processes it.
    ''' </summary>
    Private Sub txtcurrentpath_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtcurrentpath.KeyPress, drive2.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = Microsoft.VisualBasic.ChrW(ChangeToUCase(Asc(eventArgs.KeyChar)))
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub txtdays_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtdays.Enter
        On Error Resume Next
        txtdays.SelectAll()
    End Sub

    Private Sub txtdays_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtdays.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub txtdays_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtdays.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub txtmatch_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtmatch.Enter
        On Error Resume Next
        txtmatch.SelectAll()
    End Sub

    Private Sub txtmatch_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtmatch.KeyDown

        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)

    End Sub

    Private Sub txtmatch_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtmatch.KeyPress
        On Error Resume Next
        eventArgs.KeyChar = Microsoft.VisualBasic.ChrW(ChangeToUCase(Asc(eventArgs.KeyChar)))
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub txtmatchr_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtmatchr.Enter
        On Error Resume Next
        txtmatchr.SelectAll()
    End Sub

    Private Sub txtmatchr_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtmatchr.KeyDown

        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)

    End Sub

    Private Sub txtmatchr_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtmatchr.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Resetting tdays and both colour counters makes the reminder cycle restart from 0 and 0 the
    ''' next time the form opens.
    ''' </summary>
    Private Sub kfrmnewbackup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        tdays = 0
        P_BC = 0
        P_FC = 0

        GC.Collect()
    End Sub

    ''' <summary>
    ''' Returns 1 only when the network is reported available and a DNS lookup of a public host name
    ''' succeeds, and returns 0 otherwise. Any exception from the lookup counts as offline, and the
    ''' resolved entry is not used further.
    ''' </summary>
    Function InternetCheckConnectionjk() As Byte
        If My.Computer.Network.IsAvailable = True Then
            Try
                'Define a 'test ' address to use
                Dim hostEntry As Net.IPHostEntry = Net.Dns.GetHostEntry("www.google.com")

                InternetCheckConnectionjk = 1
            Catch ex As Exception
                InternetCheckConnectionjk = 0
            End Try
        Else
            'cant connect. return false
            InternetCheckConnectionjk = 0
        End If
    End Function


End Class
