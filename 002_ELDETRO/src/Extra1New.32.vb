' Menu handlers on this report form build on-screen grid reports and launch file-based report
' previews. Grid reports call a PmsSmEssNet builder that returns retval2. Its "2" entry is a 2-D
' array copied into DispRecord, and its "1" entry is the stack row stored in DispStack. That row's
' first cell holds "|PMS|"-separated indexes that locate the period dates written back to
' cdt1/cdt2, after which JK_SettingDisplayBoard shows the result. Preview reports first require a
' Report_Rpt folder under WArea. Popup items toggle the shared NewWinFlag and UseReportDateUniv
' flags that the other handlers read.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop


Partial Friend Class Extra1New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost


    Public Sub NonTransactedPartyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NonTransactedPartyToolStripMenuItem.Click
        ' With Resume Next, any failing step is skipped and the handler carries on, so a missing
        ' retval2 entry or a short split array leaves DispRecord, cdt1 and cdt2 partly updated
        ' rather than raising an error.
        On Error Resume Next
        Dim rowno, I, j, ff As Object
        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2
        Extra1Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim RG As New PmsSmEssNet.PmsSmEssNet
        'These types of calls will destroy tree navigation..so user will not see "level1" page.. and details.
        retval2 = RG.NK_UN_TRANSACTED_PARTY_MAIN(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)

        ' The builder's grid comes back as a 2-D array under key "2". It is copied cell by cell
        ' into the shared DispRecord, using that array's own bounds on both dimensions.
        rowno = retval2("2")
        For I = LBound(rowno, 1) To UBound(rowno, 1)
            For j = LBound(rowno, 2) To UBound(rowno, 2)
                DispRecord(I, j) = rowno(I, j)
            Next j
        Next I

        DispStack = retval2("1")
        Dim JK_Arr() As String
        Dim RW As Integer

        ' The same "1" value saved in DispStack is the DispRecord row whose first column carries
        ' the pointer string.
        RW = retval2("1")
        JK_Arr = Split(DispRecord(RW, 0), "|PMS|")

        ' Example: if DispRecord(RW, 0) is "x|PMS|3|PMS|5", RW becomes 5, dt1 reads DispRecord(5,
        ' 3) and dt2 reads DispRecord(5, 4). With Option Strict Off, "3" + 1 is evaluated
        ' numerically as 4.
        RW = Val(JK_Arr(2))
        dt1 = DispRecord(RW, JK_Arr(1))
        dt2 = DispRecord(RW, JK_Arr(1) + 1)
        ' Writing back to cdt1/cdt2 makes the next report start from the period this report
        ' actually used.
        cdt1 = dt1
        cdt2 = dt2

        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf((NewWinFlag > 0), ff, Me), 0)
    End Sub

    Public Sub HeadWisePaymentReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeadWisePaymentReportToolStripMenuItem.Click
        On Error Resume Next
        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2
        Dim fso As New IWshRuntimeLibrary.FileSystemObject
        ' When the folder is missing, the handler only shows the message and exits, so temp333 is
        ' left untouched.
        If Not fso.FolderExists(WArea & "\Report_Rpt") Then MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File") : Exit Sub
        ' temp333 is emptied and then given one row with dinteger 1, so it holds exactly that row
        ' when the preview routine runs. The receipt handler below writes the same value.
        G_Con.Execute("delete from temp333")
        G_Con.Execute("insert into temp333(dinteger)values (1)")
        Call MR_PaymentMjournalPreview()
    End Sub

    Private Sub HeadWiseReceiptReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeadWiseReceiptReportToolStripMenuItem.Click
        On Error Resume Next
        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2
        Dim fso As New IWshRuntimeLibrary.FileSystemObject
        If Not fso.FolderExists(WArea & "\Report_Rpt") Then MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File") : Exit Sub
        G_Con.Execute("delete from temp333")
        G_Con.Execute("insert into temp333(dinteger)values (1)")
        Call MR_PaymentMjournalReceiptPreview()
    End Sub

    Public Sub InvoiceDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InvoiceDetailToolStripMenuItem.Click
        On Error Resume Next
        Dim rowno, I, J As Object
        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2
        Dim RG As New PmsSmEssNet.PmsSmEssNet
        Dim FF As New Extra1New
        Dim NewFrm As New Extra1New

        Dim JK_Arr() As String
        Dim RW As Integer


        ' When "open in new window" is on, the report is built into a fresh Extra1New instance
        ' rather than this form. This form's grid is then not cleared.
        If NewWinFlag > 0 Then


            ' From here on, FF and NewFrm refer to the same new form, which is later passed to
            ' JK_SettingDisplayBoard.
            FF = NewFrm

            retval2 = RG.MR_GPDetail_Main(FF, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            rowno = retval2("2")
            For I = LBound(rowno, 1) To UBound(rowno, 1)
                For J = LBound(rowno, 2) To UBound(rowno, 2)
                    DispRecord(I, J) = rowno(I, J)
                Next J
            Next I


            NewFrm.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = RG.MR_GPDetail_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            rowno = retval2("2")
            For I = LBound(rowno, 1) To UBound(rowno, 1)
                For J = LBound(rowno, 2) To UBound(rowno, 2)
                    DispRecord(I, J) = rowno(I, J)
                Next J
            Next I


            MSHFlexGrid1.Focus()

        End If
        DispStack = retval2("1")

        RW = retval2("1")
        JK_Arr = Split(DispRecord(RW, 0), "|PMS|")

        RW = Val(JK_Arr(2))
        dt1 = DispRecord(RW, JK_Arr(1))
        dt2 = DispRecord(RW, JK_Arr(1) + 1)
        cdt1 = dt1
        cdt2 = dt2

        ' IIf evaluates both arguments, then picks the new form when NewWinFlag is positive and
        ' this form otherwise.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FF, Me), 0)

    End Sub

    Private Sub lblCallHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCallHelp.Click
        On Error Resume Next
        Dim PdfFl As Object
        ' The newer help PDF is tried first, and the older one is used only if the newer file is
        ' absent. Nothing opens when neither exists.
        PdfFl = Application.StartupPath & "\Shift+F7_ReportsNewMenuArrangement_V_11.4.pdf"
        If System.IO.File.Exists(PdfFl) = False Then
            PdfFl = Application.StartupPath & "\MainMenuShiftF7PDF_11.1.pdf"
        End If
        If System.IO.File.Exists(PdfFl) = True Then
            ' Process.Start on a file path opens it with whatever application the shell associates
            ' with PDFs.
            System.Diagnostics.Process.Start(PdfFl)
        End If
    End Sub
    Public Sub PopupMenuOpenNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuOpenNew.Click
        On Error Resume Next
        ' Checking the item raises NewWinFlag above zero, and unchecking resets it to 0. Handlers
        ' only test NewWinFlag > 0, so any positive count means "open in new window".
        If PopupMenuOpenNew.Checked = False Then
            NewWinFlag = NewWinFlag + 1
            PopupMenuOpenNew.Checked = True
        Else
            NewWinFlag = 0
            PopupMenuOpenNew.Checked = False
        End If
    End Sub
    Public Sub PopupMenuChangeDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuChangeDate.Click
        On Error Resume Next
        ' After the date-range dialog closes, the current-report-period option is forced on, so
        ' the chosen range is applied regardless of its earlier state.
        Get_Dialog(0, 0, 0, 0, "report.date-range", "")
        UseReportDateUniv = True
        PopupMenuCurrentReportPeriod.Checked = True
    End Sub
    Public Sub PopupMenuCurrentReportPeriod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuCurrentReportPeriod.Click
        On Error Resume Next
        ' The checked state and UseReportDateUniv are flipped together so the menu always mirrors
        ' the flag.
        If PopupMenuCurrentReportPeriod.Checked = False Then
            UseReportDateUniv = True
            PopupMenuCurrentReportPeriod.Checked = True
        Else
            UseReportDateUniv = False
            PopupMenuCurrentReportPeriod.Checked = False
        End If
    End Sub
    Private Sub Extra1New_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        On Error Resume Next
        ' Because UseReportDateUniv can be changed elsewhere, every repaint re-syncs the menu
        ' check mark to it.
        If UseReportDateUniv Then
            PopupMenuCurrentReportPeriod.Checked = True
        Else
            PopupMenuCurrentReportPeriod.Checked = False
        End If
    End Sub

    Private Sub ToolStripBtnMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripBtnMail.Click
        ' The controller decides how to send mail and may call back into OpenLegacyReportEmail
        ' through IAnalyticsReportHost.
        AnalyticsController.HandleEmailClick()
    End Sub

    Private Sub OpenLegacyReportEmail() Implements IAnalyticsReportHost.OpenLegacyReportEmail
        On Error Resume Next
        ' A grid with zero columns means no report has been loaded, so there is nothing to mail.
        If MSHFlexGrid1.Cols = 0 Then MsgBox("Please Open Report First !", MsgBoxStyle.Information, "PMS") : Exit Sub
        JK_ToolBarMailBox.Owner = Me
        ' The mail box receives the live grid and the form caption as the report title, and it is
        ' owned by this form.
        JK_ToolBarMailBox.tar = MSHFlexGrid1
        JK_ToolBarMailBox.ReportTitlejk = Me.Text
        JK_ToolBarMailBox.Show()
    End Sub

    Public Sub PartyWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartyWiseToolStripMenuItem.Click
        On Error Resume Next
        Dim rowno, I, j As Object
        Dim Msg As String = String.Empty
        ' The "|SL|" message lists three choices: Party Wise, HQtr and Area. Rows 1 to 3 of the
        ' selection grid below correspond to them in that order.
        Msg = "|SL|" & "Party Wise" & "," & "HQtr" & "," & "Area"
        Sk_LoadCusparty(Msg, 1, "", "4000", "1", 2, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

        ' A selection grid with a single row holds only the header, so the user made no choice and
        ' nothing is built.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
        Dim dt2 As Date, dt1 As Date
        dt1 = cdt1
        dt2 = cdt2
        Dim RG As PmsSmEssNet.PmsSmEssNet
        ' The grid reset and combo hiding are applied to Form11, although the builders below are
        ' given Me.
        Form11Clear()
        Form11.Combo1.Visible = False
        Form11.Combo2.Visible = False
        RG = New PmsSmEssNet.PmsSmEssNet
        ' Column 1 of each option row holds 1 for the selected option. The first matching row
        ' wins, and only the HQtr and Area builders return retval2 data that is copied into
        ' DispRecord.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            RG.SK_MasterMonthlyReportParty(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "")
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then
            retval2 = RG.SK_MasterMonthlyReportHQR_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator)
            rowno = retval2("2")
            For I = LBound(rowno, 1) To UBound(rowno, 1)
                For j = LBound(rowno, 2) To UBound(rowno, 2)
                    DispRecord(I, j) = rowno(I, j)
                Next j
            Next I
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1) = 1 Then

            retval2 = RG.SK_MasterMonthlyReportAREA_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator)
            rowno = retval2("2")
            For I = LBound(rowno, 1) To UBound(rowno, 1)
                For j = LBound(rowno, 2) To UBound(rowno, 2)
                    DispRecord(I, j) = rowno(I, j)
                Next j
            Next I
        End If

        DispStack = retval2("1")
        Dim JK_Arr() As String
        Dim RW As Integer
        RW = retval2("1")
        JK_Arr = Split(DispRecord(RW, 0), "|PMS|")
        RW = Val(JK_Arr(2))
        dt1 = DispRecord(RW, JK_Arr(1))
        dt2 = DispRecord(RW, JK_Arr(1) + 1)
        cdt1 = dt1
        cdt2 = dt2

        ' The selection form is closed only after its grid has been read, because the branches
        ' above depend on it.
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    Private Sub LoanAllotmentRegisterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoanAllotmentRegisterToolStripMenuItem.Click
        On Error Resume Next
        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2
        Dim fso As New IWshRuntimeLibrary.FileSystemObject
        If Not fso.FolderExists(WArea & "\Report_Rpt") Then MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File") : Exit Sub
        ' Loan registers need only the report folder. Unlike the head-wise reports, they do not
        ' reset temp333 before previewing.
        Call pmsLoanAllotmentRegisterPreview()
    End Sub


    Private Sub GenerateInterestRegisterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GenerateInterestRegisterToolStripMenuItem.Click
        On Error Resume Next
        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2
        Dim fso As New IWshRuntimeLibrary.FileSystemObject
        If Not fso.FolderExists(WArea & "\Report_Rpt") Then MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File") : Exit Sub
        Call pmsLoanInterestGenerateRegisterPreview()
    End Sub

    Private Sub ClubInterestPrincipalRegisterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClubInterestPrincipalRegisterToolStripMenuItem.Click
        On Error Resume Next
        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2
        Dim fso As New IWshRuntimeLibrary.FileSystemObject
        If Not fso.FolderExists(WArea & "\Report_Rpt") Then MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File") : Exit Sub
        Call pmsClubInterestPrincipalRegisterPreview()
    End Sub

    Private Sub LoanClosedRegisterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoanClosedRegisterToolStripMenuItem.Click
        On Error Resume Next
        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2
        Dim fso As New IWshRuntimeLibrary.FileSystemObject
        If Not fso.FolderExists(WArea & "\Report_Rpt") Then MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File") : Exit Sub
        Call pmsLoanCloseRegisterPreview()
    End Sub

    Private Sub LoanProfitReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoanProfitReportToolStripMenuItem.Click
        On Error Resume Next
        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2
        Dim fso As New IWshRuntimeLibrary.FileSystemObject
        If Not fso.FolderExists(WArea & "\Report_Rpt") Then MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File") : Exit Sub
        Call pmsLoanProfitReportPreview()
    End Sub
End Class
