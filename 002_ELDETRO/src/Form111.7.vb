' Menu handlers for Form111 that each run one management report through a PmsMGTReportNet4 object
' and then update the form's shared report state. Every handler starts from the shared dates cdt1
' and cdt2. It sends the report either to a fresh Form111, when NewWinFlag is above zero, or to
' this form after clearing it and hiding both combo boxes. Five handlers read a keyed result: item
' "2" is a grid copied cell by cell into DispRecord, and item "1" is the new dispstack position,
' whose column-0 cell names the columns holding the report's dates. All handlers finish by storing
' dates in cdt1 and cdt2 and calling JK_SettingDisplayBoard on this form.
Option Strict Off
Option Explicit On
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Partial Class Form111
    Inherits System.Windows.Forms.Form

    Sub mnumgtcriticalbyentityasm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalbyentityasm.Click
        ' With On Error Resume Next, any failing statement is skipped and the handler carries on.
        ' A report that fails part way still reaches the date write-back and
        ' JK_SettingDisplayBoard, using whatever values are left at that point.
        On Error Resume Next
        Dim OrdDate As Date
        Dim FisDate As Date
        ' The report period starts from the shared dates. The report call receives these locals,
        ' and they are overwritten later from DispRecord.
        OrdDate = cdt1
        FisDate = cdt2
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim retrecord As New Form111
        ' NewFrm111 is used only in the NewWinFlag branch. Both it and retrecord are new Form111
        ' instances separate from this form, and retrecord is pointed at NewFrm111 before the
        ' call.
        Dim NewFrm111 As New Form111
        Dim iRow As Object
        Dim iCol As Object

        ' A positive NewWinFlag sends the report to another Form111 and leaves this form's grid
        ' and combo boxes as they were. Zero or below makes this form the target.
        If NewWinFlag > 0 Then
            retrecord = NewFrm111
            ' The target form is the first argument, and dispstack and DispRecord are passed in
            ' too. The returned keyed object is kept in retval2 because the steps after the If
            ' read it in both branches.
            retval2 = obj.AsmSaleReportNew_Main(retrecord, ADOStrcnn, UseReportDateUniv, OrdDate, FisDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim rowretval As Object
            rowretval = retval2.Item("2")
            ' The returned 2-D block is copied into DispRecord at the same indices, spanning the
            ' block's own bounds in both dimensions. DispRecord must already cover that range, and
            ' cells outside it keep their old contents.
            For iRow = LBound(rowretval, 1) To UBound(rowretval, 1)
                For iCol = LBound(rowretval, 2) To UBound(rowretval, 2)
                    DispRecord(iRow, iCol) = rowretval(iRow, iCol)
                Next
            Next
            NewFrm111.MSHFlexGrid1.Focus()
        Else
            ' This form becomes the report target, so it is cleared and both combo boxes are
            ' hidden before the call fills it.
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.AsmSaleReportNew_Main(Me, ADOStrcnn, UseReportDateUniv, OrdDate, FisDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim rowretval As Object
            rowretval = retval2.Item("2")

            ' The copy is the same as in the new-window branch, so DispRecord holds the report's
            ' block whichever form displayed it.
            For iRow = LBound(rowretval, 1) To UBound(rowretval, 1)
                For iCol = LBound(rowretval, 2) To UBound(rowretval, 2)
                    DispRecord(iRow, iCol) = rowretval(iRow, iCol)
                Next
            Next

            MSHFlexGrid1.Focus()
        End If
        ' Item "1" goes both to dispstack, which is passed into the next report call, and to
        ' m_index, the DispRecord row read below.
        dispstack = retval2.Item("1")
        Dim m_index As Integer
        m_index = retval2.Item("1")
        ' Row m_index, column 0 holds fields joined by "|PMS|". Field 1 is the column number of
        ' the start date, and the end date sits one column to the right. For example,
        ' "A|PMS|7|PMS|B" gives the start from column 7 and the end from column 8, since with
        ' Option Strict Off the string "7" plus 1 is added as a number.
        Dim DateCol As String() = Split(DispRecord(m_index, 0), "|PMS|")
        OrdDate = DispRecord(m_index, DateCol(1))
        FisDate = DispRecord(m_index, DateCol(1) + 1)
        ' Writing the dates back makes the next report handler start from the period this report
        ' used.
        cdt1 = OrdDate
        cdt2 = FisDate
        ' Called with this form even when the report went to a new window.
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    Sub mnumgtcriticalbyentitydsm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalbyentitydsm.Click
        On Error Resume Next
        Dim OrdDate As Date
        Dim FisDate As Date
        OrdDate = cdt1
        FisDate = cdt2
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim retrecord As New Form111
        Dim NewFrm111 As New Form111
        Dim iRow As Object
        Dim iCol As Object

        If NewWinFlag > 0 Then
            retrecord = NewFrm111
            ' Same flow as the ASM handler above. Only the report method differs, and the result
            ' keys "1" and "2" are read the same way.
            retval2 = obj.DsmSaleReportNew_Main(retrecord, ADOStrcnn, UseReportDateUniv, OrdDate, FisDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim rowretval As Object
            rowretval = retval2.Item("2")
            For iRow = LBound(rowretval, 1) To UBound(rowretval, 1)
                For iCol = LBound(rowretval, 2) To UBound(rowretval, 2)
                    DispRecord(iRow, iCol) = rowretval(iRow, iCol)
                Next
            Next
            NewFrm111.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.DsmSaleReportNew_Main(Me, ADOStrcnn, UseReportDateUniv, OrdDate, FisDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim rowretval As Object
            rowretval = retval2.Item("2")

            ' Copies the returned block over DispRecord cell by cell, exactly as in the ASM
            ' handler.
            For iRow = LBound(rowretval, 1) To UBound(rowretval, 1)
                For iCol = LBound(rowretval, 2) To UBound(rowretval, 2)
                    DispRecord(iRow, iCol) = rowretval(iRow, iCol)
                Next
            Next

            MSHFlexGrid1.Focus()
        End If


        dispstack = retval2.Item("1")
        Dim m_index As Integer
        m_index = retval2.Item("1")
        ' The date columns come from this report's own row in DispRecord, so they can differ from
        ' the ASM report's.
        Dim DateCol As String() = Split(DispRecord(m_index, 0), "|PMS|")
        OrdDate = DispRecord(m_index, DateCol(1))
        FisDate = DispRecord(m_index, DateCol(1) + 1)
        cdt1 = OrdDate
        cdt2 = FisDate
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    Sub mnumgtcriticalbyentityrsm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalbyentityrsm.Click
        On Error Resume Next
        Dim OrdDate As Date
        Dim FisDate As Date
        OrdDate = cdt1
        FisDate = cdt2
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim retrecord As New Form111
        Dim NewFrm111 As New Form111
        Dim iRow As Object
        Dim iCol As Object

        If NewWinFlag > 0 Then
            retrecord = NewFrm111
            ' Same flow again with the RSM report method. The target form and the shared state are
            ' passed in the same order.
            retval2 = obj.RsmSaleReportNew_Main(retrecord, ADOStrcnn, UseReportDateUniv, OrdDate, FisDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim rowretval As Object
            rowretval = retval2.Item("2")
            For iRow = LBound(rowretval, 1) To UBound(rowretval, 1)
                For iCol = LBound(rowretval, 2) To UBound(rowretval, 2)
                    DispRecord(iRow, iCol) = rowretval(iRow, iCol)
                Next
            Next
            NewFrm111.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.RsmSaleReportNew_Main(Me, ADOStrcnn, UseReportDateUniv, OrdDate, FisDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim rowretval As Object
            rowretval = retval2.Item("2")

            For iRow = LBound(rowretval, 1) To UBound(rowretval, 1)
                For iCol = LBound(rowretval, 2) To UBound(rowretval, 2)
                    DispRecord(iRow, iCol) = rowretval(iRow, iCol)
                Next
            Next

            MSHFlexGrid1.Focus()
        End If


        dispstack = retval2.Item("1")
        Dim m_index As Integer
        m_index = retval2.Item("1")
        ' Same split of the column-0 cell, giving the start column at field 1 and the end column
        ' one to the right.
        Dim DateCol As String() = Split(DispRecord(m_index, 0), "|PMS|")
        OrdDate = DispRecord(m_index, DateCol(1))
        FisDate = DispRecord(m_index, DateCol(1) + 1)
        cdt1 = OrdDate
        cdt2 = FisDate
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    Sub mnumgtcriticalmonthlyasm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmonthlyasm.Click
        On Error Resume Next
        Dim OrdDate As Date
        Dim FisDate As Date
        OrdDate = cdt1
        FisDate = cdt2
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim retrecord As New Form111
        Dim NewFrm111 As New Form111
        Dim iRow As Object
        Dim iCol As Object

        If NewWinFlag > 0 Then
            retrecord = NewFrm111
            ' This is the monthly variant of the ASM report. It returns the same keyed result, so
            ' the copy and the date lookup below are unchanged.
            retval2 = obj.AsmSaleReportMonthly_Main(retrecord, ADOStrcnn, UseReportDateUniv, OrdDate, FisDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim rowretval As Object
            rowretval = retval2.Item("2")
            For iRow = LBound(rowretval, 1) To UBound(rowretval, 1)
                For iCol = LBound(rowretval, 2) To UBound(rowretval, 2)
                    DispRecord(iRow, iCol) = rowretval(iRow, iCol)
                Next
            Next
            NewFrm111.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.AsmSaleReportMonthly_Main(Me, ADOStrcnn, UseReportDateUniv, OrdDate, FisDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim rowretval As Object
            rowretval = retval2.Item("2")

            For iRow = LBound(rowretval, 1) To UBound(rowretval, 1)
                For iCol = LBound(rowretval, 2) To UBound(rowretval, 2)
                    DispRecord(iRow, iCol) = rowretval(iRow, iCol)
                Next
            Next

            MSHFlexGrid1.Focus()
        End If


        dispstack = retval2.Item("1")
        Dim m_index As Integer
        m_index = retval2.Item("1")
        ' The start and end columns are read from the monthly report's row, not from the row of
        ' any earlier report.
        Dim DateCol As String() = Split(DispRecord(m_index, 0), "|PMS|")
        OrdDate = DispRecord(m_index, DateCol(1))
        FisDate = DispRecord(m_index, DateCol(1) + 1)
        cdt1 = OrdDate
        cdt2 = FisDate
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    Sub mnumgtcriticalmonthlymsr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmonthlymsr.Click
        On Error Resume Next
        Dim OrdDate As Date
        Dim FisDate As Date
        OrdDate = cdt1
        FisDate = cdt2
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim retrecord As New Form111
        Dim NewFrm111 As New Form111
        Dim iRow As Object
        Dim iCol As Object

        If NewWinFlag > 0 Then
            retrecord = NewFrm111
            ' Monthly MSR report, with the same arguments and the same handling of the keyed
            ' result as the other monthly handler.
            retval2 = obj.MsrSaleReportMonthly_Main(retrecord, ADOStrcnn, UseReportDateUniv, OrdDate, FisDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim rowretval As Object
            rowretval = retval2.Item("2")
            For iRow = LBound(rowretval, 1) To UBound(rowretval, 1)
                For iCol = LBound(rowretval, 2) To UBound(rowretval, 2)
                    DispRecord(iRow, iCol) = rowretval(iRow, iCol)
                Next
            Next
            NewFrm111.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.MsrSaleReportMonthly_Main(Me, ADOStrcnn, UseReportDateUniv, OrdDate, FisDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim rowretval As Object
            rowretval = retval2.Item("2")

            For iRow = LBound(rowretval, 1) To UBound(rowretval, 1)
                For iCol = LBound(rowretval, 2) To UBound(rowretval, 2)
                    DispRecord(iRow, iCol) = rowretval(iRow, iCol)
                Next
            Next

            MSHFlexGrid1.Focus()
        End If


        dispstack = retval2.Item("1")
        Dim m_index As Integer
        m_index = retval2.Item("1")
        ' The "+ 1" relies on Option Strict Off to turn the string field into a number before
        ' adding.
        Dim DateCol As String() = Split(DispRecord(m_index, 0), "|PMS|")
        OrdDate = DispRecord(m_index, DateCol(1))
        FisDate = DispRecord(m_index, DateCol(1) + 1)
        cdt1 = OrdDate
        cdt2 = FisDate
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    Sub mnumgtcriticalmsranalgift_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsranalgift.Click
        On Error Resume Next
        Dim OrdDate As Date
        Dim FisDate As Date
        OrdDate = cdt1
        FisDate = cdt2
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim retrecord As New Form111
        Dim NewFrm111 As New Form111

        If NewWinFlag > 0 Then
            retrecord = NewFrm111
            ' The return value is not kept. DispRecord is not overwritten from a returned block
            ' here, and dispstack is not reassigned in this handler.
            obj.Sk_MSRGiftDetails_100210(retrecord, ADOStrcnn, UseReportDateUniv, OrdDate, FisDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            NewFrm111.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' This form is cleared and its combo boxes are hidden before the gift report fills it,
            ' as in the other handlers.
            obj.Sk_MSRGiftDetails_100210(Me, ADOStrcnn, UseReportDateUniv, OrdDate, FisDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            MSHFlexGrid1.Focus()
        End If


        ' cdt1 and cdt2 take the local dates as they stand after the call, with no lookup of date
        ' columns in DispRecord.
        cdt1 = OrdDate
        cdt2 = FisDate
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    Sub mnumgtcriticalmsranalmsrcollection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsranalmsrcollection.Click
        On Error Resume Next
        Dim OrdDate As Date
        Dim FisDate As Date
        OrdDate = cdt1
        FisDate = cdt2
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim retrecord As New Form111
        Dim NewFrm111 As New Form111

        If NewWinFlag > 0 Then
            retrecord = NewFrm111
            ' Party-wise collection report. Like the gift handler, it discards the return, so
            ' neither dispstack nor the date columns of DispRecord are touched here.
            obj.Sk_MSRPartyWiseColl_100210(retrecord, ADOStrcnn, UseReportDateUniv, OrdDate, FisDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            NewFrm111.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' Same target order as every other handler: this form, the connection string, the date
            ' flag, both dates, then the shared stack and record.
            obj.Sk_MSRPartyWiseColl_100210(Me, ADOStrcnn, UseReportDateUniv, OrdDate, FisDate, dispstack, DispRecord, LoginOperator, "", "", 0)
            MSHFlexGrid1.Focus()
        End If


        ' The shared dates get the local values as they are after the call, and
        ' JK_SettingDisplayBoard then runs on this form.
        cdt1 = OrdDate
        cdt2 = FisDate
        JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
