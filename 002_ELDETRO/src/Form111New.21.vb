' Menu handlers that each run one report from a PmsMGTReportNet4 object against the connection and
' period held in pms, and show it either on this form or on a new Form111New when NewWinFlag is
' positive. Most handlers copy the two-dimensional array returned under key "2" of pms.retval2
' into pms.DispRecord and store the key "1" value in dispstack. They then read the new period
' bounds from that row of DispRecord into pms.cdt1 and pms.cdt2. The quarterly handler skips the
' copy and row lookup and writes tday1 and tday2 back directly. Every handler ends by passing the
' form that holds the report to JK_SettingDisplayBoard with 0.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports ADODB

Partial Friend Class Form111New
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs SK_InvHQRPartyReport_mAIN and sets the period from its result; the later handlers
    ''' repeat this flow with other report methods.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisoverallhqtrproduct_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuterritorycriticalanalysisoverallhqtrproduct.Click
        ' Any failing statement is skipped and execution goes on with the next one, so a missing
        ' result key or a short DispRecord leaves earlier values in place rather than stopping the
        ' handler.
        On Error Resume Next

        Dim xlrec
        Dim loopindex1, loopindex2

        Dim tday1, tday2 As Date

        ' The report starts from the period last stored in pms; the pair is overwritten from the
        ' result row further down.
        tday1 = pms.cdt1
        tday2 = pms.cdt2

        Dim ClsObj As New PmsMGTReportNet4.PmsMGTReportNet4()
        ' In the new-window branch NewWin1 is pointed at frm, so both names refer to the window
        ' that the report fills and that JK_SettingDisplayBoard receives.
        Dim NewWin1 As Form111New = New Form111New()
        Dim frm As Form111New = New Form111New()

        ' A positive NewWinFlag sends the output to the newly created form and leaves this form's
        ' grid and combos untouched; otherwise this form is cleared and reused.
        If NewWinFlag > 0 Then
            NewWin1 = frm
            ' The return value is kept in pms.retval2 so that keys "1" and "2" can be read below.
            pms.retval2 = ClsObj.SK_InvHQRPartyReport_mAIN(NewWin1, pms.ADOStrcnn, pms.UseReportDateUniv, tday1, tday2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            xlrec = pms.retval2.Item("2")
            ' Copies cell by cell using the returned array's own bounds, so DispRecord must be at
            ' least as large in each dimension; for bounds 0 to 3 by 0 to 7, 32 cells are written
            ' and cells outside that range keep their old contents.
            For loopindex1 = LBound(xlrec, 1) To UBound(xlrec, 1)
                For loopindex2 = LBound(xlrec, 2) To UBound(xlrec, 2)
                    pms.DispRecord(loopindex1, loopindex2) = xlrec(loopindex1, loopindex2)
                Next
            Next
            frm.MSHFlexGrid1.Focus()
        Else
            ' Clearing first keeps leftovers of the previous report off the reused form, and the
            ' two combos are hidden for this report.
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = ClsObj.SK_InvHQRPartyReport_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, tday1, tday2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            xlrec = pms.retval2.Item("2")
            For loopindex1 = LBound(xlrec, 1) To UBound(xlrec, 1)
                For loopindex2 = LBound(xlrec, 2) To UBound(xlrec, 2)
                    pms.DispRecord(loopindex1, loopindex2) = xlrec(loopindex1, loopindex2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' The key "1" value goes into dispstack, which each later report call receives as an
        ' argument, and is also used below as the DispRecord row that holds the period.
        dispstack = pms.retval2.Item("1")

        'Extracting cumulative fiscal period from grid
        Dim temp As Integer

        temp = pms.retval2.Item("1")
        Dim sqrr1() As String
        ' Column 0 of that row holds a "|PMS|" separated string whose second part is a column
        ' number; for "A|PMS|5" the start date is read from column 5 and the end date from column
        ' 6.
        sqrr1 = Split(pms.DispRecord(temp, 0), "|PMS|")
        ' If the cell has no "|PMS|" part, sqrr1(1) fails, this assignment is skipped, and tday1
        ' keeps the value read from pms.cdt1, so the stored period stays unchanged.
        tday1 = pms.DispRecord(temp, CInt(sqrr1(1)))
        tday2 = pms.DispRecord(temp, CDbl(sqrr1(1)) + 1)

        ' Writing the pair back makes this result's period the starting period for the next run of
        ' any of these handlers.
        pms.cdt1 = tday1
        pms.cdt2 = tday2
        ' IIf evaluates both arguments but returns the new window only when NewWinFlag is
        ' positive, so the display settings go to the form that holds the report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewWin1, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the quarterly sale report; unlike the other handlers it keeps no return value, copies
    ''' nothing into DispRecord and leaves dispstack as it was.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisoverallnet_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuterritorycriticalanalysisoverallnet.Click
        On Error Resume Next

        Dim tday1, tday2 As Date

        tday1 = pms.cdt1
        tday2 = pms.cdt2

        Dim ClsObj As New PmsMGTReportNet4.PmsMGTReportNet4()
        Dim NewWin1 As Form111New = New Form111New()
        Dim frm As Form111New = New Form111New()

        If NewWinFlag > 0 Then
            NewWin1 = frm
            ' The call's result is not stored, so no row lookup follows in this handler.
            ClsObj.SK_QuarterlySaleReport(NewWin1, pms.ADOStrcnn, pms.UseReportDateUniv, tday1, tday2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            frm.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ClsObj.SK_QuarterlySaleReport(Me, pms.ADOStrcnn, pms.UseReportDateUniv, tday1, tday2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            MSHFlexGrid1.Focus()
        End If

        ' pms.cdt1 and pms.cdt2 receive whatever tday1 and tday2 hold after the call, not dates
        ' read from the grid.
        pms.cdt1 = tday1
        pms.cdt2 = tday2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewWin1, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow as the HQ party handler, but through SK_CommonReport_mAIN; the returned keys "1"
    ''' and "2" are used the same way.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisoverallnetoppcscs_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuterritorycriticalanalysisoverallnetoppcscs.Click
        On Error Resume Next

        Dim xlrec
        Dim loopindex1, loopindex2

        Dim tday1, tday2 As Date

        tday1 = pms.cdt1
        tday2 = pms.cdt2

        Dim ClsObj As New PmsMGTReportNet4.PmsMGTReportNet4()
        Dim NewWin1 As Form111New = New Form111New()
        Dim frm As Form111New = New Form111New()

        If NewWinFlag > 0 Then
            NewWin1 = frm
            pms.retval2 = ClsObj.SK_CommonReport_mAIN(NewWin1, pms.ADOStrcnn, pms.UseReportDateUniv, tday1, tday2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            xlrec = pms.retval2.Item("2")
            For loopindex1 = LBound(xlrec, 1) To UBound(xlrec, 1)
                For loopindex2 = LBound(xlrec, 2) To UBound(xlrec, 2)
                    pms.DispRecord(loopindex1, loopindex2) = xlrec(loopindex1, loopindex2)
                Next
            Next
            frm.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = ClsObj.SK_CommonReport_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, tday1, tday2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            xlrec = pms.retval2.Item("2")
            For loopindex1 = LBound(xlrec, 1) To UBound(xlrec, 1)
                For loopindex2 = LBound(xlrec, 2) To UBound(xlrec, 2)
                    pms.DispRecord(loopindex1, loopindex2) = xlrec(loopindex1, loopindex2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        dispstack = pms.retval2.Item("1")

        'Extracting cumulative fiscal period from grid
        Dim temp As Integer

        temp = pms.retval2.Item("1")
        Dim sqrr1() As String
        ' The date columns are found through the row's column-0 entry rather than a fixed index,
        ' and the end date is always the column right after the start date.
        sqrr1 = Split(pms.DispRecord(temp, 0), "|PMS|")
        tday1 = pms.DispRecord(temp, CInt(sqrr1(1)))
        tday2 = pms.DispRecord(temp, CDbl(sqrr1(1)) + 1)

        pms.cdt1 = tday1
        pms.cdt2 = tday2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewWin1, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs SalesAnalysisParty_mAIN; choosing the target form, copying the result and extracting
    ''' the period work as in the handlers above.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisoverallparty_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuterritorycriticalanalysisoverallparty.Click
        On Error Resume Next

        Dim xlrec
        Dim loopindex1, loopindex2

        Dim tday1, tday2 As Date

        tday1 = pms.cdt1
        tday2 = pms.cdt2

        Dim ClsObj As New PmsMGTReportNet4.PmsMGTReportNet4()
        Dim NewWin1 As Form111New = New Form111New()
        Dim frm As Form111New = New Form111New()

        If NewWinFlag > 0 Then
            NewWin1 = frm
            pms.retval2 = ClsObj.SalesAnalysisParty_mAIN(NewWin1, pms.ADOStrcnn, pms.UseReportDateUniv, tday1, tday2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            xlrec = pms.retval2.Item("2")
            For loopindex1 = LBound(xlrec, 1) To UBound(xlrec, 1)
                For loopindex2 = LBound(xlrec, 2) To UBound(xlrec, 2)
                    pms.DispRecord(loopindex1, loopindex2) = xlrec(loopindex1, loopindex2)
                Next
            Next
            frm.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' Me is passed so the report fills this form's grid, which Form111Clear has just
            ' emptied.
            pms.retval2 = ClsObj.SalesAnalysisParty_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, tday1, tday2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            xlrec = pms.retval2.Item("2")
            For loopindex1 = LBound(xlrec, 1) To UBound(xlrec, 1)
                For loopindex2 = LBound(xlrec, 2) To UBound(xlrec, 2)
                    pms.DispRecord(loopindex1, loopindex2) = xlrec(loopindex1, loopindex2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        dispstack = pms.retval2.Item("1")

        'Extracting cumulative fiscal period from grid
        Dim temp As Integer

        temp = pms.retval2.Item("1")
        Dim sqrr1() As String
        sqrr1 = Split(pms.DispRecord(temp, 0), "|PMS|")
        tday1 = pms.DispRecord(temp, CInt(sqrr1(1)))
        ' CInt and CDbl read the same text; with Option Strict Off the Double sum becomes a
        ' whole-number index again, so for "7" the columns read are 7 and 8.
        tday2 = pms.DispRecord(temp, CDbl(sqrr1(1)) + 1)

        pms.cdt1 = tday1
        pms.cdt2 = tday2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewWin1, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs SK_InvPartyReport_mAIN; apart from the report method it matches the HQ party handler
    ''' step for step.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisoverallpartyprsec_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuterritorycriticalanalysisoverallpartyprsec.Click
        On Error Resume Next

        Dim xlrec
        Dim loopindex1, loopindex2

        Dim tday1, tday2 As Date

        tday1 = pms.cdt1
        tday2 = pms.cdt2

        Dim ClsObj As New PmsMGTReportNet4.PmsMGTReportNet4()
        Dim NewWin1 As Form111New = New Form111New()
        Dim frm As Form111New = New Form111New()

        If NewWinFlag > 0 Then
            NewWin1 = frm
            pms.retval2 = ClsObj.SK_InvPartyReport_mAIN(NewWin1, pms.ADOStrcnn, pms.UseReportDateUniv, tday1, tday2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            xlrec = pms.retval2.Item("2")
            For loopindex1 = LBound(xlrec, 1) To UBound(xlrec, 1)
                For loopindex2 = LBound(xlrec, 2) To UBound(xlrec, 2)
                    pms.DispRecord(loopindex1, loopindex2) = xlrec(loopindex1, loopindex2)
                Next
            Next
            frm.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = ClsObj.SK_InvPartyReport_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, tday1, tday2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            xlrec = pms.retval2.Item("2")
            For loopindex1 = LBound(xlrec, 1) To UBound(xlrec, 1)
                For loopindex2 = LBound(xlrec, 2) To UBound(xlrec, 2)
                    pms.DispRecord(loopindex1, loopindex2) = xlrec(loopindex1, loopindex2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        dispstack = pms.retval2.Item("1")

        'Extracting cumulative fiscal period from grid
        Dim temp As Integer

        temp = pms.retval2.Item("1")
        Dim sqrr1() As String
        sqrr1 = Split(pms.DispRecord(temp, 0), "|PMS|")
        tday1 = pms.DispRecord(temp, CInt(sqrr1(1)))
        tday2 = pms.DispRecord(temp, CDbl(sqrr1(1)) + 1)

        pms.cdt1 = tday1
        pms.cdt2 = tday2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewWin1, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs PastBudgetingArea_mAIN, again reading the period from the returned row, so this result
    ''' also sets pms.cdt1 and pms.cdt2 for later reports.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysispastarea_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuterritorycriticalanalysispastarea.Click
        On Error Resume Next

        Dim xlrec
        Dim loopindex1, loopindex2

        Dim tday1, tday2 As Date

        tday1 = pms.cdt1
        tday2 = pms.cdt2

        Dim ClsObj As New PmsMGTReportNet4.PmsMGTReportNet4()
        Dim NewWin1 As Form111New = New Form111New()
        Dim frm As Form111New = New Form111New()

        If NewWinFlag > 0 Then
            NewWin1 = frm
            pms.retval2 = ClsObj.PastBudgetingArea_mAIN(NewWin1, pms.ADOStrcnn, pms.UseReportDateUniv, tday1, tday2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            xlrec = pms.retval2.Item("2")
            For loopindex1 = LBound(xlrec, 1) To UBound(xlrec, 1)
                For loopindex2 = LBound(xlrec, 2) To UBound(xlrec, 2)
                    pms.DispRecord(loopindex1, loopindex2) = xlrec(loopindex1, loopindex2)
                Next
            Next
            frm.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = ClsObj.PastBudgetingArea_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, tday1, tday2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            xlrec = pms.retval2.Item("2")
            For loopindex1 = LBound(xlrec, 1) To UBound(xlrec, 1)
                For loopindex2 = LBound(xlrec, 2) To UBound(xlrec, 2)
                    pms.DispRecord(loopindex1, loopindex2) = xlrec(loopindex1, loopindex2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        dispstack = pms.retval2.Item("1")

        'Extracting cumulative fiscal period from grid
        Dim temp As Integer

        temp = pms.retval2.Item("1")
        Dim sqrr1() As String
        sqrr1 = Split(pms.DispRecord(temp, 0), "|PMS|")
        tday1 = pms.DispRecord(temp, CInt(sqrr1(1)))
        tday2 = pms.DispRecord(temp, CDbl(sqrr1(1)) + 1)

        ' As in the other handlers, if the row lookup failed these lines store the period read at
        ' the start of the handler.
        pms.cdt1 = tday1
        pms.cdt2 = tday2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewWin1, Me), 0)
    End Sub
End Class
