' Menu handlers that run tax and statement reports through external report objects and load the
' results into the shared pms display state. Each handler passes the current period
' (pms.cdt1/pms.cdt2), the connection, the stack and the record store to a report method. It
' copies the returned grid from retval2("2") into pms.DispRecord and takes the new stack position
' from retval2("1"). It then reads the period back out of the record at that position into
' pms.cdt1/pms.cdt2. JK_SettingDisplayBoard runs last, after the shared state is updated, on
' either this form or a new window depending on NewWinFlag.
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    Public Sub GSTInputOutputReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GSTInputOutputReportToolStripMenuItem.Click
        ' Errors do not stop the handler and a failing step is simply skipped. If the date lookup
        ' fails, T1 and T2 keep the values read from pms.cdt1/pms.cdt2, and those are written back
        ' unchanged.
        On Error Resume Next
        Dim MRV As Object
        Dim tmprow, tmpcol
        Dim T1 As Date, T2 As Date
        Dim ObjPmsEssac As Object
        T1 = pms.cdt1
        T2 = pms.cdt2
        ObjPmsEssac = New PmsEssacNet.PmsEssac4
        Dim Form11Temp As New Extra1
        Dim Form11Temp1 As New Extra1

        ' A positive NewWinFlag sends the report to a newly created Extra1 window and leaves this
        ' form untouched. Otherwise this form is cleared, its combo boxes are hidden and the
        ' report is drawn into it.
        If NewWinFlag > 0 Then
            ' Both variables now refer to the same new instance, so the Focus call and the later
            ' JK_SettingDisplayBoard call act on one window.
            Form11Temp = Form11Temp1
            pms.retval2 = ObjPmsEssac.RG_GstInputOutput(Form11Temp, pms.ADOStrcnn, pms.UseReportDateUniv, T1, T2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            MRV = pms.retval2("2")
            ' Copies the returned two-dimensional array into pms.DispRecord cell by cell at the
            ' same indices, using the array's own bounds. Cells beyond DispRecord's bounds raise
            ' errors that are skipped.
            For tmprow = LBound(MRV, 1) To UBound(MRV, 1)
                For tmpcol = LBound(MRV, 2) To UBound(MRV, 2)
                    pms.DispRecord(tmprow, tmpcol) = MRV(tmprow, tmpcol)
                Next tmpcol
            Next tmprow
            Form11Temp1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()    ' Clear extra1 fields.
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = ObjPmsEssac.RG_GstInputOutput(Me, pms.ADOStrcnn, pms.UseReportDateUniv, T1, T2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            MRV = pms.retval2("2")
            For tmprow = LBound(MRV, 1) To UBound(MRV, 1)
                For tmpcol = LBound(MRV, 2) To UBound(MRV, 2)
                    pms.DispRecord(tmprow, tmpcol) = MRV(tmprow, tmpcol)
                Next tmpcol
            Next tmprow
            MSHFlexGrid1.Focus()
        End If

        ' Element "1" of the result serves both as the new stack position and as the row of
        ' pms.DispRecord that holds this report's header.
        pms.DispStack = pms.retval2("1")
        Dim tmpidx As Integer
        tmpidx = pms.retval2("1")
        Dim tmpDateStr() As String
        ' Column 0 of that row holds fields joined by "|PMS|": element 1 is the column of the
        ' start date and element 2 is the row to read the dates from. For "a|PMS|3|PMS|5", T1
        ' comes from row 5 column 3 and T2 from row 5 column 4.
        tmpDateStr = Split(pms.DispRecord(tmpidx, 0), "|PMS|")
        tmpidx = Val(tmpDateStr(2))
        T1 = pms.DispRecord(tmpidx, tmpDateStr(1))
        T2 = pms.DispRecord(tmpidx, tmpDateStr(1) + 1)
        pms.cdt1 = T1
        pms.cdt2 = T2

        ' IIf evaluates both arguments and picks the new window only when NewWinFlag is positive.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Form11Temp, Me), 0)

    End Sub

    Public Sub HSNWiseTaxListWithTaxPlanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HSNWiseTaxListWithTaxPlanToolStripMenuItem.Click
        On Error Resume Next
        Dim MRV As Object
        Dim tmprow, tmpcol
        Dim T1 As Date, T2 As Date
        Dim ObjRet
        Dim NewWinPntr
        Dim tmpstr1 As String = String.Empty
        Dim tmpstr2 As String = String.Empty
        T1 = pms.cdt1
        T2 = pms.cdt2
        Dim ObjReportEss As Object = New PmsEssReportNet.ReportEssNet
        Dim tmpDateStr() As String
        Dim tmpidx As Integer
        ' This report always draws into this form; there is no new-window branch or clearing step
        ' here.
        ObjRet = ObjReportEss.MR_HSNProdList_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, T1, T2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
        pms.retval2 = ObjRet
        MRV = pms.retval2("2")
        For tmprow = LBound(MRV, 1) To UBound(MRV, 1)
            For tmpcol = LBound(MRV, 2) To UBound(MRV, 2)
                pms.DispRecord(tmprow, tmpcol) = MRV(tmprow, tmpcol)
            Next tmpcol
        Next tmprow
        pms.DispStack = pms.retval2("1")
        tmpidx = pms.retval2("1")
        tmpDateStr = Split(pms.DispRecord(tmpidx, 0), "|PMS|")
        tmpidx = Val(tmpDateStr(2))
        T1 = pms.DispRecord(tmpidx, tmpDateStr(1))
        T2 = pms.DispRecord(tmpidx, tmpDateStr(1) + 1)
        pms.cdt1 = T1
        pms.cdt2 = T2


        ' Closes SK_FrmCusparty only after the period has been stored.
        SK_FrmCusparty.Close()
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewWinPntr, Me), 0)


    End Sub

    Public Sub ReverseChargeReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReverseChargeReportToolStripMenuItem.Click
        On Error Resume Next
        Dim MRV As Object
        Dim tmprow, tmpcol
        Dim T1 As Date, T2 As Date
        Dim ObjRet
        Dim NewWinPntr
        Dim tmpstr1 As String = String.Empty
        Dim tmpstr2 As String = String.Empty
        T1 = pms.cdt1
        T2 = pms.cdt2
        Dim ObjReportEss As Object = New PmsEssReportNet.ReportEssNet
        Dim tmpDateStr() As String
        Dim tmpidx As Integer
        ' Follows the same sequence as the HSN report: fill pms.DispRecord from element "2", set
        ' the stack from element "1", then read the period from the header row.
        ObjRet = ObjReportEss.MR_ReverseChargeReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, T1, T2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
        pms.retval2 = ObjRet
        MRV = pms.retval2("2")
        For tmprow = LBound(MRV, 1) To UBound(MRV, 1)
            For tmpcol = LBound(MRV, 2) To UBound(MRV, 2)
                pms.DispRecord(tmprow, tmpcol) = MRV(tmprow, tmpcol)
            Next tmpcol
        Next tmprow
        pms.DispStack = pms.retval2("1")
        tmpidx = pms.retval2("1")
        tmpDateStr = Split(pms.DispRecord(tmpidx, 0), "|PMS|")
        tmpidx = Val(tmpDateStr(2))
        T1 = pms.DispRecord(tmpidx, tmpDateStr(1))
        T2 = pms.DispRecord(tmpidx, tmpDateStr(1) + 1)
        pms.cdt1 = T1
        pms.cdt2 = T2


        SK_FrmCusparty.Close()
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewWinPntr, Me), 0)
    End Sub

    Public Sub FinalStatementToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinalStatementToolStripMenuItem.Click
        On Error Resume Next
        Dim MRV As Object
        Dim tmprow, tmpcol
        Dim T1 As Date, T2 As Date

        T1 = pms.cdt1
        T2 = pms.cdt2
        Dim ObjReportEss As New PmsEssReportNet.ReportEssNet
        ' Here the new-window target is another Form11New rather than Extra1.
        Dim Form11Temp As New Form11New
        Dim Form11Temp1 As New Form11New

        If NewWinFlag > 0 Then
            Form11Temp = Form11Temp1
            ' The period is passed straight from pms.cdt1/pms.cdt2. The parentheses make DispStack
            ' an expression, so the report method cannot write a new value back into pms.DispStack
            ' through that argument. The four empty strings and the 0 are fixed for this menu.
            pms.retval2 = ObjReportEss.MRV_CompGroupBillProd_Main(Form11Temp, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, (pms.DispStack), pms.DispRecord, pms.LoginOperator, "", "", "", "", 0)
            MRV = pms.retval2("2")
            For tmprow = LBound(MRV, 1) To UBound(MRV, 1)
                For tmpcol = LBound(MRV, 2) To UBound(MRV, 2)
                    pms.DispRecord(tmprow, tmpcol) = MRV(tmprow, tmpcol)
                Next tmpcol
            Next tmprow
            Form11Temp1.MSHFlexGrid1.Focus()
        Else
            Form11Clear()    ' Clear form11 fields.
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = ObjReportEss.MRV_CompGroupBillProd_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, (pms.DispStack), pms.DispRecord, pms.LoginOperator, "", "", "", "", 0)
            MRV = pms.retval2("2")
            For tmprow = LBound(MRV, 1) To UBound(MRV, 1)
                For tmpcol = LBound(MRV, 2) To UBound(MRV, 2)
                    pms.DispRecord(tmprow, tmpcol) = MRV(tmprow, tmpcol)
                Next tmpcol
            Next tmprow
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")

        Dim tmpidx As Integer
        Dim tmpDateStr() As String

        ' Unlike the other handlers, the dates are read from the row at the stack position itself,
        ' and element 2 of the split header is not used.
        tmpidx = pms.retval2("1")
        tmpDateStr = Split(pms.DispRecord(tmpidx, 0), "|PMS|")
        T1 = pms.DispRecord(tmpidx, tmpDateStr(1))
        T2 = pms.DispRecord(tmpidx, tmpDateStr(1) + 1)
        pms.cdt1 = T1
        pms.cdt2 = T2

        ' Runs after pms.DispStack, pms.cdt1 and pms.cdt2 are updated, so the display board sees
        ' the new period.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Form11Temp, Me), 0)

    End Sub

End Class
