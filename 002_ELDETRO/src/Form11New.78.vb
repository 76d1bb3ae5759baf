' Menu handlers on this report form run GST input/output, sale-basis GST and EMI profit reports
' through a PmsEssac4 object, then copy the 2-D array it returns under key "2" into the shared
' DispRecord table. Each then stores key "1" in DispStack and reads the report period back from
' that record, updating the shared cdt1/cdt2 dates before JK_SettingDisplayBoard refreshes the
' board. The two electronic ledger handlers check for the Report_Rpt folder, reduce temp333 to a
' single row and call a ledger routine. The mail button goes through AnalyticsController, which
' calls back into OpenLegacyReportEmail through the IAnalyticsReportHost contract.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports PMSWNET.PmsRmApp
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

#Region "Field Declaration"

#End Region

#Region "Except of Form Event"

    Sub GSTInputOutputReportToolStripMenuItem1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GSTInputOutputReportToolStripMenuItem1.Click

        ' Every error is skipped, so a failed step leaves its target at its earlier value and the
        ' handler keeps running to the end.
        On Error Resume Next
        Dim D2, cnt, count33 As Object
        Dim SDate, EDate As Date
        ' The current shared period is the starting range passed to the report; it is replaced
        ' below only by dates read back from the result.
        SDate = cdt1
        EDate = cdt2
        Dim R As Object = New PmsEssacNet.PmsEssac4
        Dim F As New Form11New
        Dim Frm11 As New Form11New
        Dim tstr() As String
        Dim arr As Integer

        ' A positive NewWinFlag sends the report to a new Form11New instance; otherwise the
        ' current form is cleared and reused.
        If NewWinFlag > 0 Then
            F = Frm11
            ' DispStack and DispRecord are passed in, and the returned collection is read by key:
            ' "2" holds the record table and "1" holds the stack position.
            retval2 = R.RG_GstInputOutput(F, ADOStrcnn, UseReportDateUniv, SDate, EDate, DispStack, DispRecord, LoginOperator)
            D2 = retval2("2")
            ' Copies element by element using D2's own bounds in both dimensions, so DispRecord
            ' must already be at least that large in each.
            For cnt = LBound(D2, 1) To UBound(D2, 1)
                For count33 = LBound(D2, 2) To UBound(D2, 2)
                    DispRecord(cnt, count33) = D2(cnt, count33)
                Next count33
            Next cnt
            Frm11.MSHFlexGrid1.Focus()
        Else
            ' Only the reused form is cleared and has its two combo boxes hidden; a new window
            ' starts fresh.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = R.RG_GstInputOutput(Me, ADOStrcnn, UseReportDateUniv, SDate, EDate, DispStack, DispRecord, LoginOperator)
            D2 = retval2("2")
            For cnt = LBound(D2, 1) To UBound(D2, 1)
                For count33 = LBound(D2, 2) To UBound(D2, 2)
                    DispRecord(cnt, count33) = D2(cnt, count33)
                Next count33
            Next cnt
            MSHFlexGrid1.Focus()

        End If

        ' Key "1" is both the new stack top and the row of DispRecord whose column 0 describes
        ' where the period is stored.
        DispStack = retval2("1")
        arr = retval2("1")
        ' Column 0 holds "|PMS|"-separated fields: the second gives the column of the start date
        ' and the third gives the row. For "a|PMS|3|PMS|5" the start date comes from DispRecord(5,
        ' 3) and the end date from DispRecord(5, 4).
        tstr = Split((DispRecord(arr, 0)), "|PMS|")
        arr = Val(tstr(2))
        SDate = DispRecord(arr, tstr(1))
        ' With Option Strict Off, tstr(1) + 1 is numeric addition, so "3" + 1 gives column 4.
        EDate = DispRecord(arr, tstr(1) + 1)

        cdt1 = SDate
        cdt2 = EDate
        ' IIf evaluates both branches and then passes the new window or this form, whichever the
        ' report was drawn on.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Frm11, Me))

    End Sub
    Sub GSTIOOnSaleBasicToolStripMenuItem1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GSTIOOnSaleBasicToolStripMenuItem1.Click

        On Error Resume Next
        Dim D2, cnt, count33 As Object
        Dim SDate, EDate As Date
        SDate = cdt1
        EDate = cdt2
        Dim R As New PmsEssacNet.PmsEssac4
        Dim F As New Form11New
        Dim Frm11 As New Form11New
        Dim tstr() As String
        Dim arr As Integer

        If NewWinFlag > 0 Then
            F = Frm11
            ' Same flow as the GST input/output handler, but it calls MR_GstInputOutput_Main with
            ' two extra empty string arguments.
            retval2 = R.MR_GstInputOutput_Main(F, ADOStrcnn, UseReportDateUniv, SDate, EDate, DispStack, DispRecord, LoginOperator, "", "")
            D2 = retval2("2")
            For cnt = LBound(D2, 1) To UBound(D2, 1)
                For count33 = LBound(D2, 2) To UBound(D2, 2)
                    DispRecord(cnt, count33) = D2(cnt, count33)
                Next count33
            Next cnt
            Frm11.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = R.MR_GstInputOutput_Main(Me, ADOStrcnn, UseReportDateUniv, SDate, EDate, DispStack, DispRecord, LoginOperator, "", "")
            D2 = retval2("2")
            For cnt = LBound(D2, 1) To UBound(D2, 1)
                For count33 = LBound(D2, 2) To UBound(D2, 2)
                    DispRecord(cnt, count33) = D2(cnt, count33)
                Next count33
            Next cnt
            MSHFlexGrid1.Focus()

        End If

        DispStack = retval2("1")
        arr = retval2("1")
        tstr = Split((DispRecord(arr, 0)), "|PMS|")
        arr = Val(tstr(2))
        SDate = DispRecord(arr, tstr(1))
        EDate = DispRecord(arr, tstr(1) + 1)

        cdt1 = SDate
        cdt2 = EDate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Frm11, Me))

    End Sub
    Sub ElectronicCashLedgerToolStripMenuItem2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ElectronicCashLedgerToolStripMenuItem2.Click


        On Error Resume Next
        Dim SDate, EDate As Date
        SDate = cdt1
        EDate = cdt2
        Dim SQLStr, DControl As String
        SQLStr = String.Empty
        DControl = String.Empty
        Dim fs As New IWshRuntimeLibrary.FileSystemObject
        Dim frm As System.Object
        ' The ledger report needs the Report_Rpt folder under WArea; when it is missing, only a
        ' message appears and nothing else runs.
        If fs.FolderExists(WArea & "\Report_Rpt") = False Then
            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
        Else
            ' temp333 is emptied and given one row with dinteger = 1 before the ledger routine
            ' runs.
            G_Con.Execute("delete from temp333")
            G_Con.Execute("insert into temp333(dinteger)values (1)")
            SQLStr = String.Empty
            RG_Electronic_Cash_Ledger()
            ' The period saved on entry is written back after the ledger routine runs.
            cdt1 = SDate
            cdt2 = EDate
            SK_FrmCusparty.Close()
            JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me))
        End If

    End Sub
    ''' <summary>
    ''' Same steps as the cash ledger handler, but it calls RG_Electronic_Credit_Ledger.
    ''' </summary>
    Sub ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem2.Click

        On Error Resume Next
        Dim SDate, EDate As Date
        SDate = cdt1
        EDate = cdt2
        Dim SQLStr, DControl As String
        SQLStr = String.Empty
        DControl = String.Empty
        Dim fs As New IWshRuntimeLibrary.FileSystemObject
        Dim frm As System.Object
        If fs.FolderExists(WArea & "\Report_Rpt") = False Then
            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
        Else
            G_Con.Execute("delete from temp333")
            G_Con.Execute("insert into temp333(dinteger)values (1)")
            SQLStr = String.Empty
            RG_Electronic_Credit_Ledger()
            cdt1 = SDate
            cdt2 = EDate
            SK_FrmCusparty.Close()
            JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me))
        End If

    End Sub

    Private Sub ToolStripBtnMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripBtnMail.Click
        On Error Resume Next
        ' Errors from the analytics email path are ignored, so a failure there shows nothing to
        ' the user.
        AnalyticsController.HandleEmailClick()
    End Sub
    Private Sub OpenLegacyReportEmail() Implements IAnalyticsReportHost.OpenLegacyReportEmail
        ' A grid with zero columns means no report has been loaded, so the user is told to open
        ' one first.
        If (MSHFlexGrid1.Cols = 0) Then MsgBox("Please Open Report First !", MsgBoxStyle.Information, "PMS") : Exit Sub
        ' The mail box gets this form as its owner, plus the grid and the window title to send.
        JK_ToolBarMailBox.Owner = Me
        JK_ToolBarMailBox.tar = MSHFlexGrid1
        JK_ToolBarMailBox.ReportTitlejk = Me.Text
        JK_ToolBarMailBox.Show()
    End Sub
    Private Sub ToolStripContainer1_ContentPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripContainer1.MouseDown


        ' Only the right mouse button opens this form's popup menu; other buttons do nothing.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            PopupMenuForm11.Visible = True
            PopupMenuForm11.Show(e.Location)

        End If

    End Sub
    Private Sub Form11New_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        On Error Resume Next
        ' On every repaint, the popup's current-period check mark is set to match the shared
        ' UseReportDateUniv flag.
        If (UseReportDateUniv) Then
            PopupMenuCurrentReportPeriod.Checked = True
        Else
            PopupMenuCurrentReportPeriod.Checked = False
        End If
    End Sub

    Sub EMIProfitReportToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles EMIProfitReportToolStripMenuItem.Click
        On Error Resume Next
        Dim D2, cnt, count33 As Object
        Dim SDate, EDate As Date
        SDate = cdt1
        EDate = cdt2
        Dim R As New PmsEssacNet.PmsEssac4
        Dim F As New Form11New
        Dim Frm11 As New Form11New
        Dim tstr() As String
        Dim arr As Integer

        If NewWinFlag > 0 Then
            F = Frm11
            ' Same flow as the GST input/output handler, but it calls MR_EmiProfit_Main with two
            ' empty strings and a trailing 0.
            retval2 = R.MR_EmiProfit_Main(F, ADOStrcnn, UseReportDateUniv, SDate, EDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            D2 = retval2("2")
            For cnt = LBound(D2, 1) To UBound(D2, 1)
                For count33 = LBound(D2, 2) To UBound(D2, 2)
                    DispRecord(cnt, count33) = D2(cnt, count33)
                Next count33
            Next cnt
            Frm11.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = R.MR_EmiProfit_Main(Me, ADOStrcnn, UseReportDateUniv, SDate, EDate, DispStack, DispRecord, LoginOperator, "", "", 0)
            D2 = retval2("2")
            For cnt = LBound(D2, 1) To UBound(D2, 1)
                For count33 = LBound(D2, 2) To UBound(D2, 2)
                    DispRecord(cnt, count33) = D2(cnt, count33)
                Next count33
            Next cnt
            MSHFlexGrid1.Focus()

        End If

        DispStack = retval2("1")
        arr = retval2("1")
        tstr = Split((DispRecord(arr, 0)), "|PMS|")
        arr = Val(tstr(2))
        SDate = DispRecord(arr, tstr(1))
        EDate = DispRecord(arr, tstr(1) + 1)

        cdt1 = SDate
        cdt2 = EDate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Frm11, Me))

    End Sub

#End Region

End Class
