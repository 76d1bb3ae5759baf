' Runs reports from menu clicks, copies each report's returned grid into the shared DispRecord
' array and reads the shared date range cdt1/cdt2 back from the newest stacked record. It also
' manages a checked list of saved column layouts that are stored in a Report table. The report
' handlers pass the form, connection string, date range, DispStack and DispRecord to a report
' object's Main method. Item "2" of the result is a 2-D array that is copied into DispRecord. Item
' "1" becomes DispStack and selects the DispRecord row whose first column says where the dates
' are. The layout handlers keep SettingMakeDefault, the list's enabled state and the stored
' Defaultapply flag in step.
Partial Class Form11
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the party group-detail report. Because of On Error Resume Next, a failed step is
    ''' skipped and the lines after it still run, so a missing result item or a malformed row does
    ''' not stop the handler.
    ''' </summary>
    Private Sub mnulistaccgroupdetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnulistaccgroupdetail.Click
        On Error Resume Next
        Dim i As Object
        Dim j As Object
        Dim k As Object
        Dim n As Date
        Dim n1 As Date

        ' n and n1 start with the current range. If a later read from DispRecord fails, they keep
        ' these values and cdt1/cdt2 are written back unchanged.
        n = cdt1
        n1 = cdt2
        Dim LedgerReport As New PmsEssReport2Net.ReportEssReport2Net
        Dim TempForm1 As New Form11
        Dim Tempform2 As New Form11

        ' When NewWinFlag is positive, the report is built on a fresh Form11. Otherwise this form
        ' is cleared, its two combos are hidden, and the form is reused.
        If NewWinFlag > 0 Then
            TempForm1 = Tempform2
            retval2 = LedgerReport.PartyListGroupDetail_Main(TempForm1, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            i = retval2.Item("2")
            ' The copy uses the returned array's own bounds in both dimensions, so DispRecord must
            ' be at least that large. Writes outside its range raise errors that are silently
            ' skipped.
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
            Tempform2.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = LedgerReport.PartyListGroupDetail_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            i = retval2.Item("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        ' Item "1" is the stack position of the record the report just pushed. It becomes
        ' DispStack and is also the row index into DispRecord.
        DispStack = retval2.Item("1")

        Dim m As Integer
        m = retval2.Item("1")
        Dim kq() As String
        ' Column 0 of row m holds a "|PMS|"-joined string whose second part names the column
        ' holding the from date; the to date is in the next column. For example, "X|PMS|5" makes n
        ' = DispRecord(m,5) and n1 = DispRecord(m,6), because "5" + 1 converts to 6.
        kq = Split(DispRecord(m, 0), "|PMS|")
        n = DispRecord(m, kq(1))
        n1 = DispRecord(m, kq(1) + 1)

        ' Storing the report's own range lets the next report run with the dates this one
        ' recorded.
        cdt1 = n
        cdt2 = n1

        ' Called with this form even when the report was shown in a new window.
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Follows the same flow as the group-detail handler, but calls PartyList_Main.
    ''' </summary>
    Private Sub mnulistaccall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnulistaccall.Click
        On Error Resume Next
        Dim i As Object
        Dim j As Object
        Dim k As Object
        Dim n As Date
        Dim n1 As Date

        n = cdt1
        n1 = cdt2
        Dim PL_Report As New PmsEssReport2Net.ReportEssReport2Net
        Dim TempForm1 As New Form11
        Dim Tempform2 As New Form11

        If NewWinFlag > 0 Then
            TempForm1 = Tempform2
            retval2 = PL_Report.PartyList_Main(TempForm1, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            i = retval2.Item("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
            Tempform2.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = PL_Report.PartyList_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            i = retval2.Item("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")

        Dim m As Integer
        m = retval2.Item("1")
        Dim kq() As String
        kq = Split(DispRecord(m, 0), "|PMS|")
        n = DispRecord(m, kq(1))
        n1 = DispRecord(m, kq(1) + 1)

        cdt1 = n
        cdt2 = n1

        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Follows the same flow, except that the local copies n and n1 are passed to
    ''' MR_StockReport_MAIN instead of cdt1/cdt2.
    ''' </summary>
    Private Sub StockReportDetailBatchwiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StockReportDetailBatchwiseToolStripMenuItem.Click
        On Error Resume Next
        Dim i As Object
        Dim j As Object
        Dim k As Object
        Dim n As Date
        Dim n1 As Date

        n = cdt1
        n1 = cdt2

        Dim SR_Report As New PmsEssReportNet.ReportEssNet
        Dim TempForm1 As New Form11
        Dim Tempform2 As New Form11

        If NewWinFlag > 0 Then
            TempForm1 = Tempform2
            retval2 = SR_Report.MR_StockReport_MAIN(TempForm1, ADOStrcnn, UseReportDateUniv, n, n1, DispStack, DispRecord, LoginOperator)
            i = retval2.Item("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
            Tempform2.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = SR_Report.MR_StockReport_MAIN(Me, ADOStrcnn, UseReportDateUniv, n, n1, DispStack, DispRecord, LoginOperator)
            i = retval2.Item("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")

        Dim m As Integer
        m = retval2.Item("1")
        Dim kq() As String
        kq = Split(DispRecord(m, 0), "|PMS|")
        n = DispRecord(m, kq(1))
        n1 = DispRecord(m, kq(1) + 1)

        cdt1 = n
        cdt2 = n1

        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' ItemCheck fires before the state changes, so e.NewValue is used. Checking enables the
    ''' make-default toggle and loads column positions for the report named by the caption with flag
    ''' 1; unchecking disables the toggle and passes 0.
    ''' </summary>
    Private Sub ColReportSavedBox_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ColReportSavedBox.ItemCheck
        If e.NewValue = CheckState.Checked Then
            SettingMakeDefault.Enabled = True
        Else
            SettingMakeDefault.Enabled = False
        End If
        If e.NewValue = CheckState.Checked Then
            JK_GetReportDefColPosCustomize(Me.Text, Me.MSHFlexGrid1, G_Con, 1)
        Else
            JK_GetReportDefColPosCustomize(Me.Text, Me.MSHFlexGrid1, G_Con, 0)
        End If

    End Sub

    ''' <summary>
    ''' The saved-layout list belongs to the report named by the caption. A caption change therefore
    ''' empties the list, hides the panel and turns the toggle off.
    ''' </summary>
    Private Sub Form11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        On Error Resume Next
        ColReportSavedBox.Items.Clear()
        SettingBox.Visible = False
        SettingMakeDefault.Enabled = False
        ColReportSavedBox.Enabled = True
    End Sub

    Private Sub DelSetting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DelSetting.Click
        On Error Resume Next
        Dim v_reportname As String = String.Empty
        Dim i As Integer = 0
        ' Deletion is refused while make-default is checked, so a default layout is never deleted
        ' from this handler.
        If SettingMakeDefault.CheckState = System.Windows.Forms.CheckState.Checked Then
            Dim p As MsgBoxResult = MsgBox("Please unchecked make default setting first. ", vbInformation, "PMS")
            Exit Sub
        End If

        Dim l As Integer = ColReportSavedBox.Items.Count - 1
        ' Only the first checked item is taken, and Exit For leaves i at its index. If nothing is
        ' checked, v_reportname stays empty and the method exits before i is used.
        For i = 0 To l
            If ColReportSavedBox.GetItemChecked(i) = True Then
                v_reportname = ColReportSavedBox.Items(i).ToString
                Exit For
            End If
        Next
        If v_reportname = "" Then
            Dim p As MsgBoxResult = MsgBox("Please checked any Saved Setting " & vbCrLf & _
                                           "to perform delete operation.", vbInformation, "PMS")
            Exit Sub
        End If

        Dim p1 As MsgBoxResult = MsgBox("Delete selected setting." & vbCr & _
                                        "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If p1 = MsgBoxResult.No Then Exit Sub

        ' Unchecking first raises ItemCheck, which disables SettingMakeDefault and reloads the
        ' layout with flag 0 before the item is removed.
        ColReportSavedBox.SetItemChecked(i, False)
        ColReportSavedBox.Items.RemoveAt(i)

        ' Every Report row with this name is deleted. Single quotes in the name are doubled to fit
        ' the SQL string literal.
        Dim w As New ADODB.Recordset
        w.Open("delete * From Report Where reportname = '" & Replace(LTrim(RTrim(v_reportname.Trim)), "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, _
                ADODB.LockTypeEnum.adLockUnspecified)
        w.Close()

        ' Once the last saved layout is gone, the panel is hidden and the toggle is cleared and
        ' disabled.
        If ColReportSavedBox.Items.Count = 0 Then
            SettingBox.Visible = False
            ColReportSavedBox.Enabled = True
            ColReportSavedBox.Items.Clear()
            SettingMakeDefault.Enabled = False
            SettingMakeDefault.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Stores the toggle state as Defaultapply for the report named by the caption. While it is on,
    ''' the layout list is disabled so the chosen layout cannot be changed.
    ''' </summary>
    Private Sub SettingMakeDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SettingMAKEDEFAULT.Click

        On Error Resume Next
        Dim v_Defaultapply As Boolean = False
        Dim v_count As Integer = 0
        If SettingMAKEDEFAULT.CheckState = System.Windows.Forms.CheckState.Checked Then
            v_Defaultapply = True
            ColReportSavedBox.Enabled = False
        Else
            v_Defaultapply = False
            ColReportSavedBox.Enabled = True
        End If

        Dim w As New ADODB.Recordset
        ' A static cursor makes RecordCount available. Zero matching rows leave the table
        ' untouched, and otherwise only the current, first row is written.
        w.Open("Select Defaultapply From Report Where reportname = '" & Replace(LTrim(RTrim(Me.Text.Trim)), "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, _
                ADODB.LockTypeEnum.adLockPessimistic)
        v_count = w.RecordCount
        If v_count > 0 Then
            w("Defaultapply").Value = v_Defaultapply
        End If

        If v_count > 0 Then
            w.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
        End If

        If v_count > 0 Then
            w.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
        End If
        w.Close()
    End Sub

    ''' <summary>
    ''' In the same-window path this runs MRV_CompGroupBillProd_Main. The grid copy, the stack
    ''' update and the date read-back then follow the pattern of the other report handlers.
    ''' </summary>
    Private Sub FinalSettlementReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinalSettlementReportToolStripMenuItem.Click
        On Error Resume Next
        Dim i As Object
        Dim j As Object
        Dim k As Object
        Dim n As Date
        Dim n1 As Date

        n = cdt1
        n1 = cdt2

        Dim TB_Report As New PmsEssReportNet.ReportEssNet
        Dim TempForm1 As New Form11
        Dim Tempform2 As New Form11

        If NewWinFlag > 0 Then
            TempForm1 = Tempform2
            i = retval2.Item("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
            Tempform2.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            ' Receives cdt1/cdt2 directly, then the copied record row supplies the range that is
            ' written back.
            retval2 = TB_Report.MRV_CompGroupBillProd_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            i = retval2.Item("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")

        Dim m As Integer
        m = retval2.Item("1")
        Dim kq() As String
        kq = Split(DispRecord(m, 0), "|PMS|")
        n = DispRecord(m, kq(1))
        n1 = DispRecord(m, kq(1) + 1)

        cdt1 = n
        cdt2 = n1

        JK_SettingDisplayBoard(Me, 0)
    End Sub

End Class
