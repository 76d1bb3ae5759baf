' Hosts report output in a flex grid and lets the user keep named column layouts for each report.
' The three report menu handlers follow one path. Each runs a routine from an external report
' component, either into a fresh Form11New when NewWinFlag is positive or into this form after
' clearing it. It copies the returned grid into pms.DispRecord, makes the returned stack level
' current and reads that level's date range back into pms.cdt1 and pms.cdt2. Saved layouts are
' rows of the Report table keyed by the form caption. The closing handler unwinds the drill-down
' stack held in pms.
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Runs the group-detail party list with the shared date range pms.cdt1 to pms.cdt2, then shows
    ''' it through JK_SettingDisplayBoard. Because of On Error Resume Next, a failing step is
    ''' skipped and the handler carries on with whatever state is left.
    ''' </summary>
    Public Sub mnulistaccgroupdetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnulistaccgroupdetail.Click
        On Error Resume Next
        Dim i, j, D As Object

        Dim tdtd1 As Date = pms.cdt1
        Dim tdtd2 As Date = pms.cdt2
        Dim ReportNCrit As New PmsEssReport2Net.ReportEssReport2Net
        Dim p1frm As New Form11New
        Dim p2frm As New Form11New

        If NewWinFlag > 0 Then
            p1frm = p2frm
            ' The routine returns a keyed collection. Entry "2" holds a two-dimensional record
            ' array and entry "1" holds the new stack level.
            pms.retval2 = ReportNCrit.PartyListGroupDetail_Main(p1frm, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            j = pms.retval2("2")
            ' Copies the returned array into pms.DispRecord cell by cell, using the array's own
            ' bounds in both dimensions, so each copied cell keeps its index.
            For i = LBound(j, 1) To UBound(j, 1)
                For D = LBound(j, 2) To UBound(j, 2)
                    pms.DispRecord(i, D) = j(i, D)
                Next
            Next
            p2frm.MSHFlexGrid1.Focus()
        Else
            ' Clearing this form and hiding both combo boxes comes before the report routine
            ' writes into Me.
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = ReportNCrit.PartyListGroupDetail_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            j = pms.retval2("2")
            For i = LBound(j, 1) To UBound(j, 1)
                For D = LBound(j, 2) To UBound(j, 2)
                    pms.DispRecord(i, D) = j(i, D)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If
        ' The level returned by the report routine becomes the current display stack level for
        ' drill-down and closing.
        pms.DispStack = pms.retval2("1")
        Dim CurntStack As Integer
        Dim TStk() As String
        CurntStack = pms.retval2("1")
        ' Column 0 of the current stack row holds a text split on "|PMS|". Its second part is the
        ' column number where the start date sits, and the end date is in the next column.
        TStk = Split(pms.DispRecord(CurntStack, 0), "|PMS|")
        ' If TStk(1) is "5", the start date is read from column 5. In the next line "5" + 1 is
        ' converted to the number 6, so the end date comes from column 6.
        tdtd1 = pms.DispRecord(CurntStack, TStk(1))
        tdtd2 = pms.DispRecord(CurntStack, TStk(1) + 1)
        pms.cdt1 = tdtd1
        pms.cdt2 = tdtd2
        ' The board is set up on whichever form received the report: the new window or this one.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, p1frm, Me), 0)
    End Sub

    ''' <summary>
    ''' Runs the full party list. The flow matches the group-detail handler, with a different report
    ''' routine.
    ''' </summary>
    Public Sub mnulistaccall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnulistaccall.Click
        On Error Resume Next
        Dim i, j, D As Object
        Dim tdtd1 As Date = pms.cdt1
        Dim tdtd2 As Date = pms.cdt2
        Dim ReportNCrit As New PmsEssReport2Net.ReportEssReport2Net
        Dim p1frm As New Form11New
        Dim p2frm As New Form11New

        If NewWinFlag > 0 Then
            p1frm = p2frm
            pms.retval2 = ReportNCrit.PartyList_Main(p1frm, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            j = pms.retval2("2")
            For i = LBound(j, 1) To UBound(j, 1)
                For D = LBound(j, 2) To UBound(j, 2)
                    pms.DispRecord(i, D) = j(i, D)
                Next
            Next
            p2frm.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = ReportNCrit.PartyList_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            j = pms.retval2("2")
            For i = LBound(j, 1) To UBound(j, 1)
                For D = LBound(j, 2) To UBound(j, 2)
                    pms.DispRecord(i, D) = j(i, D)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        Dim CurntStack As Integer
        Dim TStk() As String
        CurntStack = pms.retval2("1")
        TStk = Split(pms.DispRecord(CurntStack, 0), "|PMS|")
        tdtd1 = pms.DispRecord(CurntStack, TStk(1))
        tdtd2 = pms.DispRecord(CurntStack, TStk(1) + 1)
        pms.cdt1 = tdtd1
        pms.cdt2 = tdtd2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, p1frm, Me), 0)
    End Sub

    ''' <summary>
    ''' Runs the batch-wise stock report. Unlike the party lists, it passes the local copies tdtd1
    ''' and tdtd2 of the shared dates rather than pms.cdt1 and pms.cdt2 themselves.
    ''' </summary>
    Public Sub StockReportDetailBatchwiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StockReportDetailBatchwiseToolStripMenuItem.Click
        On Error Resume Next
        Dim TStk() As String
        Dim CurntStack As Integer
        Dim i, j, D As Object
        Dim tdtd1 As Date = pms.cdt1
        Dim tdtd2 As Date = pms.cdt2
        Dim ReportNCrit As New PmsEssReportNet.ReportEssNet
        Dim p1frm As New Form11New
        Dim p2frm As New Form11New

        If NewWinFlag > 0 Then
            p1frm = p2frm
            pms.retval2 = ReportNCrit.MR_StockReport_MAIN(p1frm, pms.ADOStrcnn, pms.UseReportDateUniv, tdtd1, tdtd2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            j = pms.retval2("2")
            For i = LBound(j, 1) To UBound(j, 1)
                For D = LBound(j, 2) To UBound(j, 2)
                    pms.DispRecord(i, D) = j(i, D)
                Next
            Next
            ' Tags the receiving form with a fixed analytics report key. This is passed to the
            ' IAnalyticsReportHost side of the form.
            p1frm.SetAnalyticsReportKey("Stock_Stock_BankReportBatchWise")
            p2frm.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = ReportNCrit.MR_StockReport_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, tdtd1, tdtd2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            j = pms.retval2("2")
            For i = LBound(j, 1) To UBound(j, 1)
                For D = LBound(j, 2) To UBound(j, 2)
                    pms.DispRecord(i, D) = j(i, D)
                Next
            Next
            SetAnalyticsReportKey("Stock_Stock_BankReportBatchWise")
            Me.MSHFlexGrid1.Focus()
        End If
        ' The dates are read back from the new stack row after the report runs. pms.cdt1 and
        ' pms.cdt2 then follow the range shown by the report.
        pms.DispStack = pms.retval2("1")

        CurntStack = pms.retval2("1")
        TStk = Split(pms.DispRecord(CurntStack, 0), "|PMS|")
        tdtd1 = pms.DispRecord(CurntStack, TStk(1))
        tdtd2 = pms.DispRecord(CurntStack, TStk(1) + 1)
        pms.cdt1 = tdtd1
        pms.cdt2 = tdtd2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, p1frm, Me), 0)
    End Sub

    ''' <summary>
    ''' A non-blank selection calls the layout routine with mode 1 and the chosen name, and enables
    ''' the make-default check. A blank one calls it with mode 0 and disables the check. Layouts are
    ''' looked up by the form caption.
    ''' </summary>
    Private Sub ColReportSavedBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColReportSavedBox.SelectedIndexChanged
        Dim BTextTxt As String
        BTextTxt = Me.Text
        If ColReportSavedBox.Text.Trim.Length > 0 Then
            Me.SettingMakeDefault.Enabled = True
            JK_GetReportDefColPosCustomize(BTextTxt, MSHFlexGrid1, pms.G_Con, 1, ColReportSavedBox.Text)
        Else
            Me.SettingMakeDefault.Enabled = False
            BTextTxt = Me.Text
            JK_GetReportDefColPosCustomize(BTextTxt, MSHFlexGrid1, pms.G_Con, 0, ColReportSavedBox.Text.Trim)
        End If
    End Sub
    ''' <summary>
    ''' Calls the layout routine in mode 1 for a given saved name, without reading the combo box or
    ''' changing its state.
    ''' </summary>
    Public Function autoColumnSelection(ByVal ColReportSavedBoxText As String)
        Dim BTextTxt As String
        BTextTxt = Me.Text
        JK_GetReportDefColPosCustomize(BTextTxt, MSHFlexGrid1, pms.G_Con, 1, ColReportSavedBoxText)
    End Function
    ''' <summary>
    ''' Saved layouts are keyed by the caption, so a caption change empties the list and turns the
    ''' default check off.
    ''' </summary>
    Private Sub Form11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        On Error Resume Next
        Me.ColReportSavedBox.Items.Clear()
        Me.SettingMakeDefault.Enabled = False
        Me.ColReportSavedBox.Enabled = True
    End Sub
    ''' <summary>
    ''' Deletes the selected saved layout from both the combo box and the Report table.
    ''' </summary>
    Private Sub DelSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelSetting.Click
        On Error Resume Next
        Dim BTextTxt As String = String.Empty
        Dim delReportTxt As String = String.Empty
        Dim ReportDeleteRs As ADODB.Recordset
        Dim callIndx As Integer = 0
        ' A layout marked as default cannot be deleted until that mark is removed.
        If SettingMakeDefault.CheckState = CheckState.Checked Then
            MsgBox("Please unchecked make default setting first. ", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If
        ' If nothing is selected, SelectedItem.ToString fails. Under Resume Next, BTextTxt then
        ' stays empty and the prompt below is shown.
        BTextTxt = ColReportSavedBox.SelectedItem.ToString.Trim
        If BTextTxt = "" Then
            MsgBox("Please select any Saved Setting " & vbCrLf & "to perform delete operation.", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If
        Dim Reply As MsgBoxResult
        Reply = MsgBox("Delete selected setting." & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If Reply = MsgBoxResult.No Then
            Exit Sub
        Else
            delReportTxt = ColReportSavedBox.SelectedItem.ToString.Trim
            BTextTxt = Me.Text

            ' The grid is put back through mode 0 before the selected entry is removed from the
            ' list.
            JK_GetReportDefColPosCustomize(BTextTxt, MSHFlexGrid1, pms.G_Con, 0, Me.ColReportSavedBox.Text.Trim)

            Me.ColReportSavedBox.Items.RemoveAt(Me.ColReportSavedBox.SelectedIndex)
            ReportDeleteRs = New ADODB.Recordset
            ' Doubling single quotes keeps names containing an apostrophe valid inside the SQL
            ' literals. A row matches on its report name and on xreportname, or on reportname when
            ' xreportname is null.
            ReportDeleteRs.Open("delete * From Report Where reportname = '" & _
                            Replace(LTrim(RTrim(BTextTxt.Trim)), "'", "''") & "' and iif(isnull(xreportname),reportname,xreportname)='" & Replace(LTrim(RTrim(delReportTxt)), "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
            ReportDeleteRs.Close()
            ' Once the last saved layout is removed, the default check is unchecked and disabled.
            If Me.ColReportSavedBox.Items.Count = 0 Then
                Me.ColReportSavedBox.Enabled = True
                Me.ColReportSavedBox.Items.Clear()
                Me.SettingMakeDefault.Enabled = False
                Me.SettingMakeDefault.CheckState = CheckState.Unchecked
            End If
            Me.ColReportSavedBox.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Toggles the default mark by hand, then writes it to every saved row of this report.
    ''' </summary>
    Private Sub SettingMakeDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingMakeDefault.Click
        On Error Resume Next
        Dim Defaultapply As Boolean = False
        Dim ReportDefaultRs As ADODB.Recordset
        Dim totalRecord As Integer = 0

        If SettingMakeDefault.CheckState = CheckState.Unchecked Then
            Me.SettingMakeDefault.CheckState = CheckState.Checked
        Else
            Me.SettingMakeDefault.CheckState = CheckState.Unchecked
        End If

        ' While a default is checked, the combo box is disabled so the selection that was marked
        ' cannot be changed.
        If SettingMakeDefault.CheckState = CheckState.Checked Then
            Defaultapply = True
            Me.ColReportSavedBox.Enabled = False
        Else
            Defaultapply = False
            Me.ColReportSavedBox.Enabled = True
        End If

        ReportDefaultRs = New ADODB.Recordset
        ' A static cursor with pessimistic locking gives a usable RecordCount and lets fields be
        ' edited in place.
        ReportDefaultRs.Open("Select reportname, xreportname, Defaultapply From Report Where reportname = '" & _
            Replace(LTrim(RTrim(Me.Text.Trim)), "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        totalRecord = ReportDefaultRs.RecordCount

        If Not totalRecord <= 0 Then
            ' Only the row whose xreportname equals the selected name gets the new flag, and every
            ' other row gets False. So checking "A" leaves only A as default, and unchecking
            ' leaves no default.
            While Not ReportDefaultRs.EOF

                If Me.ColReportSavedBox.Text.Trim.Equals(ReportDefaultRs.Fields("xreportname").Value.ToString.Trim) Then
                    ReportDefaultRs.Fields("Defaultapply").Value = Defaultapply
                Else
                    ReportDefaultRs.Fields("Defaultapply").Value = False
                End If
                ReportDefaultRs.MoveNext()
            End While
        End If
        If Not totalRecord <= 0 Then ReportDefaultRs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
        If Not totalRecord <= 0 Then ReportDefaultRs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
        ReportDefaultRs.Close()

    End Sub
    Private Sub MSHFlexGrid1_OLEDragOver(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_OLEDragOverEvent) Handles MSHFlexGrid1.OLEDragOver
        On Error Resume Next
        If e.data.GetFormat(1) Then
            e.effect = &H80000001
        Else
            e.effect = &H80000001
        End If
    End Sub
    Private Sub MSHFlexGrid1_OLEDragDrop(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_OLEDragDropEvent) Handles MSHFlexGrid1.OLEDragDrop
        On Error Resume Next
        ' intDragColumn is not set in these handlers. The dragged column is moved to the column
        ' under the mouse at drop time.
        MSHFlexGrid1.ColPosition(intDragColumn) = MSHFlexGrid1.MouseCol
    End Sub

    ''' <summary>
    ''' While drilling down, closing the form steps back one stack level or uploads the stack. The
    ''' menu display is reset only when no drill-down level remains.
    ''' </summary>
    Private Sub Form11_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        Dim tmpErr As Boolean = False
        Dim pageclose As Boolean = False

        If pms.drildownvar Then
            ' With a modified upper stack, UpLoadStack decides the result. Its return value stops
            ' the drill-down state from being cleared below.
            If pms.upstackmodify And pms.DispStack > 0 Then
                If CStr(pms.DispRecord(pms.DispStack, 0)) = "Ledger " Then pms.MenuDisp = 0
                pageclose = UpLoadStack()
            Else
                ' Closing from a "Ledger " level resets the menu display and returns at once,
                ' which skips the cleanup at the end.
                If CStr(pms.DispRecord(pms.DispStack, 0)) = "Ledger " Then
                    pms.MenuDisp = 0
                    Exit Sub
                End If
                ' Example: at level 1 this drops to 0, so drildownvar is cleared and MenuDisp
                ' becomes 0. At level 3 it drops to 2, tmpErr is set and MenuDisp is left alone.
                If pms.DispStack >= 0 Then pms.DispStack = pms.DispStack - 1
                pageclose = False
            End If
            If pms.DispStack <= 0 And pageclose = False Then
                pms.drildownvar = False : tmpErr = False
            End If
            If pms.DispStack > 0 Then tmpErr = True
        End If

        If tmpErr = False And pms.drildownvar = False Then pms.MenuDisp = 0

        If Not ToolStripContainer1 Is Nothing Then
            ' Each PrintDialog found among the content panel's controls is closed and disposed
            ' through late binding.
            For Each pdfty As Object In ToolStripContainer1.ContentPanel.Controls.OfType(Of PrintDialog).ToList
                pdfty.Close()
                pdfty.Dispose()
            Next
        End If
    End Sub

End Class
