' Menu handlers on Form11 each run one report from the ReportEssNet library and load its result
' into the shared display state held in pms. Each handler passes the connection string, the date
' range in pms.cdt1 and pms.cdt2, the display stack and the record table to a report call. That
' call returns a collection keyed "1" for the new stack position and "2" for a two-dimensional
' table. The table is copied cell by cell into pms.DispRecord and the stack position is stored in
' pms.DispStack. The row at that position supplies the date range written back into pms.cdt1 and
' pms.cdt2, and JK_SettingDisplayBoard then refreshes this form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Partial Friend Class Form11
	Inherits System.Windows.Forms.Form
    Sub mnumonthlyparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumonthlyparty.Click
        ' Errors are skipped, not raised: if the report call fails, the later steps still run with
        ' whatever pms.retval2 and pms.DispRecord already held.
        On Error Resume Next
        Dim sel As Object
        Dim i, j As Object
        ' The local dates start from the shared range and are later overwritten from the returned
        ' table.
        Dim StartDate As Date = pms.cdt1
        Dim EndDate As Date = pms.cdt2
        Dim recd As New PmsEssReportNet.ReportEssNet
        Dim Form11 As New Form11
        Dim Form11New As New Form11
        ' When NewWinFlag is positive the report is drawn into a freshly created Form11 instead of
        ' this one; the local named Form11 is pointed at that same new instance, so both locals
        ' refer to one window.
        If NewWinFlag > 0 Then
            Form11 = Form11New
            pms.retval2 = recd.SK_MonthlyPartyReportnew_Main(Form11, pms.ADOStrcnn, pms.UseReportDateUniv, StartDate, EndDate, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            sel = pms.retval2.Item("2")
            ' Bounds are taken from the returned table in both dimensions, so pms.DispRecord must
            ' be at least that large; cells outside the table keep their earlier contents.
            For i = LBound(sel, 1) To UBound(sel, 1)
                For j = LBound(sel, 2) To UBound(sel, 2)
                    pms.DispRecord(i, j) = sel(i, j)
                Next j
            Next i
            Form11New.MSHFlexGrid1.Focus()
        Else
            ' In the same-window case the form is cleared and both combo boxes are hidden before
            ' the report fills it.
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = recd.SK_MonthlyPartyReportnew_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, StartDate, EndDate, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            sel = pms.retval2.Item("2")
            For i = LBound(sel, 1) To UBound(sel, 1)
                For j = LBound(sel, 2) To UBound(sel, 2)
                    pms.DispRecord(i, j) = sel(i, j)
                Next j
            Next i
            Me.MSHFlexGrid1.Focus()
        End If
        ' Item "1" is used twice: as the new display stack depth and as the row of pms.DispRecord
        ' that holds this report's date range.
        pms.DispStack = pms.retval2.Item("1")
        Dim PosForSplit As Integer
        PosForSplit = pms.retval2.Item("1")
        Dim stsplit() As String
        ' Column 0 of that row is a "|PMS|"-separated string whose second field is the column
        ' number of the start date, with the end date in the next column. For "x|PMS|5" the start
        ' date is read from column 5 and, since "5" + 1 is numeric addition under Option Strict
        ' Off, the end date from column 6.
        stsplit = Split(pms.DispRecord(PosForSplit, 0), "|PMS|")
        StartDate = pms.DispRecord(PosForSplit, stsplit(1))
        EndDate = pms.DispRecord(PosForSplit, stsplit(1) + 1)
        ' Writing the dates back makes the next report start from the range this one ended with.
        pms.cdt1 = StartDate
        pms.cdt2 = EndDate
        ' Me is passed here in both branches, including when the report went to a new window.
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    Sub mnuorderandchalan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuorderandchalan.Click
        On Error Resume Next
        Dim i, j As Object
        Dim StartDate As Date = pms.cdt1
        Dim EndDate As Date = pms.cdt2
        Dim recd As New PmsEssReportNet.ReportEssNet
        Dim Form11 As New Form11
        Dim Form11New As New Form11
        Dim sel As Object
        If NewWinFlag > 0 Then
            Form11 = Form11New
            ' This handler passes pms.cdt1 and pms.cdt2 directly; at this point they hold the same
            ' values as the local dates.
            pms.retval2 = recd.MR_PurchaseOrderChalan(Form11, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            sel = pms.retval2.Item("2")
            For i = LBound(sel, 1) To UBound(sel, 1)
                For j = LBound(sel, 2) To UBound(sel, 2)
                    pms.DispRecord(i, j) = sel(i, j)
                Next j
            Next i
            Form11New.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = recd.MR_PurchaseOrderChalan(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            sel = pms.retval2.Item("2")
            For i = LBound(sel, 1) To UBound(sel, 1)
                For j = LBound(sel, 2) To UBound(sel, 2)
                    pms.DispRecord(i, j) = sel(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        Dim PosForSplit As Integer
        PosForSplit = pms.retval2.Item("1")
        Dim stsplit() As String
        stsplit = Split(pms.DispRecord(PosForSplit, 0), "|PMS|")
        StartDate = pms.DispRecord(PosForSplit, stsplit(1))
        EndDate = pms.DispRecord(PosForSplit, stsplit(1) + 1)
        pms.cdt1 = StartDate
        pms.cdt2 = EndDate
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    Sub mnuoutstandingpaymentdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuoutstandingpaymentdate.Click
        On Error Resume Next
        Dim sel As Object
        Dim i, j As Object
        Dim StartDate As Date = pms.cdt1
        Dim EndDate As Date = pms.cdt2
        Dim recd As New PmsEssReportNet.ReportEssNet
        Dim Form11 As New Form11
        Dim Form11New As New Form11
        If NewWinFlag > 0 Then
            Form11 = Form11New
            pms.retval2 = recd.RG_SaleOutStandingPayDate(Form11, pms.ADOStrcnn, pms.UseReportDateUniv, StartDate, EndDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, 0, "", "", "", 0)
            sel = pms.retval2.Item("2")
            For i = LBound(sel, 1) To UBound(sel, 1)
                For j = LBound(sel, 2) To UBound(sel, 2)
                    pms.DispRecord(i, j) = sel(i, j)
                Next j
            Next i
            Form11New.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = recd.RG_SaleOutStandingPayDate(Me, pms.ADOStrcnn, pms.UseReportDateUniv, StartDate, EndDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, 0, "", "", "", 0)
            sel = pms.retval2.Item("2")
            For i = LBound(sel, 1) To UBound(sel, 1)
                For j = LBound(sel, 2) To UBound(sel, 2)
                    pms.DispRecord(i, j) = sel(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        ' Same date-range recovery as in mnumonthlyparty_Click, using the stack position as the
        ' row and the "|PMS|" field as the start-date column.
        pms.DispStack = pms.retval2.Item("1")
        Dim PosForSplit As Integer
        PosForSplit = pms.retval2.Item("1")
        Dim stsplit() As String
        stsplit = Split(pms.DispRecord(PosForSplit, 0), "|PMS|")
        StartDate = pms.DispRecord(PosForSplit, stsplit(1))
        EndDate = pms.DispRecord(PosForSplit, stsplit(1) + 1)
        pms.cdt1 = StartDate
        pms.cdt2 = EndDate
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    Sub mnupartylistcollection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupartylistcollection.Click
        On Error Resume Next
        Dim sel As Object
        Dim i, j As Object
        Dim StartDate As Date = pms.cdt1
        Dim EndDate As Date = pms.cdt2
        Dim recd As New PmsEssReportNet.ReportEssNet
        Dim Form11 As New Form11
        Dim Form11New As New Form11
        If NewWinFlag > 0 Then
            Form11 = Form11New
            pms.retval2 = recd.MR_PartyListAmt(Form11, pms.ADOStrcnn, pms.UseReportDateUniv, StartDate, EndDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            sel = pms.retval2.Item("2")
            For i = LBound(sel, 1) To UBound(sel, 1)
                For j = LBound(sel, 2) To UBound(sel, 2)
                    pms.DispRecord(i, j) = sel(i, j)
                Next j
            Next i
            Form11New.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = recd.MR_PartyListAmt(Me, pms.ADOStrcnn, pms.UseReportDateUniv, StartDate, EndDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            sel = pms.retval2.Item("2")
            For i = LBound(sel, 1) To UBound(sel, 1)
                For j = LBound(sel, 2) To UBound(sel, 2)
                    pms.DispRecord(i, j) = sel(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        ' Same date-range recovery as the other handlers: the stack position selects the row and
        ' the "|PMS|" field selects the start-date column.
        pms.DispStack = pms.retval2.Item("1")
        Dim PosForSplit As Integer
        PosForSplit = pms.retval2.Item("1")
        Dim stsplit() As String
        stsplit = Split(pms.DispRecord(PosForSplit, 0), "|PMS|")
        StartDate = pms.DispRecord(PosForSplit, stsplit(1))
        EndDate = pms.DispRecord(PosForSplit, stsplit(1) + 1)
        pms.cdt1 = StartDate
        pms.cdt2 = EndDate
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    Sub mnupurchaseorder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupurchaseorder.Click
        On Error Resume Next
        Dim sel As Object
        Dim i, j As Object
        Dim StartDate, EndDate As Date
        Dim SS$ = String.Empty
        On Error Resume Next
        ' SS carries the caption passed to Sk_LoadCusparty; the code reads SK_FrmCusparty's grid
        ' and check box right after the call.
        SS = "|SL|Bill Copy Company/Group Wise"
        Call Sk_LoadCusparty(SS, 1, "", "4500", "1", 2, pms.G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        ' A grid with a single row (row 0 only) has no selection row, so the handler stops without
        ' touching the display.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        ElseIf SK_FrmCusparty.cbCheckReject.Checked Then
            StartDate = pms.cdt1
            EndDate = pms.cdt2
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            Dim recd As New PmsEssReportNet.ReportEssNet
            ' Only a value of 1 in row 1, column 1 runs the purchase order report; Val turns text
            ' such as "1" into 1 and non-numeric text into 0. With any other value pms.retval2
            ' still holds the previous report's collection, and the stack and dates below are read
            ' from that.
            If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
                pms.retval2 = recd.MR_PurchaseOrder(Me, pms.ADOStrcnn, pms.UseReportDateUniv, StartDate, EndDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
                sel = pms.retval2.Item("2")
                For i = LBound(sel, 1) To UBound(sel, 1)
                    For j = LBound(sel, 2) To UBound(sel, 2)
                        pms.DispRecord(i, j) = sel(i, j)
                    Next j
                Next i
            End If
            pms.DispStack = pms.retval2.Item("1")
            Dim PosForSplit As Integer
            PosForSplit = pms.retval2.Item("1")
            Dim stsplit() As String
            stsplit = Split(pms.DispRecord(PosForSplit, 0), "|PMS|")
            StartDate = pms.DispRecord(PosForSplit, stsplit(1))
            EndDate = pms.DispRecord(PosForSplit, stsplit(1) + 1)
            pms.cdt1 = StartDate
            pms.cdt2 = EndDate
            JK_SettingDisplayBoard(Me, 0)
            ' The dialog is closed only after the display has been refreshed.
            SK_FrmCusparty.Close()
        End If
    End Sub
End Class
